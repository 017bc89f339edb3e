' Stand-in for SpreadsheetGear.Shapes and SpreadsheetGear.Charts (cannot be had here): shapes, pictures and charts are
' kept on the worksheet as plain objects holding what the program sets on them; they are not drawn.

Namespace SpreadsheetGear.Shapes

    Public Class IShapes
        Friend ReadOnly Items As New List(Of IShape)
        Private ReadOnly sheet As IWorksheet
        Friend Sub New(ByVal ws As IWorksheet)
            sheet = ws
        End Sub
        Private Function Add(ByVal shape As IShape) As IShape
            Items.Add(shape)
            sheet.Changed()
            Return shape
        End Function
        Public Function AddChart(ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double) As IShape
            Return Add(New IShape(left, top, width, height) With {.ChartOf = New SpreadsheetGear.Charts.IChart(sheet)})
        End Function
        Public Function AddPicture(ByVal fileName As String, ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double) As IShape
            Return Add(New IShape(left, top, width, height) With {.PictureFile = fileName})
        End Function
    End Class

    Public Class IShape
        Friend ReadOnly Left, Top, Width, Height As Double
        Friend ChartOf As SpreadsheetGear.Charts.IChart
        Friend PictureFile As String
        Friend Selected As Boolean
        Public ReadOnly Property Line As New ILineFormat()
        Friend Sub New(ByVal l As Double, ByVal t As Double, ByVal w As Double, ByVal h As Double)
            Left = l : Top = t : Width = w : Height = h
        End Sub
        Public ReadOnly Property Chart As SpreadsheetGear.Charts.IChart
            Get
                Return ChartOf
            End Get
        End Property
        Public Sub [Select](ByVal replace As Boolean)
            Selected = True
        End Sub
    End Class

    Public Class ILineFormat
        Public Property Visible As Boolean = True
    End Class

    Public Class IFillFormat
        Public ReadOnly Property ForeColor As New IColorFormat()
    End Class

    Public Class IColorFormat
        Public Property RGB As SpreadsheetGear.Color
    End Class
End Namespace

Namespace SpreadsheetGear.Charts

    ' Only the numbers the program casts are named here; the charts are not drawn.
    Public Enum AxisGroup
        Primary = 0
        Secondary = 1
    End Enum
    Public Enum AxisType
        Category = 0
        Value = 1
    End Enum
    Public Enum CategoryType
        Automatic = 0
        Category = 1
    End Enum
    Public Enum ChartType
        ColumnClustered = 16
        Combination = 39
        LineMarkers = 41
    End Enum
    Public Enum DataLabelPosition
        OutsideEnd = 6
    End Enum
    Public Enum LegendPosition
        Bottom = 0
    End Enum
    Public Enum RowCol
        Columns = 0
        Rows = 1
    End Enum
    Public Enum TickLabelPosition
        Low = 1
    End Enum

    Public Class IChart
        Private ReadOnly axisList As New Dictionary(Of String, IAxis)
        Private ReadOnly sheet As IWorksheet
        Friend Source As IRange
        Friend PlotBy As RowCol
        Public Property ChartType As ChartType
        Public Property HasTitle As Boolean
        Public ReadOnly Property ChartArea As New IChartArea()
        Public ReadOnly Property ChartTitle As New IChartTitle()
        Public ReadOnly Property Legend As New ILegend()
        Public ReadOnly Property SeriesCollection As New ISeriesCollection()
        Friend Sub New(ByVal ws As IWorksheet)
            sheet = ws
        End Sub
        ''' <summary>One series per column (or row) of the source block, the first column (row) being the categories.</summary>
        Public Sub SetSourceData(ByVal source As IRange, ByVal plotBy As RowCol)
            Me.Source = source
            Me.PlotBy = plotBy
            SeriesCollection.Items.Clear()
            Dim n As Integer = If(plotBy = RowCol.Columns, source.ColumnCount, source.RowCount) - 1
            For i As Integer = 1 To Math.Max(n, 1)
                SeriesCollection.Items.Add(New ISeries())
            Next
        End Sub
        Public Function Axes(ByVal type As AxisType, Optional ByVal group As AxisGroup = AxisGroup.Primary) As IAxis
            Dim key As String = type.ToString() & group.ToString()
            If Not axisList.ContainsKey(key) Then axisList(key) = New IAxis()
            Return axisList(key)
        End Function
    End Class

    Public Class IChartArea
        Public ReadOnly Property Font As New IFont(Nothing)
    End Class

    Public Class IChartTitle
        Public ReadOnly Property Font As New IFont(Nothing)
        Public Property Text As String = ""
    End Class

    Public Class ILegend
        Public Property Position As LegendPosition
    End Class

    Public Class IAxis
        Public ReadOnly Property AxisTitle As New IAxisTitle()
        Public ReadOnly Property TickLabels As New ITickLabels()
        Public Property CategoryType As CategoryType
        Public Property HasTitle As Boolean
        Public Property TickLabelPosition As TickLabelPosition
    End Class

    Public Class IAxisTitle
        Public Property Text As String = ""
    End Class

    Public Class ITickLabels
        Public ReadOnly Property Font As New IFont(Nothing)
        Public Property Orientation As Integer
    End Class

    Public Class ISeriesCollection
        Friend ReadOnly Items As New List(Of ISeries)
        Default Public ReadOnly Property Item(ByVal index As Integer) As ISeries
            Get
                While Items.Count <= index
                    Items.Add(New ISeries())
                End While
                Return Items(index)
            End Get
        End Property
    End Class

    Public Class ISeries
        Public Property AxisGroup As AxisGroup
        Public Property ChartType As ChartType
        Public Property HasDataLabels As Boolean
        Public ReadOnly Property DataLabels As New IDataLabels()
        Public ReadOnly Property Format As New IChartFormat()
    End Class

    Public Class IDataLabels
        Public Property Position As DataLabelPosition
    End Class

    Public Class IChartFormat
        Public ReadOnly Property Fill As New SpreadsheetGear.Shapes.IFillFormat()
    End Class
End Namespace

Namespace SpreadsheetGear.Advanced.Cells
    ' Imported by the program, no type of it used.
    Friend Module AdvancedCellsNamespace
    End Module
End Namespace
