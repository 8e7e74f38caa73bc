Partial Public Class TGPFunctions

    ''' <summary>
    ''' Builds, but does not run, a multi-statement SQL batch. Run as one batch, the script returns
    ''' a single row. That row holds the combined filter in TGPWhere and, for each of criteria 1 to
    ''' 4, the clause, first field name, search type, field-comparison flag, second field name,
    ''' start value, end value and data type.
    ''' </summary>
    Public Shared Function GetFromGP_WhereSLD(A81RowID As Integer) As String

        ' Company lookup. The intercompany ID has its single quotes doubled before it is placed
        ' inside the literal. If SY01500 has no matching row, @CompanyID becomes 0 and the
        ' separator becomes ''. After that, only favourite rows stored with CMPANYID 0 pass the
        ' company filters, and account segments are joined with nothing between them.
        GetFromGP_WhereSLD =
            "

                            DECLARE 
                                    @DictionaryID               INT = 0,
                                    @TGPWhere                   NVARCHAR(max),
                                    @TGPWhere1                  NVARCHAR(max),
                                    @TGPW1_Field1               NVARCHAR(max),
                                    @TGPW1_Comparison           NVARCHAR(max),
                                    @TGPW1_Value1               NVARCHAR(max),
                                    @TGPW1_Value2               NVARCHAR(max),
                                    @TGPW1_Field2               NVARCHAR(max),
                                    @TGPW1_DataType             NVARCHAR(max),
                                    @TGPWhere2                  NVARCHAR(max),
                                    @TGPW2_Field1               NVARCHAR(max),
                                    @TGPW2_Comparison           NVARCHAR(max),
                                    @TGPW2_Value1               NVARCHAR(max),
                                    @TGPW2_Value2               NVARCHAR(max),
                                    @TGPW2_Field2               NVARCHAR(max),
                                    @TGPW2_DataType             NVARCHAR(max),
                                    @TGPWhere3                  NVARCHAR(max),
									@TGPW3_Field1               NVARCHAR(max),
                                    @TGPW3_Comparison           NVARCHAR(max),
                                    @TGPW3_Value1               NVARCHAR(max),
                                    @TGPW3_Value2               NVARCHAR(max),
                                    @TGPW3_Field2               NVARCHAR(max),
                                    @TGPW3_DataType             NVARCHAR(max),
                                    @TGPWhere4                  NVARCHAR(max),
									@TGPW4_Field1               NVARCHAR(max),
                                    @TGPW4_Comparison           NVARCHAR(max),
                                    @TGPW4_Value1               NVARCHAR(max),
                                    @TGPW4_Value2               NVARCHAR(max),
                                    @TGPW4_Field2               NVARCHAR(max),
                                    @TGPW4_DataType             NVARCHAR(max),
                                    @CompanyID                  INT,
                                    @AccountSegmentSeparator    VARCHAR(1),
                                    @ProcStartDate              DATE,
                                    @ProcEndDate                DATE,
                                    @dStartValue                VARCHAR(max),
                                    @dEndValue                  VARCHAR(max),
                                    @dp_EnterDate               DATE,
                                    @dp_CurrentDate             DATE,
                                    @dp_BeginingofWeek          DATE,
                                    @dp_EndofWeek               DATE,
                                    @dp_BeginingofMonth         DATE,
                                    @dp_EndofMonth              DATE,
                                    @dp_BeginningofPeriod       DATE,
                                    @dp_EndofPeriod             DATE,
                                    @dp_BeginningofQuarter      DATE,
                                    @dp_EndofQuarter            DATE,
                                    @dp_BeginningofCalendarYear DATE,
                                    @dp_EndofCalendarYear       DATE,
                                    @dp_BeginningofFiscalYear   DATE,
                                    @dp_EndofFiscalYear         DATE,
                                    @dp_PriorMonth              DATE,
                                    @dp_NextMonth               DATE,
                                    @dp_PriorPeriod             DATE,
                                    @dp_NextPeriod              DATE,
                                    @tDataType                  INT,
                                    @sEnt                       NVARCHAR(max) = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')

                            
                             SELECT @CompanyID = CMPANYID, @AccountSegmentSeparator = ACSEGSEP
                                    FROM   " & TGPSystemDatabase.Trim & "..SY01500
                                    WHERE  INTERID = '" & Replace(TGP_GlobalIntercompanyID, "'", "''") & "'

                            SELECT @CompanyID                   = COALESCE(@CompanyID, 0)
                            SELECT @AccountSegmentSeparator     = COALESCE(@AccountSegmentSeparator, '')


                            SELECT @CompanyID = COALESCE(@CompanyID, 0),
                                   @dp_CurrentDate = CONVERT(DATE, Getdate()),
                                   @dp_BeginingofWeek = Dateadd(day, -((Datepart(weekday, Getdate()) + @@DATEFIRST - 2) % 7), Cast(Getdate() AS DATE)),
                                   @dp_EndofWeek = Dateadd(day, 6 - ((Datepart(weekday, Getdate()) + @@DATEFIRST - 2) % 7), Cast(Getdate() AS DATE)),
                                   @dp_BeginingofMonth = Dateadd(month, Datediff(month, 0, Getdate()), 0),
                                   @dp_EndofMonth = Dateadd (dd, -1, Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0)),
                                   @dp_BeginningofPeriod = Dateadd(month, Datediff(month, 0, Getdate()), 0),
                                   @dp_EndofPeriod = Dateadd (dd, -1, Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0)),
                                   @dp_BeginningofQuarter = Dateadd (qq, Datediff (qq, 0, Getdate ()), 0),
                                   @dp_EndofQuarter = Dateadd (dd, -1, Dateadd(qq, Datediff(qq, 0, Getdate() ) + 1, 0)),
                                   @dp_BeginningofCalendarYear = Dateadd(yy, Datediff(yy, 0, Getdate()), 0),
                                   @dp_EndofCalendarYear = Dateadd (dd, -1, Dateadd(yy, Datediff(yy, 0, Getdate()) + 1, 0)),
                                   @dp_BeginningofFiscalYear = Dateadd(yy, Datediff(yy, 0, Getdate()), 0),
                                   @dp_EndofFiscalYear = Dateadd (dd, -1, Dateadd(yy, Datediff(yy, 0, Getdate()) + 1, 0)),
                                   @dp_PriorMonth = Dateadd(mm, Datediff(mm, 0, Getdate()) - 1, 0),
                                   @dp_NextMonth = Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0),
                                   @dp_PriorPeriod = Dateadd(mm, Datediff(mm, 0, Getdate()) - 1, 0),
                                   @dp_NextPeriod = Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0),
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')

                            DECLARE @tASIFavoriteDictID       [SMALLINT],
                                    @tASIFavoriteType         [SMALLINT],
                                    @tASIFavoriteSaveLevel    [SMALLINT],
                                    @tCMPANYID                [SMALLINT],
                                    @tUSRCLASS                [CHAR](15),
                                    @tUSERID                  [CHAR](15),
                                    @tASIFavoriteName         [CHAR](81),
                                    @tASIFieldDictID1         [SMALLINT],
                                    @tASIFieldDictID2         [SMALLINT],
                                    @tASIFieldDictID3         [SMALLINT],
                                    @tASIFieldDictID4         [SMALLINT],
                                    @tASIFieldList1           [SMALLINT],
                                    @tASIFieldList2           [SMALLINT],
                                    @tASIFieldList3           [SMALLINT],
                                    @tASIFieldList4           [SMALLINT],
                                    @tASISearchType1          [SMALLINT],
                                    @tASISearchType2          [SMALLINT],
                                    @tASISearchType3          [SMALLINT],
                                    @tASISearchType4          [SMALLINT],
                                    @tASIMatchCase1           [TINYINT],
                                    @tASIMatchCase2           [TINYINT],
                                    @tASIMatchCase3           [TINYINT],
                                    @tASIMatchCase4           [TINYINT],
  
                                    @tASIStartAccountNumber11 [Char](9),
                                    @tASIStartAccountNumber12 [Char](9),
                                    @tASIStartAccountNumber13 [Char](9),
                                    @tASIStartAccountNumber14 [Char](9),
                                    @tASIStartAccountNumber15 [Char](9),
                                    @tASIStartAccountNumber16 [Char](9),
                                    @tASIStartAccountNumber17 [Char](9),
                                    @tASIStartAccountNumber18 [Char](9),
                                    @tASIStartAccountNumber19 [Char](9),
                                    @tASIStartAccountNumber21 [Char](9),
                                    @tASIStartAccountNumber22 [Char](9),
                                    @tASIStartAccountNumber23 [Char](9),
                                    @tASIStartAccountNumber24 [Char](9),
                                    @tASIStartAccountNumber25 [Char](9),
                                    @tASIStartAccountNumber26 [Char](9),
                                    @tASIStartAccountNumber27 [Char](9),
                                    @tASIStartAccountNumber28 [Char](9),
                                    @tASIStartAccountNumber29 [Char](9),
                                    @tASIStartAccountNumber31 [Char](9),
                                    @tASIStartAccountNumber32 [Char](9),
                                    @tASIStartAccountNumber33 [Char](9),
                                    @tASIStartAccountNumber34 [Char](9),
                                    @tASIStartAccountNumber35 [Char](9),
                                    @tASIStartAccountNumber36 [Char](9),
                                    @tASIStartAccountNumber37 [Char](9),
                                    @tASIStartAccountNumber38 [Char](9),
                                    @tASIStartAccountNumber39 [Char](9),
                                    @tASIStartAccountNumber41 [Char](9),
                                    @tASIStartAccountNumber42 [Char](9),
                                    @tASIStartAccountNumber43 [Char](9),
                                    @tASIStartAccountNumber44 [Char](9),
                                    @tASIStartAccountNumber45 [Char](9),
                                    @tASIStartAccountNumber46 [Char](9),
                                    @tASIStartAccountNumber47 [Char](9),
                                    @tASIStartAccountNumber48 [Char](9),
                                    @tASIStartAccountNumber49 [Char](9),
                                    @tASIEndAccountNumber11   [Char](9),
                                    @tASIEndAccountNumber12   [Char](9),
                                    @tASIEndAccountNumber13   [Char](9),
                                    @tASIEndAccountNumber14   [Char](9),
                                    @tASIEndAccountNumber15   [Char](9),
                                    @tASIEndAccountNumber16   [Char](9),
                                    @tASIEndAccountNumber17   [Char](9),
                                    @tASIEndAccountNumber18   [Char](9),
                                    @tASIEndAccountNumber19   [Char](9),
                                    @tASIEndAccountNumber21   [Char](9),
                                    @tASIEndAccountNumber22   [Char](9),
                                    @tASIEndAccountNumber23   [Char](9),
                                    @tASIEndAccountNumber24   [Char](9),
                                    @tASIEndAccountNumber25   [Char](9),
                                    @tASIEndAccountNumber26   [Char](9),
                                    @tASIEndAccountNumber27   [Char](9),
                                    @tASIEndAccountNumber28   [Char](9),
                                    @tASIEndAccountNumber29   [Char](9),
                                    @tASIEndAccountNumber31   [Char](9),
                                    @tASIEndAccountNumber32   [Char](9),
                                    @tASIEndAccountNumber33   [Char](9),
                                    @tASIEndAccountNumber34   [Char](9),
                                    @tASIEndAccountNumber35   [Char](9),
                                    @tASIEndAccountNumber36   [Char](9),
                                    @tASIEndAccountNumber37   [Char](9),
                                    @tASIEndAccountNumber38   [Char](9),
                                    @tASIEndAccountNumber39   [Char](9),
                                    @tASIEndAccountNumber41   [Char](9),
                                    @tASIEndAccountNumber42   [Char](9),
                                    @tASIEndAccountNumber43   [Char](9),
                                    @tASIEndAccountNumber44   [Char](9),
                                    @tASIEndAccountNumber45   [Char](9),
                                    @tASIEndAccountNumber46   [Char](9),
                                    @tASIEndAccountNumber47   [Char](9),
                                    @tASIEndAccountNumber48   [Char](9),
                                    @tASIEndAccountNumber49   [Char](9), 

                                    @tSegmentSize1   Smallint,
                                    @tSegmentSize2   Smallint,
                                    @tSegmentSize3   Smallint,
                                    @tSegmentSize4   Smallint,
                                    @tSegmentSize5   Smallint,
                                    @tSegmentSize6   Smallint,
                                    @tSegmentSize7   Smallint,
                                    @tSegmentSize8   Smallint,
                                    @tSegmentSize9   Smallint,
                                            
             
                                    @tASIStartDateTokenDDL1   [SMALLINT],
                                    @tASIStartDateTokenDDL2   [SMALLINT],
                                    @tASIStartDateTokenDDL3   [SMALLINT],
                                    @tASIStartDateTokenDDL4   [SMALLINT],
                                    @tASIStartDate1           [DATETIME],
                                    @tASIStartDate2           [DATETIME],
                                    @tASIStartDate3           [DATETIME],
                                    @tASIStartDate4           [DATETIME],
                                    @tASIStartDDL1            [SMALLINT],
                                    @tASIStartDDL2            [SMALLINT],
                                    @tASIStartDDL3            [SMALLINT],
                                    @tASIStartDDL4            [SMALLINT],
                                    @tASIStringStart1         [CHAR](61),
                                    @tASIStringStart2         [CHAR](61),
                                    @tASIStringStart3         [CHAR](61),
                                    @tASIStringStart4         [CHAR](61),
                                    @tASIEndDateTokenDDL1     [SMALLINT],
                                    @tASIEndDateTokenDDL2     [SMALLINT],
                                    @tASIEndDateTokenDDL3     [SMALLINT],
                                    @tASIEndDateTokenDDL4     [SMALLINT],
                                    @tASIEndDate1             [DATETIME],
                                    @tASIEndDate2             [DATETIME],
                                    @tASIEndDate3             [DATETIME],
                                    @tASIEndDate4             [DATETIME],
                                    @tASIEndDDL1              [SMALLINT],
                                    @tASIEndDDL2              [SMALLINT],
                                    @tASIEndDDL3              [SMALLINT],
                                    @tASIEndDDL4              [SMALLINT],
                                    @tASIStringEnd1           [CHAR](61),
                                    @tASIStringEnd2           [CHAR](61),
                                    @tASIStringEnd3           [CHAR](61),
                                    @tASIStringEnd4           [CHAR](61),
                                    @tASISearchFromStr1       [CHAR](61),
                                    @tASISearchFromStr2       [CHAR](61),
                                    @tASISearchFromStr3       [CHAR](61),
                                    @tASISearchFromStr4       [CHAR](61),
                                    @tASISearchToStr1         [CHAR](61),
                                    @tASISearchToStr2         [CHAR](61),
                                    @tASISearchToStr3         [CHAR](61),
                                    @tASISearchToStr4         [CHAR](61),
                                    @tASISearchLogicType      [SMALLINT],
                                    @tASIMaxRecords           [INT],
                                    @tASISortDictID           [SMALLINT],
                                    @tASISortField            [SMALLINT],
                                    @tASISortType             [SMALLINT],
                                    @tASIFieldComparison1     [TINYINT],
                                    @tASIFieldComparison2     [TINYINT],
                                    @tASIFieldComparison3     [TINYINT],
                                    @tASIFieldComparison4     [TINYINT],
                                    @tASIStartCompFieldID1    [SMALLINT],
                                    @tASIStartCompFieldID2    [SMALLINT],
                                    @tASIStartCompFieldID3    [SMALLINT],
                                    @tASIStartCompFieldID4    [SMALLINT],
                                    @tASIStartCompFieldDic1   [SMALLINT],
                                    @tASIStartCompFieldDic2   [SMALLINT],
                                    @tASIStartCompFieldDic3   [SMALLINT],
                                    @tASIStartCompFieldDic4   [SMALLINT],
                                    @tASIEndCompFieldID1      [SMALLINT],
                                    @tASIEndCompFieldID2      [SMALLINT],
                                    @tASIEndCompFieldID3      [SMALLINT],
                                    @tASIEndCompFieldID4      [SMALLINT],
                                    @tASIEndCompFieldDict1    [SMALLINT],
                                    @tASIEndCompFieldDict2    [SMALLINT],
                                    @tASIEndCompFieldDict3    [SMALLINT],
                                    @tASIEndCompFieldDict4    [SMALLINT],
                                    @tSmartListFavPassword    [BINARY](12)
                               
                                    SELECT @tSegmentSize1 = " & AccountSegment1Size.ToString & "
                                    SELECT @tSegmentSize2 = " & AccountSegment2Size.ToString & "
                                    SELECT @tSegmentSize3 = " & AccountSegment3Size.ToString & "
                                    SELECT @tSegmentSize4 = " & AccountSegment4Size.ToString & "
                                    SELECT @tSegmentSize5 = " & AccountSegment5Size.ToString & "
                                    SELECT @tSegmentSize6 = " & AccountSegment6Size.ToString & "
                                    SELECT @tSegmentSize7 = " & AccountSegment7Size.ToString & "
                                    SELECT @tSegmentSize8 = " & AccountSegment8Size.ToString & "
                                    SELECT @tSegmentSize9 = " & AccountSegment9Size.ToString & "
                                       
                                    SELECT @tSegmentSize1 = COALESCE(@tSegmentSize1,0)
                                    SELECT @tSegmentSize2 = COALESCE(@tSegmentSize2,0)
                                    SELECT @tSegmentSize3 = COALESCE(@tSegmentSize3,0)
                                    SELECT @tSegmentSize4 = COALESCE(@tSegmentSize4,0)
                                    SELECT @tSegmentSize5 = COALESCE(@tSegmentSize5,0)
                                    SELECT @tSegmentSize6 = COALESCE(@tSegmentSize6,0)
                                    SELECT @tSegmentSize7 = COALESCE(@tSegmentSize7,0)
                                    SELECT @tSegmentSize8 = COALESCE(@tSegmentSize8,0)
                                    SELECT @tSegmentSize9 = COALESCE(@tSegmentSize9,0)
                                            
                            SELECT @tASIFavoriteDictID = [ASI_Favorite_Dict_ID],
                                   @tASIFavoriteType = [ASI_Favorite_Type],
                                   @tASIFavoriteSaveLevel = [ASI_Favorite_Save_Level],
                                   @tCMPANYID = [CMPANYID],
                                   @tUSRCLASS = [USRCLASS],
                                   @tUSERID = [USERID],
                                   @tASIFavoriteName = [ASI_Favorite_Name],
                                   @tASIFieldDictID1 = [ASI_Field_Dict_ID_1],
                                   @tASIFieldDictID2 = [ASI_Field_Dict_ID_2],
                                   @tASIFieldDictID3 = [ASI_Field_Dict_ID_3],
                                   @tASIFieldDictID4 = [ASI_Field_Dict_ID_4],
                                   @tASIFieldList1 = [ASI_Field_List_1],
                                   @tASIFieldList2 = [ASI_Field_List_2],
                                   @tASIFieldList3 = [ASI_Field_List_3],
                                   @tASIFieldList4 = [ASI_Field_List_4],
                                   @tASISearchType1 = [ASI_Search_Type_1],
                                   @tASISearchType2 = [ASI_Search_Type_2],
                                   @tASISearchType3 = [ASI_Search_Type_3],
                                   @tASISearchType4 = [ASI_Search_Type_4],
                                   @tASIMatchCase1 = [ASI_Match_Case_1],
                                   @tASIMatchCase2 = [ASI_Match_Case_2],
                                   @tASIMatchCase3 = [ASI_Match_Case_3],
                                   @tASIMatchCase4 = [ASI_Match_Case_4],
                                   @tASIStartDateTokenDDL1 = [ASI_Start_Date_Token_DDL_1],
                                   @tASIStartDateTokenDDL2 = [ASI_Start_Date_Token_DDL_2],
                                   @tASIStartDateTokenDDL3 = [ASI_Start_Date_Token_DDL_3],
                                   @tASIStartDateTokenDDL4 = [ASI_Start_Date_Token_DDL_4],
                                   @tASIStartDate1 = [ASI_Start_Date_1],
                                   @tASIStartDate2 = [ASI_Start_Date_2],
                                   @tASIStartDate3 = [ASI_Start_Date_3],
                                   @tASIStartDate4 = [ASI_Start_Date_4],
                                   @tASIStartDDL1 = [ASI_Start_DDL_1],
                                   @tASIStartDDL2 = [ASI_Start_DDL_2],
                                   @tASIStartDDL3 = [ASI_Start_DDL_3],
                                   @tASIStartDDL4 = [ASI_Start_DDL_4],
                                   @tASIStringStart1 = [ASI_String_Start_1],
                                   @tASIStringStart2 = [ASI_String_Start_2],
                                   @tASIStringStart3 = [ASI_String_Start_3],
                                   @tASIStringStart4 = [ASI_String_Start_4],"

        ' Loads segment 1 of the start and end account numbers for all four criteria. In both the
        ' variable and the column names, the first digit is the criterion and the second is the
        ' segment. The block ends with a comma because the assignment list always continues after
        ' the last segment block.
        If AccountSegment1Exist = True Then
            ' The appended text lands inside the column list of the single-row read from ASIEXP81,
            ' right after the ASI_String_Start_4 assignment, so it must stay a run of
            ' comma-terminated assignments. Segment 1 is the only segment assembled with no
            ' separator in front of it. Its assembly term, LEFT(@tASIStartAccountNumber11,
            ' @tSegmentSize1), cuts the CHAR(9) part to the segment size: with size 3, a stored
            ' '100' padded to nine characters becomes '100'. The same flag gates this load and the
            ' assembly term, so both appear or both vanish together.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber11 = [ASI_START_ACCOUNT_NUMBER_1_1],
                                    @tASIEndAccountNumber11   = [ASI_END_ACCOUNT_NUMBER_1_1],
                                    @tASIStartAccountNumber21 = [ASI_START_ACCOUNT_NUMBER_2_1],
                                    @tASIEndAccountNumber21   = [ASI_END_ACCOUNT_NUMBER_2_1],
                                    @tASIStartAccountNumber31 = [ASI_START_ACCOUNT_NUMBER_3_1],
                                    @tASIEndAccountNumber31   = [ASI_END_ACCOUNT_NUMBER_3_1],
                                    @tASIStartAccountNumber41 = [ASI_START_ACCOUNT_NUMBER_4_1],
                                    @tASIEndAccountNumber41   = [ASI_END_ACCOUNT_NUMBER_4_1],
                                "
        End If
        ' Segment 2. From this segment on, the assembled value puts the company separator before
        ' the part, so a false flag here means the first and third parts are joined directly.
        If AccountSegment2Exist = True Then
            ' With segment 2 present, each assembled value grows by the separator plus the part
            ' cut to its size. Worked case: sizes 3 and 2, separator '-', start parts '100' and
            ' '20' give '100-20'. With an empty separator they give '10020'. When @tSegmentSize2
            ' is 0, the IIF yields '' for the whole term, so neither the separator nor the part is
            ' added, even though this block still loads the columns.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber12 = [ASI_START_ACCOUNT_NUMBER_1_2],
                                    @tASIEndAccountNumber12   = [ASI_END_ACCOUNT_NUMBER_1_2],
                                    @tASIStartAccountNumber22 = [ASI_START_ACCOUNT_NUMBER_2_2],
                                    @tASIEndAccountNumber22   = [ASI_END_ACCOUNT_NUMBER_2_2],
                                    @tASIStartAccountNumber32 = [ASI_START_ACCOUNT_NUMBER_3_2],
                                    @tASIEndAccountNumber32   = [ASI_END_ACCOUNT_NUMBER_3_2],
                                    @tASIStartAccountNumber42 = [ASI_START_ACCOUNT_NUMBER_4_2],
                                    @tASIEndAccountNumber42   = [ASI_END_ACCOUNT_NUMBER_4_2],
                                "
        End If
        ' Segment 3 parts for all four criteria. Keep the start/end pairs and the criterion digits
        ' aligned with the matching assembly lines, which use the same variable names.
        If AccountSegment3Exist = True Then
            ' Each segment block contributes eight assignments: a start part and an end part for
            ' each of the four criteria. These parts only reach a clause when that criterion's
            ' field has data type 9 and its search type is 2, 4, 5, 6 or 7. For every other
            ' criterion, the start and end values come from the string, date, yes/no or
            ' search-string column chosen by the data-type CASE, and the loaded parts are ignored.
            ' Search types 1 and 3, the two LIKE forms, keep the raw string value even for data
            ' type 9.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber13 = [ASI_START_ACCOUNT_NUMBER_1_3],
                                    @tASIEndAccountNumber13   = [ASI_END_ACCOUNT_NUMBER_1_3],
                                    @tASIStartAccountNumber23 = [ASI_START_ACCOUNT_NUMBER_2_3],
                                    @tASIEndAccountNumber23   = [ASI_END_ACCOUNT_NUMBER_2_3],
                                    @tASIStartAccountNumber33 = [ASI_START_ACCOUNT_NUMBER_3_3],
                                    @tASIEndAccountNumber33   = [ASI_END_ACCOUNT_NUMBER_3_3],
                                    @tASIStartAccountNumber43 = [ASI_START_ACCOUNT_NUMBER_4_3],
                                    @tASIEndAccountNumber43   = [ASI_END_ACCOUNT_NUMBER_4_3],
                                "
        End If
        ' Segment 4 parts for all four criteria. The same suffix rule applies: criterion digit
        ' first, segment digit second.
        If AccountSegment4Exist = True Then
            ' RTRIM wraps the whole assembled value, so it removes only the trailing spaces at the
            ' very end. Inner parts are cut with LEFT to their segment size but are not trimmed,
            ' so a part shorter than its size keeps its padding. With size 4, a stored 'AB' yields
            ' 'AB  ' before the next separator, giving values such as 'AB  -10'. Parts longer than
            ' the size lose their extra characters, because LEFT drops everything past
            ' @tSegmentSize4.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber14 = [ASI_START_ACCOUNT_NUMBER_1_4],
                                    @tASIEndAccountNumber14   = [ASI_END_ACCOUNT_NUMBER_1_4],
                                    @tASIStartAccountNumber24 = [ASI_START_ACCOUNT_NUMBER_2_4],
                                    @tASIEndAccountNumber24   = [ASI_END_ACCOUNT_NUMBER_2_4],
                                    @tASIStartAccountNumber34 = [ASI_START_ACCOUNT_NUMBER_3_4],
                                    @tASIEndAccountNumber34   = [ASI_END_ACCOUNT_NUMBER_3_4],
                                    @tASIStartAccountNumber44 = [ASI_START_ACCOUNT_NUMBER_4_4],
                                    @tASIEndAccountNumber44   = [ASI_END_ACCOUNT_NUMBER_4_4],
                                "
        End If
        ' Segment 5 parts for all four criteria. These are only assembled when the segment size is
        ' non-zero, so a loaded part with size 0 does not appear in the value.
        If AccountSegment5Exist = True Then
            ' The size passed to LEFT is the integer literal written into the script from
            ' AccountSegment5Size. A size of 9 or more returns the whole part, because these
            ' variables hold at most nine characters. A size of 0 removes the segment from the
            ' value through the IIF. The size must not be negative, since LEFT rejects a negative
            ' length once the IIF picks that branch.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber15 = [ASI_START_ACCOUNT_NUMBER_1_5],
                                    @tASIEndAccountNumber15   = [ASI_END_ACCOUNT_NUMBER_1_5],
                                    @tASIStartAccountNumber25 = [ASI_START_ACCOUNT_NUMBER_2_5],
                                    @tASIEndAccountNumber25   = [ASI_END_ACCOUNT_NUMBER_2_5],
                                    @tASIStartAccountNumber35 = [ASI_START_ACCOUNT_NUMBER_3_5],
                                    @tASIEndAccountNumber35   = [ASI_END_ACCOUNT_NUMBER_3_5],
                                    @tASIStartAccountNumber45 = [ASI_START_ACCOUNT_NUMBER_4_5],
                                    @tASIEndAccountNumber45   = [ASI_END_ACCOUNT_NUMBER_4_5],
                                "
        End If
        ' Segment 6 parts for all four criteria. A block added or removed here must be matched in
        ' all eight assembly expressions, for the start and end of each criterion.
        If AccountSegment6Exist = True Then
            ' The read that holds these assignments matches one ASIEXP81 row by DEX_ROW_ID, and
            ' only when that row's company is 0 or the looked-up company. If no row passes, no
            ' variable is assigned, these parts included, so all stay NULL. Each clause SELECT
            ' filters on the same row ID and company, so its clause also stays NULL and the
            ' cleanup step turns it into ''. The final row then holds empty strings for the
            ' filter, clauses, field names, values and data types, while the SMALLINT and TINYINT
            ' search-type and comparison columns coalesce '' to 0.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber16 = [ASI_START_ACCOUNT_NUMBER_1_6],
                                    @tASIEndAccountNumber16   = [ASI_END_ACCOUNT_NUMBER_1_6],
                                    @tASIStartAccountNumber26 = [ASI_START_ACCOUNT_NUMBER_2_6],
                                    @tASIEndAccountNumber26   = [ASI_END_ACCOUNT_NUMBER_2_6],
                                    @tASIStartAccountNumber36 = [ASI_START_ACCOUNT_NUMBER_3_6],
                                    @tASIEndAccountNumber36   = [ASI_END_ACCOUNT_NUMBER_3_6],
                                    @tASIStartAccountNumber46 = [ASI_START_ACCOUNT_NUMBER_4_6],
                                    @tASIEndAccountNumber46   = [ASI_END_ACCOUNT_NUMBER_4_6],
                                "
        End If
        ' Segment 7 parts for all four criteria. Each block is appended independently, so any
        ' subset of segment flags produces a valid list as long as every block keeps its trailing
        ' comma.
        If AccountSegment7Exist = True Then
            ' Once assembled, a value enters its clause through Replace(@dStartValue, '''',
            ' ''''''), which doubles every single quote, so an apostrophe inside a part stays
            ' within the quoted literal. For search type 2, a start value of 100-20 gives the
            ' clause text [Name] = '100-20', where Name is the display name with its single quotes
            ' removed. The unescaped value is also returned on its own in TGPW1_Value1 through
            ' TGPW4_Value1, so callers receive both forms.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber17 = [ASI_START_ACCOUNT_NUMBER_1_7],
                                    @tASIEndAccountNumber17   = [ASI_END_ACCOUNT_NUMBER_1_7],
                                    @tASIStartAccountNumber27 = [ASI_START_ACCOUNT_NUMBER_2_7],
                                    @tASIEndAccountNumber27   = [ASI_END_ACCOUNT_NUMBER_2_7],
                                    @tASIStartAccountNumber37 = [ASI_START_ACCOUNT_NUMBER_3_7],
                                    @tASIEndAccountNumber37   = [ASI_END_ACCOUNT_NUMBER_3_7],
                                    @tASIStartAccountNumber47 = [ASI_START_ACCOUNT_NUMBER_4_7],
                                    @tASIEndAccountNumber47   = [ASI_END_ACCOUNT_NUMBER_4_7],
                                "
        End If
        ' Segment 8 parts for all four criteria. These are loaded whatever the field's data type,
        ' but they are only used for account-type criteria with search types 2, 4, 5, 6 or 7.
        If AccountSegment8Exist = True Then
            ' Only some search types use the assembled values: 2 gives '=', 4 gives BETWEEN start
            ' AND end, 5 gives '<>', 6 gives '>' and 7 gives '<'. Only type 4 reads the end value.
            ' Example: criterion 1 with type 4, start '100-20' and end '199-20' produces [Name]
            ' BETWEEN '100-20' AND '199-20'. When the criterion's field-comparison flag is
            ' nonzero, neither value enters the clause. The field is then compared with a second
            ' field's display name taken from the left-joined ADH00101 rows.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber18 = [ASI_START_ACCOUNT_NUMBER_1_8],
                                    @tASIEndAccountNumber18   = [ASI_END_ACCOUNT_NUMBER_1_8],
                                    @tASIStartAccountNumber28 = [ASI_START_ACCOUNT_NUMBER_2_8],
                                    @tASIEndAccountNumber28   = [ASI_END_ACCOUNT_NUMBER_2_8],
                                    @tASIStartAccountNumber38 = [ASI_START_ACCOUNT_NUMBER_3_8],
                                    @tASIEndAccountNumber38   = [ASI_END_ACCOUNT_NUMBER_3_8],
                                    @tASIStartAccountNumber48 = [ASI_START_ACCOUNT_NUMBER_4_8],
                                    @tASIEndAccountNumber48   = [ASI_END_ACCOUNT_NUMBER_4_8],
                                "
        End If
        ' Segment 9 is the last segment block. The fragment appended after it starts with more
        ' assignments, so its trailing comma, and the first string's trailing comma when no
        ' segment exists, is always followed by another item.
        If AccountSegment9Exist = True Then
            ' The clauses built from these values are joined in criterion order 1 to 4, and empty
            ' ones are skipped. They are joined with ' OR ' when the favourite's search logic type
            ' is 2, and with ' AND ' for any other value, NULL included, because the IIF test is
            ' then not true. Example: clauses A, empty, C, D give 'A AND C AND D' under type 1 and
            ' 'A OR C OR D' under type 2. No parentheses are placed around the joined clauses.
            GetFromGP_WhereSLD = GetFromGP_WhereSLD & "
                                    @tASIStartAccountNumber19 = [ASI_START_ACCOUNT_NUMBER_1_9],
                                    @tASIEndAccountNumber19   = [ASI_END_ACCOUNT_NUMBER_1_9],
                                    @tASIStartAccountNumber29 = [ASI_START_ACCOUNT_NUMBER_2_9],
                                    @tASIEndAccountNumber29   = [ASI_END_ACCOUNT_NUMBER_2_9],
                                    @tASIStartAccountNumber39 = [ASI_START_ACCOUNT_NUMBER_3_9],
                                    @tASIEndAccountNumber39   = [ASI_END_ACCOUNT_NUMBER_3_9],
                                    @tASIStartAccountNumber49 = [ASI_START_ACCOUNT_NUMBER_4_9],
                                    @tASIEndAccountNumber49   = [ASI_END_ACCOUNT_NUMBER_4_9],
                                "
        End If
        ' The four criteria share @tDataType, @ProcStartDate, @ProcEndDate, @dStartValue and
        ' @dEndValue, and each criterion overwrites them. Each criterion's steps must therefore
        ' stay in this order: data type lookup, date token resolution, value selection, account
        ' assembly, and then its own clause SELECT. Moving any step of one criterion past the
        ' clause SELECT of another makes that clause read the other criterion's values.
        GetFromGP_WhereSLD = GetFromGP_WhereSLD &
            "            @tASIEndDateTokenDDL1 = [ASI_End_Date_Token_DDL_1],
                                   @tASIEndDateTokenDDL2 = [ASI_End_Date_Token_DDL_2],
                                   @tASIEndDateTokenDDL3 = [ASI_End_Date_Token_DDL_3],
                                   @tASIEndDateTokenDDL4 = [ASI_End_Date_Token_DDL_4],
                                   @tASIEndDate1 = [ASI_End_Date_1],
                                   @tASIEndDate2 = [ASI_End_Date_2],
                                   @tASIEndDate3 = [ASI_End_Date_3],
                                   @tASIEndDate4 = [ASI_End_Date_4],
                                   @tASIEndDDL1 = [ASI_End_DDL_1],
                                   @tASIEndDDL2 = [ASI_End_DDL_2],
                                   @tASIEndDDL3 = [ASI_End_DDL_3],
                                   @tASIEndDDL4 = [ASI_End_DDL_4],
                                   @tASIStringEnd1 = [ASI_String_End_1],
                                   @tASIStringEnd2 = [ASI_String_End_2],
                                   @tASIStringEnd3 = [ASI_String_End_3],
                                   @tASIStringEnd4 = [ASI_String_End_4],
                                   @tASISearchFromStr1 = [ASI_Search_From_Str_1],
                                   @tASISearchFromStr2 = [ASI_Search_From_Str_2],
                                   @tASISearchFromStr3 = [ASI_Search_From_Str_3],
                                   @tASISearchFromStr4 = [ASI_Search_From_Str_4],
                                   @tASISearchToStr1 = [ASI_Search_To_Str_1],
                                   @tASISearchToStr2 = [ASI_Search_To_Str_2],
                                   @tASISearchToStr3 = [ASI_Search_To_Str_3],
                                   @tASISearchToStr4 = [ASI_Search_To_Str_4],
                                   @tASISearchLogicType = [ASI_Search_Logic_Type],
                                   @tASIMaxRecords = [ASI_Max_Records],
                                   @tASISortDictID = [ASI_Sort_Dict_ID],
                                   @tASISortField = [ASI_Sort_Field],
                                   @tASISortType = [ASI_Sort_Type],
                                   @tASIFieldComparison1 = [ASI_Field_Comparison_1],
                                   @tASIFieldComparison2 = [ASI_Field_Comparison_2],
                                   @tASIFieldComparison3 = [ASI_Field_Comparison_3],
                                   @tASIFieldComparison4 = [ASI_Field_Comparison_4],
                                   @tASIStartCompFieldID1 = [ASI_Start_Comp_Field_ID_1],
                                   @tASIStartCompFieldID2 = [ASI_Start_Comp_Field_ID_2],
                                   @tASIStartCompFieldID3 = [ASI_Start_Comp_Field_ID_3],
                                   @tASIStartCompFieldID4 = [ASI_Start_Comp_Field_ID_4],
                                   @tASIStartCompFieldDic1 = [ASI_Start_Comp_Field_Dic_1],
                                   @tASIStartCompFieldDic2 = [ASI_Start_Comp_Field_Dic_2],
                                   @tASIStartCompFieldDic3 = [ASI_Start_Comp_Field_Dic_3],
                                   @tASIStartCompFieldDic4 = [ASI_Start_Comp_Field_Dic_4],
                                   @tASIEndCompFieldID1 = [ASI_End_Comp_Field_ID_1],
                                   @tASIEndCompFieldID2 = [ASI_End_Comp_Field_ID_2],
                                   @tASIEndCompFieldID3 = [ASI_End_Comp_Field_ID_3],
                                   @tASIEndCompFieldID4 = [ASI_End_Comp_Field_ID_4],
                                   @tASIEndCompFieldDict1 = [ASI_End_Comp_Field_Dict_1],
                                   @tASIEndCompFieldDict2 = [ASI_End_Comp_Field_Dict_2],
                                   @tASIEndCompFieldDict3 = [ASI_End_Comp_Field_Dict_3],
                                   @tASIEndCompFieldDict4 = [ASI_End_Comp_Field_Dict_4],
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & ".dbo.ASIEXP81 A81
                            WHERE  
                                     ASI_Favorite_Dict_ID IN ( @DictionaryID )
                                   AND CMPANYID IN ( 0, @CompanyID )
                                   AND A81.DEX_ROW_ID = " & A81RowID.ToString & "

                            SELECT TOP 1 @tDataType = ASI_Field_Datatype,
                                         @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & ".dbo.ADH00101
                            WHERE  ASI_Favorite_Type = @tASIFavoriteType
                                   AND ASI_Sequence = @tASIFieldList1-1
                                   AND ASI_Favorite_Dict_ID IN ( @DictionaryID )
                                   

                            SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL1
                                                      WHEN 1 THEN @tASIStartDate1
                                                      WHEN 2 THEN @dp_CurrentDate
                                                      WHEN 3 THEN @dp_BeginingofWeek
                                                      WHEN 4 THEN @dp_EndofWeek
                                                      WHEN 5 THEN @dp_BeginingofMonth
                                                      WHEN 6 THEN @dp_EndofMonth
                                                      WHEN 7 THEN @dp_BeginningofPeriod
                                                      WHEN 8 THEN @dp_EndofPeriod
                                                      WHEN 9 THEN @dp_BeginningofQuarter
                                                      WHEN 10 THEN @dp_EndofQuarter
                                                      WHEN 11 THEN @dp_BeginningofCalendarYear
                                                      WHEN 12 THEN @dp_EndofCalendarYear
                                                      WHEN 13 THEN @dp_BeginningofFiscalYear
                                                      WHEN 14 THEN @dp_EndofFiscalYear
                                                      WHEN 15 THEN @dp_PriorMonth
                                                      WHEN 16 THEN @dp_NextMonth
                                                      WHEN 17 THEN @dp_PriorPeriod
                                                      WHEN 18 THEN @dp_NextPeriod
                                                    END

                            SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL1
                                                    WHEN 1 THEN @tASIEndDate1
                                                    WHEN 2 THEN @dp_CurrentDate
                                                    WHEN 3 THEN @dp_BeginingofWeek
                                                    WHEN 4 THEN @dp_EndofWeek
                                                    WHEN 5 THEN @dp_BeginingofMonth
                                                    WHEN 6 THEN @dp_EndofMonth
                                                    WHEN 7 THEN @dp_BeginningofPeriod
                                                    WHEN 8 THEN @dp_EndofPeriod
                                                    WHEN 9 THEN @dp_BeginningofQuarter
                                                    WHEN 10 THEN @dp_EndofQuarter
                                                    WHEN 11 THEN @dp_BeginningofCalendarYear
                                                    WHEN 12 THEN @dp_EndofCalendarYear
                                                    WHEN 13 THEN @dp_BeginningofFiscalYear
                                                    WHEN 14 THEN @dp_EndofFiscalYear
                                                    WHEN 15 THEN @dp_PriorMonth
                                                    WHEN 16 THEN @dp_NextMonth
                                                    WHEN 17 THEN @dp_PriorPeriod
                                                    WHEN 18 THEN @dp_NextPeriod
                                                  END

                            SELECT @dStartValue = @ProcStartDate

                            SELECT @dEndValue = @ProcEndDate

                            SELECT @dStartValue = Rtrim(CASE @tDataType
                                                          WHEN 0 THEN @tASIStringStart1
                                                          WHEN 1 THEN @tASIStringStart1
                                                          WHEN 2 THEN @tASIStringStart1
                                                          WHEN 3 THEN CONVERT(VARCHAR(15), @ProcStartDate)
                                                          WHEN 4 THEN @tASIStringStart1
                                                          WHEN 5 THEN @tASIStringStart1
                                                          WHEN 6 THEN IIF(@tASIStartDDL1 = 1, 'Yes', 'No')
                                                          WHEN 7 THEN @tASISearchFromStr1
                                                          WHEN 8 THEN @tASIStringStart1
                                                          WHEN 9 THEN @tASIStringStart1
                                                          WHEN 12 THEN @tASIStringStart1
                                                          WHEN 17 THEN @tASIStringStart1
                                                        END)

                            SELECT @dEndValue = Rtrim(CASE @tDataType
                                                        WHEN 0 THEN @tASIStringEnd1
                                                        WHEN 1 THEN @tASIStringEnd1
                                                        WHEN 2 THEN @tASIStringEnd1
                                                        WHEN 3 THEN CONVERT(VARCHAR(15), @ProcEndDate)
                                                        WHEN 4 THEN @tASIStringEnd1
                                                        WHEN 5 THEN @tASIStringEnd1
                                                        WHEN 6 THEN IIF(@tASIEndDDL1 = 1, 'Yes', 'No')
                                                        WHEN 7 THEN @tASISearchToStr1
                                                        WHEN 8 THEN @tASIStringEnd1
                                                        WHEN 9 THEN @tASIStringEnd1
                                                        WHEN 12 THEN @tASIStringEnd1
                                                        WHEN 17 THEN @tASIStringEnd1
                                                      END)

                            IF @tASISearchType1 IN (2,4,5,6,7) AND @tDataType = 9
                                BEGIN
                                    SELECT @dStartValue = 
                                                    RTRIM(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber11,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber12,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber13,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber14,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber15,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber16,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber17,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber18,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber19,@tSegmentSize9))", "") & "
                                            )
                                    SELECT @dEndValue = 
                                                RTRIM(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber11,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber12,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber13,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber14,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber15,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber16,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber17,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber18,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber19,@tSegmentSize9))", "") & "
                                            )
                                END

                            SELECT @TGPWhere1 = '['
                                                + Replace(Rtrim(A101.ADHFieldDisplayName), '''', '')
                                                + ']' + CASE ASI_Field_Comparison_1 
                                                            WHEN 0 THEN 
                                                                CASE ASI_Search_Type_1 
                                                                    WHEN 1 THEN ' LIKE ''%' + Replace(@dStartValue, '''', '''''') + '%''' 
                                                                    WHEN 2 THEN ' = ''' + Replace(@dStartValue, '''', '''''') + '''' 
                                                                    WHEN 3 THEN ' LIKE ''' + Replace(@dStartValue, '''', '''''') + '%''' 
                                                                    WHEN 4 THEN ' BETWEEN ''' + Replace(@dStartValue, '''', '''''') + ''' AND ''' + Replace(@dEndValue, '''', '''''') + '''' 
                                                                    WHEN 5 THEN ' <> ''' + Replace(@dStartValue, '''', '''''') + '''' 
                                                                    WHEN 6 THEN ' > ''' + Replace(@dStartValue, '''', '''''') + '''' 
                                                                    WHEN 7 THEN ' < ''' + Replace(@dStartValue, '''', '''''') + '''' 
                                                                END 
                                                             ELSE 
                                                                CASE ASI_Search_Type_1 
                                                                    WHEN 1 THEN ' LIKE ''%''' + '+[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' 
                                                                    WHEN 2 THEN ' = ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' 
                                                                    WHEN 3 THEN ' LIKE ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' 
                                                                    WHEN 4 THEN ' BETWEEN ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + ' AND ' + '[' + Rtrim(A101_2.ADHFieldDisplayName) + ']' + '' 
                                                                    WHEN 5 THEN ' <> ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' 
                                                                    WHEN 6 THEN ' > ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' 
                                                                    WHEN 7 THEN ' < ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' 
                                                                END 
                                                        END,
                                   @TGPW1_Field1	= Replace(Rtrim(A101.ADHFieldDisplayName), '''', ''),
                                   @TGPW1_Comparison= ASI_Field_Comparison_1,
                                   @TGPW1_Value1	= @dStartValue,
                                   @TGPW1_Value2	= @dEndValue,
                                   @TGPW1_Field2	= REPLACE(Rtrim(A101_1.ADHFieldDisplayName), '''', ''),
                                   @TGPW1_DataType  = A101.ASI_Field_Datatype,
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81
                                   JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101
                                     ON A101.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                        AND A101.ASI_Sequence = A81.ASI_Field_List_1 -1
                                        AND A101.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                        AND A81.ASI_Field_Dict_ID_1 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_1
                                          ON A101_1.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_1.ASI_Sequence = A81.ASI_Start_Comp_Field_ID_1-1
                                             AND A101_1.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_1 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_2
                                          ON A101_2.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_2.ASI_Sequence = A81.ASI_End_Comp_Field_ID_1-1
                                             AND A101_2.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_1 IN ( @DictionaryID )
                            WHERE  
                                     A81.CMPANYID IN ( 0, @CompanyID )
                                   AND ASI_Field_List_1 <> 0
                                   AND A81.DEX_ROW_ID = " & A81RowID.ToString & "

                            SELECT TOP 1 @tDataType = ASI_Field_Datatype,
                                         @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & ".dbo.ADH00101
                            WHERE  ASI_Favorite_Type = @tASIFavoriteType
                                   AND ASI_Sequence = @tASIFieldList2-1
                                   AND ASI_Favorite_Dict_ID IN ( @DictionaryID )

                            SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL2
                                                      WHEN 1 THEN @tASIStartDate2
                                                      WHEN 2 THEN @dp_CurrentDate
                                                      WHEN 3 THEN @dp_BeginingofWeek
                                                      WHEN 4 THEN @dp_EndofWeek
                                                      WHEN 5 THEN @dp_BeginingofMonth
                                                      WHEN 6 THEN @dp_EndofMonth
                                                      WHEN 7 THEN @dp_BeginningofPeriod
                                                      WHEN 8 THEN @dp_EndofPeriod
                                                      WHEN 9 THEN @dp_BeginningofQuarter
                                                      WHEN 10 THEN @dp_EndofQuarter
                                                      WHEN 11 THEN @dp_BeginningofCalendarYear
                                                      WHEN 12 THEN @dp_EndofCalendarYear
                                                      WHEN 13 THEN @dp_BeginningofFiscalYear
                                                      WHEN 14 THEN @dp_EndofFiscalYear
                                                      WHEN 15 THEN @dp_PriorMonth
                                                      WHEN 16 THEN @dp_NextMonth
                                                      WHEN 17 THEN @dp_PriorPeriod
                                                      WHEN 18 THEN @dp_NextPeriod
                                                    END

                            SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL2
                                                    WHEN 1 THEN @tASIEndDate2
                                                    WHEN 2 THEN @dp_CurrentDate
                                                    WHEN 3 THEN @dp_BeginingofWeek
                                                    WHEN 4 THEN @dp_EndofWeek
                                                    WHEN 5 THEN @dp_BeginingofMonth
                                                    WHEN 6 THEN @dp_EndofMonth
                                                    WHEN 7 THEN @dp_BeginningofPeriod
                                                    WHEN 8 THEN @dp_EndofPeriod
                                                    WHEN 9 THEN @dp_BeginningofQuarter
                                                    WHEN 10 THEN @dp_EndofQuarter
                                                    WHEN 11 THEN @dp_BeginningofCalendarYear
                                                    WHEN 12 THEN @dp_EndofCalendarYear
                                                    WHEN 13 THEN @dp_BeginningofFiscalYear
                                                    WHEN 14 THEN @dp_EndofFiscalYear
                                                    WHEN 15 THEN @dp_PriorMonth
                                                    WHEN 16 THEN @dp_NextMonth
                                                    WHEN 17 THEN @dp_PriorPeriod
                                                    WHEN 18 THEN @dp_NextPeriod
                                                  END

                            SELECT @dStartValue = @ProcStartDate

                            SELECT @dEndValue = @ProcEndDate

                            SELECT @dStartValue = Rtrim(CASE @tDataType
                                                          WHEN 0 THEN @tASIStringStart2
                                                          WHEN 1 THEN @tASIStringStart2
                                                          WHEN 2 THEN @tASIStringStart2
                                                          WHEN 3 THEN CONVERT(VARCHAR(15), @ProcStartDate)
                                                          WHEN 4 THEN @tASIStringStart2
                                                          WHEN 5 THEN @tASIStringStart2
                                                          WHEN 6 THEN IIF(@tASIStartDDL2 = 1, 'Yes', 'No')
                                                          WHEN 7 THEN @tASISearchFromStr2
                                                          WHEN 8 THEN @tASIStringStart2
                                                          WHEN 9 THEN @tASIStringStart2
                                                          WHEN 12 THEN @tASIStringStart2
                                                          WHEN 17 THEN @tASIStringStart2
                                                        END)

                            SELECT @dEndValue = Rtrim(CASE @tDataType
                                                        WHEN 0 THEN @tASIStringEnd2
                                                        WHEN 1 THEN @tASIStringEnd2
                                                        WHEN 2 THEN @tASIStringEnd2
                                                        WHEN 3 THEN CONVERT(VARCHAR(15), @ProcEndDate)
                                                        WHEN 4 THEN @tASIStringEnd2
                                                        WHEN 5 THEN @tASIStringEnd2
                                                        WHEN 6 THEN IIF(@tASIEndDDL2 = 1, 'Yes', 'No')
                                                        WHEN 7 THEN @tASISearchToStr2
                                                        WHEN 8 THEN @tASIStringEnd2
                                                        WHEN 9 THEN @tASIStringEnd2
                                                        WHEN 12 THEN @tASIStringEnd2
                                                        WHEN 17 THEN @tASIStringEnd2
                                                      END)


                            IF @tASISearchType2 IN (2,4,5,6,7) AND @tDataType = 9
                                BEGIN
                                    SELECT @dStartValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber21,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber22,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber23,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber24,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber25,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber26,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber27,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber28,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber29,@tSegmentSize9))", "") & "
                                            )
                                    SELECT @dEndValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber21,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber22,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber23,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber24,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber25,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber26,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber27,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber28,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber29,@tSegmentSize9))", "") & "
                                            )
                                END

                            SELECT @TGPWhere2 = '['
                                                + Replace(Rtrim(A101.ADHFieldDisplayName), '''', '')
                                                + ']' + CASE ASI_Field_Comparison_2 WHEN 0 THEN CASE ASI_Search_Type_2 WHEN 1 THEN ' LIKE ''%' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 2 THEN ' = ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 3 THEN ' LIKE ''' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 4 THEN ' BETWEEN ''' +
                                                       Replace(@dStartValue, '''', '''''') + ''' AND ''' + Replace(@dEndValue, '''', '''''') + '''' WHEN 5 THEN ' <> ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 6 THEN ' > ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 7 THEN ' < ''' + Replace(@dStartValue, '''', '''''') + '''' END ELSE CASE ASI_Search_Type_2 WHEN 1 THEN
                                                ' LIKE ''%''' +
                                                       '+[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 2 THEN ' = ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 3 THEN ' LIKE ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 4 THEN ' BETWEEN ' + '[' +
                                                       Rtrim(A101_1.ADHFieldDisplayName) + ']' + ' AND ' + '[' + Rtrim(A101_2.ADHFieldDisplayName) + ']' + '' WHEN 5 THEN ' <> ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 6 THEN ' > ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 7
                                                THEN
                                                       ' < ' + '[' + Rtrim(
                                                       A101_1.ADHFieldDisplayName) + ']' + '' END END,
                                   @TGPW2_Field1	= Replace(Rtrim(A101.ADHFieldDisplayName), '''', ''),
                                   @TGPW2_Comparison= ASI_Field_Comparison_2,
                                   @TGPW2_Value1	= @dStartValue,
                                   @TGPW2_Value2	= @dEndValue,
                                   @TGPW2_Field2	= Replace(Rtrim(A101_1.ADHFieldDisplayName), '''', ''),
                                   @TGPW2_DataType  = A101.ASI_Field_Datatype,
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81
                                   JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101
                                     ON A101.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                        AND A101.ASI_Sequence = A81.ASI_Field_List_2-1
                                        AND A101.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                        AND A81.ASI_Field_Dict_ID_2 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_1
                                          ON A101_1.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_1.ASI_Sequence = A81.ASI_Start_Comp_Field_ID_2-1
                                             AND A101_1.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_2 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_2
                                          ON A101_2.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_2.ASI_Sequence = A81.ASI_End_Comp_Field_ID_2-1
                                             AND A101_2.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_2 IN ( @DictionaryID )
                            WHERE  
                                     A81.CMPANYID IN ( 0, @CompanyID )
                                   AND ASI_Field_List_2 <> 0
                                   AND A81.DEX_ROW_ID = " & A81RowID.ToString & "

                            SELECT TOP 1 @tDataType = ASI_Field_Datatype,
                                         @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & ".dbo.ADH00101
                            WHERE  ASI_Favorite_Type = @tASIFavoriteType
                                   AND ASI_Sequence = @tASIFieldList3-1
                                   AND ASI_Favorite_Dict_ID IN ( @DictionaryID )

                            SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL3
                                                      WHEN 1 THEN @tASIStartDate3
                                                      WHEN 2 THEN @dp_CurrentDate
                                                      WHEN 3 THEN @dp_BeginingofWeek
                                                      WHEN 4 THEN @dp_EndofWeek
                                                      WHEN 5 THEN @dp_BeginingofMonth
                                                      WHEN 6 THEN @dp_EndofMonth
                                                      WHEN 7 THEN @dp_BeginningofPeriod
                                                      WHEN 8 THEN @dp_EndofPeriod
                                                      WHEN 9 THEN @dp_BeginningofQuarter
                                                      WHEN 10 THEN @dp_EndofQuarter
                                                      WHEN 11 THEN @dp_BeginningofCalendarYear
                                                      WHEN 12 THEN @dp_EndofCalendarYear
                                                      WHEN 13 THEN @dp_BeginningofFiscalYear
                                                      WHEN 14 THEN @dp_EndofFiscalYear
                                                      WHEN 15 THEN @dp_PriorMonth
                                                      WHEN 16 THEN @dp_NextMonth
                                                      WHEN 17 THEN @dp_PriorPeriod
                                                      WHEN 18 THEN @dp_NextPeriod
                                                    END

                            SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL3
                                                    WHEN 1 THEN @tASIEndDate3
                                                    WHEN 2 THEN @dp_CurrentDate
                                                    WHEN 3 THEN @dp_BeginingofWeek
                                                    WHEN 4 THEN @dp_EndofWeek
                                                    WHEN 5 THEN @dp_BeginingofMonth
                                                    WHEN 6 THEN @dp_EndofMonth
                                                    WHEN 7 THEN @dp_BeginningofPeriod
                                                    WHEN 8 THEN @dp_EndofPeriod
                                                    WHEN 9 THEN @dp_BeginningofQuarter
                                                    WHEN 10 THEN @dp_EndofQuarter
                                                    WHEN 11 THEN @dp_BeginningofCalendarYear
                                                    WHEN 12 THEN @dp_EndofCalendarYear
                                                    WHEN 13 THEN @dp_BeginningofFiscalYear
                                                    WHEN 14 THEN @dp_EndofFiscalYear
                                                    WHEN 15 THEN @dp_PriorMonth
                                                    WHEN 16 THEN @dp_NextMonth
                                                    WHEN 17 THEN @dp_PriorPeriod
                                                    WHEN 18 THEN @dp_NextPeriod
                                                  END

                            SELECT @dStartValue = @ProcStartDate

                            SELECT @dEndValue = @ProcEndDate

                            SELECT @dStartValue = Rtrim(CASE @tDataType
                                                          WHEN 0 THEN @tASIStringStart3
                                                          WHEN 1 THEN @tASIStringStart3
                                                          WHEN 2 THEN @tASIStringStart3
                                                          WHEN 3 THEN CONVERT(VARCHAR(15), @ProcStartDate)
                                                          WHEN 4 THEN @tASIStringStart3
                                                          WHEN 5 THEN @tASIStringStart3
                                                          WHEN 6 THEN IIF(@tASIStartDDL3 = 1, 'Yes', 'No')
                                                          WHEN 7 THEN @tASISearchFromStr3
                                                          WHEN 8 THEN @tASIStringStart3
                                                          WHEN 9 THEN @tASIStringStart3
                                                          WHEN 12 THEN @tASIStringStart3
                                                          WHEN 17 THEN @tASIStringStart3
                                                        END)

                            SELECT @dEndValue = Rtrim(CASE @tDataType
                                                        WHEN 0 THEN @tASIStringEnd3
                                                        WHEN 1 THEN @tASIStringEnd3
                                                        WHEN 2 THEN @tASIStringEnd3
                                                        WHEN 3 THEN CONVERT(VARCHAR(15), @ProcEndDate)
                                                        WHEN 4 THEN @tASIStringEnd3
                                                        WHEN 5 THEN @tASIStringEnd3
                                                        WHEN 6 THEN IIF(@tASIEndDDL3 = 1, 'Yes', 'No')
                                                        WHEN 7 THEN @tASISearchToStr3
                                                        WHEN 8 THEN @tASIStringEnd3
                                                        WHEN 9 THEN @tASIStringEnd3
                                                        WHEN 12 THEN @tASIStringEnd3
                                                        WHEN 17 THEN @tASIStringEnd3
                                                      END)

                            IF @tASISearchType3 IN (2,4,5,6,7) AND @tDataType = 9
                                BEGIN
                                    SELECT @dStartValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber31,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber32,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber33,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber34,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber35,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber36,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber37,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber38,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber39,@tSegmentSize9))", "") & "
                                            )
                                    SELECT @dEndValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber31,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber32,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber33,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber34,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber35,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber36,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber37,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber38,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber39,@tSegmentSize9))", "") & "
                                            )
                                END
                            SELECT @TGPWhere3 = '['
                                                + Replace(Rtrim(A101.ADHFieldDisplayName), '''', '')
                                                + ']' + CASE ASI_Field_Comparison_3 WHEN 0 THEN CASE ASI_Search_Type_3 WHEN 1 THEN ' LIKE ''%' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 2 THEN ' = ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 3 THEN ' LIKE ''' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 4 THEN ' BETWEEN ''' +
                                                       Replace(@dStartValue, '''', '''''') + ''' AND ''' + Replace(@dEndValue, '''', '''''') + '''' WHEN 5 THEN ' <> ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 6 THEN ' > ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 7 THEN ' < ''' + Replace(@dStartValue, '''', '''''') + '''' END ELSE CASE ASI_Search_Type_3 WHEN 1 THEN
                                                ' LIKE ''%''' +
                                                       '+[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 2 THEN ' = ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 3 THEN ' LIKE ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 4 THEN ' BETWEEN ' + '[' +
                                                       Rtrim(A101_1.ADHFieldDisplayName) + ']' + ' AND ' + '[' + Rtrim(A101_2.ADHFieldDisplayName) + ']' + '' WHEN 5 THEN ' <> ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 6 THEN ' > ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 7
                                                THEN
                                                       ' < ' + '[' + Rtrim(
                                                       A101_1.ADHFieldDisplayName) + ']' + '' END END,
                                   @TGPW3_Field1	= Replace(Rtrim(A101.ADHFieldDisplayName), '''', ''),
                                   @TGPW3_Comparison= ASI_Field_Comparison_3,
                                   @TGPW3_Value1	= @dStartValue,
                                   @TGPW3_Value2	= @dEndValue,
                                   @TGPW3_Field2	= Replace(Rtrim(A101_1.ADHFieldDisplayName), '''', ''),
                                   @TGPW3_DataType  = A101.ASI_Field_Datatype,
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81
                                   JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101
                                     ON A101.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                        AND A101.ASI_Sequence = A81.ASI_Field_List_3-1
                                        AND A101.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                        AND A81.ASI_Field_Dict_ID_3 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_1
                                          ON A101_1.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_1.ASI_Sequence = A81.ASI_Start_Comp_Field_ID_3-1
                                             AND A101_1.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_3 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_2
                                          ON A101_2.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_2.ASI_Sequence = A81.ASI_End_Comp_Field_ID_3-1
                                             AND A101_2.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_3 IN ( @DictionaryID )
                            WHERE  
                                     A81.CMPANYID IN ( 0, @CompanyID )
                                   AND ASI_Field_List_3 <> 0
                                   AND A81.DEX_ROW_ID = " & A81RowID.ToString & "

                            SELECT TOP 1 @tDataType = ASI_Field_Datatype,
                                         @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & ".dbo.ADH00101
                            WHERE  ASI_Favorite_Type = @tASIFavoriteType
                                   AND ASI_Sequence = @tASIFieldList4-1
                                   AND ASI_Favorite_Dict_ID IN ( @DictionaryID )

                            SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL4
                                                      WHEN 1 THEN @tASIStartDate4
                                                      WHEN 2 THEN @dp_CurrentDate
                                                      WHEN 3 THEN @dp_BeginingofWeek
                                                      WHEN 4 THEN @dp_EndofWeek
                                                      WHEN 5 THEN @dp_BeginingofMonth
                                                      WHEN 6 THEN @dp_EndofMonth
                                                      WHEN 7 THEN @dp_BeginningofPeriod
                                                      WHEN 8 THEN @dp_EndofPeriod
                                                      WHEN 9 THEN @dp_BeginningofQuarter
                                                      WHEN 10 THEN @dp_EndofQuarter
                                                      WHEN 11 THEN @dp_BeginningofCalendarYear
                                                      WHEN 12 THEN @dp_EndofCalendarYear
                                                      WHEN 13 THEN @dp_BeginningofFiscalYear
                                                      WHEN 14 THEN @dp_EndofFiscalYear
                                                      WHEN 15 THEN @dp_PriorMonth
                                                      WHEN 16 THEN @dp_NextMonth
                                                      WHEN 17 THEN @dp_PriorPeriod
                                                      WHEN 18 THEN @dp_NextPeriod
                                                    END

                            SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL4
                                                    WHEN 1 THEN @tASIEndDate4
                                                    WHEN 2 THEN @dp_CurrentDate
                                                    WHEN 3 THEN @dp_BeginingofWeek
                                                    WHEN 4 THEN @dp_EndofWeek
                                                    WHEN 5 THEN @dp_BeginingofMonth
                                                    WHEN 6 THEN @dp_EndofMonth
                                                    WHEN 7 THEN @dp_BeginningofPeriod
                                                    WHEN 8 THEN @dp_EndofPeriod
                                                    WHEN 9 THEN @dp_BeginningofQuarter
                                                    WHEN 10 THEN @dp_EndofQuarter
                                                    WHEN 11 THEN @dp_BeginningofCalendarYear
                                                    WHEN 12 THEN @dp_EndofCalendarYear
                                                    WHEN 13 THEN @dp_BeginningofFiscalYear
                                                    WHEN 14 THEN @dp_EndofFiscalYear
                                                    WHEN 15 THEN @dp_PriorMonth
                                                    WHEN 16 THEN @dp_NextMonth
                                                    WHEN 17 THEN @dp_PriorPeriod
                                                    WHEN 18 THEN @dp_NextPeriod
                                                  END

                            SELECT @dStartValue = @ProcStartDate

                            SELECT @dEndValue = @ProcEndDate

                            SELECT @dStartValue = Rtrim(CASE @tDataType
                                                          WHEN 0 THEN @tASIStringStart4
                                                          WHEN 1 THEN @tASIStringStart4
                                                          WHEN 2 THEN @tASIStringStart4
                                                          WHEN 3 THEN CONVERT(VARCHAR(15), @ProcStartDate)
                                                          WHEN 4 THEN @tASIStringStart4
                                                          WHEN 5 THEN @tASIStringStart4
                                                          WHEN 6 THEN IIF(@tASIStartDDL4 = 1, 'Yes', 'No')
                                                          WHEN 7 THEN @tASISearchFromStr4
                                                          WHEN 8 THEN @tASIStringStart4
                                                          WHEN 9 THEN @tASIStringStart4
                                                          WHEN 12 THEN @tASIStringStart4
                                                          WHEN 17 THEN @tASIStringStart4
                                                        END)

                            SELECT @dEndValue = Rtrim(CASE @tDataType
                                                        WHEN 0 THEN @tASIStringEnd4
                                                        WHEN 1 THEN @tASIStringEnd4
                                                        WHEN 2 THEN @tASIStringEnd4
                                                        WHEN 3 THEN CONVERT(VARCHAR(15), @ProcEndDate)
                                                        WHEN 4 THEN @tASIStringEnd4
                                                        WHEN 5 THEN @tASIStringEnd4
                                                        WHEN 6 THEN IIF(@tASIEndDDL4 = 1, 'Yes', 'No')
                                                        WHEN 7 THEN @tASISearchToStr4
                                                        WHEN 8 THEN @tASIStringEnd4
                                                        WHEN 9 THEN @tASIStringEnd4
                                                        WHEN 12 THEN @tASIStringEnd4
                                                        WHEN 17 THEN @tASIStringEnd4
                                                      END)

                            IF @tASISearchType4 IN (2,4,5,6,7) AND @tDataType = 9
                                BEGIN
                                    SELECT @dStartValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber41,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber42,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber43,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber44,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber45,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber46,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber47,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber48,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber49,@tSegmentSize9))", "") & "
                                            )
                                    SELECT @dEndValue = 
                                        Rtrim(''
                                                " & If(AccountSegment1Exist = True, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber41,@tSegmentSize1))", "") & "
                                                " & If(AccountSegment2Exist = True, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber42,@tSegmentSize2))", "") & "
                                                " & If(AccountSegment3Exist = True, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber43,@tSegmentSize3))", "") & "
                                                " & If(AccountSegment4Exist = True, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber44,@tSegmentSize4))", "") & "
                                                " & If(AccountSegment5Exist = True, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber45,@tSegmentSize5))", "") & "
                                                " & If(AccountSegment6Exist = True, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber46,@tSegmentSize6))", "") & "
                                                " & If(AccountSegment7Exist = True, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber47,@tSegmentSize7))", "") & "
                                                " & If(AccountSegment8Exist = True, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber48,@tSegmentSize8))", "") & "
                                                " & If(AccountSegment9Exist = True, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber49,@tSegmentSize9))", "") & "
                                            )
                                END

                            SELECT @TGPWhere4 = '['
                                                + Replace(Rtrim(A101.ADHFieldDisplayName), '''', '')
                                                + ']' + CASE ASI_Field_Comparison_4 WHEN 0 THEN CASE ASI_Search_Type_4 WHEN 1 THEN ' LIKE ''%' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 2 THEN ' = ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 3 THEN ' LIKE ''' + Replace(@dStartValue, '''', '''''') + '%''' WHEN 4 THEN ' BETWEEN ''' +
                                                       Replace(@dStartValue, '''', '''''') + ''' AND ''' + Replace(@dEndValue, '''', '''''') + '''' WHEN 5 THEN ' <> ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 6 THEN ' > ''' + Replace(@dStartValue, '''', '''''') + '''' WHEN 7 THEN ' < ''' + Replace(@dStartValue, '''', '''''') + '''' END ELSE CASE ASI_Search_Type_4 WHEN 1 THEN
                                                ' LIKE ''%''' +
                                                       '+[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 2 THEN ' = ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 3 THEN ' LIKE ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']+' + '''%''' WHEN 4 THEN ' BETWEEN ' + '[' +
                                                       Rtrim(A101_1.ADHFieldDisplayName) + ']' + ' AND ' + '[' + Rtrim(A101_2.ADHFieldDisplayName) + ']' + '' WHEN 5 THEN ' <> ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 6 THEN ' > ' + '[' + Rtrim(A101_1.ADHFieldDisplayName) + ']' + '' WHEN 7
                                                THEN
                                                       ' < ' + '[' + Rtrim(
                                                       A101_1.ADHFieldDisplayName) + ']' + '' END END,
                                   @TGPW4_Field1	= Replace(Rtrim(A101.ADHFieldDisplayName), '''', ''),
                                   @TGPW4_Comparison= ASI_Field_Comparison_4,
                                   @TGPW4_Value1	= @dStartValue,
                                   @TGPW4_Value2	= @dEndValue,
                                   @TGPW4_Field2	= REPLACE(Rtrim(A101_1.ADHFieldDisplayName), '''', ''),
                                   @TGPW4_DataType  = A101.ASI_Field_Datatype,
                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')
                            FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81
                                   JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101
                                     ON A101.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                        AND A101.ASI_Sequence = A81.ASI_Field_List_4-1
                                        AND A101.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                        AND A81.ASI_Field_Dict_ID_4 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_1
                                          ON A101_1.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_1.ASI_Sequence = A81.ASI_Start_Comp_Field_ID_4-1
                                             AND A101_1.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_4 IN ( @DictionaryID )
                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..ADH00101 A101_2
                                          ON A101_2.ASI_Favorite_Type = A81.ASI_Favorite_Type
                                             AND A101_2.ASI_Sequence = A81.ASI_End_Comp_Field_ID_4-1
                                             AND A101_2.ASI_Favorite_Dict_ID = A81.ASI_Favorite_Dict_ID
                                             AND A81.ASI_Field_Dict_ID_4 IN ( @DictionaryID )
                            WHERE  
                                     A81.CMPANYID IN ( 0, @CompanyID )
                                   AND ASI_Field_List_4 <> 0
                                   AND A81.DEX_ROW_ID = " & A81RowID.ToString & "

                            SELECT @TGPWhere1 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere1, '')) <> '', @TGPWhere1, ''))

                            SELECT @TGPWhere2 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere2, '')) <> '', @TGPWhere2, ''))

                            SELECT @TGPWhere3 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere3, '')) <> '', @TGPWhere3, ''))

                            SELECT @TGPWhere4 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere4, '')) <> '', @TGPWhere4, ''))

                            SELECT @TGPWhere = ''

                            SELECT @TGPWhere = @TGPWhere1

                            IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE2) <> ''
                              SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere2
                            ELSE IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE2) <> ''
                              SELECT @TGPWhere = @TGPWhere2

                            IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE3) <> ''
                              SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere3
                            ELSE IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE3) <> ''
                              SELECT @TGPWhere = @TGPWhere3

                            IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE4) <> ''
                              SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere4
                            ELSE IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE4) <> ''
                              SELECT @TGPWhere = @TGPWhere4

                             SELECT Coalesce(@TGPWhere, '') TGPWhere
								, Coalesce(@TGPWhere1, '') TGPWhere1
								, Coalesce(@TGPW1_Field1, '') TGPW1_Field1
								, Coalesce(@tASISearchType1, '') SearchType1
								, Coalesce(@tASIFieldComparison1, '') FieldComparison1
								, Coalesce(@TGPW1_Field2, '') TGPW1_Field2
								, Coalesce(@TGPW1_Value1, '') TGPW1_Value1
								, Coalesce(@TGPW1_Value2, '') TGPW1_Value2
								, Coalesce(@TGPW1_DataType, '') TGPW1_DataType 

								, Coalesce(@TGPWhere2, '')	TGPWhere2
								, Coalesce(@TGPW2_Field1, '') TGPW2_Field1
								, Coalesce(@tASISearchType2, '') SearchType2
								, Coalesce(@tASIFieldComparison2, '') FieldComparison2
								, Coalesce(@TGPW2_Field2, '') TGPW2_Field2
								, Coalesce(@TGPW2_Value1, '') TGPW2_Value1
								, Coalesce(@TGPW2_Value2, '') TGPW2_Value2
								, Coalesce(@TGPW2_DataType, '') TGPW2_DataType 

								, Coalesce(@TGPWhere3, '') TGPWhere3
								, Coalesce(@TGPW3_Field1, '') TGPW3_Field1
								, Coalesce(@tASISearchType3, '') SearchType3
								, Coalesce(@tASIFieldComparison3, '') FieldComparison3
								, Coalesce(@TGPW3_Field2, '') TGPW3_Field2
								, Coalesce(@TGPW3_Value1, '') TGPW3_Value1
								, Coalesce(@TGPW3_Value2, '') TGPW3_Value2
								, Coalesce(@TGPW3_DataType, '') TGPW3_DataType 

								, Coalesce(@TGPWhere4, '') TGPWhere4
								, Coalesce(@TGPW4_Field1, '') TGPW4_Field1
								, Coalesce(@tASISearchType4, '') SearchType4
								, Coalesce(@tASIFieldComparison4, '') FieldComparison4
								, Coalesce(@TGPW4_Field2, '') TGPW4_Field2
								, Coalesce(@TGPW4_Value1, '') TGPW4_Value1
								, Coalesce(@TGPW4_Value2, '') TGPW4_Value2
								, Coalesce(@TGPW4_DataType, '') TGPW4_DataType "


    End Function


End Class
