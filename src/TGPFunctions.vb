' Builds, as text, one T-SQL batch that turns a saved favorite row in ASIEXP81 into a ready WHERE
' clause; nothing here runs it. GetFromGP_WhereSLB takes the row id and combines it with values
' read from outside the method: the system database name, the intercompany id, and the per-segment
' account flags and sizes. The batch reads the favorite's four search slots and resolves each
' slot's field, values and operator against the SLB10000, SLB10100, SLB10200 and SLB10700 tables.
' It then builds one clause per slot and joins the clauses with AND or OR. The caller must execute
' the returned text as one batch and read its single result row, whose columns hold the combined
' clause and each slot's parts.
Imports System.Net.Mail
Imports System.Sql
Imports System.Data.SqlClient
Imports LogicNP.CryptoLicensing
Imports System.Security.Cryptography

Partial Public Class TGPFunctions
    Public Shared Function GetFromGP_WhereSLB(ByVal A81RowID As Integer) As String
        ' Holds the finished text only so it can be returned. It is assigned once, from
        ' ProcTGPWhere, after every segment block and the fixed tail have been appended, so the
        ' flags and sizes are read at call time and baked into the text.
        Dim SqlStatement As String

        ' This opening part declares every variable the later statements share, looks up the
        ' company, and fixes the relative dates. The intercompany id is placed inside a quoted
        ' literal with each single quote doubled, so AB'C is written as 'AB''C'. A missing SY01500
        ' row is folded to company 0 and an empty separator. The week anchors assume the default
        ' Sunday-first DATEFIRST: on a Wednesday DATEPART(WEEKDAY) is 4, so 2 - 4 = -2 lands on
        ' Monday and 8 - 4 = 4 lands on the next Sunday. The period and fiscal-year anchors use
        ' the same formulas as month and calendar year.
        Dim ProcTGPWhere As String = " " & vbCrLf & vbCrLf &
"                                    DECLARE @DictionaryID Int = 3830" & vbCrLf &
"                                    DECLARE @A81DRID    Int = " & A81RowID.ToString & vbCrLf &
"                                    DECLARE" & vbCrLf &
"                                    @TGPWhere                   NVARCHAR(max)," & vbCrLf &
"                                    @TGPWhere1                  NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_Field1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_Comparison           NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_Value1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_Value2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_Field2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW1_DataType             NVARCHAR(max)," & vbCrLf &
"                                    @TGPWhere2                  NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_Field1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_Comparison           NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_Value1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_Value2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_Field2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW2_DataType             NVARCHAR(max)," & vbCrLf &
"                                    @TGPWhere3                  NVARCHAR(max)," & vbCrLf &
"									@TGPW3_Field1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW3_Comparison           NVARCHAR(max)," & vbCrLf &
"                                    @TGPW3_Value1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW3_Value2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW3_Field2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW3_DataType             NVARCHAR(max)," & vbCrLf &
"                                    @TGPWhere4                  NVARCHAR(max)," & vbCrLf &
"									@TGPW4_Field1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW4_Comparison           NVARCHAR(max)," & vbCrLf &
"                                    @TGPW4_Value1               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW4_Value2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW4_Field2               NVARCHAR(max)," & vbCrLf &
"                                    @TGPW4_DataType             NVARCHAR(max)" & vbCrLf &
"                                 " & vbCrLf &
"                                    DECLARE @CompanyID Int" & vbCrLf &
"                                    DECLARE @AccountSegmentSeparator varchar(1)" & vbCrLf &
"                                    DECLARE @ProcStartDate Date" & vbCrLf &
"                                    DECLARE @ProcEndDate Date" & vbCrLf &
"                                    DECLARE @sEnt varchar(1000)" & vbCrLf &
"                                    DECLARE @dStartValue Varchar(1000)" & vbCrLf &
"                                    DECLARE @dEndValue Varchar(1000)" & vbCrLf &
"                                    DECLARE @dp_EnterDate Date" & vbCrLf &
"                                    DECLARE @dp_CurrentDate Date" & vbCrLf &
"                                    DECLARE @dp_BeginingofWeek Date" & vbCrLf &
"                                    DECLARE @dp_EndofWeek Date" & vbCrLf &
"                                    DECLARE @dp_BeginingofMonth Date" & vbCrLf &
"                                    DECLARE @dp_EndofMonth Date" & vbCrLf &
"                                    DECLARE @dp_BeginningofPeriod Date" & vbCrLf &
"                                    DECLARE @dp_EndofPeriod Date" & vbCrLf &
"                                    DECLARE @dp_BeginningofQuarter Date" & vbCrLf &
"                                    DECLARE @dp_EndofQuarter Date" & vbCrLf &
"                                    DECLARE @dp_BeginningofCalendarYear Date" & vbCrLf &
"                                    DECLARE @dp_EndofCalendarYear Date" & vbCrLf &
"                                    DECLARE @dp_BeginningofFiscalYear Date" & vbCrLf &
"                                    DECLARE @dp_EndofFiscalYear Date" & vbCrLf &
"                                    DECLARE @dp_PriorMonth Date" & vbCrLf &
"                                    DECLARE @dp_NextMonth Date" & vbCrLf &
"                                    DECLARE @dp_PriorPeriod Date" & vbCrLf &
"                                    DECLARE @dp_NextPeriod Date" & vbCrLf &
"                                    DECLARE @tDataType Int" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @CompanyID = CMPANYID, @AccountSegmentSeparator = ACSEGSEP" & vbCrLf &
"                                            FROM   " & TGPSystemDatabase.Trim & "..SY01500" & vbCrLf &
"                                            WHERE  INTERID = '" & Replace(TGP_GlobalIntercompanyID, "'", "''") & "'" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @CompanyID                   = COALESCE(@CompanyID, 0)" & vbCrLf &
"                                    SELECT @AccountSegmentSeparator     = COALESCE(@AccountSegmentSeparator, '')" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dp_CurrentDate              = CONVERT(Date, Getdate())" & vbCrLf &
"                                    SELECT @dp_BeginingofWeek           = Dateadd(DAY, 2 - Datepart(WEEKDAY, Getdate()), Cast(Getdate() AS Date))" & vbCrLf &
"                                    SELECT @dp_EndofWeek                = Dateadd(DAY, 8 - Datepart(WEEKDAY, Getdate()), Cast(Getdate() AS Date))" & vbCrLf &
"                                    SELECT @dp_BeginingofMonth          = Dateadd(month, Datediff(month, 0, Getdate()), 0)" & vbCrLf &
"                                    SELECT @dp_EndofMonth               = Dateadd (dd, -1, Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0))" & vbCrLf &
"                                    SELECT @dp_BeginningofPeriod        = Dateadd(month, Datediff(month, 0, Getdate()), 0)" & vbCrLf &
"                                    SELECT @dp_EndofPeriod              = Dateadd (dd, -1, Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0))" & vbCrLf &
"                                    SELECT @dp_BeginningofQuarter       = Dateadd (qq, Datediff (qq, 0, Getdate ()), 0)" & vbCrLf &
"                                    SELECT @dp_EndofQuarter             = Dateadd (dd, -1, Dateadd(qq, Datediff(qq, 0, Getdate()) + 1, 0))" & vbCrLf &
"                                    SELECT @dp_BeginningofCalendarYear  = Dateadd(yy, Datediff(yy, 0, Getdate()), 0)" & vbCrLf &
"                                    SELECT @dp_EndofCalendarYear        = Dateadd (dd, -1, Dateadd(yy, Datediff(yy, 0, Getdate()) + 1, 0))" & vbCrLf &
"                                    SELECT @dp_BeginningofFiscalYear    = Dateadd(yy, Datediff(yy, 0, Getdate()), 0)" & vbCrLf &
"                                    SELECT @dp_EndofFiscalYear          = Dateadd (dd, -1, Dateadd(yy, Datediff(yy, 0, Getdate()) + 1, 0))" & vbCrLf &
"                                    SELECT @dp_PriorMonth               = Dateadd(mm, Datediff(mm, 0, Getdate()) - 1, 0)" & vbCrLf &
"                                    SELECT @dp_NextMonth                = Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0)" & vbCrLf &
"                                    SELECT @dp_PriorPeriod              = Dateadd(mm, Datediff(mm, 0, Getdate()) - 1, 0)" & vbCrLf &
"                                    SELECT @dp_NextPeriod               = Dateadd(mm, Datediff(mm, 0, Getdate()) + 1, 0)" & vbCrLf &
"" & vbCrLf &
"                                    DECLARE @tASIFavoriteDictID       [Smallint]," & vbCrLf &
"                                            @tASIFavoriteType         [Smallint]," & vbCrLf &
"                                            @tASIFavoriteSaveLevel    [Smallint]," & vbCrLf &
"                                            @tCMPANYID                [Smallint]," & vbCrLf &
"                                            @tUSRCLASS                [Char](15)," & vbCrLf &
"                                            @tUSERID                  [Char](15)," & vbCrLf &
"                                            @tASIFavoriteName         [Char](81)," & vbCrLf &
"                                            @tASIFieldDictID1         [Smallint]," & vbCrLf &
"                                            @tASIFieldDictID2         [Smallint]," & vbCrLf &
"                                            @tASIFieldDictID3         [Smallint]," & vbCrLf &
"                                            @tASIFieldDictID4         [Smallint]," & vbCrLf &
"                                            @tASIFieldList1           [Smallint]," & vbCrLf &
"                                            @tASIFieldList2           [Smallint]," & vbCrLf &
"                                            @tASIFieldList3           [Smallint]," & vbCrLf &
"                                            @tASIFieldList4           [Smallint]," & vbCrLf &
"                                            @tASISearchType1          [Smallint]," & vbCrLf &
"                                            @tASISearchType2          [Smallint]," & vbCrLf &
"                                            @tASISearchType3          [Smallint]," & vbCrLf &
"                                            @tASISearchType4          [Smallint]," & vbCrLf &
"                                            @tASIMatchCase1           [Tinyint]," & vbCrLf &
"                                            @tASIMatchCase2           [Tinyint]," & vbCrLf &
"                                            @tASIMatchCase3           [Tinyint]," & vbCrLf &
"                                            @tASIMatchCase4           [Tinyint]," & vbCrLf &
"" & vbCrLf &
"                                            @tASIStartAccountNumber11 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber12 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber13 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber14 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber15 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber16 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber17 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber18 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber19 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber21 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber22 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber23 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber24 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber25 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber26 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber27 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber28 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber29 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber31 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber32 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber33 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber34 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber35 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber36 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber37 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber38 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber39 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber41 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber42 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber43 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber44 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber45 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber46 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber47 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber48 [Char](9)," & vbCrLf &
"                                            @tASIStartAccountNumber49 [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber11   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber12   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber13   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber14   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber15   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber16   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber17   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber18   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber19   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber21   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber22   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber23   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber24   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber25   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber26   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber27   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber28   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber29   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber31   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber32   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber33   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber34   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber35   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber36   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber37   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber38   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber39   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber41   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber42   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber43   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber44   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber45   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber46   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber47   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber48   [Char](9)," & vbCrLf &
"                                            @tASIEndAccountNumber49   [Char](9), " & vbCrLf &
"                                                                                        " & vbCrLf &
"                                            @tSegmentSize1   Smallint," & vbCrLf &
"                                            @tSegmentSize2   Smallint," & vbCrLf &
"                                            @tSegmentSize3   Smallint," & vbCrLf &
"                                            @tSegmentSize4   Smallint," & vbCrLf &
"                                            @tSegmentSize5   Smallint," & vbCrLf &
"                                            @tSegmentSize6   Smallint," & vbCrLf &
"                                            @tSegmentSize7   Smallint," & vbCrLf &
"                                            @tSegmentSize8   Smallint," & vbCrLf &
"                                            @tSegmentSize9   Smallint," & vbCrLf &
"                                            " & vbCrLf &
"                                            @tASIStartDateTokenDDL1   [Smallint]," & vbCrLf &
"                                            @tASIStartDateTokenDDL2   [Smallint]," & vbCrLf &
"                                            @tASIStartDateTokenDDL3   [Smallint]," & vbCrLf &
"                                            @tASIStartDateTokenDDL4   [Smallint]," & vbCrLf &
"                                            @tASIStartDate1           [Datetime]," & vbCrLf &
"                                            @tASIStartDate2           [Datetime]," & vbCrLf &
"                                            @tASIStartDate3           [Datetime]," & vbCrLf &
"                                            @tASIStartDate4           [Datetime]," & vbCrLf &
"                                            @tASIStartDDL1            [Smallint]," & vbCrLf &
"                                            @tASIStartDDL2            [Smallint]," & vbCrLf &
"                                            @tASIStartDDL3            [Smallint]," & vbCrLf &
"                                            @tASIStartDDL4            [Smallint]," & vbCrLf &
"                                            @tASIStringStart1         [Char](61)," & vbCrLf &
"                                            @tASIStringStart2         [Char](61)," & vbCrLf &
"                                            @tASIStringStart3         [Char](61)," & vbCrLf &
"                                            @tASIStringStart4         [Char](61)," & vbCrLf &
"" & vbCrLf &
"                                            @tASIEndDateTokenDDL1     [Smallint]," & vbCrLf &
"                                            @tASIEndDateTokenDDL2     [Smallint]," & vbCrLf &
"                                            @tASIEndDateTokenDDL3     [Smallint]," & vbCrLf &
"                                            @tASIEndDateTokenDDL4     [Smallint]," & vbCrLf &
"                                            @tASIEndDate1             [Datetime]," & vbCrLf &
"                                            @tASIEndDate2             [Datetime]," & vbCrLf &
"                                            @tASIEndDate3             [Datetime]," & vbCrLf &
"                                            @tASIEndDate4             [Datetime]," & vbCrLf &
"                                            @tASIEndDDL1              [Smallint]," & vbCrLf &
"                                            @tASIEndDDL2              [Smallint]," & vbCrLf &
"                                            @tASIEndDDL3              [Smallint]," & vbCrLf &
"                                            @tASIEndDDL4              [Smallint]," & vbCrLf &
"                                            @tASIStringEnd1           [Char](61)," & vbCrLf &
"                                            @tASIStringEnd2           [Char](61)," & vbCrLf &
"                                            @tASIStringEnd3           [Char](61)," & vbCrLf &
"                                            @tASIStringEnd4           [Char](61)," & vbCrLf &
"                                            @tASISearchFromStr1       [Char](61)," & vbCrLf &
"                                            @tASISearchFromStr2       [Char](61)," & vbCrLf &
"                                            @tASISearchFromStr3       [Char](61)," & vbCrLf &
"                                            @tASISearchFromStr4       [Char](61)," & vbCrLf &
"                                            @tASISearchToStr1         [Char](61)," & vbCrLf &
"                                            @tASISearchToStr2         [Char](61)," & vbCrLf &
"                                            @tASISearchToStr3         [Char](61)," & vbCrLf &
"                                            @tASISearchToStr4         [Char](61)," & vbCrLf &
"                                            @tASISearchLogicType      [Smallint]," & vbCrLf &
"                                            @tASIMaxRecords           [Int]," & vbCrLf &
"                                            @tASISortDictID           [Smallint]," & vbCrLf &
"                                            @tASISortField            [Smallint]," & vbCrLf &
"                                            @tASISortType             [Smallint]," & vbCrLf &
"                                            @tASIFieldComparison1     [Tinyint]," & vbCrLf &
"                                            @tASIFieldComparison2     [Tinyint]," & vbCrLf &
"                                            @tASIFieldComparison3     [Tinyint]," & vbCrLf &
"                                            @tASIFieldComparison4     [Tinyint]," & vbCrLf &
"                                            @tASIStartCompFieldID1    [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldID2    [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldID3    [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldID4    [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldDic1   [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldDic2   [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldDic3   [Smallint]," & vbCrLf &
"                                            @tASIStartCompFieldDic4   [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldID1      [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldID2      [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldID3      [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldID4      [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldDict1    [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldDict2    [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldDict3    [Smallint]," & vbCrLf &
"                                            @tASIEndCompFieldDict4    [Smallint]," & vbCrLf &
"                                            @tSmartListFavPassword    [Binary](12)" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @tASIFavoriteDictID = [ASI_FAVORITE_DICT_ID]," & vbCrLf &
"                                           @tASIFavoriteType = [ASI_FAVORITE_TYPE]," & vbCrLf &
"                                           @tASIFavoriteSaveLevel = [ASI_FAVORITE_SAVE_LEVEL]," & vbCrLf &
"                                           @tCMPANYID = [CMPANYID]," & vbCrLf &
"                                           @tUSRCLASS = [USRCLASS]," & vbCrLf &
"                                           @tUSERID = [USERID]," & vbCrLf &
"                                           @tASIFavoriteName = [ASI_FAVORITE_NAME]," & vbCrLf &
"                                           @tASIFieldDictID1 = [ASI_FIELD_DICT_ID_1]," & vbCrLf &
"                                           @tASIFieldDictID2 = [ASI_FIELD_DICT_ID_2]," & vbCrLf &
"                                           @tASIFieldDictID3 = [ASI_FIELD_DICT_ID_3]," & vbCrLf &
"                                           @tASIFieldDictID4 = [ASI_FIELD_DICT_ID_4]," & vbCrLf &
"                                           @tASIFieldList1 = [ASI_FIELD_LIST_1]," & vbCrLf &
"                                           @tASIFieldList2 = [ASI_FIELD_LIST_2]," & vbCrLf &
"                                           @tASIFieldList3 = [ASI_FIELD_LIST_3]," & vbCrLf &
"                                           @tASIFieldList4 = [ASI_FIELD_LIST_4]," & vbCrLf &
"                                           @tASISearchType1 = [ASI_SEARCH_TYPE_1]," & vbCrLf &
"                                           @tASISearchType2 = [ASI_SEARCH_TYPE_2]," & vbCrLf &
"                                           @tASISearchType3 = [ASI_SEARCH_TYPE_3]," & vbCrLf &
"                                           @tASISearchType4 = [ASI_SEARCH_TYPE_4]," & vbCrLf &
"                                           @tASIMatchCase1 = [ASI_MATCH_CASE_1]," & vbCrLf &
"                                           @tASIMatchCase2 = [ASI_MATCH_CASE_2]," & vbCrLf &
"                                           @tASIMatchCase3 = [ASI_MATCH_CASE_3]," & vbCrLf &
"                                           @tASIMatchCase4 = [ASI_MATCH_CASE_4], "


        ' Each of the nine flag checks appends, to the SELECT list still open from the fixed text
        ' above, the start and end account-number columns of one segment for all four search
        ' slots. When a segment's flag is False its columns are never read, so its variables stay
        ' NULL. The same flag also drops that segment's fragment from the account-number assembly
        ' further down, which keeps the two in step.
        If AccountSegment1Exist = True Then
            ' Variable names put the slot digit first and the segment digit second. For example,
            ' @tASIStartAccountNumber21 is slot 2, segment 1, read from
            ' ASI_START_ACCOUNT_NUMBER_2_1. Segment 1 is the only piece joined later without a
            ' separator in front of it, so this block supplies the leading part of every assembled
            ' account string.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber11 = [ASI_START_ACCOUNT_NUMBER_1_1]," & vbCrLf &
