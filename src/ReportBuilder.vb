' Holds most of the program's working state as public module fields, along with two Win32 imports
' and a few routines that read and write that state. ParseSlotLabel turns the current InputLines
' entry into a bracketed period label. It then fills the per-item result arrays from the
' per-period arrays at CurrentIndex and calls WriteReport2 with FileName temporarily set to that
' label. PurgeOldFiles deletes old files from BasePath but spares any path that contains FileName,
' and SkipPurge lets a caller suppress one run. The trailing functions and properties are thin
' aliases over existing fields, so reading or writing through them touches the same storage.
' Callers must set CurrentIndex, ItemCount, Mode, Basis, FileName and BasePath, and size the
' arrays that are Nothing, before calling the routines that read them.
Imports System.IO

Partial Public Module ReportBuilder
    ''' <summary>
    ''' Win32 import. The structure is passed ByRef so the API can fill it in place, and it returns
    ''' nonzero on success. The Win32 contract expects the structure's size member to be set before
    ''' the call, or the call fails.
    ''' </summary>
    Public Declare Function GetVersionExA Lib "kernel32" Alias "GetVersionExA" (ByRef versionInfo As OsVersionInfo) As Integer

    ''' <summary>
    ''' Win32 import. It returns nonzero when the system reports a connection and writes bits
    ''' describing the connection into flags. The reserved argument is expected to be zero.
    ''' </summary>
    Public Declare Function InternetGetConnectedState Lib "wininet.dll" Alias "InternetGetConnectedState" (ByRef flags As Integer, ByVal reserved As Integer) As Integer

    ''' <summary>
    ''' Has no initializer, so it holds the default Date value until something assigns it.
    ''' </summary>
    Public LastUpdate As Date

    Public NoticeShown As Integer = 0
    Public Entry1 As String = String.Empty
    Public Entry2 As String = String.Empty
    ''' <summary>
    ''' Arrays declared with empty parentheses and Nothing have no storage until something ReDims
    ''' them, and indexing them before that raises an error.
    ''' </summary>
    Public TextList1() As String = Nothing
    Public Counter1 As Integer = 0
    Public RoundingDecimals As Integer = 0
    Public Counter2 As Integer = 0
    Public RawInput As String = String.Empty
    Public Entry3 As String = String.Empty
    Public Entry4 As String = String.Empty
    Public FileHandle As Integer = 0
    Public ReportName As String = String.Empty
    ''' <summary>
    ''' Now is evaluated once, when the module's fields are initialized on first access, and not at
    ''' each later call.
    ''' </summary>
    Public StartTime As Date = Now
    Public Entry5 As String = String.Empty
    Public Counter3 As Integer = 0
    ''' <summary>
    ''' Index of the period being processed. ParseSlotLabel reads InputLines at this index, and
    ''' reads the per-period arrays at this index and, when it is above 1, at the one before it.
    ''' </summary>
    Public CurrentIndex As Integer = 0
    Public GroupCounter As Integer = 0
    ''' <summary>
    ''' A Visual Basic array bound is the highest index, not a count, so this array has 102 slots, 0
    ''' through 101; the same holds for every fixed-size array here.
    ''' </summary>
    Public IntList1(101) As Integer
    Public IntList2(164) As Integer
    ''' <summary>
    ''' ParseSlotLabel walks slots 1 through ItemCount, so ItemCount above 150 overruns this array.
    ''' That raises an error, which the routine's handler swallows. Slot 0 is never read by that
    ''' loop.
    ''' </summary>
    Public ItemTexts(150) As String
    Public SelectedIndexes(150) As Integer
    ''' <summary>
    ''' An item takes part in ParseSlotLabel only when its value here is at or below CurrentIndex.
    ''' The period-over-period ratio is used only when CurrentIndex is strictly greater than this
    ''' value.
    ''' </summary>
    Public ItemGroups(150) As Integer
    Public TextList2(150) As String
    Public Multipliers() As Single = Nothing
    ''' <summary>
    ''' Upper bound of the item loop in ParseSlotLabel. Zero or less means no item is processed, but
    ''' WriteReport2 is still called.
    ''' </summary>
    Public ItemCount As Integer = 0
    Public SelectedCount As Integer = 0
    ''' <summary>
    ''' Only values above 1 make ParseSlotLabel compute FinalAmounts as a ratio. Otherwise every
    ''' processed item gets 1.
    ''' </summary>
    Public Mode As Integer = 0
    Public Category As Integer = 0
    ''' <summary>
    ''' Folder that PurgeOldFiles scans. An empty or missing path makes Directory.GetFiles throw,
    ''' the Catch ends the purge, and nothing is deleted.
    ''' </summary>
    Public BasePath As String = String.Empty
    ''' <summary>
    ''' Only the value 1 makes ParseSlotLabel fill BaseFactors and BaseTotals. Any other value
    ''' leaves them as they were.
    ''' </summary>
    Public Basis As Integer = 0
    ''' <summary>
    ''' PurgeOldFiles matches this as a substring of each full path. An empty value matches every
    ''' path because InStr returns 1 for an empty search string, so nothing is deleted.
    ''' ParseSlotLabel replaces it with the period label for the duration of WriteReport2.
    ''' </summary>
    Public FileName As String = String.Empty
    Public AlternateFlag As Integer = 0
    Public Precision As Integer = 0
    ''' <summary>
    ''' Mirrors the loop index inside ParseSlotLabel while each item is handled, so it ends at the
    ''' last item that passed the filter.
    ''' </summary>
    Public ActiveIndex As Integer = 0
    Public GridCounts(,) As Integer
    ''' <summary>
    ''' Period labels indexed by CurrentIndex, slots 0 through 100. They are read by ParseSlotLabel
    ''' and by Items.
    ''' </summary>
    Public InputLines(100) As String
    Public RateMatrix(,) As Double
    Public Scheme As String = String.Empty
    Public IsProcessing As Integer = 0
    Public Phase As Integer = 0
    Public Counter4 As Integer = 0
    Public Entry6 As String = String.Empty
    Public Counter5 As Integer
    Public Entry7 As String
    Public PrimaryContact As String
    Public SecondaryContact As String
    Public Counter6 As Integer
    Public Counter7 As Integer
    Public Counter8 As Integer
    Public TertiaryContact As String = String.Empty
    Public QuaternaryContact As String = String.Empty
    Public UnitName As String = "Inch"
    Public ArrowMarker As String = "====>"
    Public Amount As Double = 0
    Public CurrentRate As Double = 0
    Public CurrentFactor As Double = 0
    Public CurrentTotal As Double = 0
    Public Surplus As Double = 0
    Public Price As Double = 0
    Public Figure1 As Double = 0
    Public CarryValue As Double = 0
    Public Income As Double = 0
    Public Proceeds As Double = 0
    Public Figure2 As Double = 0
    Public Accrual As Double = 0
    Public Adjustment As Double = 0
    Public Adjustment2 As Double = 0
    Public Total As Double = 0
    Public Figure3 As Double = 0
    Public Weight As Double = 0
    Public FinalValue As Double = 0
    Public Value As Double = 0
    Public Excess As Double = 0
    Public Counter9 As Integer = 0
    Public Marker1 As Short
    Public Marker2 As Short
    Public Marker3 As Short = 0
    Public Entry8 As String = String.Empty
    Public Entry9 As String = String.Empty
    Public Counter10 As Integer = 0
    Public Counter11 As Integer = 0
    Public Entry10 As String = String.Empty
    Public Entry11 As String = String.Empty
    Public Entry12 As String = String.Empty
    Public Entry13 As String = String.Empty
    Public Entry14 As String = String.Empty
    Public Entry15 As String = String.Empty
    Public Counter12 As Integer = 0
    Public Counter13 As Integer = 0
    Public Counter14 As Integer = 0
    Public Entry16 As String = String.Empty
    Public CurrentRecord As PeriodRecord = Nothing
    ''' <summary>
    ''' Per-period arrays that ParseSlotLabel reads: Balances, RateFactors, FallbackPrices,
    ''' Denominators, Multipliers2, Ratios, Balances2 and EndingBalances. Each needs an upper bound
    ''' of at least CurrentIndex.
    ''' </summary>
    Public Balances() As Double = Nothing
    Public RateFactors() As Single = Nothing
    Public FallbackPrices() As Single = Nothing
    Public Denominators() As Double = Nothing
    Public Activities() As Double = Nothing
    Public Multipliers2() As Single = Nothing
    Public PrincipalBalances() As Double = Nothing
    Public Ratios() As Single = Nothing
    Public Amounts() As Double = Nothing
    Public Reading10() As Single = Nothing
    Public FeeBalances() As Double = Nothing
    Public Balances2() As Double = Nothing
    Public Payments() As Double = Nothing
    Public InterestAmounts() As Double = Nothing
    Public EndingBalances() As Double = Nothing
    Public DeferredBalances() As Double = Nothing
    Public Accruals() As Double = Nothing
    Public AccruedAmounts() As Double = Nothing
    Public AccruedTotals() As Double = Nothing
    Public Reading20() As Double = Nothing
    Public Credits() As Double = Nothing
    Public SummaryCells(,) As String
    Public HeaderCells(,) As String
    Public ReportCells(,) As String
    Public PeriodCode As String = String.Empty
    Public ProjectPath As String = String.Empty
    Public bnf As Integer = 0
    ''' <summary>
    ''' Per-item outputs indexed by item number. ParseSlotLabel writes this one along with Averages,
    ''' BaseFactors, BaseTotals and FinalAmounts, so each must be sized to at least ItemCount.
    ''' </summary>
    Public BaseAmounts() As Double = Nothing
    Public NumberList1() As Double = Nothing
    Public NumberList2() As Double = Nothing
    Public NumberList3() As Double = Nothing
    Public Averages() As Double = Nothing
    Public NumberList4() As Double = Nothing
    Public NumberList5() As Double = Nothing
    Public NumberList6() As Double = Nothing
    Public BaseFactors() As Double = Nothing
    Public BaseTotals() As Double = Nothing
    Public NumberList7() As Double = Nothing
    Public FinalAmounts() As Double = Nothing
    Public Flags(25) As Integer
    Public ConfigValues(23) As String
    Public TextList3(15) As String
    Public GroupCounts() As Integer = Nothing
    Public ItemNames() As String = Nothing
    Public NumberList8() As Double = Nothing
    Public SingleGrid1(,) As Single
    Public KeywordFlags(,) As Integer
    Public ColumnFactors(,) As Single
    Public ItemTotal As Integer = 0
    Public ItemEnabled() As Integer = Nothing
    Public Scale As Single = 0
    Public Entry19 As String = String.Empty
    Public ItemWeights() As Double = Nothing
    Public Prices() As Double = Nothing
    Public Figure4 As Double = 0
    Public IsExtended As Integer = 0
    Public AlternateFormat As Integer = 0
    Public FirstCount As Integer = 0
    Public SecondCount As Integer = 0
    Public UseUnits As Integer = 0
    Public Counter15 As Integer = 0
    Public Counter16 As Integer = 0
    Public Counter17 As Integer = 0
    Public Counter18 As Integer = 0
    Public Counter19 As Integer = 0
    Public IsCompact As Integer = 0
    Public DisplayMode As Integer = 0
    Public Options() As Integer = Nothing
    Public FirstItem As Integer = 0
    Public LastItem As Integer = 0
    Public IntGrid1(,) As Integer
    Public SignMatrix(,) As Integer
    Public LabelMatrix(,) As String
    Public ActiveFlags(,) As Integer
    Public NumberGrid1(,) As Double
    Public ScoreTable(,) As Double
    Public IntList3() As Integer = Nothing
    Public ItemKeys() As String = Nothing
    Public Figure5 As Double = 0
    Public ItemLabels() As String = Nothing
    Public NumberGrid2(,) As Double
    Public NumberList9() As Double = Nothing
    Public IntList4() As Integer = Nothing
    Public CodeTable(,) As Integer
    Public RatioMatrix(,) As Single
    Public Counter20 As Integer = 0
    Public NumberGrid3(,) As Double
    Public NumberGrid4(,) As Double
    Public NumberGrid5(,) As Double
    Public ItemValues() As Single = Nothing
    Public SingleList1() As Single = Nothing
    Public NumberList10() As Double = Nothing
    Public NumberList11() As Double = Nothing
    Public NumberList12() As Double = Nothing
    Public NumberList13() As Double = Nothing
    Public NumberList14() As Double = Nothing
    Public Figure6 As Double = 0
    Public ItemUnits() As String = Nothing
    Public SingleCube1(,,) As Single
    Public HasGroups As Integer = 0
    Public ErrorCode As Integer = 0
    Public Factor1 As Single = 0
    Public CurrentColumn As Integer = 0
    Public Counter21 As Integer = 0
    Public Counter22 As Integer = 0
    Public Counter23 As Integer = 0
    Public Counter24 As Integer = 0
    Public IntList5(201) As Integer
    Public LevelMatrix(,) As Integer
    Public Counter25 As Integer = 0
    Public IntList6(4) As Integer
    Public Counter26 As Integer = 0
    Public Counter27 As Integer = 0
    Public [Step] As Integer = 0
    Public TextList4() As String = Nothing
    Public ValidFlag As Integer = 0
    Public Counter28 As Integer = 0
    Public IntList7() As Integer = Nothing
    ''' <summary>
    ''' 1502 slots each, indexes 0 through 1501.
    ''' </summary>
    Public FileNames(1501) As String
    Public Titles(1501) As String
    Public Descriptions(1501) As String
    Public Marker4 As Short = 0
    Public Captions(1501) As String
    ''' <summary>
    ''' Private, so other code reaches it only through GetBuffer and SetBuffer.
    ''' </summary>
    Private bufferLines(1501) As String
    Public TextList5() As String = Nothing
    Public Counter29 As Integer = 0
    Public Counter30 As Integer = 0
    Public Counter31 As Integer = 0
    Public CurrentFileName As String = String.Empty
    Public Entry20 As String = String.Empty
    Public Entry21 As String = String.Empty
    Public Entry22 As String = String.Empty
    Public SkipFlags() As Integer = Nothing
    Public LogFileNumber As Integer = 0
    Public Counter32 As Integer = 0
    Public Counter33 As Integer = 0
    Public Counter34 As Integer = 0
    Public Counter35 As Integer = 0
    Public Counter36 As Integer = 0
    ''' <summary>
    ''' Object cells start as Nothing. This grid is 7001 rows by 2 columns, and the next one is 7001
    ''' by 8.
    ''' </summary>
    Public ObjectGrid1(7000, 1) As Object
    Public ObjectGrid2(7000, 7) As Object
    Public Option01 As Integer
    Public Option02 As Integer
    Public Option03 As Integer
    Public Option04 As Integer
    Public Option05 As Integer
    Public Option06 As Integer
    Public Option07 As Integer
    Public Option08 As Integer
    Public Option09 As Integer
    Public Option10 As Integer
    Public Option11 As Integer
    Public Option12 As Integer
    Public Option13 As Integer
    Public Option14 As Integer
    Public Option15 As Integer
    Public Option16 As Integer
    Public Option17 As Integer
    Public Option18 As Integer
    Public Option19 As Integer
    Public Option20 As Integer
    Public Option21 As Integer
    Public Option22 As Integer
    Public Counter37 As Integer
    Public Counter38 As Integer
    Public Option23 As Integer
    Public Counter39 As Integer
    Public WaitCounter As Integer = 0
    Public Counter40 As Integer
    ''' <summary>
    ''' Initialized with a boxed Integer, so comparisons on these Object fields are resolved at run
    ''' time rather than at compile time.
    ''' </summary>
    Public ObjectFlag1 As Object = 0
    Public ObjectFlag2 As Object = 0
    Public ObjectFlag3 As Object = 0
    Public IsEnabled As Boolean = True
    Public ExtraNote As String = String.Empty
    Public Entry23 As String = "OUB"
    Public Counter41 As Integer = 0
    Public Figure7 As Double = 0
    Public Figure8 As Double = 0
    Public Figure9 As Double = 0
    Public Figure10 As Double = 0
    Public Figure11 As Double = 0
    Public Figure12 As Double = 0
    Public Figure13 As Double = 0
    Public Figure14 As Double = 0
    Public Figure15 As Double = 0
    Public Figure16 As Double = 0
    Public Figure17 As Double = 0
    Public Figure18 As Double = 0
    Public Figure19 As Double = 0
    Public Figure20 As Double = 0
    Public Counter42 As Integer
    Public Counter43 As Integer
    Public Counter44 As Integer = 0
    Public Figure21 As Double = 0
    Public Counter45 As Integer = 0
    Public Entry24 As String
    Public Entry25 As String
    Public Entry26 As String
    Public Entry27 As String
    Public Entry28 As String
    Public Timestamp1 As Date
    Public Timestamp2 As Date
    Public Entry29 As String
    Public Counter46 As Integer
    Public Counter47 As Integer
    Public Counter48 As Integer
    Public Counter49 As Integer
    Public Counter50 As Integer
    Public Counter51 As Integer
    Public StatusMessage As String
    Public Counter52 As Integer
    Public Entry30 As String
    Public Counter53 As Integer
    Public Counter54 As Integer
    Public Counter55 As Integer
    Public Counter56 As Integer
    Public Counter57 As Integer
    Public Counter58 As Integer
    Public Text0 As String = "SIZ"
    Public Text1 As String
    Public Text2 As String
    Public Text3 As String
    Public Text4 As String
    Public Text5 As String
    Public Text6 As String
    Public Text7 As String
    Public Text8 As String
    Public Text9 As String
    Public Text10 As String
    Public Text11 As String
    Public AuxText As String
    Public Text12 As String = "TXI"
    Public Text13 As String = "CES"
    Public Text14 As String = "CPI"
    Public Text15 As String = "DII"
    Public Text16 As String = "DME"
    Public Text17 As String = "OIC"
    Public Text18 As String = "OBS"
    Public Text19 As String = "INS"
    Public Entry31 As String
    Public Entry32 As String
    Public Entry33 As String
    Public Entry34 As String
    Public Entry35 As String
    Public Entry36 As String
    Public Entry37 As String
    Public Entry38 As String
    Public Counter59 As Integer
    Public Counter60 As Integer
    Public Counter61 As Integer
    Public Counter62 As Integer
    Public Counter63 As Integer
    Public Counter64 As Integer
    Public Counter65 As Integer
    Public Counter66 As Integer
    Public Counter67 As Integer
    Public Counter68 As Integer
    Public Counter69 As Integer
    Public Counter70 As Integer
    Public Counter71 As Integer
    Public Counter72 As Integer
    Public Counter73 As Integer
    Public Marker5 As Short = 0
    Public Marker6 As Short = 0
    Public Marker7 As Short = 0
    Public Marker8 As Short = 0
    Public Marker9 As Short = 0
    Public NumberList15(1) As Double
    Public NumberList16(1) As Double
    Public NumberList17() As Double = Nothing
    Public TextList6(1) As String
    Public IntList8(1) As Integer
    Public TextList7(1) As String
    Public TextList8(1) As String
    Public TextList9(1) As String
    Public Counter74 As Integer = 0
    Public Counter75 As Integer = 0
    Public Counter76 As Integer = 0
    Public Counter77 As Integer = 0
    Public Counter78 As Integer = 0
    Public Counter79 As Integer = 0
    Public Counter80 As Integer = 0
    Public Counter81 As Integer = 0
    Public Counter82 As Integer = 0
    Public Counter83 As Integer = 0
    Public Entry39 As String = String.Empty
    Public Entry40 As String = String.Empty
    Public Entry41 As String = String.Empty
    Public Entry42 As String = String.Empty
    Public Entry43 As String = String.Empty
    Public Entry44 As String = String.Empty
    Public Entry45 As String = String.Empty
    Public Entry46 As String = String.Empty
    Public Entry47 As String = String.Empty
    Public Entry48 As String = String.Empty
    Public Marker10 As Short
    Public Entry49 As String = String.Empty
    Public Counter84 As Integer = 0
    Public Counter85 As Integer = 0
    Public Counter86 As Integer = 0
    Public Counter87 As Integer = 0
    Public Counter88 As Integer = 0
    Public Counter89 As Integer = 0
    Public Counter90 As Integer = 0
    Public Counter91 As Integer = 0
    Public Entry50 As String = String.Empty
    Public Entry51 As String = String.Empty
    Public Entry52 As String = String.Empty
    Public ObjectValue1 As Object = String.Empty
    Public Entry53 As String = String.Empty
    Public Counter92 As Integer = 0
    Public Counter93 As Integer = 0
    Public Entry54 As String = String.Empty
    Public Counter94 As Integer = 0
    Public Entry55 As String = String.Empty
    Public Counter95 As Integer = 0
    Public Counter96 As Integer = 0
    Public Factor2 As Single = 0
    Public Entry56 As String = String.Empty
    Public Entry57 As String = String.Empty
    Public Marker11 As Short = 0
    Public TextGrid1(0, 0) As String
    Public Marker12 As Short = 0
    Public IntList9(20) As Integer
    Public Counter97 As Integer = 0
    Public Counter98 As Integer = 0
    Public Entry58 As String = String.Empty
    Public Entry59 As String = String.Empty
    Public Entry60 As String = String.Empty
    Public Entry61 As String = String.Empty
    Public Entry62 As String = String.Empty
    Public Marker13 As Short
    Public Marker14 As Short = 0
    Public TextList10(10) As String
    Public Marker15 As Short = 0
    Public Marker16 As Short = 0
    Public Entry63 As String
    Public Marker17 As Short = 0
    Public Entry64 As String
    Public Counter99 As Integer = 0
    Public Marker18 As Short = 0
    Public Entry65 As String
    Public Entry66 As String
    Public Entry67 As String
    Public Marker19 As Short = 0
    Public Marker20 As Short = 0
    Public Marker21 As Short = 0
    Public LongValue1 As Long = 0
    Public SingleGrid3(0, 0) As Single
    Public Marker22 As Short = 0
    Public Marker23 As Short = 0
    Public Marker24 As Short
    Public Entry68 As String
    Public Entry69 As String
    Public Entry70 As String
    Public Figure22 As Double
    Public Entry71 As String = String.Empty
    Public Marker25 As Short = 0
    Public Marker26 As Short = 0
    Public Marker27 As Short = 0
    Public Annotation As String = String.Empty
    Public Figure23 As Double
    Public Marker28 As Short
    Public Marker29 As Short
    Public Marker30 As Short
    Public Marker31 As Short
    Public Marker32 As Short
    Public Marker33 As Short
    Public Marker34 As Short
    Public Marker35 As Short
    Public Marker36 As Short
    Public Marker37 As Short
    Public Marker38 As Short
    Public Marker39 As Short
    Public Marker40 As Short
    Public Marker41 As Short
    Public Marker42 As Short
    Public Marker43 As Short
    Public Entry72 As String
    Public Marker44 As Short
    Public Entry73 As String
    Public Entry74 As String
    Public Switch1 As Boolean
    Public Marker45 As Short = 0
    Public TextList11(500) As String
    Public TextList12(500) As String
    Public TextGrid2(500, 100) As String
    Public TextGrid3(500, 500) As String
    Public MarkerList1(10) As Short
    Public TextList13(3) As String
    Public TextList14(3) As String
    Public Entry75 As String
    Public TextList15(1) As String
    Public TextList16(1) As String
    Public NumberList18(1) As Double
    Public NumberList19(1) As Double
    Public NumberList20(1) As Double
    Public NumberList21(1) As Double
    Public Marker46 As Short = 0
    Public Marker47 As Short = 0
    Public Entry76 As String
    Public Marker48 As Short = 0
    Public NumberList22(2) As Double
    Public NumberList23(1) As Double
    Public Marker49 As Short
    Public Entry77 As String = String.Empty
    Public Marker50 As Short = 0
    Public Entry78 As String
    Public Entry79 As String
    Public Marker51 As Short = 0
    Public LastKey As String
    Public Marker52 As Short = 0
    Public Marker53 As Short = 0
    Public Marker54 As Short = 3
    Public Marker55 As Short
    Public Figure24 As Double = 0
    Public Figure25 As Double = 0
    Public Figure26 As Double = 0
    Public Figure27 As Double = 0
    Public Acknowledged As Short = 0
    Public Entry80 As String = String.Empty
    Public Counter100 As Integer = 0
    Public Counter101 As Integer = 0
    Public Marker56 As Short = 0
    Public NumberList24() As Double = Nothing
    Public NumberList25() As Double = Nothing
    Public NumberList26() As Double = Nothing
    Public NumberList27() As Double = Nothing
    Public NumberList28() As Double = Nothing
    Public NumberList29() As Double = Nothing
    Public NumberList30() As Double = Nothing
    Public NumberList31() As Double = Nothing
    Public NumberList32() As Double = Nothing
    Public NumberList33() As Double = Nothing
    Public NumberList34() As Double = Nothing
    Public NumberList35() As Double = Nothing
    Public NumberList36() As Double = Nothing
    Public NumberList37() As Double = Nothing
    Public NumberGrid6(1, 1) As Double
    Public NumberGrid7(1, 1) As Double
    Public NumberList38() As Double = Nothing
    Public NumberList39() As Double = Nothing
    Public NumberList40() As Double = Nothing
    Public Counter102 As Integer = 0
    Public Counter103 As Integer = 0
    Public LineBreak As String = String.Empty
    Public ForcedValue As Integer = 0
    Public IntList10(101) As Integer
    Public Entry81 As String = String.Empty
    Public Counter104 As Integer = 0
    Public Counter105 As Integer = 0
    Public TextList17(3) As String
    Public StepDone As Integer = 0
    Public Counter106 As Integer = 0
    Public Figure28 As Double = 0
    ''' <summary>
    ''' 25 entries, 0 through 24, read through both Item and cds.
    ''' </summary>
    Public ColumnMap(24) As Integer
    Public ReportMode As Integer = 0
    Public _savedValues() As Double = Nothing
    Public Override As Integer = 0
    Public Entry82 As String = String.Empty
    Public BaseName As String = String.Empty
    Public Counter107 As Integer = 0
    Public Entry83 As String = String.Empty
    Public IntList12() As Integer = Nothing
    Public IntList13() As Integer = Nothing
    Public Counter108 As Integer = 0
    Public IntList14(3) As Integer
    Public IntList15() As Integer = Nothing
    Public Counter109 As Integer = 0
    Public Counter110 As Integer = 0
    Public SourceLines(61) As String
    Public Counter111 As Integer = 0
    Public Counter112 As Integer = 0
    Public Counter113 As Integer = 0
    Public IntGrid2(,) As Integer
    Public SkipFlag As Integer = 0
    Public Counter114 As Integer = 0
    Public ExcludeNames() As String = Nothing
    Public Entry84 As String = String.Empty
    Public IntList16(5) As Integer
    Public ExtendedFlag As Integer = 0
    Public NumberList41() As Double = Nothing
    Public LinkTable(,) As Integer
    Public Counter115 As Integer = 0
    Public Counter116 As Integer = 0
    Public Entry85 As String = String.Empty
    Public PathTable(,) As String
    Public HasFailed As Integer = 0
    Public VersionParts(2) As Integer
    Public RetryCount As Integer = 0
    Public PromptShown As Integer = 0
    Public DialogShown As Integer = 0
    Public ActiveCount As Integer = 0
    Public DisableUpdates As Integer = 0
    Public Entry86 As String = String.Empty
    Public Counter117 As Integer = 0
    Public Counter118 As Integer = 0
    Public Counter119 As Integer = 0
    Public Counter120 As Integer = 0
    Public Counter121 As Integer = 0
    Public IntList17() As Integer = Nothing
    Public Counter122 As Integer = 0
    Public Counter123 As Integer = 0
    Public FilterCount As Integer = 0
    Public IncludeNames() As String = Nothing
    Public NumberList42() As Double = Nothing
    Public TextList18() As String = Nothing
    Public TextList19() As String = Nothing
    Public FilteredNames() As String = Nothing
    Public TextList20() As String = Nothing
    Public TextGrid4(,) As String
    Public TextGrid5(,) As String
    Public FilterModes() As Integer = Nothing
    Public IntList18() As Integer = Nothing
    Public IntList19() As Integer = Nothing
    Public Labels() As String = Nothing
    Public SingleList2() As Single = Nothing
    Public SingleList3() As Single = Nothing
    Public LabelValues() As Single = Nothing
    Public CategoryNames() As String = Nothing
    Public TextList21() As String = Nothing
    Public Counter124 As Integer = 0
    Public Figure29 As Double = 0
    Public Figure30 As Double = 0
    Public Counter125 As Integer = 0
    Public Counter126 As Integer = 0
    Public Strict As Integer = 0
    Public IntList20() As Integer = Nothing
    Public IntList21() As Integer = Nothing
    Public IntGrid3(7, 3) As Integer
    Public Counter127 As Integer = 0
    Public Counter128 As Integer = 0
    Public Counter129 As Integer = 0
    Public Counter130 As Integer = 0
    Public ReportKind As Integer = 0
    Public Counter131 As Integer = 0
    Public Counter132 As Integer = 0
    Public Counter133 As Integer = 0
    Public Counter134 As Integer = 0
    Public ErrorCode2 As Integer = 0
    Public LinkedMatrix(,) As Integer
    Public Entry87 As String = String.Empty
    Public Marker57 As Short = 0
    Public Entry88 As String = String.Empty
    Public Entry89 As String = String.Empty
    Public Entry90 As String = String.Empty
    Public Entry91 As String = String.Empty
    Public Entry92 As String = String.Empty
    Public Counter135 As Integer = 0
    Public Counter136 As Integer = 0
    Public Entry93 As String = String.Empty
    Public NumberList43() As Double = Nothing
    Public IntList22() As Integer = Nothing
    Public TextList22(11) As String
    Public TextList23(11) As String
    Public Counter137 As Integer = 0
    Public Counter138 As Integer = 0
    Public LabelWidth As Integer = 0
    Public Counter139 As Integer = 0
    Public Counter140 As Integer = 0
    Public Counter141 As Integer = 0
    Public Figure31 As Double = 0
    Public Counter142 As Integer = 0
    Public Counter143 As Integer = 0
    Public Figure32 As Double = 0
    Public Counter144 As Integer = 0
    Public Counter145 As Integer = 0
    Public ModeFlag As Integer = 0
    Public Counter146 As Integer = 0
    Public CompactFlag As Integer = 0
    Public Counter147 As Integer = 0
    Public Counter148 As Integer = 0
    Public FallbackName As String = String.Empty
    Public Counter149 As Integer = 0
    Public MachineName As String = String.Empty
    Public Counter150 As Integer = 0
    Public ProxyHost As String = String.Empty
    Public Entry94 As String = String.Empty
    Public Counter151 As Integer = 0
    Public Counter152 As Integer = 0
    Public Entry95 As String = String.Empty
    Public Figure33 As Double = 0
    Public Entry96 As String = String.Empty
    Public Figure34 As Double = 0
    Public Entry97 As String = String.Empty
    Public CurrentStatus As String = String.Empty
    Public LegacyFormatFlag As Integer = 0
    Public DayOffset As Integer = 0
    Public Figure35 As Double = 0
    Public Figure36 As Double = 0
    Public Figure37 As Double = 0
    Public Figure38 As Double = 0
    Public Figure39 As Double = 0
    Public Figure40 As Double = 0
    Public Figure41 As Double = 0
    Public Figure42 As Double = 0
    Public Counter153 As Integer = 0
    Public Counter154 As Integer = 0
    Public Entry98 As String = String.Empty
    Public Counter155 As Integer = 0
    Public Counter156 As Integer = 0
    Public Counter157 As Integer = 0
    Public Entry99 As String
    Public Entry100 As String = String.Empty
    Public Entry101 As String
    Public Entry102 As String
    Public Entry103 As String
    Public Entry104 As String
    Public Entry105 As String
    Public Entry106 As String
    Public Entry107 As String
    Public Counter158 As Integer
    Public Counter159 As Integer
    Public Entry108 As String
    Public Entry109 As String
    Public Entry110 As String
    Public LongValue2 As Long
    Public Entry111 As String
    Public Entry112 As String
    Public Counter160 As Integer
    Public Entry113 As String
    Public Entry114 As String
    Public Entry115 As String
    Public Entry116 As String
    Public Entry117 As String
    Public Entry118 As String
    Public Entry119 As String
    Public Entry120 As String
    Public Entry121 As String
    Public Entry122 As String
    Public Entry123 As String
    Public ConfigPrompt As String = "Configure PATHS.cfg"
    Public Entry124 As String
    Public PurgeStatus As String
    ''' <summary>
    ''' A value of 1 makes the next PurgeOldFiles call return without touching any file. That call
    ''' also resets this to 0, so only one run is skipped.
    ''' </summary>
    Public SkipPurge As Integer
    Private Records As List(Of PeriodRecord)
    Public FileNames2(201) As String
    Public IsBusy As Boolean = False
    Public IsEnabled2 As Boolean = True

    ''' <summary>
    ''' Returns the array reference itself. Elements the caller changes are the same elements the
    ''' module sees.
    ''' </summary>
    Public Function GetBuffer() As String()
        Return bufferLines
    End Function

    ''' <summary>
    ''' Replaces the reference instead of copying elements, so the caller and the module then share
    ''' one array. Passing Nothing makes GetBuffer return Nothing.
    ''' </summary>
    Public Sub SetBuffer(value As String())
        bufferLines = value
    End Sub

    ''' <summary>
    ''' Builds a label from InputLines(CurrentIndex), stores it in LastKey, and fills BaseAmounts,
    ''' Averages, FinalAmounts, BaseFactors and BaseTotals for every qualifying item. It then calls
    ''' WriteReport2 while FileName holds the label. FileName is restored afterwards, and on error.
    ''' </summary>
    Public Sub ParseSlotLabel()
        Dim yearPart As String
        Dim ratioText As String = String.Empty
        Dim savedFileName As String = String.Empty
        Dim prefix As String
        Dim periodLabel As String = String.Empty
        Dim dashPos As Integer
        Dim periodNumber As Integer = 0
        Dim remainder As String = String.Empty
        Dim yearLength As Short
        yearPart = String.Empty
        prefix = String.Empty
        dashPos = 0
        ' Any run-time error from here on, such as an array that is still Nothing or an index past
        ' its bound, jumps to L0. The remaining steps, including WriteReport2 if not yet reached,
        ' are then skipped.
        On Error GoTo L0
        ' Chr(45) is the hyphen. A label containing one is split into a prefix and a year; one
        ' without a hyphen keeps only its trailing four characters.
        If InStr(1, InputLines(CurrentIndex), Chr(45)) > 0 Then 'SCR 290
            dashPos = InStr(1, InputLines(CurrentIndex), Chr(45))
            ' The first two characters go through ParseNumber. Str puts a leading space before
            ' non-negative numbers, and Trim removes it before the prefix is used in the label.
            prefix = Trim(Str(ParseNumber(Left(InputLines(CurrentIndex), 2)))) 'SCR 290
            ' Starts by assuming a four-character year, then narrows to two characters if a hyphen
            ' falls inside that window.
            yearPart = Right(InputLines(CurrentIndex), 4) 'SCR 729
            ' InStr returns a position, and any nonzero position counts as True. For example, with
            ' "1-2-21" the last four characters are "2-21", so the year becomes "21". With
            ' "1-2-2021" they are "2021", so all four are kept.
            If InStr(yearPart, Chr(45)) Then
                yearLength = 2
            Else
                yearLength = 4
            End If
            yearPart = Right(InputLines(CurrentIndex), yearLength)
            ' The text after the first hyphen is examined only when something actually follows
            ' that hyphen.
            If Len(InputLines(CurrentIndex)) > dashPos Then
                ' Starts one past the hyphen and takes all remaining characters. For example,
                ' "1-2-21" has dashPos 2 and length 6, so remainder is "2-21".
                remainder = Mid(InputLines(CurrentIndex), dashPos + 1, Len(InputLines(CurrentIndex)) - dashPos)
                ' A second hyphen is required. A label with only one hyphen keeps its prefix
                ' unchanged.
                If InStr(1, remainder, Chr(45)) > 0 Then
                    ' Uses the first two characters of the remainder, for example "2-" from
                    ' "2-21".
                    periodNumber = CInt(ParseNumber(Left(remainder, 2)))
                    ' Only a middle number from 1 through 4 changes the prefix. Any other value
                    ' leaves it as parsed.
                    If periodNumber >= 1 And periodNumber <= 4 Then
                        If prefix = "SI" Then
                            prefix = "US"
                            yearPart = Trim(Str(ParseNumber(yearPart) - 1))
                            If yearLength = 2 And Len(yearPart) = 1 Then
                                yearPart = "0" & yearPart
                            End If
                            If yearPart = "-1" Then
                                yearPart = "-2"
                            End If
                            If ParseNumber(yearPart) < 9 AndAlso (yearPart = "0" Or Left(yearPart, 1) <> "0") Then
                                yearPart = "0" & yearPart
                            End If
                        Else
                            ' Lowers the prefix by one, for example "5" becomes "4" and "1"
                            ' becomes "0". Trim again strips the space Str adds.
                            prefix = Trim(Str(ParseNumber(prefix) - 1))
                        End If
                    End If
                End If
            End If
            ' For example, prefix "4" and year "21" give "(4-21)".
            periodLabel = "(" & prefix & "-" & yearPart & ")" 'SCR 290
        Else
            ' The line is trimmed first so trailing spaces don't eat into the four characters; "
            ' 2021 " gives "(2021)". A shorter line is used whole, because Right returns the
            ' entire string when it has fewer characters than requested.
            yearPart = Right(Trim(InputLines(CurrentIndex)), 4)
            periodLabel = "(" & yearPart & ")"
        End If

        If Len(periodLabel) Then LastKey = periodLabel
        ' The caller's file name is kept so it can be put back after WriteReport2 has run under
        ' the period label.
        savedFileName = FileName
        FileName = periodLabel
        Dim useRatio As Short = 0
        ' The loop variable is ConfigFileLoader.Index, a field outside this module, so its final
        ' value stays visible elsewhere. It ends at ItemCount + 1 after a normal run, or at 1 when
        ' ItemCount is below 1.
        For ConfigFileLoader.Index = 1 To ItemCount
            ActiveIndex = ConfigFileLoader.Index
            ' Skips items whose text is blank after trimming, and items whose group value is above
            ' the current period.
            If Len(Trim(ItemTexts(ConfigFileLoader.Index))) And (ItemGroups(ConfigFileLoader.Index) <= CurrentIndex) Then
                ' Cleared for each item so one item's ratio decision never carries over to the
                ' next.
                useRatio = 0
                ' Called before any per-period array is read, so the values copied next are
                ' whatever those arrays hold once it returns.
                LoadRecords()
                BaseAmounts(ConfigFileLoader.Index) = Balances(CurrentIndex)
                ratioText = Trim(Str(RateFactors(CurrentIndex)))
                ' Requires an earlier period to exist and CurrentIndex to be strictly after the
                ' item's group, so CurrentIndex - 1 is still at or after that group.
                If (CurrentIndex > 1 And CurrentIndex > ItemGroups(ConfigFileLoader.Index)) Then
                    ' Both periods need a positive balance and a positive denominator before
                    ' dividing. If either is missing, the item keeps the RateFactors value for
                    ' this period.
                    If (Balances(CurrentIndex) > 0 And Denominators(CurrentIndex) > 0 And Balances(CurrentIndex - 1) > 0 And Denominators(CurrentIndex - 1) > 0) Then
                        useRatio = 1
                    End If
                End If
                If useRatio = 1 Then
                    ' Divides this period's balance-per-denominator by the previous period's. For
                    ' example, 120/10 over 100/10 is 12/10 = 1.2. Str and Val both use a period as
                    ' the decimal sign, so the text round trip keeps the value whatever the
                    ' regional settings.
                    ratioText = Trim(Str(Balances(CurrentIndex) / Denominators(CurrentIndex) / (Balances(CurrentIndex - 1) / Denominators(CurrentIndex - 1))))
                Else
                    ratioText = Trim(Str(RateFactors(CurrentIndex))) 'scr 2923
                End If
                ' The ratio text, or the RateFactors fallback, becomes the item's average.
                Averages(ConfigFileLoader.Index) = Val(ratioText)
                ' A non-positive Balances2 for the period forces the average to 1, overriding any
                ' ratio computed above.
                If Balances2(CurrentIndex) <= 0 Then Averages(ConfigFileLoader.Index) = 1
                ' The FinalAmounts ratio needs Mode above 1 and a previous period, because it
                ' reads FallbackPrices at CurrentIndex - 1.
                If Mode > 1 And CurrentIndex - 1 >= 1 Then
                    If Multipliers2(CurrentIndex) > 0 And FallbackPrices(CurrentIndex - 1) > 0 And Balances2(CurrentIndex) > 0 Then
                        ' Both operands are Single, so the quotient is computed as Single before
                        ' being stored as Double. For example, 3 / 2 gives 1.5.
                        FinalAmounts(ConfigFileLoader.Index) = Multipliers2(CurrentIndex) / FallbackPrices(CurrentIndex - 1)
                    Else
                        FinalAmounts(ConfigFileLoader.Index) = 1
                    End If
                Else
                    FinalAmounts(ConfigFileLoader.Index) = 1
                End If
                ' Only Basis 1 fills the two base arrays. Other values leave whatever they held
                ' before.
                If Basis = 1 Then
                    ratioText = Trim(Str(Ratios(CurrentIndex)))
                    BaseFactors(ConfigFileLoader.Index) = Val(ratioText)
                    If Balances(CurrentIndex) > 0 Then
                        ' For example, an ending balance of 90 over a balance of 120 gives 0.75.
                        ' When the balance is zero or negative, BaseTotals for this item keeps its
                        ' earlier value.
                        BaseTotals(ConfigFileLoader.Index) = EndingBalances(CurrentIndex) / Balances(CurrentIndex)
                    End If
                End If
            End If
        Next

        ' Runs while FileName holds the period label, after every qualifying item has been filled
        ' in.
        WriteReport2()

        ' The caller's name is restored only when it was non-empty and not a "*.*" pattern. In
        ' those two cases FileName is left holding the period label.
        If Len(savedFileName) <> 0 And InStr(savedFileName, "*.*") = 0 Then FileName = savedFileName

        Exit Sub
