' Builds the summary grid SummaryCells from per-item weights, rate factors and unit data, and
' keeps the many public fields that the report routines share. BuildReport2 first fills the base
' arrays, either from a named file or item by item through LoadRecords. It then zeroes or hides
' items by the keyword rules, writes heading rows, one row per weighted item and a totals row with
' averages. Below those it adds a period title and notes, and when the next index is the last it
' derives a file name and writes the reports. The smaller routines export period records to a text
' file, read restriction rows from a workbook, turn month names and codes into buf or
' StatusMessage, show message boxes and start an update program. The routines that have error
' handlers report failure only by setting ConfigFileLoader.ErrorFlag to 1, so callers must check
' that flag.
Partial Module ReportBuilder
    Public ceg As Integer
    Public cep As String
    Public cgj As Integer
    Public cig As Integer
    Public cjk As String
    Public ColM_MCN As Integer
    Public ConfirmChoice As Integer
    Public Counts() As Double
    Public CurrentKey As String
    Public DataWarning As Integer
    Public FixedSavePath As String
    Public HasValueDelimiter As Integer
    Public ItemFiveChoice As Integer
    Public ItemFourChoice As Integer
    Public ItemOneChoice As Integer
    Public ItemThreeChoice As Integer
    Public ItemTwoChoice As Integer
    Public LastSheetIndex As Integer
    Public Length_New As String
    Public LogChoice As Integer
    Public MachineType As Integer
    Public MailChoice As Integer
    Public MCN_Count As Integer
    Public NotifyAvailable As Integer
    Public OptionB As Integer
    Public PrintChoice As String
    Public ReportChoice As Integer
    Public RunMode As Integer
    Public SheetReady As Integer
    Public shts As Integer
    Public SourceMode As String
    Public SyncChoice As Integer
    Public TaskNumber As Integer
    Public TransactionDate As String
    Public TreeMode As Integer
    Public UnitLabel As String
    Public UseFixedSavePath As Integer
    Public UserRole As Integer
    Public ValidateChoice As Integer
    Public ActivitySubTotals() As Double
    Public AmountSubTotals() As Double
    Public ActivityTotals() As Double
    Public AliasKeys() As String
    Public AmountMatrix(,) As Double
    Public AmountTotals() As Double
    Public AutoContinue As Integer
    Public Balance2Totals() As Double
    Public BalanceTotals() As Double
    Public bon As Integer
    Public boo As Integer
    Public box(,) As Integer
    Public bpd() As Double
    Public bpj() As Integer
    Public bpm As Integer
    Public bpo(,) As Double
    Public bpv() As Double
    Public bqk As Integer
    Public brf As String
    Public BrowsePending As Integer
    Public btr As Integer
    Public btw As String
    Public bua As Integer
    Public buf As Integer
    Public bvq As String
    Public bvr As String
    Public bxe As String
    Public bxo As Integer
    Public bxp As String
    Public bxy As String
    Public bxz As String
    Public byv As String
    Public byw As String
    Public bzd As String
    Public bzk As String
    Public bzn As Integer
    Public car As Integer
    Public cbt As Integer
    Public cdm As Integer
    Public CdsFile As String
    Public CdsPressure As String
    Public cel(,) As Integer
    Public CentralMode As Integer
    Public chc As String
    Public chm() As String
    Public chp As Integer
    Public ColM_InputF As Integer
    ''' <summary>
    ''' Declared with an upper bound, so indexes 0 to 100 exist without a ReDim; the same holds for
    ''' the other fixed-size arrays below.
    ''' </summary>
    Public ColumnCounts(100) As Integer
    Public CombinedTotals(,) As Double
    Public CompareMode As Integer
    Public CurrentLevel As Integer
    Public CustArray(2) As Object
    Public DeferredTotals() As Double
    Public DenominatorTotals() As Double
    Public DensityDeviation As Integer
    Public DeviationFile As String
    ''' <summary>
    ''' Rows 0 to 500 and columns 0 to 2, allocated when the module loads.
    ''' </summary>
    Public DischInform(500, 2) As String
    Public DisposalTotals(,) As Double
    Public EndingTotals() As Double
    Public EpcTotal As Integer
    Public ExceptionFile As String
    Public ExpiryDate As Date
    Public ExtendedValues() As Double
    Public FeeTotals() As Double
    Public FileNameSuffix As String
    Public FileSuffix As String
    Public LoadFileName As String
    Public GridMode As Integer
    Public GroupValues(,) As Double
    Public HiddenMode As Integer
    Public iExitThisPrgmV As Integer
    Public InstrumentFilter As Integer
    Public InterestTotals() As Double
    Public IsRunning As Integer
    Public IsWriting As Integer
    Public ItemLevels() As Integer
    Public KeywordList() As String
    Public LastRow As Integer
    Public LimitValue As Double
    Public LoadInform(500, 2) As String
    Public LoadMode As Integer
    Public ManualPrinterSettings As Integer
    Public MarkerOffset As Integer
    Public MetaDbSetting As String
    Public MeterDeviation As Integer
    Public ModeText As String
    Public ModuleActive As Integer
    Public NZ_Row(500) As String
    Public Option24 As Integer
    Public Option25 As Integer
    Public Option26 As Integer
    Public Option27 As Integer
    Public Option28 As Integer
    Public Option29 As Integer
    Public Option30 As Integer
    Public Option31 As Integer
    Public Option32 As Integer
    Public Option33 As Integer
    Public Option34 As Integer
    Public Option35 As Integer
    Public Option36 As Integer
    Public OptionA As Integer
    Public OptionC As Integer
    Public OutputPath As String
    Public PathText As String
    Public PaymentTotals() As Double
    Public PeriodCount As Integer
    Public PIT_TypW(2) As String
    Public PlainMode As Integer
    Public PopulatingFlag As Integer
    Public PrimaryContactFlag As Integer
    Public PrimaryDivisors() As Double
    Public PrimaryMode As String
    Public PrincipalSubTotals() As Double
    Public PrincipalTotals() As Double
    Public PrinterName As String
    Public PrintFlag As Integer
    Public PriorEndName As String
    Public PriorStartName As String
    Public ProgramContext As String
    Public RateTotals() As Double
    Public ReopenSheet As Integer
    Public ReportWritten As Integer
    Public ReserveFlag As Integer
    Public ReturnToMenu As Integer
    Public RunCount As Integer
    Public RunIndex As Integer
    Public RunningValues() As Double
    Public RunStage As Integer
    Public RZ_Row(500) As String
    Public SampleType As String
    Public SavedValues(2) As String
    Public SaveFileName As String
    Public SaveFlag As Integer
    Public SecondaryContactFlag As Integer
    Public sEncodedCodeTrial As String
    Public sEncodedTrialStart As String
    Public SettingsChanged As Integer
    Public SibsFile As String
    Public SibsFileType As String
    Public SourceValues(,) As Double
    Public StatusColumnIndex As Integer
    Public StatusFilePath As String
    ' The trial expiry date the splash shows; no trial date is known until one is recorded.
    Public sThisApp As String = CStr(Date.MinValue)
    Public SuppressCheckEvents As Integer
    Public SwitchA As String
    Public SwitchB As String
    Public SwitchC As String
    Public TankWagonFile As String
    Public TargetTotal As Double
    Public TemplateFile As String
    Public ToggleOption As Integer
    Public UserGroup As Integer
    Public UserId As Integer
    Public WorkbookStatus As Integer
    Public WorkingFolder As String
    Public AccountId As String
    Public AliasCount As Integer
    Public AliasValues() As String
    Public Approved() As Double
    Public AppServerText As String
    Public AutoCorrectState As Integer
    Public AutoLoadFlag As Integer
    Public AutoRun As Integer
    Public Averages2() As Double
    Public Averages3() As Double
    Public Averages4() As Double
    Public BalanceTotal As Double
    Public BaseAmounts2() As Double
    Public BaseAmounts3() As Double
    Public BaseAmounts4() As Double
    Public BaseTotals2() As Double
    Public biy As String
    Public bkq As String
    Public bkr As String
    Public BkUse As Integer
    Public boe As String
    Public bop As Integer
    Public boq As Integer
    Public bpw() As Double
    Public btq As Integer
    Public btx As Date
    Public bty As Date
    Public btz As String
    Public buk As Integer
    Public bwl As Integer
    Public byb As String
    Public bye As Integer
    Public byo(,) As String
    Public byz As Integer
    Public bzc As Integer
    Public CalcType As String
    Public cbs() As Integer
    Public CdsTemperature As String
    Public cev As Integer
    Public cfk As Integer
    Public cgg As Integer
    Public ChangeMarks(,) As Integer
    Public ChartLastRow As Integer
    Public CheckTotals As Integer
    Public chn() As String
    Public cho As Integer
    Public cil As Integer
    Public cjj As String
    Public cjz As Integer
    Public ClosingFlag As Integer
    Public ColM_Dest As Integer
    Public ColumnSet1 As Integer
    Public ColumnSet2 As Integer
    Public ColumnSet3 As Integer
    Public ColumnSet4 As Integer
    Public ColumnSet5 As Integer
    Public ColumnSet6 As Integer
    Public ColumnSet7 As Integer
    Public ColumnSet8 As Integer
    Public ColumnValue1 As Integer
    Public ColumnValue2 As Integer
    Public ColumnValue3 As Integer
    Public ColumnValue4 As Integer
    Public ColumnValue5 As Integer
    Public ColumnValue6 As Integer
    Public ColumnValue7 As Integer
    Public ColumnValue8 As Integer
    Public ConvertFlag As Integer
    Public CurrentEntry As String
    Public DatabaseName As String
    Public DateRead As Integer
    Public DirtyFlag As Integer
    Public DocumentName As String
    Public EditionCode As String
    Public EndDate As Date
    Public EndPeriod As String
    Public EndYear As String
    Public ErrorState As Integer
    Public ExcelFile As String
    ''' <summary>
    ''' Read from StringTable once, when the module is first used, rather than on each access.
    ''' </summary>
    Public ExcelScheme As String = StringTable.GetString(1771157603)
    Public ExecCheckState As Integer
    Public ExtendedPromptMode As Integer
    Public ExtraOption As Integer
    Public ExtraOptionFlag As Integer
    Public ExtraText As String
    Public ExtraText1 As String
    Public ExtraText2 As String
    Public ExtraText3 As String
    Public ExtraText4 As String
    Public FeatureEnabled As Boolean
    Public FieldSeparator As String
    Public FileCounter As Integer
    Public FilePrinterName As String
    Public FilterOption As Integer
    Public Format_Name_Active As String
    Public FormatFileNo As Integer
    Public GasFilter As Integer
    Public GlobalExit As Integer
    Public GroupPromptMode As Integer
    Public GroupTotals(,) As Double
    Public HeaderText As String
    Public HomeFileName As String
    Public HomeTally As String
    Public id_oldval As Integer
    Public ImportState As Integer
    Public InputFile As String
    Public KeywordCount As Integer
    Public KeywordSource As Integer
    Public kkkkk As Integer
    Public LastIndex As Integer
    Public LayoutCode As Integer
    Public LoadedBook As Integer
    Public LoadFormat As Integer
    Public LocalPrinter As String
    Public LocationName As String
    Public LotLoadControl As Integer
    Public MainWindowMode As Integer
    Public MarkMode As Integer
    Public MessageType As Integer
    Public MetaDbEnabled As Boolean
    Public MinimizeMainForm As Integer
    Public ModifyChangeType As Integer
    Public Name_Countri_MCN(500) As String
    Public NumberSetting As Integer
    Public NumericLimit As Long
    Public OpenOption As Integer
    Public OpenPromptFlag As Integer
    Public OrientationMode As Integer
    Public OtherPriorityFlag As Integer
    Public OutputFile As String
    Public OutputFolder As String
    Public OutputSuffix As String
    Public OwnerMatrix(,) As Integer
    Public PeriodHeading As String
    Public PeriodNote As String
    Public PeriodRange As String
    Public PrinterNameFile As String
    Public PrintFileName As String
    Public PrintOption As Integer
    Public PrintTitle As String
    Public PrintToFileFlag As Integer
    Public PriorYear As String
    Public PriorYearFlag As Integer
    Public ProcessedCount As Integer
    Public ProcessState As Integer
    Public ReportFileName As String
    Public ReportPrefix As String
    Public ReportReady As Integer
    Public ReportState As Integer
    Public RestrictionCount As Integer
    Public ReturnFlag As Integer
    Public RunFlag As Integer
    Public RunState As Integer
    Public SamePriorityFlag As Integer
    Public SavedWindowState As Integer
    Public ScaleFactor As Single
    Public ScaleValues() As Double
    Public ServerName As String
    Public SessionValue1 As String
    Public SessionValue2 As String
    Public StartDate As Date
    Public StartHour As String
    Public StartMinute As String
    Public StartPeriod As String
    Public StartYear As String
    Public StaticMode As Integer
    Public StatusFlag As Integer
    Public StatusValue As Integer
    Public StockFileRead As Integer
    Public StrictMatch As Integer
    Public SummaryCount As Integer
    Public SummaryTotal As Double
    ''' <summary>
    ''' Indexes 0 to 150.
    ''' </summary>
    Public SuppressFlags(150) As Integer
    Public Text20 As String
    Public Text21 As String
    Public Text22 As String
    Public Text23 As String
    Public Text24 As String
    Public Text25 As String
    Public Text26 As String
    Public Text27 As String
    Public TextExtra As String
    Public TextSettingA As String
    Public TextSettingB As String
    Public TextSettingC As String
    Public TextSettingD As String
    Public TextSettingE As String
    Public TextSettingF As String
    Public ToolBarStyle As Integer
    Public TotalAmount As Double
    Public TotalMode As Integer
    Public TransferMode As Integer
    Public UnitOption1 As Integer
    Public UnitOption2 As Integer
    Public UnitOption3 As Integer
    Public UseInPrintsDefaultPrinterName As String
    Public UseSourceFile As Boolean
    Public ValuationMethod As String
    Public ValuesA() As Double
    Public ValuesB() As Double
    Public ValuesC() As Double
    Public ValuesD() As Double
    Public WorkFlag As Integer
    Public YearRollback As Integer
    Public bql(2) As Integer
    Public bqn As Integer
    Public bzl As Integer
    Public bzm As Integer
    Public bzx As String
    Public cby As Integer
    Public cdg As Integer
    Public cdh As Integer
    Public ceu As Integer
    Public ResultCode As Integer

    Public Sub BuildReport2()
        Dim row, shift, i As Integer
        Dim rateValue As Single
        Dim totalWeight As Double
        Dim title, fmt As String
        Dim unitRate As Single
        Dim totalUnits As Double
        Dim column, pos As Integer
        Dim excludedWeight As Double
        Dim openPos, excludeCount As Integer
        Dim suffix As String
        Dim multiplier, invSum, invScaledSum As Double
        Dim skip, colA, hasFiles, activeFilters As Integer
        Dim endSuffix, startSuffix As String
        Dim weightedSum, scaledWeightedSum, scaledUnitSum, extraSum As Double
        Dim colC, colB, keywordRow, colLast As Integer
        Dim unitFlags() As Integer
        Dim valueText As String
        Dim savedFactors() As Single
        Dim closePos As Integer = 0
        pos = 0
        openPos = 0
        Dim rateSum, ratioSum, secondSum, firstSum As Double
        Dim colStart, found As Integer
        Dim nextIsLast As Integer = 0
        Dim hasWildcard As Integer = 0
        activeFilters = 0
        excludeCount = 0
        title = ""
        endSuffix = ""
        startSuffix = ""
        suffix = ""
        Dim diffMessage, diffText, expectedText, totalText As String
        Dim visibleCount, disabledCount As Integer
        Dim averageRate As Single = 0
        multiplier = 0
        invSum = 0
        weightedSum = 0
        invScaledSum = 0
        scaledWeightedSum = 0
        diffMessage = ""
        diffText = ""
        expectedText = ""
        totalText = ""
        rateSum = 0
        ratioSum = 0
        secondSum = 0
        firstSum = 0
        excludedWeight = 0
        unitRate = 0
        fmt = ""
        rateValue = 0
        skip = 0
        scaledUnitSum = 0
        extraSum = 0
        totalUnits = 0
        totalWeight = 0
        shift = 0
        row = 0
        colC = 0
        colB = 0
        colA = 0
        colStart = 0
        column = 0
        visibleCount = 0
        disabledCount = 0
        keywordRow = 0
        found = 0
        unitFlags = Nothing
        valueText = ""
        i = 0
        savedFactors = Nothing
        hasFiles = 0

        ' Any runtime error in this method, including a row index past 200 in SummaryCells or a
        ' CDate that cannot parse, jumps to L0. The grid is then left partly filled, and only
        ' ErrorFlag shows the failure.
        On Error GoTo L0
        ' ReDim without Preserve clears the whole grid, so every run starts empty; rows 0 to 200
        ' and columns 0 to 12 are valid.
        ReDim SummaryCells(200, 12)

        ' hasFiles gates all loading below: if neither of the two files under BasePath exists, the
        ' base arrays keep whatever earlier code left in them.
        If FileOrDirectoryExists(BasePath & StringTable.GetString(1771174335)) Or FileOrDirectoryExists(BasePath & StringTable.GetString(1771174287)) Then
            hasFiles = 1
        End If
        ' Cleared here and set back to 1 only at the very end, after the report files have been
        ' written, so a caller can tell whether that step ran.
        ReportWritten = 0

        ' When FileName is set and names an existing file under BasePath, the base values come
        ' from LoadFile; otherwise, with the base files present, each item's records are loaded
        ' one at a time.
        If Len(FileName) And FileOrDirectoryExists(BasePath & FileName) And hasFiles = 1 Then
            ' With Override at 2, the positive BaseFactors are copied aside before LoadFile can
            ' replace them, and they are put back after the unit flags are built.
            If Override = 2 Then
                ReDim savedFactors(UBound(BaseFactors, 1))
                For i = 1 To UBound(BaseFactors, 1)
                    If BaseFactors(i) > 0 Then
                        ' CSng narrows each factor to single precision, so a restored factor keeps
                        ' only about seven significant digits.
                        savedFactors(i) = CSng(Val(Str(BaseFactors(i))))
                    End If
                Next
            End If
            LoadFile()
        ElseIf hasFiles = 1 Then
            ' The loop counter is the shared field ConfigFileLoader.Index, so it is visible to
            ' other code while the loop runs and holds ItemCount + 1 afterwards.
            For ConfigFileLoader.Index = 1 To ItemCount
                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                    ' LoadRecords is given the item through ActiveIndex; the values are then read
                    ' at CurrentIndex.
                    ActiveIndex = ConfigFileLoader.Index
                    LoadRecords()
                    BaseAmounts(ConfigFileLoader.Index) = Balances(CurrentIndex)
                    ' Str always writes a period as the decimal mark and Val always reads one, so
                    ' this round trip does not depend on the culture settings.
                    valueText = Trim(Str(RateFactors(CurrentIndex)))
                    Averages(ConfigFileLoader.Index) = Val(valueText)
                    ' An item with no base amount gets an average of 1, so a zero balance never
                    ' leaves a zero rate.
                    If BaseAmounts(ConfigFileLoader.Index) = 0 Then
                        Averages(ConfigFileLoader.Index) = 1
                    End If
                    If Basis = 1 And Override <> 2 Then
                        valueText = Trim(Str(Ratios(CurrentIndex)))
                        BaseFactors(ConfigFileLoader.Index) = Val(valueText)
                    End If
                    ' Example: an ending balance of 150 against a balance of 100 gives a base
                    ' total of 1.5. Zero or negative balances are skipped, which avoids a division
                    ' by zero.
                    If Basis = 1 AndAlso Balances(CurrentIndex) > 0 Then
                        BaseTotals(ConfigFileLoader.Index) = EndingBalances(CurrentIndex) / Balances(CurrentIndex)
                    End If
                End If
            Next
        End If

        ' Indexes 0 to 100 only; an item index above 100 would raise an error and end the method
        ' through L0.
        ReDim unitFlags(100)
        If Basis = 1 And hasFiles = 1 Then
            For ConfigFileLoader.Index = 1 To ItemCount
                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                    ActiveIndex = ConfigFileLoader.Index
                    LoadRecords()
                    ' Items whose ratio is exactly 1 are flagged here, and the per-item loop later
                    ' forces their BaseFactors to 1.
                    If Ratios(CurrentIndex) = 1 Then
                        unitFlags(ConfigFileLoader.Index) = 1
                    End If
                End If
            Next
        End If

        ' Same test as the LoadFile branch, so savedFactors is only read when it was filled. Only
        ' positive saved entries are restored; the others keep the values LoadFile gave them.
        If Override = 2 AndAlso (Len(FileName) And FileOrDirectoryExists(BasePath & FileName) And hasFiles = 1) Then
            For i = 1 To UBound(BaseFactors, 1)
                If Val(savedFactors(i)) > 0 Then
                    BaseFactors(i) = Val(savedFactors(i))
                End If
            Next
        End If

        ' The keyword and hidden-item rules apply only when Flags(5) and Flags(22) are both zero.
        If Flags(5) = 0 And Flags(22) = 0 Then
            For ConfigFileLoader.Index = 1 To ItemCount
                If Len(Trim(ItemTexts(ConfigFileLoader.Index))) <> 0 Then
                    ' Only items that are disabled and have no forced value are checked against
                    ' the keyword table; every other non-blank item goes to the Else branch and is
                    ' counted there.
                    If ItemEnabled(ConfigFileLoader.Index) = 0 And ForcedValue = 0 Then
                        found = 0
                        ' The keyword row depends on the layout: row 2 when groups exist, row 0
                        ' for the alternate format, row 1 otherwise.
                        If HasGroups <> 0 Then
                            keywordRow = 2
                        ElseIf AlternateFormat <> 0 Then
                            keywordRow = 0
                        Else
                            keywordRow = 1
                        End If
                        ' The search stops at the first column whose entry equals the item number.
                        For i = 1 To UBound(KeywordFlags, 2)
                            If KeywordFlags(keywordRow, i) = ConfigFileLoader.Index Then
                                found = 1
                                Exit For
                            End If
                        Next
                        ' A keyword match zeroes the item's base amount only when HiddenMode is 0;
                        ' with HiddenMode above 0, the item is marked hidden instead, whether or
                        ' not it matched.
                        If found And HiddenMode = 0 Then
                            BaseAmounts(ConfigFileLoader.Index) = 0
                        End If
                        If HiddenMode > 0 Then
                            HiddenItems(ConfigFileLoader.Index) = ConfigFileLoader.Index
                        End If
                    Else
                        disabledCount += 1
                    End If
                    ' A hidden item with zero weight has its base amount zeroed, while one that
                    ' has a weight is un-hidden, so it is reported like any other item.
                    If HiddenItems(ConfigFileLoader.Index) <> 0 Then
                        If ItemWeights(ConfigFileLoader.Index) = 0 Then
                            BaseAmounts(ConfigFileLoader.Index) = 0
                        Else
                            HiddenItems(ConfigFileLoader.Index) = 0
                        End If
                    End If
                    visibleCount += 1
                End If
            Next
        End If

        ' Column positions by Flags(9): at 0, colA is 38, colB 52 and colC 61; at 1 they are 50,
        ' 64 and 73, with colLast 113; at 2 they are 62, 74 and 82, with colLast 122.
        column = CurrentColumn
        colStart = 4 + 34
        colA = colStart
        If Flags(9) <> 0 Then
            colA = colStart + 12
        End If
        If Flags(9) = 2 Then
            colA = colA + 12
        End If
        colB = colA + 12
        If Flags(9) < 2 Then
            colB = colB + 2
        End If
        colC = colB + 8
        If Flags(9) < 2 Then
            colC = colC + 1
        End If
        If Flags(9) <> 0 Then
            colLast = colC + 8 + 8 + 8 + 8 + 8
        End If

        ' The date is now moved by DayOffset units of the interval named by the table string.
        SummaryCells(1, 1) = ReportName
        SummaryCells(1, 7) = Convert.ToString(DateAdd(StringTable.GetString(1771143652), DayOffset, Now))
        ' The extra label in row 4 appears only when Precision is exactly -3.
        If Precision = -3 Then
            SummaryCells(4, 1) = StringTable.GetString(1771143676)
        End If
        SummaryCells(2, 1) = StringTable.GetString(1771143465)
        SummaryCells(3, 1) = StringTable.GetString(1771143520) & BaseName
        ' Column headings start at row 6. When Flags(9) is nonzero, an extra heading row with
        ' FirstCount and SecondCount comes first.
        row = 6
        If Flags(9) <> 0 Then
            ' At Flags(9) = 2, the unit columns move right by one to leave column 5 free for the
            ' extra value.
            If Flags(9) = 2 Then shift = 1
            SummaryCells(row, 5 + shift) = StringTable.GetString(1771143496)
            SummaryCells(row, 6 + shift) = StringTable.GetString(1771143496)
            SummaryCells(row, 7 + shift) = CStr(FirstCount)
            SummaryCells(row, 8 + shift) = CStr(SecondCount)
            SummaryCells(row, 9 + shift) = StringTable.GetString(1771143494)
            SummaryCells(row, 10 + shift) = StringTable.GetString(1771143494)
            SummaryCells(row, 11 + shift) = StringTable.GetString(1771143494)
            row += 1
        End If
        SummaryCells(row, 1) = StringTable.GetString(1771143509)
        If Flags(15) <> 0 Then
            SummaryCells(row, 1) = StringTable.GetString(1771143814)
        End If
        If Flags(9) <> 0 Then
            If Flags(9) = 1 Then
                SummaryCells(row, 3) = StringTable.GetString(1771143903)
            Else
                SummaryCells(row, 3) = StringTable.GetString(1771143736)
            End If
            If Flags(9) = 2 Then
                shift = 1
            Else
                shift = 0
            End If
            SummaryCells(row, 5 + shift) = StringTable.GetString(1771143684)
            SummaryCells(row, 6 + shift) = StringTable.GetString(1771143684)
            SummaryCells(row, 7 + shift) = StringTable.GetString(1771143494)
            SummaryCells(row, 8 + shift) = StringTable.GetString(1771143494)
            SummaryCells(row, 9 + shift) = StringTable.GetString(1771143699)
            SummaryCells(row, 10 + shift) = StringTable.GetString(1771143684)
            SummaryCells(row, 11 + shift) = StringTable.GetString(1771143684)
        Else
            SummaryCells(row, 3) = StringTable.GetString(1771143777)
            SummaryCells(row, 4) = StringTable.GetString(1771143684)
            SummaryCells(row, 5) = StringTable.GetString(1771143684)
        End If
        row += 1
        SummaryCells(row, 1) = StringTable.GetString(1771143795)
        SummaryCells(row, 2) = StringTable.GetString(1771143757)
        If Flags(9) <> 0 Then
            SummaryCells(row, 3) = StringTable.GetString(1771146764)
            SummaryCells(row, 4) = StringTable.GetString(1771146825)
            If Flags(9) = 2 Then
                shift = 1
                SummaryCells(row, 5) = StringTable.GetString(1771143771)
            Else
                shift = 0
            End If
            SummaryCells(row, 5 + shift) = StringTable.GetString(1771144106)
            SummaryCells(row, 6 + shift) = StringTable.GetString(1771144120) & UnitLabel
            SummaryCells(row, 7 + shift) = StringTable.GetString(1771143699)
            SummaryCells(row, 8 + shift) = StringTable.GetString(1771143699)
            SummaryCells(row, 9 + shift) = StringTable.GetString(1771144117)
            SummaryCells(row, 10 + shift) = StringTable.GetString(1771144106)
            SummaryCells(row, 11 + shift) = StringTable.GetString(1771144120) & UnitLabel
        Else
            SummaryCells(row, 3) = StringTable.GetString(1771144067)
            SummaryCells(row, 4) = StringTable.GetString(1771144106)
            SummaryCells(row, 5) = StringTable.GetString(1771144120) & UnitLabel
        End If
        ' This always overwrites row 5, column 3, which lies above the heading block, whatever row
        ' the headings reached.
        If Basis = 1 Then
            SummaryCells(5, 3) = StringTable.GetString(1771146764)
        End If
        row += 1

        totalWeight = 0
        totalUnits = 0
        extraSum = 0
        scaledUnitSum = 0
        ' This loop runs to ItemTotal, while base values are stored only for indexes up to
        ' ItemCount (see the check further down).
        For ConfigFileLoader.Index = 1 To ItemTotal
            ' Disabled items are skipped unless they are hidden and have text, so hidden items
            ' stay in the grid and in the totals.
            If ItemEnabled(ConfigFileLoader.Index) = 0 Then
                skip = 1
            Else
                skip = 0
            End If
            If HiddenItems(ConfigFileLoader.Index) <> 0 And Len(ItemTexts(ConfigFileLoader.Index)) > 0 Then
                skip = 0
            End If
            If skip <> 1 Then
                ' Example: a factor of 1.2 with Scale 0.5 gives (1.2 - 1) * 0.5 + 1 = 1.1. A zero
                ' factor gives 0 rather than 1 - Scale.
                If ColumnFactors(column, ConfigFileLoader.Index) <> 0 Then
                    rateValue = ColumnFactors(column, ConfigFileLoader.Index) - 1
                    rateValue *= Scale
                    rateValue += 1
                Else
                    rateValue = 0
                End If
                ' Str puts a leading space before positive numbers, which Trim removes.
                SummaryCells(row, 1) = Trim(Str(ConfigFileLoader.Index))
                SummaryCells(row, 2) = ItemNames(ConfigFileLoader.Index)
                ' This one format string is used for every numeric cell of the row and also for
                ' rounding Averages further down.
                fmt = StringTable.GetString(1771144083)
                If Flags(14) <> 0 Then
                    ' Example: with Flags(14) set, a weight of 12345 is shown as 12.345.
                    SummaryCells(row, 3) = CStr(Val(FormatNumber(ItemWeights(ConfigFileLoader.Index) / 1000, 3)))
                Else
                    SummaryCells(row, 3) = CStr(ItemWeights(ConfigFileLoader.Index))
                End If
                If Flags(9) = 0 Then
                    SummaryCells(row, 4) = CStr(ColumnFactors(column, ConfigFileLoader.Index))
                    SummaryCells(row, 5) = CStr(rateValue)
                    SummaryCells(row, 4) = FormatHelpers.FormatValue(SummaryCells(row, 4), fmt)
                    SummaryCells(row, 5) = FormatHelpers.FormatValue(SummaryCells(row, 5), fmt)
                Else
                    SummaryCells(row, 4) = CStr(ItemWeights(ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1))
                    SummaryCells(row, 4) = FormatHelpers.FormatValue(SummaryCells(row, 4), fmt)
                    shift = 0
                    If Flags(9) = 2 Then
                        ' The stored ExtraValues entry is multiplied by the weight in place when
                        ' it is below 1.2, so after this line the array holds the product.
                        If ExtraValues(ConfigFileLoader.Index) < 1.2 Then
                            ExtraValues(ConfigFileLoader.Index) = ExtraValues(ConfigFileLoader.Index) * ItemWeights(ConfigFileLoader.Index)
                        End If
                        SummaryCells(row, 5) = Convert.ToString(ExtraValues(ConfigFileLoader.Index))
                        shift = 1
                        SummaryCells(row, 5) = FormatHelpers.FormatValue(SummaryCells(row, 5), fmt)
                    End If
                    SummaryCells(row, 5 + shift) = CStr(ColumnFactors(column, ConfigFileLoader.Index))
                    SummaryCells(row, 6 + shift) = CStr(rateValue)
                    SummaryCells(row, 5 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 5 + shift), fmt)
                    SummaryCells(row, 7 + shift) = Str(UnitData(ConfigFileLoader.Index, 1))
                    SummaryCells(row, 8 + shift) = CStr(UnitData(ConfigFileLoader.Index, 2))
                    SummaryCells(row, 7 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 7 + shift), fmt)
                    SummaryCells(row, 8 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 8 + shift), fmt)
                    ' Column 9 + shift stays empty when the second unit value is zero, which
                    ' avoids a division by zero; FormatValue is still applied to the empty cell.
                    If UnitData(ConfigFileLoader.Index, 2) <> 0 Then
                        SummaryCells(row, 9 + shift) = CStr(UnitData(ConfigFileLoader.Index, 1) / UnitData(ConfigFileLoader.Index, 2))
                    End If
                    SummaryCells(row, 9 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 9 + shift), fmt)
                    If UnitData(ConfigFileLoader.Index, 2) > 0 Then
                        ' Example: a factor of 1.1 with unit values 4 and 2 gives 1.1 * 4 / 2 =
                        ' 2.2. With Scale 0.5, the next scaling gives (2.2 - 1) * 0.5 + 1 = 1.6.
                        unitRate = ColumnFactors(CurrentColumn, ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1) / UnitData(ConfigFileLoader.Index, 2)
                    Else
                        unitRate = 0
                    End If
                    SummaryCells(row, 10 + shift) = CStr(unitRate)
                    SummaryCells(row, 10 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 10 + shift), fmt)
                    unitRate = (unitRate - 1) * Scale + 1
                    SummaryCells(row, 11 + shift) = CStr(unitRate)
                    SummaryCells(row, 11 + shift) = FormatHelpers.FormatValue(SummaryCells(row, 11 + shift), fmt)
                End If
                totalWeight += ItemWeights(ConfigFileLoader.Index)
                ' With Flags(5) off, items with blank text or text containing the marker string
                ' count as excluded. Their weight is still in totalWeight, and the row under the
                ' totals shows the total without them.
                If Flags(5) = 0 AndAlso (Len(Trim(ItemTexts(ConfigFileLoader.Index))) = 0 Or InStr(1, ItemTexts(ConfigFileLoader.Index), StringTable.GetString(1771174617))) Then
                    excludedWeight += ItemWeights(ConfigFileLoader.Index)
                End If
                ' Sums for the unit averages: totalUnits is the sum of weight times the first unit
                ' value, and rateSum weights each unit rate by that same product. scaledUnitSum
                ' uses the scaled unitRate from just above.
                If Flags(9) <> 0 Then
                    totalUnits += ItemWeights(ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1)
                    If UnitData(ConfigFileLoader.Index, 2) > 0 Then
                        scaledUnitSum += ItemWeights(ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1) * unitRate
                    End If
                    firstSum += UnitData(ConfigFileLoader.Index, 1) * ItemWeights(ConfigFileLoader.Index)
                    ' averageRate is a Single, so this weighted sum carries only single precision.
                    averageRate += rateValue * ItemWeights(ConfigFileLoader.Index)
                    secondSum += UnitData(ConfigFileLoader.Index, 2) * ItemWeights(ConfigFileLoader.Index)
                    If UnitData(ConfigFileLoader.Index, 2) > 0 Then
                        ratioSum += UnitData(ConfigFileLoader.Index, 1) / UnitData(ConfigFileLoader.Index, 2) * ItemWeights(ConfigFileLoader.Index)
                    End If
                    If UnitData(ConfigFileLoader.Index, 2) > 0 Then
                        rateSum += ColumnFactors(column, ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1) / UnitData(ConfigFileLoader.Index, 2) * (ItemWeights(ConfigFileLoader.Index) * UnitData(ConfigFileLoader.Index, 1))
                    End If
                End If
                If Flags(9) = 2 Then
                    extraSum += ExtraValues(ConfigFileLoader.Index)
                End If
                ' The row advances only for items with a weight, or a price when Override is set,
                ' or that are hidden. Any other item's cells are overwritten by the next item, so
                ' only reported items keep a row.
                If Override <> 0 Then
                    If ItemWeights(ConfigFileLoader.Index) <> 0 Or Prices(ConfigFileLoader.Index) <> 0 Or HiddenItems(ConfigFileLoader.Index) <> 0 Then
                        row += 1
                    End If
                ElseIf ItemWeights(ConfigFileLoader.Index) <> 0 Or HiddenItems(ConfigFileLoader.Index) <> 0 Then
                    row += 1
                End If
                ' Items past ItemCount still appear in the grid but have no base values stored.
                If ConfigFileLoader.Index <= ItemCount Then
                    If Flags(14) <> 0 Then
                        ' Base amounts are kept in thousands when Flags(14) is set. Example: a
                        ' weight of 2000 and a price of 500 give an amount of 2 and a base total
                        ' of 0.5 / 2 = 0.25, the same as 500 / 2000.
                        BaseAmounts(ConfigFileLoader.Index) = Val(FormatNumber(ItemWeights(ConfigFileLoader.Index) / 1000, 3))
                        If Override > 0 Then
                            If BaseAmounts(ConfigFileLoader.Index) <> 0 Then
                                BaseTotals(ConfigFileLoader.Index) = Prices(ConfigFileLoader.Index) / 1000 / BaseAmounts(ConfigFileLoader.Index)
                                If Override = 1 And Flags(21) = 0 Then
                                    BaseFactors(ConfigFileLoader.Index) = BaseTotals(ConfigFileLoader.Index)
                                End If
                            Else
                                BaseTotals(ConfigFileLoader.Index) = 0
                            End If
                        End If
                    Else
                        BaseAmounts(ConfigFileLoader.Index) = ItemWeights(ConfigFileLoader.Index)
                        If Override > 0 Then
                            If BaseAmounts(ConfigFileLoader.Index) <> 0 Then
                                ' Example: a price of 500 over a weight of 200 gives 2.5. A zero
                                ' amount sets the total to 0 instead of dividing.
                                BaseTotals(ConfigFileLoader.Index) = Prices(ConfigFileLoader.Index) / BaseAmounts(ConfigFileLoader.Index)
                                If Override = 1 And Flags(21) = 0 Then
                                    BaseFactors(ConfigFileLoader.Index) = BaseTotals(ConfigFileLoader.Index)
                                End If
                            Else
                                BaseTotals(ConfigFileLoader.Index) = 0
                            End If
                        End If
                    End If
                    ' Items whose ratio was exactly 1 get a factor of 1 unless Flags(21) is set or
                    ' Override is 2; this comes after the Override = 1 copy, so it takes
                    ' precedence.
                    If Basis = 1 And Flags(21) = 0 And Override <> 2 And unitFlags(ConfigFileLoader.Index) = 1 Then
                        BaseFactors(ConfigFileLoader.Index) = 1
                    End If
                    ' The average kept per item is the scaled factor, or in unit mode the scaled
                    ' unit rate, rounded through the shared format.
                    If Flags(9) = 0 Then
                        Averages(ConfigFileLoader.Index) = CDbl(FormatHelpers.FormatValue(rateValue, StringTable.GetString(1771144083)))
                    Else
                        Averages(ConfigFileLoader.Index) = CDbl(FormatHelpers.FormatValue(unitRate, StringTable.GetString(1771144083)))
                    End If
                End If
            End If
            skip = 0
        Next

        ' TotalMode 2 turns the check off by clearing the shared ExpectedTotal, and the cleared
        ' value stays in place for later readers.
        If TotalMode = 2 Then
            ExpectedTotal = 0
        End If
        ' Only differences of 1.5 or more raise the warning. Example: an expected 1000 against a
        ' total of 998.2 gives 1.8, which CInt shows as 2.
        If ExpectedTotal > 0 And CheckTotals = 1 AndAlso Math.Abs(ExpectedTotal - totalWeight) >= 1.5 Then
            Dim difference As Integer = CInt(Math.Abs(ExpectedTotal - totalWeight))
            Beep()
            totalText = FormatHelpers.FormatValue(totalWeight, StringTable.GetString(1771165852))
            expectedText = FormatHelpers.FormatValue(ExpectedTotal, StringTable.GetString(1771165852))
            diffText = FormatHelpers.FormatValue(difference, StringTable.GetString(1771165852))
            Dim messageText As String = StringTable.GetString(1771144160) & totalText & StringTable.GetString(1771144155) & expectedText
            diffMessage = StringTable.GetString(1771143936) & diffText
            MessageBox.Show(messageText & diffMessage, StringTable.GetString(1771144034), MessageBoxButtons.OK, MessageBoxIcon.None)
        End If

        ' Row now points just below the last reported item, so the totals go there and the total
        ' without excluded weight goes on the next row.
        SummaryCells(row, 3) = Convert.ToString(totalWeight)
        If excludedWeight <> 0 Then
            SummaryCells(row + 1, 3) = Convert.ToString(totalWeight - excludedWeight)
            SummaryCells(row + 1, 2) = StringTable.GetString(1771144027)
        End If
        ' The two Integers are combined bit by bit, so this holds only when they share a set bit.
        ' For example, 1 And -3 is 1, while 1 And 2 is 0.
        If (Flags(14) And Precision) <> 0 Then
            SummaryCells(row, 3) = Convert.ToString(totalWeight / 1000)
            If excludedWeight <> 0 Then
                SummaryCells(row + 1, 3) = Convert.ToString((totalWeight - excludedWeight) / 1000)
            End If
        End If

        scaledWeightedSum = 0
        invScaledSum = 0
        weightedSum = 0
        invSum = 0
        ' In plain mode, two weighted averages are written over the enabled items only, while
        ' totalWeight also includes hidden items.
        If Flags(9) = 0 Then
            For ConfigFileLoader.Index = 1 To ItemTotal
                If ItemEnabled(ConfigFileLoader.Index) <> 0 Then
                    ' multiplier always ends up as 1, so the products below equal the factor
                    ' itself.
                    multiplier = 0
                    If multiplier = 0 Then
                        multiplier = 1
                    End If
                    ' Unlike the per-item cells, a zero factor here scales to 1 - Scale, not to 0.
                    rateValue = CSng(ColumnFactors(column, ConfigFileLoader.Index) * multiplier)
                    rateValue -= 1
                    rateValue *= Scale
                    rateValue += 1
                    scaledWeightedSum += rateValue * ItemWeights(ConfigFileLoader.Index)
                    If rateValue <> 0 Then
                        invScaledSum += ItemWeights(ConfigFileLoader.Index) / rateValue
                    End If
                    rateValue = CSng(ColumnFactors(column, ConfigFileLoader.Index) * multiplier)
                    weightedSum += rateValue * ItemWeights(ConfigFileLoader.Index)
                    If rateValue <> 0 Then
                        invSum += ItemWeights(ConfigFileLoader.Index) / rateValue
                    End If
                End If
            Next
            ' Flags(17) selects the harmonic mean. Example: weights 100 and 300 with rates 2 and 4
            ' give 400 / (50 + 75) = 3.2, against the ordinary weighted mean (200 + 1200) / 400 =
            ' 3.5.
            If Flags(17) <> 0 Then
                If invSum <> 0 Then
                    SummaryCells(row, 4) = Convert.ToString(totalWeight / invSum)
                End If
                If invScaledSum <> 0 Then
                    SummaryCells(row, 5) = Convert.ToString(totalWeight / invScaledSum)
                End If
            ElseIf totalWeight <> 0 Then
                SummaryCells(row, 4) = Convert.ToString(weightedSum / totalWeight)
                SummaryCells(row, 5) = Convert.ToString(scaledWeightedSum / totalWeight)
            End If
        Else
            ' In unit mode, the totals row holds total units, the extra sum in mode 2, then
            ' averages weighted by item weight, and finally the unit rate averages weighted by
            ' units.
            SummaryCells(row, 4) = Convert.ToString(totalUnits)
            shift = 0
            If Flags(9) = 2 Then
                SummaryCells(row, 5) = Convert.ToString(extraSum)
                shift = 1
            End If
            If totalWeight <> 0 Then
                ' TotalAmount is a shared field that this method never computes; whatever was last
                ' stored in it is divided by the weight.
                SummaryCells(row, 5 + shift) = Convert.ToString(TotalAmount / totalWeight)
                SummaryCells(row, 6 + shift) = Convert.ToString(averageRate / totalWeight)
            End If
            If totalWeight <> 0 Then
                SummaryCells(row, 7 + shift) = Trim(Str(firstSum / totalWeight))
                SummaryCells(row, 8 + shift) = Convert.ToString(secondSum / totalWeight)
            End If
            ' The ratio average is skipped when no item had a second unit value, even though
            ' ratioSum would then be zero anyway.
            If totalWeight <> 0 AndAlso secondSum <> 0 Then
                SummaryCells(row, 9 + shift) = Convert.ToString(ratioSum / totalWeight)
            End If
            If totalUnits <> 0 Then
                SummaryCells(row, 10 + shift) = Convert.ToString(rateSum / totalUnits)
            End If
            If totalUnits <> 0 Then
                SummaryCells(row, 11 + shift) = Convert.ToString(scaledUnitSum / totalUnits)
            End If
        End If

        If IsExtended <> 0 Then
            suffix = StringTable.GetString(1771150498)
        Else
            suffix = StringTable.GetString(1771150527)
        End If
        ' With groups, each end of the period gets one of two suffixes, chosen by whether config
        ' entries 14 and 15 equal the first marker string.
        If HasGroups <> 0 Then
            If ConfigValues(14) = StringTable.GetString(1771150472) Then
                startSuffix = StringTable.GetString(1771150472)
            Else
                startSuffix = StringTable.GetString(1771150468)
            End If
            If ConfigValues(15) = StringTable.GetString(1771150472) Then
                endSuffix = StringTable.GetString(1771150472)
            Else
                endSuffix = StringTable.GetString(1771150468)
            End If
        End If
        title = StringTable.GetString(1771150483)
        If IsExtended <> 0 Then
            ' The title uses the first three letters of the start and end period names from config
            ' entries 6 and 7, together with the counts FirstCount and SecondCount. The two forms
            ' differ only in the extra separators.
            title = title & Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & suffix & startSuffix & StringTable.GetString(1771150588) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount)) & endSuffix
        Else
            title = title & Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & suffix & StringTable.GetString(1771173413) & startSuffix & StringTable.GetString(1771150588) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount)) & StringTable.GetString(1771173413) & endSuffix
        End If
        ' The upper-casing comes after the title is built, so the title keeps the case as typed,
        ' while PeriodRange, StartPeriod, EndPeriod and the later prior-name check use capitals.
        ConfigValues(5) = UCase(ConfigValues(5))
        ConfigValues(6) = UCase(ConfigValues(6))
        ConfigValues(7) = UCase(ConfigValues(7))
        PeriodRange = Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & StringTable.GetString(1771173437) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount))
        StartPeriod = Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount))
        EndPeriod = Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount))
        ' CDate must parse the period name joined to the year. A name it cannot read raises an
        ' error, which ends the method through L0 before the notes are written.
        StartDate = CDate(ConfigValues(6) & StringTable.GetString(1771150553) & CStr(FirstCount))
        StartYear = CStr(FirstCount)
        EndDate = CDate(ConfigValues(7) & StringTable.GetString(1771150553) & CStr(SecondCount))
        EndYear = CStr(SecondCount)
        title &= StringTable.GetString(1771150546)
        PeriodHeading = Left(ConfigValues(6), 3) & StringTable.GetString(1771173413) & Trim(Str(FirstCount)) & StringTable.GetString(1771150370) & Left(ConfigValues(7), 3) & StringTable.GetString(1771173413) & Trim(Str(SecondCount)) & suffix
        title &= StringTable.GetString(1771150398)
        ' Two rows down from the totals row, past the row kept for the total without excluded
        ' weight.
        row += 2
        If Len(ConfigValues(19)) > 0 Or Len(ConfigValues(20)) > 0 Then
            title &= StringTable.GetString(1771150362)
        ElseIf (Len(PriorStartName) > 0 Or Len(PriorEndName) > 0) AndAlso (UCase(PriorStartName) <> UCase(ConfigValues(6)) Or UCase(PriorEndName) <> UCase(ConfigValues(7))) Then
            title &= StringTable.GetString(1771150428)
        End If
        SummaryCells(row, 1) = title
        If Options(12) <> 0 Then
            row += 1
            SummaryCells(row, 1) = StringTable.GetString(1771150737)
        End If
        row += 1
        If ReportKind = 1 Then
            SummaryCells(row, 1) = StringTable.GetString(1771150800) & ConfigValues(9)
        End If
        ' Entry 11 is appended only when the row already has text, which in practice means the
        ' ReportKind 1 line was written.
        If Len(ConfigValues(11)) <> 0 And Len(SummaryCells(row, 1)) <> 0 Then
            SummaryCells(row, 1) = SummaryCells(row, 1) & StringTable.GetString(1771161778) & ConfigValues(11)
        End If
        If UseUnits And Flags(18) = 0 AndAlso (UnitOption1 Or UnitOption2 Or UnitOption3 Or IsCompact) <> 0 Then
            row += 1
            SummaryCells(row, 1) = StringTable.GetString(1771150604)
        End If
        If Flags(18) <> 0 Then
            ' Only non-empty names are counted, and the count picks a plural or a single-item
            ' wording.
            For i = LBound(ExcludeNames, 1) To UBound(ExcludeNames, 1)
                If Len(ExcludeNames(i)) <> 0 Then
                    excludeCount += 1
                End If
            Next
            If excludeCount <> 0 Then
                row += 1
                If excludeCount > 1 Then
                    SummaryCells(row, 1) = StringTable.GetString(1771151017) & Trim(CStr(excludeCount)) & StringTable.GetString(1771150991)
                    If Flags(15) <> 0 Then
                        SummaryCells(row, 1) = SummaryCells(row, 1) & StringTable.GetString(1771151071)
                    End If
                Else
                    SummaryCells(row, 1) = StringTable.GetString(1771150903)
                    If Flags(15) <> 0 Then
                        SummaryCells(row, 1) = SummaryCells(row, 1) & StringTable.GetString(1771151071)
                    End If
                End If
            End If
        End If
        If FilterCount > 0 Then
            For i = 1 To FilterCount
                ' Filters with a mode above 0 count as active. A name containing the marker string
                ' whose mode is 0 sets hasWildcard.
                If FilterModes(i) > 0 Then
                    activeFilters += 1
                End If
                If InStr(1, FilteredNames(i), StringTable.GetString(1771163876)) > 0 AndAlso FilterModes(i) = 0 Then
                    hasWildcard = 1
                End If
            Next
            ' The inactive-filter notes appear only when some filter is not active. The wildcard
            ' notes leave one blank row before them, and the active-filter notes do the same.
            If FilterCount > activeFilters Then
                row += 1
                SummaryCells(row, 1) = StringTable.GetString(1771151271)
                row += 1
                SummaryCells(row, 1) = StringTable.GetString(1771151141)
                If hasWildcard <> 0 Then
                    row += 1
                    row += 1
                    SummaryCells(row, 1) = StringTable.GetString(1771149477)
                    row += 1
                    SummaryCells(row, 1) = StringTable.GetString(1771149357)
                    row += 1
                    SummaryCells(row, 1) = StringTable.GetString(1771149737)
                End If
            End If
            If activeFilters > 0 Then
                row += 1
                row += 1
                SummaryCells(row, 1) = StringTable.GetString(1771149807)
                row += 1
                SummaryCells(row, 1) = StringTable.GetString(1771149675)
            End If
        End If
        If Flags(13) <> 0 AndAlso GroupCounts(0) <> 0 Then
            row += 1
            SummaryCells(row, 1) = StringTable.GetString(1771149658) & CStr(Flags(12)) & StringTable.GetString(1771150003) & CStr(Flags(13)) & StringTable.GetString(1771149976)
        End If

        ' Files are written only when the next index is the last one, and only when config entry 9
        ' contains both delimiter strings.
        If LastIndex = CurrentIndex + 1 Then
            nextIsLast = 1
        End If
        If nextIsLast <> 0 AndAlso (Len(ConfigValues(9)) > 0 And InStr(1, ConfigValues(9), StringTable.GetString(1771165662)) > 0 And InStr(1, ConfigValues(9), StringTable.GetString(1771158524)) > 0) Then
            openPos = 0
            pos = Len(ConfigValues(9))
            ' Scanning backward from the end, closePos takes the last closing delimiter and
            ' openPos the last opening one; the loop stops on the opening one. The InStr test
            ' above guarantees it exists, so pos never reaches 0.
            Do
                If closePos = 0 And Mid(ConfigValues(9), pos, 1) = StringTable.GetString(1771158524) Then
                    closePos = pos
                End If
                If Mid(ConfigValues(9), pos, 1) = StringTable.GetString(1771165662) Then
                    openPos = pos
                Else
                    pos -= 1
                End If
            Loop While openPos <= 0
            ' The file name is the text between the two delimiters plus the extension string. If
            ' the last opening delimiter follows the last closing one, Mid gets a negative length
            ' and raises an error, which lands in L0.
            FileName = Mid(ConfigValues(9), openPos + 1, closePos - openPos - 1) & StringTable.GetString(1771152605)
            CurrentFileName = FileName
            ' The order matters: WriteReport2 uses the new name, settings are reloaded, and
            ' WriteReport then runs with whatever LoadSettingsFile set.
            WriteReport2()
            ConfigFileLoader.LoadSettingsFile()
            WriteReport()
            ReportWritten = 1
        End If
        ' The flag array is released before the normal exit. The error path at L0 skips this, but
        ' the array is local, so it goes away with the method either way.
        unitFlags = Nothing
        Exit Sub
' Errors end here with ErrorFlag set to 1, and ReportWritten stays 0 unless the write step had
' already finished.
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub
    ''' <summary>
    ''' Writes each record of the list as one line of comma-separated fields to the file BasePath followed by fileName.
    ''' </summary>
    Public Sub ExportRecordList(ByVal list As List(Of PeriodRecord), ByVal fileName As String)
        Dim fileNumber As Integer
        On Error GoTo L0
        ' FreeFile picks an unused file number, so this export never collides with other files the
        ' program has open.
        fileNumber = FreeFile()
        ' Output mode creates the file or empties an existing one, so each call replaces the whole
        ' list.
        FileOpen(fileNumber, BasePath & fileName, OpenMode.Output)
        For Each record As PeriodRecord In list
            ' WriteLine separates the fields with commas and ends each record with a line break.
            ' The order of these seventeen fields is the column order of the file, and any reader
            ' must use the same order.
            WriteLine(fileNumber, record.Balance, record.RateFactor, record.FallbackPrice, record.Denominator, record.Activity,
                record.Multiplier2, record.PrincipalBalance, record.Ratio, record.Amount, record.Balance2, record.Payment,
                record.InterestAmount, record.EndingBalance, record.DeferredBalance, record.Accrual, record.AccruedAmount,
                record.AccruedTotal)
        Next
        FileClose(fileNumber)
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
        ' The file is closed on the error path too, so a failure partway through does not leave
        ' the number in use.
        FileClose(fileNumber)
    End Sub

    ''' <summary>
    ''' Reads the active sheet of the workbook last chosen in MainForm9's open dialog into
    ''' Restrictions: sheet row r and column c go to Restrictions(r, c), columns 1 to 9; RestrictionCount is
    ''' the number of used rows.
    ''' </summary>
    Public Sub LoadRestrictions()
        Dim sheet As SpreadsheetGear.IWorksheet
        Dim row, col As Integer
        On Error GoTo L0
        ' Reset first, so a failure while opening the workbook leaves a count of 0.
        RestrictionCount = 0
        ' The workbook is whatever file name the open dialog last held, and only its active sheet
        ' is read.
        sheet = SpreadsheetGear.Factory.GetWorkbook(MainForm9.GetInstance().OpenDialog.FileName).ActiveWorksheet
        ' RowCount is the height of the used range, but the loop reads from the sheet's top row,
        ' so the rows match only when the used range starts at row 1.
        RestrictionCount = sheet.UsedRange.RowCount
        ' Row 0 and column 0 of Restrictions are not filled; data starts at index 1.
        ReDim Restrictions(RestrictionCount, 9)
        For row = 1 To RestrictionCount
            For col = 1 To 9
                ' SpreadsheetGear cells are zero-based, hence the offsets of 1. Text returns the
                ' cell's displayed text, formatting included.
                Restrictions(row, col) = sheet.Cells(row - 1, col - 1).Text
            Next col
        Next row
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub

    ''' <summary>
    ''' Sets buf to the number of the first month whose name appears in monthText, ignoring case.
    ''' With no match buf keeps its value.
    ''' </summary>
    Public Sub SetOsCodeFromName(ByVal monthText As String)
        Dim month As Integer
        For month = 1 To 12
            ' MonthName returns full names in the current culture, so a three-letter abbreviation
            ' does not match. When two names occur in the text, the earlier month in the calendar
            ' wins.
            If InStr(1, UCase(monthText), UCase(MonthName(month))) > 0 Then
                buf = month
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the name of month code (1 to 12) into StatusMessage; other codes leave it unchanged.
    ''' </summary>
    Public Sub SetMessageForCode(ByVal code As Integer)
        ' The name comes from MonthName, so it follows the current culture.
        If code >= 1 And code <= 12 Then StatusMessage = MonthName(code)
    End Sub

    ''' <summary>
    ''' A negative month code counts back from the year end: -1 is month 11, -2 month 10, and so on.
    ''' </summary>
    Public Sub MapNegativeCode(ByVal code As Integer)
        ' Example: -1 Mod 12 is -1, and (-1 + 12) Mod 12 is 11. A code of -12 or 12 maps to 0,
        ' which SetMessageForCode ignores, so StatusMessage keeps its value; codes from 1 to 11
        ' pass through unchanged.
        SetMessageForCode(((code Mod 12) + 12) Mod 12)
    End Sub

    ''' <summary>
    ''' Shows the caller's message with Yes and No; No sets DialogShown to 1 so the caller stops.
    ''' </summary>
    Public Sub ShowConnectionMessage(ByRef MsgTitle As String, ByRef sMsgText As String, ByRef sMsgExtra As String, ByRef sMsgExtra2 As String, ByRef Response As String)
        Dim answer As MsgBoxResult
        answer = MsgBox(sMsgText & sMsgExtra & sMsgExtra2, MsgBoxStyle.YesNo, MsgTitle)
        ' CStr of the result enum gives its number as text: 6 for Yes and 7 for No.
        Response = CStr(answer)
        ' Yes leaves DialogShown as it was rather than clearing it.
        If answer = MsgBoxResult.No Then DialogShown = 1
    End Sub

    ''' <summary>
    ''' Shows the caller's message and puts the master sheet's selection back on its top-left cell.
    ''' </summary>
    Public Sub SetGridCorner(ByRef MsgTitle As String, ByRef sMsgText As String, ByRef sMsgExtra As String, ByRef sMsgExtra2 As String, ByRef Response As String)
        ' With only an OK button, Response always receives the text 1.
        Response = CStr(MsgBox(sMsgText & sMsgExtra & sMsgExtra2, MsgBoxStyle.OkOnly, MsgTitle))
        Calculator.Instance().MasterSheet().SelectRange(1, 1, 1, 1)
    End Sub

    ''' <summary>
    ''' Starts the update program named by ProxyHost; a failure only sets ErrorFlag.
    ''' </summary>
    Public Sub RunUpdate()
        On Error GoTo L0
        ' The command line is logged first. If the log file number is not open, PrintLine fails,
        ' the jump to L0 skips the Shell call and nothing is started.
        PrintLine(LogFileNumber, ProxyHost)
        ' Shell starts the program and returns at once without waiting for it. A program that
        ' cannot be found raises an error, which only sets ErrorFlag.
        Shell(ProxyHost, AppWinStyle.NormalFocus)
        Exit Sub
L0:
        ConfigFileLoader.ErrorFlag = 1
    End Sub
End Module