"                                           @tASIEndAccountNumber11   = [ASI_END_ACCOUNT_NUMBER_1_1]," & vbCrLf &
"                                           @tASIStartAccountNumber21 = [ASI_START_ACCOUNT_NUMBER_2_1]," & vbCrLf &
"                                           @tASIEndAccountNumber21   = [ASI_END_ACCOUNT_NUMBER_2_1]," & vbCrLf &
"                                           @tASIStartAccountNumber31 = [ASI_START_ACCOUNT_NUMBER_3_1]," & vbCrLf &
"                                           @tASIEndAccountNumber31   = [ASI_END_ACCOUNT_NUMBER_3_1]," & vbCrLf &
"                                           @tASIStartAccountNumber41 = [ASI_START_ACCOUNT_NUMBER_4_1]," & vbCrLf &
"                                           @tASIEndAccountNumber41   = [ASI_END_ACCOUNT_NUMBER_4_1]," & vbCrLf &
"                                "
        End If

        ' Every appended block ends with a comma because more assignments always follow it. The
        ' fixed text appended after the last block begins with the date-token assignments, and the
        ' only item in the whole list without a trailing comma is the slot 4 end comparison
        ' dictionary, just before FROM. Dropping a block's trailing comma, or adding a block after
        ' that last item, leaves the SELECT list malformed.
        If AccountSegment2Exist = True Then
            ' Segment 2's values are later cut with LEFT to @tSegmentSize2 characters and prefixed
            ' with the separator. With separator '-', size 4 and a stored start value of '2000'
            ' padded to nine characters, the fragment yields '-2000'. A stored value longer than
            ' the size is cut, so '200055' with size 4 also yields '-2000'.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber12 = [ASI_START_ACCOUNT_NUMBER_1_2]," & vbCrLf &
"                                           @tASIEndAccountNumber12   = [ASI_END_ACCOUNT_NUMBER_1_2]," & vbCrLf &
"                                           @tASIStartAccountNumber22 = [ASI_START_ACCOUNT_NUMBER_2_2]," & vbCrLf &
"                                           @tASIEndAccountNumber22   = [ASI_END_ACCOUNT_NUMBER_2_2]," & vbCrLf &
"                                           @tASIStartAccountNumber32 = [ASI_START_ACCOUNT_NUMBER_3_2]," & vbCrLf &
"                                           @tASIEndAccountNumber32   = [ASI_END_ACCOUNT_NUMBER_3_2]," & vbCrLf &
"                                           @tASIStartAccountNumber42 = [ASI_START_ACCOUNT_NUMBER_4_2]," & vbCrLf &
"                                           @tASIEndAccountNumber42   = [ASI_END_ACCOUNT_NUMBER_4_2]," & vbCrLf &
"                                "
        End If


        ' Segment columns are read into char(9) variables, so stored values are space-padded to
        ' nine characters. The padding does no harm, because the later LEFT keeps only the segment
        ' size and the whole assembled string is passed through RTRIM.
        If AccountSegment3Exist = True Then
            ' The assembled account string is used only when the slot's search type is 2, 4, 5, 6
            ' or 7 and its looked-up data type is 9. For search types 1 and 3 with data type 9,
            ' the value stays the slot's search-from or search-to string with every ' -' pair
            ' removed. For other data types the value comes from the start and end string, date or
            ' boolean columns, and these segment variables are read but ignored.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber13 = [ASI_START_ACCOUNT_NUMBER_1_3]," & vbCrLf &
"                                           @tASIEndAccountNumber13   = [ASI_END_ACCOUNT_NUMBER_1_3]," & vbCrLf &
"                                           @tASIStartAccountNumber23 = [ASI_START_ACCOUNT_NUMBER_2_3]," & vbCrLf &
"                                           @tASIEndAccountNumber23   = [ASI_END_ACCOUNT_NUMBER_2_3]," & vbCrLf &
"                                           @tASIStartAccountNumber33 = [ASI_START_ACCOUNT_NUMBER_3_3]," & vbCrLf &
"                                           @tASIEndAccountNumber33   = [ASI_END_ACCOUNT_NUMBER_3_3]," & vbCrLf &
"                                           @tASIStartAccountNumber43 = [ASI_START_ACCOUNT_NUMBER_4_3]," & vbCrLf &
"                                           @tASIEndAccountNumber43   = [ASI_END_ACCOUNT_NUMBER_4_3]," & vbCrLf &
"                                "
        End If

        ' A size of 0 drops the whole fragment, separator included, through
        ' IIF(@tSegmentSizeN=0,'',...). For example, take sizes 3, 4, 0 and 2, separator '-', and
        ' stored parts '100', '2000', anything and '10'. These assemble to '100' + '-2000' + '' +
        ' '-10' = '100-2000-10'.
        If AccountSegment4Exist = True Then
            ' These assignments, like every other in the list, take effect only if the ASIEXP81
            ' row with the given DEX_ROW_ID exists. If it does not, every variable stays NULL.
            ' Under the default CONCAT_NULL_YIELDS_NULL setting a single NULL part makes the whole
            ' assembled account string NULL, and that NULL ends up as an empty value column.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber14 = [ASI_START_ACCOUNT_NUMBER_1_4]," & vbCrLf &