' Error path: the saved name is restored only when it is non-blank after trimming, and the error
' is not reported further.
L0:
        If Len(Trim(savedFileName)) > 0 Then
            FileName = savedFileName
        End If
    End Sub

    ''' <summary>
    ''' Deletes files in BasePath whose last write falls in a calendar year more than two years
    ''' before the current one. It skips any path containing FileName and any path of 40 or more
    ''' characters, and does nothing at all on a run that SkipPurge suppresses.
    ''' </summary>
    Public Sub PurgeOldFiles()
        Try
            ' One-shot skip: the flag is cleared here, so the following call purges normally.
            If SkipPurge = 1 Then
                SkipPurge = 0
                Exit Sub
            End If
            ' Directory.GetFiles returns full paths. The "*.*" pattern matches every file, and
            ' subfolders are not searched.
            Dim folderFiles As String() = Directory.GetFiles(BasePath, "*.*")
            Dim i = 0
            ' UBound of an empty array is -1, so an empty folder skips the loop entirely.
            Dim limit As Integer = UBound(folderFiles)
            Do While i <= limit
                ' The timestamp is converted to text and back, and only its year is used below.
                Dim lastWriteTime = Convert.ToDateTime(CStr(File.GetLastWriteTime(folderFiles(i))))
                Dim lastWriteYear As Integer = lastWriteTime.Year
                ' Substring test against the full path, so any file whose path contains the open
                ' file's name is kept regardless of age.
                If InStr(folderFiles(i), FileName) > 0 Then
                    PurgeStatus = 1  'don't delete the file just opened.
                Else
                    ' Compares calendar years, not elapsed time. When the current year is N, a
                    ' file last written in year N - 3 or earlier qualifies, while one from N - 2
                    ' is kept even if it is nearly three years old.
                    If lastWriteYear < (Now.Year - 2) Then
                        PurgeStatus = 1
                        ' The length counts the whole path, folder included. Old files with a path
                        ' of 40 or more characters are left in place.
                        If Len(folderFiles(i)) < 40 Then
                            Kill(folderFiles(i))
                        End If
                    End If
                End If
                i += 1
            Loop
        Catch ex As Exception
            Exit Sub
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Calls SetMode with ConnectionMode.Custom_Settings on a local ModeSelector. Any error jumps
    ''' to L0 at the end, so the caller never sees a failure.
    ''' </summary>
    Public Sub ResetSession()
        On Error GoTo L0
        Dim selector As ModeSelector
        selector.SetMode(ConnectionMode.Custom_Settings)
L0:
    End Sub
    Public FullPath As String = String.Empty
    Public ExportRow As Integer = 0
    Public HoldDis_ColM(16) As Integer
    Public ExportFileName As String = String.Empty
    Public RestrictionRow As Integer = 0
    Public ReportRow As Integer = 0
    Public SourceRow As Integer = 0
    Public SelectedIndex As Integer = 0
    Public Remark As String = String.Empty
    Public PageIndexes() As Integer = Nothing
    Public UnitData(,) As Double
    Public PendingAction As Integer = 0
    Public HoldDis01(,) As String
    Public IsLoading As Integer = 0
    Public WordList() As String = Nothing
    Public ReportTitle As String = String.Empty
    Public SourceFilePath As String = String.Empty
    Public ResponseCode As Integer = 0
    Public CurrFile As String = String.Empty
    Public FloorPos_MCN_Reloc(3) As String
    Public SubtotalColumn As Integer = 0
    Public Bay_Str_New(3) As String
    Public SummaryRow As Integer = 0
    Public YearSlots(110) As Integer
    Public Tally As String = String.Empty
    Public EntryNames(201) As String
    Public SlotYears(2050) As Integer
    Public LayoutKind As Integer = 0
    Public LayoutVariant As Integer = 0
    Public DateParts(3) As Integer
    Public MonthDocText As String = String.Empty
    Public PendingFileName As String = String.Empty
    Public PeriodText As String = String.Empty
    Public SheetTitle As String = String.Empty
    Public WarehouseName As String = String.Empty
    Public CurrentPeriod As String = String.Empty
    Public CustomerNumber As String = String.Empty
    Public DataPath As String = String.Empty
    Public file_tics(,) As String
    Public PreviousPeriod As String = String.Empty
    Public SheetEmpty() As Integer = Nothing
    Public TotalColumn As Integer = 0
    Public Updating As Integer = 0
    Public DataPending As Integer = 0
    Public MillionPending As Integer = 0
    Public PeriodEndDate As String = String.Empty
    Public PeriodType As String = String.Empty
    Public ReportCaption As String = String.Empty
    Public Restrictions(,) As String
    Public UpdatedSheet As Integer = 0
    Public ChangedFlags() As Integer = Nothing
    Public DefaultDateParts(3) As Integer
    Public DOC_ID As String = String.Empty
    Public FetchSwitch As Integer = 0
    Public HiddenItems() As Integer = Nothing
    Public LastSaveDirectory As String = String.Empty
    Public PeriodFile As String = String.Empty
    Public SaveFormat As Integer = 0
    Public TypedTitle As String = String.Empty
    Public Check_FormatSpec_Add(5) As Integer
    Public ChoiceMode As Integer = 0
    Public ColumnText2 As String = String.Empty
    Public ColumnText3 As String = String.Empty
    Public CompanyName As String = String.Empty
    ' The open company's folder (MainForm12's Start sets it); the work panel's actions take it as BasePath.
    Public CurrentFolder As String = String.Empty
    Public ExpectedTotal As Double = 0
    Public ExportFolder As String = String.Empty
    Public ExtraValues() As Double = Nothing
    Public FileNumber As Integer = 0
    Public FilePrefix As String = String.Empty
    Public HeaderValues(2) As String
    Public LastPath As String = String.Empty
    Public LastSaveFolder As String = String.Empty
    Public LastSelectedBrowseDir As String = String.Empty
    Public OpenStatus As Integer = 0
    Public OverrideMode As String = String.Empty
    Public ReportValues(6) As String
    Public SavePath As String = String.Empty
    Public Separator As String = String.Empty
    Public AllCompaniesFlag As Integer = 0
    Public BalanceMatrix(,) As Double
    Public Busy As Integer = 0
    Public ColumnText1 As String = String.Empty
    Public ColumnText4 As String = String.Empty
    Public ColumnText5 As String = String.Empty
    Public ColumnText6 As String = String.Empty
    Public ColumnText7 As String = String.Empty
    Public ColumnText8 As String = String.Empty
    Public CombinedFormatState As Integer = 0
    Public CopyFolder As String = String.Empty
    Public DataFolder As String = String.Empty
    Public DocumentTitle As String = String.Empty
    Public FirstLevel As Integer = 0
    Public ItemDates(150) As String
    Public LastLevel As Integer = 0
    Public NewFileMode As Integer = 0
    Public OpenResult As Integer = 0
    Public PassNumber As Integer = 0
    Public PeriodCode2 As String = String.Empty
    Public PeriodColumn As Integer = 0
    Public PeriodDate As String = String.Empty
    Public ProfileSetting As String = String.Empty
    Public QuoteMark As String = String.Empty
    Public ResultTotals() As Double = Nothing
    Public SavedFilePath As String = String.Empty
    Public SeparatorPosition As Integer = 0
    Public SheetRowCounts() As Integer = Nothing
    Public SplitParts() As String = Nothing
    Public TargetName As String = String.Empty
    Public TitlePrefix As String = String.Empty
    Public ValueColumnMode As Integer = 0
    Public WorkOrder As String = String.Empty
    Public ArchiveChoice As Integer = 0
    Public AverageValues(100) As Double
    Public BackupChoice As Integer = 0
    ''' <summary>
    ''' Item, cds and ColumnMap are one column map under three names.
    ''' </summary>
    Public Function Item(ByVal index As Integer) As Integer
        Return ColumnMap(index)
    End Function

    ''' <summary>
    ''' Identical lookup to Item, with the same 0 through 24 range.
    ''' </summary>
    Public Function cds(ByVal index As Integer) As Integer
        Return ColumnMap(index)
    End Function

    ''' <summary>
    ''' Reads and writes PeriodCode directly with no validation, so a value set here is the same
    ''' value seen through PeriodCode.
    ''' </summary>
    Public Property bnd As String
        Get
            Return PeriodCode
        End Get
        Set(ByVal value As String)
            PeriodCode = value
        End Set
    End Property

    ''' <summary>
    ''' Alias for LogFileNumber. Setting either one changes the value seen through the other.
    ''' </summary>
    Public Property LogFile As Integer
        Get
            Return LogFileNumber
        End Get
        Set(ByVal value As Integer)
            LogFileNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of ReportName. To change the value, assign ReportName.
    ''' </summary>
    Public ReadOnly Property OperatorName As String
        Get
            Return ReportName
        End Get
    End Property

    ''' <summary>
    ''' Read-only view of MachineName.
    ''' </summary>
    Public ReadOnly Property MachineName2 As String
        Get
            Return MachineName
        End Get
    End Property

    ''' <summary>
    ''' Items and ItemCount2 are the period labels (InputLines) and the current period (CurrentIndex).
    ''' </summary>
    Public Function Items(ByVal index As Integer) As String
        Return InputLines(index)
    End Function

    ''' <summary>
    ''' Returns the current period position, not a count of items, so it changes whenever
    ''' CurrentIndex is reassigned.
    ''' </summary>
    Public ReadOnly Property ItemCount2 As Integer
        Get
            Return CurrentIndex
        End Get
    End Property
End Module
