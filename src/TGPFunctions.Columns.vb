Partial Public Class TGPFunctions
#Region "!ESTA SECCION CONTIENE FUNCIONES QUE SI ESTAN IMPLEMENTADAS EN EL CODIGO PERO LO SIE REQUIEE DE NUEVOA CORRECCION TECNICA o CREACION "

 

  Public Shared Function GetFromGP_ColumnsGP(ByVal A81RowID As Integer, ByVal AllColumns As String, Optional ByVal bForControl As Boolean = False) As String

    ' The company ID has each single quote doubled before it goes into a string literal, so AB'C
    ' is embedded as AB''C. A81RowID goes in as a plain integer literal, and the system database
    ' name is used as a prefix for the ASIEXP81, ASITAB30, ASIEXP86 and ASITAB20 tables.
    Dim fnctReturn As String = "
                                            DECLARE @GPSmartList varchar(100) ,
                                                    @SLFavorite  varchar(100) ,
                                                    @AllColumns  BIT = " & If(CBool(AllColumns), "1", "0") & ",
                                                    @ASI81DRI    int = " & A81RowID.ToString() & ",
                                                    @SQLScript    nvarchar(max) = ' ',
                                                    @sDataTypes   nvarchar(max) = ' ',
                                                    @PhysicalTables nvarchar(max) = '',
                                                    @PhysicalFields nvarchar(max) = '',
                                                    @DictionaryID int,
                                                    @SLFavType    int,
                                                    @CompanyDB    varchar(100) = '" & Replace(TitaniumGP.TGP_GlobalIntercompanyID, "'", "''") & "',
                                                    @SystemDB    varchar(100) = (SELECT DBNAME FROM SY00100),
                                                    @ForControl     Int = " & IIf(bForControl, "1", "0") & ",
                                                    @sEnt         varchar(100)= ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP') 
                                    

                                            SELECT @DictionaryID = ASI_Favorite_Dict_ID,
                                                   @SLFavorite   = ASI_Favorite_Name,
                                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP'),
                                                   @SLFavType = ASI_Favorite_Type
                                            FROM   " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASIEXP81
                                            WHERE  DEX_ROW_ID = @ASI81DRI


                                            SELECT @GPSmartList = AF.ASI_Favorite_Name
                                                    , @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                                                FROM " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASIEXP81 A1
                                                    JOIN " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASIEXP81 AF
                                                            ON AF.ASI_Favorite_Dict_ID = A1.ASI_Favorite_Dict_ID
                                                                AND AF.ASI_Favorite_Type = A1.ASI_Favorite_Type
                                                                AND AF.ASI_Favorite_Save_Level = 0
                                                WHERE A1.DEX_ROW_ID = @ASI81DRI
 
                                            IF ISNUMERIC(@GPSmartList) = 1
												SELECT @GPSmartList = TRANSVAL 
                                                        FROM " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASITAB30 
                                                        WHERE UNTRSVAL = @GPSmartList
 
 
                                            If @GPSmartList = 'Post-Dated Pay Rates'    SELECT @GPSmartList = 'Post Dated Pay Rates'
                                            If @GPSmartList = 'Customer Addresses'      SELECT @GPSmartList = 'Customer Address'
                                            If @GPSmartList = 'Vendor Addresses'        SELECT @GPSmartList = 'Vendor Address'
                                            If @GPSmartList = 'SO/MO Link'              SELECT @GPSmartList = 'SOMO Link'
                                            If @GPSmartList = 'Applicant'               SELECT @GPSmartList = @SystemDB + '..Applicant'
                                            If @GPSmartList = 'Applicant Education'     SELECT @GPSmartList = @SystemDB + '..Applicant Education'
              
                                            --If @GPSmartList = 'Employee History' And Origin = 'SLD' SELECT @GPSmartList = 'EmployeeHistory'
                                            --If @GPSmartList = 'Requisition Line Items' And Origin = 'SLD' SELECT @GPSmartList = 'PurchaseRequisitionLines'
                                            --If @GPSmartList = 'Purchase Requisitions ' And Origin = 'SLD' SELECT @GPSmartList = 'PurchaseRequisitions'
                                               
                                                       
										    SELECT @GPSmartList = Replace(@GPSmartList, ' ', '')


                                              IF @AllColumns = 1
                                                SELECT @SQLScript += '[' + Rtrim(COL.NAME) + ']' + IIF(@ForControl<>1, ',','|')
                                                        ,@PhysicalFields += '[' + Rtrim(COL.NAME) + ']' + IIF(@ForControl<>1, ',','|')
                                                        ,@sDataTypes += IIF( col.system_type_id IN (40,42,43,58,61) ,'3', IIF( col.system_type_id in (48,52,56,60,62,106,108,122,127),'1','5') ) + IIF(@ForControl<>1, ',','|')
                                                        ,@sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                                                FROM    sys.objects OBJ
                                                       JOIN  sys.columns COL
                                                         ON COL.object_id = OBJ.object_id
                                                WHERE  OBJ.NAME = @GPSmartList
                                                       AND COL.NAME NOT LIKE '%For Drillback%'
                                                ORDER  BY COL.column_id
                                              ELSE
                                              
 		                                        SELECT @SQLScript += 
                                                       CASE 
                                                        WHEN @ForControl <> 1 AND A20.ASI_Field_Datatype=10 AND '[' + Rtrim(ASI_Field_name) + ']' <> ''  THEN ' ''('' + LEFT([' + RTRIM(ASI_Field_name) + '],3) + '') '' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],4,3) + ''-'' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],7,4) + IIF(SUBSTRING([' + RTRIM(ASI_Field_name) + '],11,4)<> ''0000'', '' x''+REPLACE(LTRIM(REPLACE(SUBSTRING([' + RTRIM(ASI_Field_name) + '],11,4),''0'','' '')),'' '',''0'') ,'' '')  ['+RTRIM(ASI_Field_name)+ ']' 
						                                WHEN A20.ASI_Field_Datatype=11 AND RTRIM(REPLACE('[' + Rtrim(ASI_Field_name) + ']','0','')) <> '' THEN '        LEFT([' + RTRIM(ASI_Field_name) + '],3) + ''-''  + SUBSTRING([' + RTRIM(ASI_Field_name) + '],4,2) + ''-'' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],6,4)   ['+RTRIM(ASI_Field_name)+ ']' 
												        --ELSE '[' + Rtrim(IIF(ISNUMERIC(A86.ASI_Column_Display_Name)=1,A20.ASI_Field_name,RTRIM(IIF(A86.ASI_Column_Display_name<> A20.ASI_Field_Display_name, A20.ASI_Field_Display_name, A20.ASI_Field_Display_name + '] as ['+A86.ASI_Column_Display_name ))) + ']'
                                                        ELSE '[' + Rtrim(IIF(ISNUMERIC(A20.ASI_Field_Display_name)=1,A20.ASI_Field_name,IIF(A86.ASI_Column_Display_name=A20.ASI_Field_Display_name,RTRIM( A20.ASI_Field_Display_name), RTRIM(A20.ASI_Field_Display_name) + '] as ['+ RTRIM(A86.ASI_Column_Display_name)))) + ']'
                                                       END + + IIF(@ForControl<>1, ',','|')
                                                       ,   @PhysicalFields += 
                                                       CASE 
                                                        WHEN @ForControl <> 1 AND A20.ASI_Field_Datatype=10 AND '[' + Rtrim(ASI_Field_name) + ']' <> ''  THEN ' ''('' + LEFT([' + RTRIM(ASI_Field_name) + '],3) + '') '' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],4,3) + ''-'' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],7,4) + IIF(SUBSTRING([' + RTRIM(ASI_Field_name) + '],11,4)<> ''0000'', '' x''+REPLACE(LTRIM(REPLACE(SUBSTRING([' + RTRIM(ASI_Field_name) + '],11,4),''0'','' '')),'' '',''0'') ,'' '')  ['+RTRIM(ASI_Field_name)+ ']' 
						                                WHEN A20.ASI_Field_Datatype=11 AND RTRIM(REPLACE('[' + Rtrim(ASI_Field_name) + ']','0','')) <> '' THEN '        LEFT([' + RTRIM(ASI_Field_name) + '],3) + ''-''  + SUBSTRING([' + RTRIM(ASI_Field_name) + '],4,2) + ''-'' + SUBSTRING([' + RTRIM(ASI_Field_name) + '],6,4)   ['+RTRIM(ASI_Field_name)+ ']' 
												        --ELSE '[' + Rtrim(IIF(ISNUMERIC(A86.ASI_Column_Display_Name)=1,A20.ASI_Field_name,RTRIM(IIF(A86.ASI_Column_Display_name<> A20.ASI_Field_Display_name, A20.ASI_Field_Display_name, A20.ASI_Field_Display_name + '] as ['+A86.ASI_Column_Display_name ))) + ']'
                                                        ELSE '[' + Rtrim(IIF(ISNUMERIC(A20.ASI_Field_Display_name)=1,A20.ASI_Field_name,IIF(A86.ASI_Column_Display_name=A20.ASI_Field_Display_name,RTRIM( A20.ASI_Field_Display_name), RTRIM(A20.ASI_Field_Display_name) + '] as ['+ RTRIM(A86.ASI_Column_Display_name)))) + ']'
                                                       END + + IIF(@ForControl<>1, ',','|')
                                                       ,  @sDataTypes += Convert(Varchar(3), A20.ASI_Field_Datatype) + + IIF(@ForControl<>1, ',','|')
                                                       ,  @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                                                FROM   " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASIEXP81 A81
                                                       JOIN " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASIEXP86 A86
                                                         ON A81.ASI_Favorite_Dict_ID = A86.ASI_Favorite_Dict_ID
                                                            AND A81.ASI_Favorite_Type = A86.ASI_Favorite_Type
                                                       JOIN " & TitaniumGP.TGPSystemDatabase.Trim() & "..ASITAB20 A20
                                                         ON A81.ASI_Favorite_Dict_ID = A20.ASI_Favorite_Dict_ID
                                                            AND A81.ASI_Favorite_Type = A20.ASI_Favorite_Type
                                                            AND A20.ASI_Field_Number = A86.ASI_Field_Number
                                                       JOIN sys.objects OBJ
                                                         ON OBJ.NAME = @GPSmartList
                                                       JOIN sys.columns COL
                                                         ON  IIF(ISNUMERIC(A86.ASI_Column_Display_Name)=1,A20.ASI_Field_name,RTRIM(A20.ASI_Field_Name))  = COL.NAME
                                                            AND COL.object_id = OBJ.object_id
                                                WHERE  A81.DEX_ROW_ID = @ASI81DRI
                                                       AND A86.ASI_Favorite_Name = Iif(@SLFavorite = '*', '', @SLFavorite)
                                                ORDER  BY A86.ASI_Field_Sequence

 
                                            
                                            SELECT   RTRIM(@SQLScript)  SLColumns , RTRIM(@PhysicalTables) PhysicalTables, RTRIM(@PhysicalFields)   PhysicalNames , RTRIM(@SQLScript)   DisplayNames , RTRIM(@sDataTypes)  DataTypes "
  
    ' Only the final SELECT returns rows, since the earlier SELECTs just assign variables. The
    ' caller gets one row with SLColumns, PhysicalTables (always empty here), PhysicalNames,
    ' DisplayNames (the same text as SLColumns) and DataTypes, and must split each on the same
    ' separator.
    Return (fnctReturn)
  End Function

  ''' <summary>
  ''' Builds the same five-column row from ADH00101. AllColumns goes through Val, so text that is
  ''' not numeric counts as 0 instead of throwing, and it is written with the invariant culture so
  ''' the literal uses a period. Physical names here are the display names, and PhysicalTables is
  ''' always empty.
  ''' </summary>
  Public Shared Function GetFromGP_ColumnsSLD(A81RowID As Integer, AllColumns As String, Optional bForControl As Boolean = False) As String
    'Get column list for a seledted Smartlist
    Dim fnctReturn As String = "    DECLARE @SQLScript nvarchar(max) = '',
                        @sDataTypes    varchar(4000) = '',
                        @PhysicalTables nvarchar(max) = '',
                        @PhysicalFields nvarchar(max) = '',
                        @sEnt          varchar(500) = '',
                        @AllCols       Int = " & Val(AllColumns).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",
                        @ForControl     Int = " & IIf(bForControl, "1", "0") & ",
                        @ASI81DRI      Int = " & A81RowID.ToString() + "
 
                    SELECT @SQLScript += '[' + Rtrim(ASI_Column_Display_Name) + ']'  + IIF(@ForControl<>1, ',','|'),
                           @PhysicalFields += '[' + Rtrim(ASI_Column_Display_Name) + ']' + IIF(@ForControl<>1, ',','|'),
                            @PhysicalTables = '',
                            @sDataTypes += Convert(varchar(3), ASI_Field_DataType) + IIF(@ForControl<>1, ',','|'),
                            @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                        FROM (
                                 SELECT ASI_Sequence, ADHFieldDisplayName  ASI_Column_Display_Name, ASI_Field_DataType
                                    FROM " + TitaniumGP.TGPSystemDatabase.Trim() + "..ADH00101 A01
                                        JOIN " + TitaniumGP.TGPSystemDatabase.Trim() + "..ASIEXP81 A81  ON 
											    A01.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID 
											AND A01.ASI_Favorite_Type    = A81.ASI_Favorite_Type 
									       WHERE 
										        (ASI_Favorite_Name = '*' OR ASI_Favorite_Save_Level = 0 OR @AllCols = 1)
									            AND A81.DEX_ROW_ID = @ASI81DRI
							 
                                UNION ALL		
                                SELECT A86.ASI_Field_Sequence ASI_Sequence, A86.ASI_Column_Display_Name, ASI_Field_DataType
		                                FROM " + TitaniumGP.TGPSystemDatabase.Trim() + "..ASIEXP81 A81
										JOIN " + TitaniumGP.TGPSystemDatabase.Trim() + "..ADH00101 A01 ON 
											    A01.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID 
											AND A01.ASI_Favorite_Type = A81.ASI_Favorite_Type 
		                                JOIN " + TitaniumGP.TGPSystemDatabase.Trim() + "..ASIEXP86 A86 ON 
											    A01.ASI_Favorite_Dict_ID = A86.ASI_Favorite_Dict_ID 
			                                AND A01.ASI_Favorite_Type    = A86.ASI_Favorite_Type 
			                                AND A01.ADHFieldDisplayName  = A86.ASI_Column_Display_Name
                                            AND A81.ASI_Favorite_Name    = A86.ASI_Favorite_name
	                                WHERE 	A81.DEX_ROW_ID = @ASI81DRI
                                        AND A81.ASI_Favorite_Name <> '*' 
                                        AND  @AllCols <> 1    
                            ) A
                    ORDER BY ASI_Sequence
 
                SELECT RTRIM(@SQLScript) SLColumns, RTRIM(@PhysicalTables) PhysicalTables, RTRIM(@PhysicalFields) PhysicalNames ,RTRIM(@SQLScript) DisplayNames , RTRIM(@sDataTypes) DataTypes  
                  "
    ' In the union, the first branch lists every ADH00101 field for the favorite when its name is
    ' '*', its save level is 0, or @AllCols is 1. The second branch runs only for a named favorite
    ' with @AllCols not 1, and keeps ADH00101 fields whose display name appears in that favorite's
    ' ASIEXP86 rows. Rows from both are ordered by sequence, and the returned row has the same
    ' five columns as the GP version.
    Return (fnctReturn)
  End Function

#End Region

End Class