"                                           @tASIEndAccountNumber14   = [ASI_END_ACCOUNT_NUMBER_1_4]," & vbCrLf &
"                                           @tASIStartAccountNumber24 = [ASI_START_ACCOUNT_NUMBER_2_4]," & vbCrLf &
"                                           @tASIEndAccountNumber24   = [ASI_END_ACCOUNT_NUMBER_2_4]," & vbCrLf &
"                                           @tASIStartAccountNumber34 = [ASI_START_ACCOUNT_NUMBER_3_4]," & vbCrLf &
"                                           @tASIEndAccountNumber34   = [ASI_END_ACCOUNT_NUMBER_3_4]," & vbCrLf &
"                                           @tASIStartAccountNumber44 = [ASI_START_ACCOUNT_NUMBER_4_4]," & vbCrLf &
"                                           @tASIEndAccountNumber44   = [ASI_END_ACCOUNT_NUMBER_4_4]," & vbCrLf &
"                                "
        End If


        ' The assembled start and end strings replace @dStartValue and @dEndValue, so the slot's
        ' clause compares the field against a full account text such as '100-2000-10'. When the
        ' slot's field has Display_As_Account set, the clause's left side becomes a subquery
        ' returning RTRIM(ACTNUMST) from GL00105 for the row's ACTINDX. That is how an index
        ' column gets compared with formatted account text.
        If AccountSegment5Exist = True Then
            ' Slot 4's end value for segment 5 lands in @tASIEndAccountNumber45, read from
            ' ASI_END_ACCOUNT_NUMBER_4_5. The pairing must stay exact, because the assembly for
            ' slot n reads only the variables whose first digit is n.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber15 = [ASI_START_ACCOUNT_NUMBER_1_5]," & vbCrLf &
"                                           @tASIEndAccountNumber15   = [ASI_END_ACCOUNT_NUMBER_1_5]," & vbCrLf &
"                                           @tASIStartAccountNumber25 = [ASI_START_ACCOUNT_NUMBER_2_5]," & vbCrLf &
"                                           @tASIEndAccountNumber25   = [ASI_END_ACCOUNT_NUMBER_2_5]," & vbCrLf &
"                                           @tASIStartAccountNumber35 = [ASI_START_ACCOUNT_NUMBER_3_5]," & vbCrLf &
"                                           @tASIEndAccountNumber35   = [ASI_END_ACCOUNT_NUMBER_3_5]," & vbCrLf &
"                                           @tASIStartAccountNumber45 = [ASI_START_ACCOUNT_NUMBER_4_5]," & vbCrLf &
"                                           @tASIEndAccountNumber45   = [ASI_END_ACCOUNT_NUMBER_4_5]," & vbCrLf &
"                                "
        End If

        ' For a between search (type 4) both strings are assembled from these columns and written
        ' as BETWEEN 'start' AND 'end', with any single quote in either value doubled. For search
        ' types 2, 5, 6 and 7 only the start string reaches the clause. The end string is still
        ' returned in the slot's Value2 column.
        If AccountSegment6Exist = True Then
            ' The text placed between segments is ACSEGSEP from SY01500 for the company found at
            ' the top of the batch, held in a varchar(1). When no company row is found it is an
            ' empty string and the segments run together, e.g. '100' and '2000' give '1002000'.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber16 = [ASI_START_ACCOUNT_NUMBER_1_6]," & vbCrLf &
"                                           @tASIEndAccountNumber16   = [ASI_END_ACCOUNT_NUMBER_1_6]," & vbCrLf &
"                                           @tASIStartAccountNumber26 = [ASI_START_ACCOUNT_NUMBER_2_6]," & vbCrLf &
"                                           @tASIEndAccountNumber26   = [ASI_END_ACCOUNT_NUMBER_2_6]," & vbCrLf &
"                                           @tASIStartAccountNumber36 = [ASI_START_ACCOUNT_NUMBER_3_6]," & vbCrLf &
"                                           @tASIEndAccountNumber36   = [ASI_END_ACCOUNT_NUMBER_3_6]," & vbCrLf &
"                                           @tASIStartAccountNumber46 = [ASI_START_ACCOUNT_NUMBER_4_6]," & vbCrLf &
"                                           @tASIEndAccountNumber46   = [ASI_END_ACCOUNT_NUMBER_4_6]," & vbCrLf &
"                                "
        End If

        ' The account flags are tested twice while the string is built. Here they pull the
        ' columns. Later, If(AccountSegmentNExist, ..., "") inside each slot's assembly emits
        ' either a full +IIF(...) fragment or nothing. That If is the VB ternary, decided once
        ' when the text is built; the IIF inside the emitted fragment is SQL and is decided each
        ' time the batch runs.
        If AccountSegment7Exist = True Then
            ' Each slot has its own copy of these segment variables, so one slot's range never
            ' disturbs another's. The four slots are resolved one after another and each
            ' overwrites the shared @dStartValue, @dEndValue, @ProcStartDate, @ProcEndDate and
            ' @tDataType. A slot's values must therefore be captured into its own @TGPWn_Value1
            ' and @TGPWn_Value2 in that slot's SELECT before the next slot starts.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber17 = [ASI_START_ACCOUNT_NUMBER_1_7]," & vbCrLf &
"                                           @tASIEndAccountNumber17   = [ASI_END_ACCOUNT_NUMBER_1_7]," & vbCrLf &
"                                           @tASIStartAccountNumber27 = [ASI_START_ACCOUNT_NUMBER_2_7]," & vbCrLf &
"                                           @tASIEndAccountNumber27   = [ASI_END_ACCOUNT_NUMBER_2_7]," & vbCrLf &
"                                           @tASIStartAccountNumber37 = [ASI_START_ACCOUNT_NUMBER_3_7]," & vbCrLf &
"                                           @tASIEndAccountNumber37   = [ASI_END_ACCOUNT_NUMBER_3_7]," & vbCrLf &
"                                           @tASIStartAccountNumber47 = [ASI_START_ACCOUNT_NUMBER_4_7]," & vbCrLf &
"                                           @tASIEndAccountNumber47   = [ASI_END_ACCOUNT_NUMBER_4_7]," & vbCrLf &
"                                "
        End If

        ' A slot whose field list entry is 0 is excluded later by the ASI_FIELD_LIST_n <> 0
        ' filter, so its segment values are fetched here but never reach a clause. Its @TGPWheren
        ' stays NULL and is folded to an empty string before the combining step. Within each slot
        ' the value steps must run before the slot's SELECT, because its SLB10700 joins match
        ' STRGA255 against @dStartValue and @dEndValue.
        If AccountSegment8Exist = True Then
            ' The SELECT list is assembled as text, so a flag set to True with no matching column
            ' in ASIEXP81 causes the whole batch to be rejected when it is compiled, not just one
            ' slot. The flags must agree with the table's columns.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber18 = [ASI_START_ACCOUNT_NUMBER_1_8]," & vbCrLf &
"                                           @tASIEndAccountNumber18   = [ASI_END_ACCOUNT_NUMBER_1_8]," & vbCrLf &
"                                           @tASIStartAccountNumber28 = [ASI_START_ACCOUNT_NUMBER_2_8]," & vbCrLf &
"                                           @tASIEndAccountNumber28   = [ASI_END_ACCOUNT_NUMBER_2_8]," & vbCrLf &
"                                           @tASIStartAccountNumber38 = [ASI_START_ACCOUNT_NUMBER_3_8]," & vbCrLf &
"                                           @tASIEndAccountNumber38   = [ASI_END_ACCOUNT_NUMBER_3_8]," & vbCrLf &
"                                           @tASIStartAccountNumber48 = [ASI_START_ACCOUNT_NUMBER_4_8]," & vbCrLf &
"                                           @tASIEndAccountNumber48   = [ASI_END_ACCOUNT_NUMBER_4_8]," & vbCrLf &
"                                "
        End If

        ' Segment 9 is the last one the code handles. The declarations, the @tSegmentSizeN list
        ' and the assemblies all stop at nine. A tenth segment would need a new flag, new start
        ' and end variables for all four slots, a new size variable and a new fragment in each of
        ' the eight assemblies (start and end for four slots).
        If AccountSegment9Exist = True Then
            ' The date tokens read next decide a date slot's range. Token 1 uses the stored date,
            ' tokens 2 to 18 use the anchors computed at the top, and any other token leaves the
            ' date NULL. For data type 3 the chosen date is turned into text with
            ' CONVERT(varchar(15), ...), which for a date value gives the yyyy-mm-dd form, so the
            ' clause compares the column with text in that form.
            ProcTGPWhere &= vbCrLf &
"                                           @tASIStartAccountNumber19 = [ASI_START_ACCOUNT_NUMBER_1_9]," & vbCrLf &
"                                           @tASIEndAccountNumber19   = [ASI_END_ACCOUNT_NUMBER_1_9]," & vbCrLf &
"                                           @tASIStartAccountNumber29 = [ASI_START_ACCOUNT_NUMBER_2_9]," & vbCrLf &
"                                           @tASIEndAccountNumber29   = [ASI_END_ACCOUNT_NUMBER_2_9]," & vbCrLf &
"                                           @tASIStartAccountNumber39 = [ASI_START_ACCOUNT_NUMBER_3_9]," & vbCrLf &
"                                           @tASIEndAccountNumber39   = [ASI_END_ACCOUNT_NUMBER_3_9]," & vbCrLf &
"                                           @tASIStartAccountNumber49 = [ASI_START_ACCOUNT_NUMBER_4_9]," & vbCrLf &
"                                           @tASIEndAccountNumber49   = [ASI_END_ACCOUNT_NUMBER_4_9]," & vbCrLf &
"                                "
        End If


        ' The rest of the batch runs the same sequence for each of slots 1 to 4. It looks up the
        ' slot's data type in ASITAB20, turns its date tokens into dates, converts the start and
        ' end values by data type, then builds the clause in one SELECT joined to the SLB tables.
        ' A field is matched when FIELD_NUMBER + Table_Number*1000 equals the stored id, so table
        ' 2, field 15 matches 2015. Finally the four clauses are joined with OR when
        ' @tASISearchLogicType is 2 and with AND otherwise, skipping empty ones, and returned as
        ' one row.
        ProcTGPWhere = ProcTGPWhere &
"                                                                            " & vbCrLf &
"" & vbCrLf &
"                                           @tASIStartDateTokenDDL1 = [ASI_START_DATE_TOKEN_DDL_1]," & vbCrLf &
"                                           @tASIStartDateTokenDDL2 = [ASI_START_DATE_TOKEN_DDL_2]," & vbCrLf &
"                                           @tASIStartDateTokenDDL3 = [ASI_START_DATE_TOKEN_DDL_3]," & vbCrLf &
"                                           @tASIStartDateTokenDDL4 = [ASI_START_DATE_TOKEN_DDL_4]," & vbCrLf &
"                                           @tASIStartDate1 = [ASI_START_DATE_1]," & vbCrLf &
"                                           @tASIStartDate2 = [ASI_START_DATE_2]," & vbCrLf &
"                                           @tASIStartDate3 = [ASI_START_DATE_3]," & vbCrLf &
"                                           @tASIStartDate4 = [ASI_START_DATE_4]," & vbCrLf &
"                                           @tASIStartDDL1 = [ASI_START_DDL_1]," & vbCrLf &
"                                           @tASIStartDDL2 = [ASI_START_DDL_2]," & vbCrLf &
"                                           @tASIStartDDL3 = [ASI_START_DDL_3]," & vbCrLf &
"                                           @tASIStartDDL4 = [ASI_START_DDL_4]," & vbCrLf &
"                                           @tASIStringStart1 = [ASI_STRING_START_1]," & vbCrLf &
"                                           @tASIStringStart2 = [ASI_STRING_START_2]," & vbCrLf &
"                                           @tASIStringStart3 = [ASI_STRING_START_3]," & vbCrLf &
"                                           @tASIStringStart4 = [ASI_STRING_START_4]," & vbCrLf &
"                                           @tASIEndDateTokenDDL1 = [ASI_END_DATE_TOKEN_DDL_1]," & vbCrLf &
"                                           @tASIEndDateTokenDDL2 = [ASI_END_DATE_TOKEN_DDL_2]," & vbCrLf &
"                                           @tASIEndDateTokenDDL3 = [ASI_END_DATE_TOKEN_DDL_3]," & vbCrLf &
"                                           @tASIEndDateTokenDDL4 = [ASI_END_DATE_TOKEN_DDL_4]," & vbCrLf &
"                                           @tASIEndDate1 = [ASI_END_DATE_1]," & vbCrLf &
"                                           @tASIEndDate2 = [ASI_END_DATE_2]," & vbCrLf &
"                                           @tASIEndDate3 = [ASI_END_DATE_3]," & vbCrLf &
"                                           @tASIEndDate4 = [ASI_END_DATE_4]," & vbCrLf &
"                                           @tASIEndDDL1 = [ASI_END_DDL_1]," & vbCrLf &
"                                           @tASIEndDDL2 = [ASI_END_DDL_2]," & vbCrLf &
"                                           @tASIEndDDL3 = [ASI_END_DDL_3]," & vbCrLf &
"                                           @tASIEndDDL4 = [ASI_END_DDL_4]," & vbCrLf &
"                                           @tASIStringEnd1 = [ASI_STRING_END_1]," & vbCrLf &
"                                           @tASIStringEnd2 = [ASI_STRING_END_2]," & vbCrLf &
"                                           @tASIStringEnd3 = [ASI_STRING_END_3]," & vbCrLf &
"                                           @tASIStringEnd4 = [ASI_STRING_END_4]," & vbCrLf &
"                                           @tASISearchFromStr1 = [ASI_SEARCH_FROM_STR_1]," & vbCrLf &
"                                           @tASISearchFromStr2 = [ASI_SEARCH_FROM_STR_2]," & vbCrLf &
"                                           @tASISearchFromStr3 = [ASI_SEARCH_FROM_STR_3]," & vbCrLf &
"                                           @tASISearchFromStr4 = [ASI_SEARCH_FROM_STR_4]," & vbCrLf &
"                                           @tASISearchToStr1 = [ASI_SEARCH_TO_STR_1]," & vbCrLf &
"                                           @tASISearchToStr2 = [ASI_SEARCH_TO_STR_2]," & vbCrLf &
"                                           @tASISearchToStr3 = [ASI_SEARCH_TO_STR_3]," & vbCrLf &
"                                           @tASISearchToStr4 = [ASI_SEARCH_TO_STR_4]," & vbCrLf &
"                                           @tASISearchLogicType = [ASI_SEARCH_LOGIC_TYPE]," & vbCrLf &
"                                           @tASIMaxRecords = [ASI_MAX_RECORDS]," & vbCrLf &
"                                           @tASISortDictID = [ASI_SORT_DICT_ID]," & vbCrLf &
"                                           @tASISortField = [ASI_SORT_FIELD]," & vbCrLf &
"                                           @tASISortType = [ASI_SORT_TYPE]," & vbCrLf &
"                                           @tASIFieldComparison1 = [ASI_FIELD_COMPARISON_1]," & vbCrLf &
"                                           @tASIFieldComparison2 = [ASI_FIELD_COMPARISON_2]," & vbCrLf &
"                                           @tASIFieldComparison3 = [ASI_FIELD_COMPARISON_3]," & vbCrLf &
"                                           @tASIFieldComparison4 = [ASI_FIELD_COMPARISON_4]," & vbCrLf &
"                                           @tASIStartCompFieldID1 = [ASI_START_COMP_FIELD_ID_1]," & vbCrLf &
"                                           @tASIStartCompFieldID2 = [ASI_START_COMP_FIELD_ID_2]," & vbCrLf &
"                                           @tASIStartCompFieldID3 = [ASI_START_COMP_FIELD_ID_3]," & vbCrLf &
"                                           @tASIStartCompFieldID4 = [ASI_START_COMP_FIELD_ID_4]," & vbCrLf &
"                                           @tASIStartCompFieldDic1 = [ASI_START_COMP_FIELD_DIC_1]," & vbCrLf &
"                                           @tASIStartCompFieldDic2 = [ASI_START_COMP_FIELD_DIC_2]," & vbCrLf &
"                                           @tASIStartCompFieldDic3 = [ASI_START_COMP_FIELD_DIC_3]," & vbCrLf &
"                                           @tASIStartCompFieldDic4 = [ASI_START_COMP_FIELD_DIC_4]," & vbCrLf &
"                                           @tASIEndCompFieldID1 = [ASI_END_COMP_FIELD_ID_1]," & vbCrLf &
"                                           @tASIEndCompFieldID2 = [ASI_END_COMP_FIELD_ID_2]," & vbCrLf &
"                                           @tASIEndCompFieldID3 = [ASI_END_COMP_FIELD_ID_3]," & vbCrLf &
"                                           @tASIEndCompFieldID4 = [ASI_END_COMP_FIELD_ID_4]," & vbCrLf &
"                                           @tASIEndCompFieldDict1 = [ASI_END_COMP_FIELD_DICT_1]," & vbCrLf &
"                                           @tASIEndCompFieldDict2 = [ASI_END_COMP_FIELD_DICT_2]," & vbCrLf &
"                                           @tASIEndCompFieldDict3 = [ASI_END_COMP_FIELD_DICT_3]," & vbCrLf &
"                                           @tASIEndCompFieldDict4 = [ASI_END_COMP_FIELD_DICT_4]" & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & ".dbo.ASIEXP81 A81" & vbCrLf &
"                                    WHERE  --ASI_FAVORITE_NAME = @SLName" & vbCrLf &
"                                           --AND ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"                                           " & vbCrLf &
"                                             CMPANYID IN ( 0, @CompanyID )" & vbCrLf &
"                                           AND A81.DEX_ROW_ID = @A81DRID" & vbCrLf &
"                                            " & vbCrLf &
"                                    SELECT @tSegmentSize1 = " & AccountSegment1Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize2 = " & AccountSegment2Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize3 = " & AccountSegment3Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize4 = " & AccountSegment4Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize5 = " & AccountSegment5Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize6 = " & AccountSegment6Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize7 = " & AccountSegment7Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize8 = " & AccountSegment8Size.ToString & vbCrLf &
"                                    SELECT @tSegmentSize9 = " & AccountSegment9Size.ToString & vbCrLf &
"                                       " & vbCrLf &
"                                    SELECT @tSegmentSize1 = COALESCE(@tSegmentSize1,0)" & vbCrLf &
"                                    SELECT @tSegmentSize2 = COALESCE(@tSegmentSize2,0)" & vbCrLf &
"                                    SELECT @tSegmentSize3 = COALESCE(@tSegmentSize3,0)" & vbCrLf &
"                                    SELECT @tSegmentSize4 = COALESCE(@tSegmentSize4,0)" & vbCrLf &
"                                    SELECT @tSegmentSize5 = COALESCE(@tSegmentSize5,0)" & vbCrLf &
"                                    SELECT @tSegmentSize6 = COALESCE(@tSegmentSize6,0)" & vbCrLf &
"                                    SELECT @tSegmentSize7 = COALESCE(@tSegmentSize7,0)" & vbCrLf &
"                                    SELECT @tSegmentSize8 = COALESCE(@tSegmentSize8,0)" & vbCrLf &
"                                    SELECT @tSegmentSize9 = COALESCE(@tSegmentSize9,0)" & vbCrLf &
"                                                                                  " & vbCrLf &
"                                                                                  " & vbCrLf &
"                                    SELECT TOP 1 @tDataType = ASI_FIELD_DATATYPE" & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & ".dbo.ASITAB20" & vbCrLf &
"                                    WHERE  ASI_FAVORITE_TYPE = @tASIFavoriteType" & vbCrLf &
"                                           AND ASI_FIELD_NUMBER = @tASIFieldList1" & vbCrLf &
"                                           AND ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL1" & vbCrLf &
"                                                              WHEN 1 THEN @tASIStartDate1" & vbCrLf &
"                                                              WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                              WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                              WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                              WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                              WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                              WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                              WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                              WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                              WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                              WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                              WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                              WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                              WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                              WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                              WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                              WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                              WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                            END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL1" & vbCrLf &
"                                                            WHEN 1 THEN @tASIEndDate1" & vbCrLf &
"                                                            WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                            WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                            WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                            WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                            WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                            WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                            WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                            WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                            WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                            WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                            WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                            WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                            WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                            WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                            WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                            WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                            WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                          END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = @ProcStartDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = @ProcEndDate" & vbCrLf &
"								 " & vbCrLf &
"                                    SELECT @dStartValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                  WHEN 0 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 1 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 2 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 3 THEN CONVERT(Varchar(15), @ProcStartDate)" & vbCrLf &
"                                                                  WHEN 4 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 5 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 6 THEN IIF(@tASIStartDDL1 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                  WHEN 7 THEN @tASISearchFromStr1" & vbCrLf &
"                                                                  WHEN 8 THEN RTRIM(REPLACE(@tASISearchFromStr1, ' -',''))" & vbCrLf &
"                                                                  WHEN 9 THEN RTRIM(REPLACE(@tASISearchFromStr1, ' -',''))" & vbCrLf &
"                                                                  WHEN 12 THEN @tASIStringStart1" & vbCrLf &
"                                                                  WHEN 17 THEN @tASIStringStart1" & vbCrLf &
"                                                                END)" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                WHEN 0 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 1 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 2 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 3 THEN CONVERT(Varchar(15), @ProcEndDate)" & vbCrLf &
"                                                                WHEN 4 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 5 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 6 THEN IIF(@tASIEndDDL1 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                WHEN 7 THEN @tASISearchToStr1" & vbCrLf &
"                                                                WHEN 8 THEN RTRIM(REPLACE(@tASISearchToStr1, ' -',''))" & vbCrLf &
"                                                                WHEN 9 THEN RTRIM(REPLACE(@tASISearchToStr1, ' -',''))" & vbCrLf &
"                                                                WHEN 12 THEN @tASIStringEnd1" & vbCrLf &
"                                                                WHEN 17 THEN @tASIStringEnd1" & vbCrLf &
"                                                              END)" & vbCrLf &
"" & vbCrLf &
"                                    IF @tASISearchType1 IN (2,4,5,6,7) AND @tDataType = 9" & vbCrLf &
"                                        BEGIN" & vbCrLf &
"                                            SELECT @dStartValue = " & vbCrLf &
"                                                         RTRIM(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber11,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber12,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber13,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber14,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber15,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber16,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber17,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber18,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber19,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                            SELECT @dEndValue = " & vbCrLf &
"                                                          RTRIM(  ''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber11,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber12,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber13,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber14,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber15,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber16,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber17,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber18,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber19,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                        END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @TGPWhere1 =  IIF(SF.Display_As_Account = 0" & vbCrLf &
"															, IIF(Rtrim(S1.TABLTECH)<>'','[' + Rtrim(S1.TABLTECH) +'].','') + '[' +Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', '')  + '] '" & vbCrLf &
"															, '(SELECT Rtrim([ACTNUMST]) FROM [GL00105] AS [Account Index Master] WHERE [Account Index Master].[ACTINDX] = ' " & vbCrLf &
"																+  IIF(Rtrim(S1.TABLTECH) <> ''" & vbCrLf &
"																	, '[' + Rtrim(S1.TABLTECH) +'].['" & vbCrLf &
"																	, '[' + Rtrim(S1.TBLPHYSNM) + '].[') " & vbCrLf &
"																+ Replace(Rtrim(" & vbCrLf &
"																		IIF(IsNumeric(SF.TBLPHYSNM)=1" & vbCrLf &
"																			, CONVERT(Varchar(65), SF.TXTFIELD)" & vbCrLf &
"																			, SF.TBLPHYSNM)), '''', '')  + '])' " & vbCrLf &
"																			" & vbCrLf &
"															)  " & vbCrLf &
"														+" & vbCrLf &
"						                                    CASE A81.ASI_FIELD_COMPARISON_1 " & vbCrLf &
"							                                    WHEN 0 THEN " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_1 " & vbCrLf &
"									                                    WHEN 1 THEN ' LIKE ''%'		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '''			+ CASE SF.FIELDTYPE " & vbCrLf &
"												                                                WHEN 6 THEN IIF(@dStartValue='Yes','1','0') " & vbCrLf &
"																														WHEN 7 THEN CONVERT(varchar(30),S7_1.LNITMSEQ) " & vbCrLf &
"																												ELSE REPLACE(@dStartValue, '''', '''''') END  + '''' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '''		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '''	+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + ''' AND ''' + IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_2.LNITMSEQ) ,REPLACE(@dEndValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '''		+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    									                                    WHEN 6 THEN ' > '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"								                                    END " & vbCrLf &
"							                                    ELSE " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_1 " & vbCrLf &
"									                                    --WHEN 1 THEN ' LIKE ''%'''	+ '+[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']+' + '''%''' " & vbCrLf &
"									                                    --WHEN 2 THEN ' = '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 3 THEN ' LIKE '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '''%''' " & vbCrLf &
"									                                    --WHEN 4 THEN ' BETWEEN '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + ' AND ' + '[' + Rtrim(SF_EC2.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 5 THEN ' <> '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"                                                                        --WHEN 6 THEN ' > '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 7 THEN ' < '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"" & vbCrLf &
"								                                        WHEN 1 THEN ' LIKE ''%'''	+ '+' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + ']+' + '''%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '''%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + ' AND ' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_EC2.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_EC2.TXTFIELD) , SF_EC2.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '		    + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] '     " & vbCrLf &
"									                                    WHEN 6 THEN ' > '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"								                                      END " & vbCrLf &
"								                                    END," & vbCrLf &
"                                       " & vbCrLf &
"                                   " & vbCrLf &
"                                            --@TGPW1_Field1	= Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', ''), --Replace(Rtrim(SF.TBLPHYSNM), '''', '')," & vbCrLf &
"                                            @TGPW1_Field1	= IIF(SF.Display_As_Account = 0,Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', ''),SF.SmartList_Field_Name),  " & vbCrLf &
"                                            --@TGPW1_Comparison= ASI_Field_Comparison_1," & vbCrLf &
"                                            @TGPW1_Value1	= @dStartValue," & vbCrLf &
"                                            @TGPW1_Value2	= @dEndValue," & vbCrLf &
"                                            --@TGPW1_Field2	= REPLACE(Rtrim(A20_1.ASI_Field_Name), '''', '')," & vbCrLf &
"                                            @TGPW1_Field2  =  Replace(Rtrim(IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1, CONVERT(Varchar(65), SF_SC1.TXTFIELD), SF_SC1.TBLPHYSNM)), '''', '')," & vbCrLf &
"                                            @TGPW1_DataType  = SF.FIELDTYPE ," & vbCrLf &
"                                   " & vbCrLf &
"                                            --@TGPW1_Comparison= ASI_Field_Comparison_1," & vbCrLf &
"                                            --@TGPW1_Value1	= @dStartValue," & vbCrLf &
"                                            --@TGPW1_Value2	= @dEndValue," & vbCrLf &
"                                            --@TGPW1_Field2	= REPLACE(Rtrim(A20_1.ASI_Field_Name), '''', '')," & vbCrLf &
"                                            --@TGPW1_DataType  = A20.ASI_Field_Datatype," & vbCrLf &
"" & vbCrLf &
"" & vbCrLf &
"                                            @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')" & vbCrLf &
"                                                                                         " & vbCrLf &
"" & vbCrLf &
"" & vbCrLf &
"" & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81" & vbCrLf &
"							               JOIN " & TGPSystemDatabase.Trim & "..SLB10000 SL" & vbCrLf &
"												  ON A81.ASI_Favorite_Type = SL.SmartList_Number																																																																																																																						" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF.FIELD_NUMBER + (SF.Table_Number*1000) = A81.ASI_Field_List_1" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"												 JOIN " & TGPSystemDatabase.Trim & "..SLB10100 S1" & vbCrLf &
"													ON 1=1" & vbCrLf &
"													AND S1.Smartlist_ID = SL.Smartlist_ID" & vbCrLf &
"													AND S1.Table_Number = SF.Table_Number" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_SC1" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_SC1.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_SC1.FIELD_NUMBER + (SF_SC1.Table_Number*1000) = A81.ASI_START_COMP_FIELD_ID_1" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_EC2" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_EC2.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_EC2.FIELD_NUMBER + (SF_EC2.Table_Number*1000) = A81.ASI_END_COMP_FIELD_ID_1" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_1								" & vbCrLf &
"												  ON S7_1.SmartList_ID		= SF.SmartList_ID " & vbCrLf &
"                                                     AND S7_1.Table_Number	= SF.Table_Number" & vbCrLf &
"                                                     AND S7_1.Field_Number	= SF.Field_Number" & vbCrLf &
"				                                     AND S7_1.STRGA255 = @dStartValue" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_2" & vbCrLf &
"                                                  ON S7_2.SmartList_ID     = SF.SmartList_ID" & vbCrLf &
"                                                     AND S7_2.Table_Number = SF.Table_Number" & vbCrLf &
"                                                     AND S7_2.Field_Number = SF.Field_Number" & vbCrLf &
"				                                     AND S7_2.STRGA255 = @dEndValue" & vbCrLf &
"" & vbCrLf &
"                                    WHERE  --ASI_FAVORITE_NAME = @SLName" & vbCrLf &
"                                            A81.CMPANYID IN ( 0, @CompanyID )" & vbCrLf &
"                                           AND ASI_FIELD_LIST_1 <> 0" & vbCrLf &
"                                           AND A81.DEX_ROW_ID = @A81DRID" & vbCrLf &
"" & vbCrLf &
"" & vbCrLf &
"                                    SELECT TOP 1 @tDataType = ASI_FIELD_DATATYPE " & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & ".dbo.ASITAB20" & vbCrLf &
"                                    WHERE  ASI_FAVORITE_TYPE = @tASIFavoriteType" & vbCrLf &
"                                           AND ASI_FIELD_NUMBER = @tASIFieldList2" & vbCrLf &
"                                           AND ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"" & vbCrLf &
" " & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL2" & vbCrLf &
"                                                              WHEN 1 THEN @tASIStartDate2" & vbCrLf &
"                                                              WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                              WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                              WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                              WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                              WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                              WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                              WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                              WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                              WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                              WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                              WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                              WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                              WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                              WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                              WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                              WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                              WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                            END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL2" & vbCrLf &
"                                                            WHEN 1 THEN @tASIEndDate2" & vbCrLf &
"                                                            WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                            WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                            WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                            WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                            WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                            WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                            WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                            WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                            WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                            WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                            WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                            WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                            WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                            WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                            WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                            WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                            WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                          END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = @ProcStartDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = @ProcEndDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                  WHEN 0 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 1 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 2 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 3 THEN CONVERT(Varchar(15), @ProcStartDate)" & vbCrLf &
"                                                                  WHEN 4 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 5 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 6 THEN IIF(@tASIStartDDL2 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                  WHEN 7 THEN @tASISearchFromStr2" & vbCrLf &
"                                                                  WHEN 8 THEN RTRIM(REPLACE(@tASISearchFromStr2, ' -',''))" & vbCrLf &
"                                                                  WHEN 9 THEN RTRIM(REPLACE(@tASISearchFromStr2, ' -',''))" & vbCrLf &
"                                                                  WHEN 12 THEN @tASIStringStart2" & vbCrLf &
"                                                                  WHEN 17 THEN @tASIStringStart2" & vbCrLf &
"                                                                END)" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                WHEN 0 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 1 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 2 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 3 THEN CONVERT(Varchar(15), @ProcEndDate)" & vbCrLf &
"                                                                WHEN 4 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 5 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 6 THEN IIF(@tASIEndDDL2 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                WHEN 7 THEN @tASISearchToStr2" & vbCrLf &
"                                                                WHEN 8 THEN RTRIM(REPLACE(@tASISearchToStr2, ' -',''))" & vbCrLf &
"                                                                WHEN 9 THEN RTRIM(REPLACE(@tASISearchToStr2, ' -',''))" & vbCrLf &
"                                                                WHEN 12 THEN @tASIStringEnd2" & vbCrLf &
"                                                                WHEN 17 THEN @tASIStringEnd2" & vbCrLf &
"                                                              END)" & vbCrLf &
" " & vbCrLf &
"" & vbCrLf &
"                                    IF @tASISearchType2 IN (2,4,5,6,7) AND @tDataType = 9" & vbCrLf &
"                                        BEGIN" & vbCrLf &
"                                            SELECT @dStartValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber21,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber22,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber23,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber24,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber25,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber26,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber27,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber28,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber29,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                            SELECT @dEndValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber21,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber22,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber23,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber24,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber25,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber26,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber27,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber28,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber29,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                        END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @TGPWhere2 = IIF(SF.Display_As_Account = 0" & vbCrLf &
"															, IIF(Rtrim(S1.TABLTECH)<>'','[' + Rtrim(S1.TABLTECH) +'].','') + '[' +Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', '')  + '] '" & vbCrLf &
"															, '(SELECT Rtrim([ACTNUMST]) FROM [GL00105] AS [Account Index Master] WHERE [Account Index Master].[ACTINDX] = ' " & vbCrLf &
"																+  IIF(Rtrim(S1.TABLTECH) <> ''" & vbCrLf &
"																	, '[' + Rtrim(S1.TABLTECH) +'].['" & vbCrLf &
"																	, '[' +Rtrim(S1.TBLPHYSNM) + '].[') " & vbCrLf &
"																+ Replace(Rtrim(" & vbCrLf &
"																		IIF(IsNumeric(SF.TBLPHYSNM)=1" & vbCrLf &
"																			, CONVERT(Varchar(65), SF.TXTFIELD)" & vbCrLf &
"																			, SF.TBLPHYSNM)), '''', '')  + '])' " & vbCrLf &
"																			" & vbCrLf &
"															)  " & vbCrLf &
"														+" & vbCrLf &
"						                                    CASE A81.ASI_FIELD_COMPARISON_2" & vbCrLf &
"							                                    WHEN 0 THEN " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_2" & vbCrLf &
"									                                    WHEN 1 THEN ' LIKE ''%'		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '''			+ CASE SF.FIELDTYPE " & vbCrLf &
"												                                                WHEN 6 THEN IIF(@dStartValue='Yes','1','0') " & vbCrLf &
"																														WHEN 7 THEN CONVERT(varchar(30),S7_1.LNITMSEQ) " & vbCrLf &
"																												ELSE REPLACE(@dStartValue, '''', '''''') END  + '''' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '''		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '''	+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + ''' AND ''' + IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_2.LNITMSEQ) ,REPLACE(@dEndValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '''		+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 6 THEN ' > '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"								                                    END " & vbCrLf &
"							                                    ELSE " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_2" & vbCrLf &
"									                                    --WHEN 1 THEN ' LIKE ''%'''	+ '+[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']+' + '''%''' " & vbCrLf &
"									                                    --WHEN 2 THEN ' = '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 3 THEN ' LIKE '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '''%''' " & vbCrLf &
"									                                    --WHEN 4 THEN ' BETWEEN '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + ' AND ' + '[' + Rtrim(SF_EC2.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 5 THEN ' <> '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 6 THEN ' > '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 7 THEN ' < '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"" & vbCrLf &
"								                                        WHEN 1 THEN ' LIKE ''%'''	+ '+' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + ']+' + '''%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '''%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + ' AND ' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_EC2.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_EC2.TXTFIELD) , SF_EC2.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '		    + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] '     " & vbCrLf &
"									                                    WHEN 6 THEN ' > '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"		" & vbCrLf &
"" & vbCrLf &
"								                                      END " & vbCrLf &
"								                                    END," & vbCrLf &
"" & vbCrLf &
"                                   @TGPW2_Field1	= IIF(SF.Display_As_Account = 0,Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', ''),SF.SmartList_Field_Name), " & vbCrLf &
"               " & vbCrLf &
"                                   --@TGPW2_Comparison= ASI_Field_Comparison_2," & vbCrLf &
"                                   @TGPW2_Value1	= @dStartValue," & vbCrLf &
"                                   @TGPW2_Value2	= @dEndValue," & vbCrLf &
"                                   --@TGPW2_Field2	= REPLACE(Rtrim(A20_1.ASI_Field_Name), '''', '')," & vbCrLf &
"                                   @TGPW2_Field2  =  Replace(Rtrim(IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1, CONVERT(Varchar(65), SF_SC1.TXTFIELD), SF_SC1.TBLPHYSNM)), '''', '')," & vbCrLf &
"                                   @TGPW2_DataType  = SF.FIELDTYPE ," & vbCrLf &
"                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')" & vbCrLf &
"" & vbCrLf &
"                                   FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81" & vbCrLf &
"							               JOIN " & TGPSystemDatabase.Trim & "..SLB10000 SL" & vbCrLf &
"												  ON A81.ASI_Favorite_Type = SL.SmartList_Number																																																																																																																						" & vbCrLf &
"		                                   LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF.FIELD_NUMBER + (SF.Table_Number*1000) = A81.ASI_Field_List_2" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"												JOIN  " & TGPSystemDatabase.Trim & "..SLB10100 S1" & vbCrLf &
"														 ON S1.Smartlist_ID = SL.Smartlist_ID" & vbCrLf &
"														AND S1.Table_Number = SF.Table_Number" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_SC1" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_SC1.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_SC1.FIELD_NUMBER + (SF_SC1.Table_Number*1000) = A81.ASI_START_COMP_FIELD_ID_2" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_EC2" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_EC2.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_EC2.FIELD_NUMBER + (SF_EC2.Table_Number*1000) = A81.ASI_END_COMP_FIELD_ID_2" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_1								" & vbCrLf &
"												  ON S7_1.SmartList_ID		= SF.SmartList_ID " & vbCrLf &
"                                                     AND S7_1.Table_Number	= SF.Table_Number" & vbCrLf &
"                                                     AND S7_1.Field_Number	= SF.Field_Number" & vbCrLf &
"				                                     AND S7_1.STRGA255 = @dStartValue" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_2" & vbCrLf &
"                                                  ON S7_2.SmartList_ID     = SF.SmartList_ID" & vbCrLf &
"                                                     AND S7_2.Table_Number = SF.Table_Number" & vbCrLf &
"                                                     AND S7_2.Field_Number = SF.Field_Number" & vbCrLf &
"				                                     AND S7_2.STRGA255 = @dEndValue" & vbCrLf &
"" & vbCrLf &
"                                    WHERE  --ASI_FAVORITE_NAME = @SLName" & vbCrLf &
"                                             A81.CMPANYID IN ( 0, @CompanyID )" & vbCrLf &
"                                           AND ASI_FIELD_LIST_2 <> 0" & vbCrLf &
"                                           AND A81.DEX_ROW_ID = @A81DRID" & vbCrLf &
"                                    SELECT TOP 1 @tDataType = ASI_FIELD_DATATYPE" & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & ".dbo.ASITAB20" & vbCrLf &
"                                    WHERE  ASI_FAVORITE_TYPE = @tASIFavoriteType" & vbCrLf &
"                                           AND ASI_FIELD_NUMBER = @tASIFieldList3" & vbCrLf &
"                                           AND ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL3" & vbCrLf &
"                                                              WHEN 1 THEN @tASIStartDate3" & vbCrLf &
"                                                              WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                              WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                              WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                              WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                              WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                              WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                              WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                              WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                              WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                              WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                              WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                              WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                              WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                              WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                              WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                              WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                              WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                            END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL3" & vbCrLf &
"                                                            WHEN 1 THEN @tASIEndDate3" & vbCrLf &
"                                                            WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                            WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                            WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                            WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                            WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                            WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                            WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                            WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                            WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                            WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                            WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                            WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                            WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                            WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                            WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                            WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                            WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                          END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = @ProcStartDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = @ProcEndDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                  WHEN 0 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 1 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 2 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 3 THEN CONVERT(Varchar(15), @ProcStartDate)" & vbCrLf &
"                                                                  WHEN 4 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 5 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 6 THEN IIF(@tASIStartDDL3 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                  WHEN 7 THEN @tASISearchFromStr3" & vbCrLf &
"                                                                  WHEN 8 THEN RTRIM(REPLACE(@tASISearchFromStr3, ' -',''))" & vbCrLf &
"                                                                  WHEN 9 THEN RTRIM(REPLACE(@tASISearchFromStr3, ' -',''))" & vbCrLf &
"                                                                  WHEN 12 THEN @tASIStringStart3" & vbCrLf &
"                                                                  WHEN 17 THEN @tASIStringStart3" & vbCrLf &
"                                                                END)" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                WHEN 0 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 1 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 2 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 3 THEN CONVERT(Varchar(15), @ProcEndDate)" & vbCrLf &
"                                                                WHEN 4 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 5 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 6 THEN IIF(@tASIEndDDL3 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                WHEN 7 THEN @tASISearchToStr3" & vbCrLf &
"                                                                WHEN 8 THEN RTRIM(REPLACE(@tASISearchToStr3, ' -',''))" & vbCrLf &
"                                                                WHEN 9 THEN RTRIM(REPLACE(@tASISearchToStr3, ' -',''))" & vbCrLf &
"                                                                WHEN 12 THEN @tASIStringEnd3" & vbCrLf &
"                                                                WHEN 17 THEN @tASIStringEnd3" & vbCrLf &
"                                                              END)" & vbCrLf &
"" & vbCrLf &
"                                    IF @tASISearchType3 IN (2,4,5,6,7) AND @tDataType = 9" & vbCrLf &
"                                        BEGIN" & vbCrLf &
"                                            SELECT @dStartValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber31,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber32,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber33,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber34,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber35,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber36,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber37,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber38,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber39,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                            SELECT @dEndValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber31,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber32,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber33,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber34,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber35,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber36,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber37,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber38,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber39,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                        END" & vbCrLf &
"                                    SELECT @TGPWhere3 =  IIF(SF.Display_As_Account = 0" & vbCrLf &
"															, IIF(Rtrim(S1.TABLTECH)<>'','[' + Rtrim(S1.TABLTECH) +'].','') + '[' +Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', '')  + '] '" & vbCrLf &
"															, '(SELECT Rtrim([ACTNUMST]) FROM [GL00105] AS [Account Index Master] WHERE [Account Index Master].[ACTINDX] = ' " & vbCrLf &
"																+  IIF(Rtrim(S1.TABLTECH) <> ''" & vbCrLf &
"																	, '[' + Rtrim(S1.TABLTECH) +'].['" & vbCrLf &
"																	, '[' +Rtrim(S1.TBLPHYSNM) + '].[') " & vbCrLf &
"																+ Replace(Rtrim(" & vbCrLf &
"																		IIF(IsNumeric(SF.TBLPHYSNM)=1" & vbCrLf &
"																			, CONVERT(Varchar(65), SF.TXTFIELD)" & vbCrLf &
"																			, SF.TBLPHYSNM)), '''', '')  + '])' " & vbCrLf &
"																			" & vbCrLf &
"															)  " & vbCrLf &
"														+	 " & vbCrLf &
"						                                    CASE A81.ASI_FIELD_COMPARISON_3" & vbCrLf &
"							                                    WHEN 0 THEN " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_3" & vbCrLf &
"									                                    WHEN 1 THEN ' LIKE ''%'		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '''			+ CASE SF.FIELDTYPE " & vbCrLf &
"												                                                WHEN 6 THEN IIF(@dStartValue='Yes','1','0') " & vbCrLf &
"																														WHEN 7 THEN CONVERT(varchar(30),S7_1.LNITMSEQ) " & vbCrLf &
"																												ELSE REPLACE(@dStartValue, '''', '''''') END  + '''' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '''		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '''	+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + ''' AND ''' + IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_2.LNITMSEQ) ,REPLACE(@dEndValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '''		+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 6 THEN ' > '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"								                                    END " & vbCrLf &
"							                                    ELSE " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_3" & vbCrLf &
"									                                    --WHEN 1 THEN ' LIKE ''%'''	+ '+[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']+' + '''%''' " & vbCrLf &
"									                                    --WHEN 2 THEN ' = '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 3 THEN ' LIKE '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '''%''' " & vbCrLf &
"									                                    --WHEN 4 THEN ' BETWEEN '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + ' AND ' + '[' + Rtrim(SF_EC2.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 5 THEN ' <> '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 6 THEN ' > '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 7 THEN ' < '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"" & vbCrLf &
"								                                        WHEN 1 THEN ' LIKE ''%'''	+ '+' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + ']+' + '''%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '''%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + ' AND ' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_EC2.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_EC2.TXTFIELD) , SF_EC2.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '		    + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] '     " & vbCrLf &
"									                                    WHEN 6 THEN ' > '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"" & vbCrLf &
"								                                      END " & vbCrLf &
"								                                    END," & vbCrLf &
"                                   --@TGPW3_Field1	= Replace(Rtrim(A20.ASI_Field_Name), '''', '')," & vbCrLf &
"                                    @TGPW3_Field1	= IIF(SF.Display_As_Account = 0,Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', ''),SF.SmartList_Field_Name),  " & vbCrLf &
"   " & vbCrLf &
"                                  --@TGPW3_Comparison= ASI_Field_Comparison_3," & vbCrLf &
"                                   @TGPW3_Value1	= @dStartValue," & vbCrLf &
"                                   @TGPW3_Value2	= @dEndValue," & vbCrLf &
"                                   --@TGPW3_Field2	= REPLACE(Rtrim(A20_1.ASI_Field_Name), '''', '')," & vbCrLf &
"                                   @TGPW3_Field2  =  Replace(Rtrim(IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1, CONVERT(Varchar(65), SF_SC1.TXTFIELD), SF_SC1.TBLPHYSNM)), '''', '')," & vbCrLf &
"                                   @TGPW3_DataType  = SF.FIELDTYPE ," & vbCrLf &
"                                   @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')" & vbCrLf &
"" & vbCrLf &
"                                   FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81" & vbCrLf &
"							               JOIN " & TGPSystemDatabase.Trim & "..SLB10000 SL" & vbCrLf &
"												  ON A81.ASI_Favorite_Type = SL.SmartList_Number																																																																																																																						" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF.FIELD_NUMBER + (SF.Table_Number*1000) = A81.ASI_Field_List_3" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"												JOIN  " & TGPSystemDatabase.Trim & "..SLB10100 S1" & vbCrLf &
"														 ON S1.Smartlist_ID = SL.Smartlist_ID" & vbCrLf &
"														AND S1.Table_Number = SF.Table_Number" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_SC1" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_SC1.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_SC1.FIELD_NUMBER + (SF_SC1.Table_Number*1000) = A81.ASI_START_COMP_FIELD_ID_3" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_EC2" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_EC2.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_EC2.FIELD_NUMBER + (SF_EC2.Table_Number*1000) = A81.ASI_END_COMP_FIELD_ID_3" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_1								" & vbCrLf &
"												  ON S7_1.SmartList_ID		= SF.SmartList_ID " & vbCrLf &
"                                                     AND S7_1.Table_Number	= SF.Table_Number" & vbCrLf &
"                                                     AND S7_1.Field_Number	= SF.Field_Number" & vbCrLf &
"				                                     AND S7_1.STRGA255 = @dStartValue" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_2" & vbCrLf &
"                                                  ON S7_2.SmartList_ID     = SF.SmartList_ID" & vbCrLf &
"                                                     AND S7_2.Table_Number = SF.Table_Number" & vbCrLf &
"                                                     AND S7_2.Field_Number = SF.Field_Number" & vbCrLf &
"				                                     AND S7_2.STRGA255 = @dEndValue" & vbCrLf &
"" & vbCrLf &
"                                    WHERE  --ASI_FAVORITE_NAME = @SLName" & vbCrLf &
"                                             A81.CMPANYID IN ( 0, @CompanyID )" & vbCrLf &
"                                           AND ASI_FIELD_LIST_3 <> 0" & vbCrLf &
"                                           AND A81.DEX_ROW_ID = @A81DRID" & vbCrLf &
"                                    SELECT TOP 1 @tDataType = ASI_FIELD_DATATYPE" & vbCrLf &
"                                    FROM   " & TGPSystemDatabase.Trim & ".dbo.ASITAB20" & vbCrLf &
"                                    WHERE  ASI_FAVORITE_TYPE = @tASIFavoriteType" & vbCrLf &
"                                           AND ASI_FIELD_NUMBER = @tASIFieldList4" & vbCrLf &
"                                           AND ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcStartDate = CASE @tASIStartDateTokenDDL4" & vbCrLf &
"                                                              WHEN 1 THEN @tASIStartDate4" & vbCrLf &
"                                                              WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                              WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                              WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                              WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                              WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                              WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                              WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                              WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                              WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                              WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                              WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                              WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                              WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                              WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                              WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                              WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                              WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                            END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @ProcEndDate = CASE @tASIEndDateTokenDDL4" & vbCrLf &
"                                                            WHEN 1 THEN @tASIEndDate4" & vbCrLf &
"                                                            WHEN 2 THEN @dp_CurrentDate" & vbCrLf &
"                                                            WHEN 3 THEN @dp_BeginingofWeek" & vbCrLf &
"                                                            WHEN 4 THEN @dp_EndofWeek" & vbCrLf &
"                                                            WHEN 5 THEN @dp_BeginingofMonth" & vbCrLf &
"                                                            WHEN 6 THEN @dp_EndofMonth" & vbCrLf &
"                                                            WHEN 7 THEN @dp_BeginningofPeriod" & vbCrLf &
"                                                            WHEN 8 THEN @dp_EndofPeriod" & vbCrLf &
"                                                            WHEN 9 THEN @dp_BeginningofQuarter" & vbCrLf &
"                                                            WHEN 10 THEN @dp_EndofQuarter" & vbCrLf &
"                                                            WHEN 11 THEN @dp_BeginningofCalendarYear" & vbCrLf &
"                                                            WHEN 12 THEN @dp_EndofCalendarYear" & vbCrLf &
"                                                            WHEN 13 THEN @dp_BeginningofFiscalYear" & vbCrLf &
"                                                            WHEN 14 THEN @dp_EndofFiscalYear" & vbCrLf &
"                                                            WHEN 15 THEN @dp_PriorMonth" & vbCrLf &
"                                                            WHEN 16 THEN @dp_NextMonth" & vbCrLf &
"                                                            WHEN 17 THEN @dp_PriorPeriod" & vbCrLf &
"                                                            WHEN 18 THEN @dp_NextPeriod" & vbCrLf &
"                                                          END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = @ProcStartDate" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = @ProcEndDate" & vbCrLf &
"" & vbCrLf &
"									/*" & vbCrLf &
"									select ASI_FIELD_DATATYPE, * from " & TGPSystemDatabase.Trim & "..asitab20  where ASI_Field_Datatype = 8" & vbCrLf &
"" & vbCrLf &
"										  1 = Numeric" & vbCrLf &
"										  2 = Index/sequence" & vbCrLf &
"										  3 = Date" & vbCrLf &
"										  4 = CCost, Value, Qty" & vbCrLf &
"										  5 = ID (Char)" & vbCrLf &
"										  6 = Boolean" & vbCrLf &
"										  7 = Type, Status" & vbCrLf &
"										  8 = Account Index" & vbCrLf &
"										  9 = Account Number" & vbCrLf &
"										  10= Phone" & vbCrLf &
"										  11= SSN" & vbCrLf &
"										  12= Time" & vbCrLf &
"										  17= Message" & vbCrLf &
"" & vbCrLf &
"									*/" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dStartValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                  WHEN 0 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 1 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 2 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 3 THEN CONVERT(Varchar(15), @ProcStartDate)" & vbCrLf &
"                                                                  WHEN 4 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 5 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 6 THEN IIF(@tASIStartDDL4 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                  WHEN 7 THEN @tASISearchFromStr4" & vbCrLf &
"                                                                  WHEN 8 THEN RTRIM(REPLACE(@tASISearchFromStr4, ' -',''))" & vbCrLf &
"                                                                  WHEN 9 THEN RTRIM(REPLACE(@tASISearchFromStr4, ' -',''))" & vbCrLf &
"                                                                  WHEN 12 THEN @tASIStringStart4" & vbCrLf &
"                                                                  WHEN 17 THEN @tASIStringStart4" & vbCrLf &
"                                                                END)" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @dEndValue = Rtrim(CASE @tDataType" & vbCrLf &
"                                                                WHEN 0 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 1 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 2 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 3 THEN CONVERT(Varchar(15), @ProcEndDate)" & vbCrLf &
"                                                                WHEN 4 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 5 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 6 THEN IIF(@tASIEndDDL4 = 1, 'Yes', 'No')" & vbCrLf &
"                                                                WHEN 7 THEN @tASISearchToStr4" & vbCrLf &
"                                                                WHEN 8 THEN RTRIM(REPLACE(@tASISearchToStr4, ' -',''))" & vbCrLf &
"                                                                WHEN 9 THEN RTRIM(REPLACE(@tASISearchToStr4, ' -',''))" & vbCrLf &
"                                                                WHEN 12 THEN @tASIStringEnd4" & vbCrLf &
"                                                                WHEN 17 THEN @tASIStringEnd4" & vbCrLf &
"                                                              END)" & vbCrLf &
"" & vbCrLf &
"                                    IF @tASISearchType4 IN (2,4,5,6,7) AND @tDataType = 9" & vbCrLf &
"                                        BEGIN" & vbCrLf &
"                                            SELECT @dStartValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIStartAccountNumber41,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber42,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber43,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber44,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber45,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber46,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber47,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber48,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIStartAccountNumber49,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                            SELECT @dEndValue = " & vbCrLf &
"                                                Rtrim(''" & vbCrLf &
"                                                        " & If(AccountSegment1Exist, "+IIF(@tSegmentSize1=0,'',                         LEFT(@tASIEndAccountNumber41,@tSegmentSize1))", "") & vbCrLf &
"                                                        " & If(AccountSegment2Exist, "+IIF(@tSegmentSize2=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber42,@tSegmentSize2))", "") & vbCrLf &
"                                                        " & If(AccountSegment3Exist, "+IIF(@tSegmentSize3=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber43,@tSegmentSize3))", "") & vbCrLf &
"                                                        " & If(AccountSegment4Exist, "+IIF(@tSegmentSize4=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber44,@tSegmentSize4))", "") & vbCrLf &
"                                                        " & If(AccountSegment5Exist, "+IIF(@tSegmentSize5=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber45,@tSegmentSize5))", "") & vbCrLf &
"                                                        " & If(AccountSegment6Exist, "+IIF(@tSegmentSize6=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber46,@tSegmentSize6))", "") & vbCrLf &
"                                                        " & If(AccountSegment7Exist, "+IIF(@tSegmentSize7=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber47,@tSegmentSize7))", "") & vbCrLf &
"                                                        " & If(AccountSegment8Exist, "+IIF(@tSegmentSize8=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber48,@tSegmentSize8))", "") & vbCrLf &
"                                                        " & If(AccountSegment9Exist, "+IIF(@tSegmentSize9=0,'',@AccountSegmentSeparator+LEFT(@tASIEndAccountNumber49,@tSegmentSize9))", "") & vbCrLf &
"                                                    )" & vbCrLf &
"                                        END" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @TGPWhere4 =  IIF(SF.Display_As_Account = 0" & vbCrLf &
"															, IIF(Rtrim(S1.TABLTECH)<>'','[' + Rtrim(S1.TABLTECH) +'].','') + '[' +Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', '')  + '] '" & vbCrLf &
"															, '(SELECT Rtrim([ACTNUMST]) FROM [GL00105] AS [Account Index Master] WHERE [Account Index Master].[ACTINDX] = ' " & vbCrLf &
"																+  IIF(Rtrim(S1.TABLTECH) <> ''" & vbCrLf &
"																	, '[' + Rtrim(S1.TABLTECH) +'].['" & vbCrLf &
"																	, '[' +Rtrim(S1.TBLPHYSNM) + '].[') " & vbCrLf &
"																+ Replace(Rtrim(" & vbCrLf &
"																		IIF(IsNumeric(SF.TBLPHYSNM)=1" & vbCrLf &
"																			, CONVERT(Varchar(65), SF.TXTFIELD)" & vbCrLf &
"																			, SF.TBLPHYSNM)), '''', '')  + '])' " & vbCrLf &
"																			" & vbCrLf &
"															)  " & vbCrLf &
"														+													" & vbCrLf &
"						                                    CASE A81.ASI_FIELD_COMPARISON_4" & vbCrLf &
"							                                    WHEN 0 THEN " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_4" & vbCrLf &
"									                                    WHEN 1 THEN ' LIKE ''%'		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '''			+ CASE SF.FIELDTYPE " & vbCrLf &
"												                                                WHEN 6 THEN IIF(@dStartValue='Yes','1','0') " & vbCrLf &
"																														WHEN 7 THEN CONVERT(varchar(30),S7_1.LNITMSEQ) " & vbCrLf &
"																												ELSE REPLACE(@dStartValue, '''', '''''') END  + '''' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '''		+ REPLACE(@dStartValue, '''', '''''') + '%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '''	+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + ''' AND ''' + IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_2.LNITMSEQ) ,REPLACE(@dEndValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '''		+ IIF(SF.FIELDTYPE=7,CONVERT(varchar(30),S7_1.LNITMSEQ) ,REPLACE(@dStartValue, '''', '''''')) + '''' " & vbCrLf &
"									                                    WHEN 6 THEN ' > '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '''			+ REPLACE(@dStartValue, '''', '''''') + '''' " & vbCrLf &
"								                                    END " & vbCrLf &
"							                                    ELSE " & vbCrLf &
"								                                    CASE A81.ASI_SEARCH_TYPE_4" & vbCrLf &
"									                                    --WHEN 1 THEN ' LIKE ''%'''	+ '+[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']+' + '''%''' " & vbCrLf &
"									                                    --WHEN 2 THEN ' = '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 3 THEN ' LIKE '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '''%''' " & vbCrLf &
"									                                    --WHEN 4 THEN ' BETWEEN '		+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + ' AND ' + '[' + Rtrim(SF_EC2.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 5 THEN ' <> '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 6 THEN ' > '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"									                                    --WHEN 7 THEN ' < '			+ '[' + Rtrim(SF_SC1.SmartList_Field_Name) + ']' + '' " & vbCrLf &
"" & vbCrLf &
"								                                        WHEN 1 THEN ' LIKE ''%'''	+ '+' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + ']+' + '''%''' " & vbCrLf &
"									                                    WHEN 2 THEN ' = '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 3 THEN ' LIKE '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '''%''' " & vbCrLf &
"									                                    WHEN 4 THEN ' BETWEEN '		+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + ' AND ' + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_EC2.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_EC2.TXTFIELD) , SF_EC2.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 5 THEN ' <> '		    + IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] '     " & vbCrLf &
"									                                    WHEN 6 THEN ' > '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"									                                    WHEN 7 THEN ' < '			+ IIF(Rtrim(S1.TABLTECH) <> '' , '[' + Rtrim(S1.TABLTECH) +'].[' , '[' + Rtrim(S1.TBLPHYSNM) + '].[')  + Replace(Rtrim( IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1 , CONVERT(Varchar(65), SF_SC1.TXTFIELD) , SF_SC1.TBLPHYSNM)), '''', '')  + '] ' + '' " & vbCrLf &
"" & vbCrLf &
"								                                      END " & vbCrLf &
"								                                    END," & vbCrLf &
"                                       --@TGPW4_Field1	= Replace(Rtrim(A20.ASI_Field_Name), '''', '')," & vbCrLf &
"                                        @TGPW4_Field1	= IIF(SF.Display_As_Account = 0,Replace(Rtrim(IIF(IsNumeric(SF.TBLPHYSNM)=1, CONVERT(Varchar(65), SF.TXTFIELD), SF.TBLPHYSNM)), '''', ''),SF.SmartList_Field_Name),  " & vbCrLf &
"" & vbCrLf &
"                                        --@TGPW4_Comparison= ASI_Field_Comparison_4," & vbCrLf &
"                                       @TGPW4_Value1	= @dStartValue," & vbCrLf &
"                                       @TGPW4_Value2	= @dEndValue," & vbCrLf &
"                                       --@TGPW4_Field2	= REPLACE(Rtrim(A20_1.ASI_Field_Name), '''', '')," & vbCrLf &
"                                       @TGPW4_Field2  =  Replace(Rtrim(IIF(IsNumeric(SF_SC1.TBLPHYSNM)=1, CONVERT(Varchar(65), SF_SC1.TXTFIELD), SF_SC1.TBLPHYSNM)), '''', '')," & vbCrLf &
"                                       @TGPW4_DataType  = SF.FIELDTYPE ," & vbCrLf &
"                                       @sEnt = ENCRYPTBYPASSPHRASE('TitaniumGP', 'TitaniumGP')" & vbCrLf &
"" & vbCrLf &
"                                   FROM   " & TGPSystemDatabase.Trim & "..ASIEXP81 A81" & vbCrLf &
"							               JOIN " & TGPSystemDatabase.Trim & "..SLB10000 SL" & vbCrLf &
"												  ON A81.ASI_Favorite_Type = SL.SmartList_Number																																																																																																																						" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF.FIELD_NUMBER + (SF.Table_Number*1000) = A81.ASI_Field_List_4" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"												JOIN  " & TGPSystemDatabase.Trim & "..SLB10100 S1" & vbCrLf &
"														 ON S1.Smartlist_ID = SL.Smartlist_ID" & vbCrLf &
"														AND S1.Table_Number = SF.Table_Number" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_SC1" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_SC1.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_SC1.FIELD_NUMBER + (SF_SC1.Table_Number*1000) = A81.ASI_START_COMP_FIELD_ID_4" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10200 SF_EC2" & vbCrLf &
"                                                  ON 1=1" & vbCrLf &
"													 AND SF_EC2.SmartList_ID = Sl.SmartList_ID" & vbCrLf &
"                                                     AND SF_EC2.FIELD_NUMBER + (SF_EC2.Table_Number*1000) = A81.ASI_END_COMP_FIELD_ID_4" & vbCrLf &
"                                                     AND A81.ASI_FAVORITE_DICT_ID IN ( 3830 )" & vbCrLf &
"											LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_1								" & vbCrLf &
"												  ON S7_1.SmartList_ID		= SF.SmartList_ID " & vbCrLf &
"                                                     AND S7_1.Table_Number	= SF.Table_Number" & vbCrLf &
"                                                     AND S7_1.Field_Number	= SF.Field_Number" & vbCrLf &
"				                                     AND S7_1.STRGA255 = @dStartValue" & vbCrLf &
"                                           LEFT JOIN " & TGPSystemDatabase.Trim & "..SLB10700 S7_2" & vbCrLf &
"                                                  ON S7_2.SmartList_ID     = SF.SmartList_ID" & vbCrLf &
"                                                     AND S7_2.Table_Number = SF.Table_Number" & vbCrLf &
"                                                     AND S7_2.Field_Number = SF.Field_Number" & vbCrLf &
"				                                     AND S7_2.STRGA255 = @dEndValue" & vbCrLf &
"" & vbCrLf &
"                                    WHERE  --ASI_FAVORITE_NAME = @SLName" & vbCrLf &
"                                             A81.CMPANYID IN ( 0, @CompanyID )" & vbCrLf &
"                                           AND ASI_FIELD_LIST_4 <> 0" & vbCrLf &
"                                           AND A81.DEX_ROW_ID = @A81DRID" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @TGPWhere1 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere1, '')) <> '', @TGPWhere1, ''))" & vbCrLf &
"                                    SELECT @TGPWhere2 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere2, '')) <> '', @TGPWhere2, ''))" & vbCrLf &
"                                    SELECT @TGPWhere3 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere3, '')) <> '', @TGPWhere3, ''))" & vbCrLf &
"                                    SELECT @TGPWhere4 = Rtrim(IIF(Rtrim(COALESCE(@TGPWhere4, '')) <> '', @TGPWhere4, ''))" & vbCrLf &
"" & vbCrLf &
"                                    SELECT @TGPWhere = @TGPWhere1 " & vbCrLf &
"" & vbCrLf &
"                                    IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE2) <> ''" & vbCrLf &
"                                      SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere2" & vbCrLf &
"                                    ELSE " & vbCrLf &
"                                        IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE2) <> ''" & vbCrLf &
"                                            SELECT @TGPWhere = @TGPWhere2" & vbCrLf &
"" & vbCrLf &
"                                    IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE3) <> ''" & vbCrLf &
"                                      SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere3" & vbCrLf &
"                                    ELSE " & vbCrLf &
"                                        IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE3) <> ''" & vbCrLf &
"                                            SELECT @TGPWhere = @TGPWhere3" & vbCrLf &
"" & vbCrLf &
"                                    IF Rtrim(@TGPWhere) <> '' AND Rtrim(@TGPWHERE4) <> ''" & vbCrLf &
"                                      SELECT @TGPWhere = @TGPWhere + IIF(@tASISearchLogicType=2, ' OR ',' AND ') + @TGPWhere4" & vbCrLf &
"                                    ELSE " & vbCrLf &
"                                        IF Rtrim(@TGPWhere) = '' AND Rtrim(@TGPWHERE4) <> ''" & vbCrLf &
"                                            SELECT @TGPWhere = @TGPWhere4" & vbCrLf &
"" & vbCrLf &
"" & vbCrLf &
"                             SELECT Coalesce(@TGPWhere, '') TGPWhere" & vbCrLf &
"								, Coalesce(@TGPWhere1, '') TGPWhere1" & vbCrLf &
"								, Coalesce(@TGPW1_Field1, '') TGPW1_Field1" & vbCrLf &
"								, Coalesce(@tASISearchType1, '') SearchType1" & vbCrLf &
"								, Coalesce(@tASIFieldComparison1, '') FieldComparison1" & vbCrLf &
"								, Coalesce(@TGPW1_Field2, '') TGPW1_Field2" & vbCrLf &
"								, Coalesce(@TGPW1_Value1, '') TGPW1_Value1" & vbCrLf &
"								, Coalesce(@TGPW1_Value2, '') TGPW1_Value2" & vbCrLf &
"								, Coalesce(@TGPW1_DataType, '') TGPW1_DataType " & vbCrLf &
"" & vbCrLf &
"								, Coalesce(@TGPWhere2, '')	TGPWhere2" & vbCrLf &
"								, Coalesce(@TGPW2_Field1, '') TGPW2_Field1" & vbCrLf &
"								, Coalesce(@tASISearchType2, '') SearchType2" & vbCrLf &
"								, Coalesce(@tASIFieldComparison2, '') FieldComparison2" & vbCrLf &
"								, Coalesce(@TGPW2_Field2, '') TGPW2_Field2" & vbCrLf &
"								, Coalesce(@TGPW2_Value1, '') TGPW2_Value1" & vbCrLf &
"								, Coalesce(@TGPW2_Value2, '') TGPW2_Value2" & vbCrLf &
"								, Coalesce(@TGPW2_DataType, '') TGPW2_DataType " & vbCrLf &
"" & vbCrLf &
"								, Coalesce(@TGPWhere3, '') TGPWhere3" & vbCrLf &
"								, Coalesce(@TGPW3_Field1, '') TGPW3_Field1" & vbCrLf &
"								, Coalesce(@tASISearchType3, '') SearchType3" & vbCrLf &
"								, Coalesce(@tASIFieldComparison3, '') FieldComparison3" & vbCrLf &
"								, Coalesce(@TGPW3_Field2, '') TGPW3_Field2" & vbCrLf &
"								, Coalesce(@TGPW3_Value1, '') TGPW3_Value1" & vbCrLf &
"								, Coalesce(@TGPW3_Value2, '') TGPW3_Value2" & vbCrLf &
"								, Coalesce(@TGPW3_DataType, '') TGPW3_DataType " & vbCrLf &
"" & vbCrLf &
"								, Coalesce(@TGPWhere4, '') TGPWhere4" & vbCrLf &
"								, Coalesce(@TGPW4_Field1, '') TGPW4_Field1" & vbCrLf &
"								, Coalesce(@tASISearchType4, '') SearchType4" & vbCrLf &
"								, Coalesce(@tASIFieldComparison4, '') FieldComparison4" & vbCrLf &
"								--, Coalesce(@tASIStartCompFieldID4, '') TGPW4_Field2" & vbCrLf &
"                                , Coalesce(@TGPW4_Field2, '') TGPW4_Field2" & vbCrLf &
"								, Coalesce(@TGPW4_Value1, '') TGPW4_Value1" & vbCrLf &
"								, Coalesce(@TGPW4_Value2, '') TGPW4_Value2" & vbCrLf &
"								, Coalesce(@TGPW4_DataType, '') TGPW4_DataType   "

        ' Each slot's clause is the field reference followed by an operator chosen by the slot's
        ' search type: 1 gives LIKE '%v%', 2 gives = 'v', 3 gives LIKE 'v%', 4 gives BETWEEN, 5
        ' gives <>, 6 gives >, and 7 gives <. Single quotes inside v are doubled, so AB'C becomes
        ' 'AB''C'. With =, a field of type 6 compares to '1' or '0' taken from 'Yes' or 'No'. With
        ' =, BETWEEN and <>, a field of type 7 compares to the LNITMSEQ found in SLB10700 for the
        ' chosen text. When the slot's comparison value is nonzero, the right side is another
        ' column instead of a literal.
        SqlStatement = ProcTGPWhere


        ' The caller must run the returned text as a single batch, because every statement depends
        ' on variables declared at its top. Its last statement returns one row: TGPWhere, the
        ' combined clause, and for each slot its own clause, field, search type, comparison,
        ' second field, start and end values and field type. For example, slot 1 gives [x] = '5',
        ' slot 2 is empty, slot 3 gives [y] > '2', and logic type 1 produces [x] = '5' AND [y] >
        ' '2'.
        Return SqlStatement
    End Function

End Class
