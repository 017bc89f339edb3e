''' <summary>
''' Builds modified copies of fonts, formats numbers, and reads or writes integer values held in
''' ControlTag wrappers inside ComboBox and ListBox item lists. Every font helper substitutes a new
''' 9-point default font when given Nothing. The bold and italic setters share ApplyFontStyle to
''' change a single style bit. GetItemNumber and SetItemNumber both reach items through GetItemList,
''' which handles only those two control types. FormatValue keeps its converted number in a
''' module-level field shared by all calls.
''' </summary>
Public Module FormHelpers

    ''' <summary>
    ''' 将指定的字体改为粗体或非粗体
    ''' </summary>
    ''' <param name="font">被修改的字体，如果为null，则使用默认字体</param>
    ''' <param name="bold">true设为粗体，false为非粗体</param>
    ''' <returns>新字体</returns>
    Public Function SetBold(ByVal font As Font, ByVal bold As Boolean) As Font
        Return ApplyFontStyle(font, FontStyle.Bold, bold)
    End Function

    ''' <summary>
    ''' 将指定的字体改为斜体或非斜体
    ''' </summary>
    ''' <param name="font">被修改的字体，如果为null，则使用默认字体</param>
    ''' <param name="italic">true设为斜体，false为非斜体</param>
    ''' <returns>新字体</returns>
    Public Function SetItalic(ByVal font As Font, ByVal italic As Boolean) As Font
        Return ApplyFontStyle(font, FontStyle.Italic, italic)
    End Function

    ''' <summary>
    ''' 将指定的字体改为新的字体系列
    ''' </summary>
    ''' <param name="font">被修改的字体，如果为null，则使用默认字体</param>
    ''' <param name="familyName">新的字体系列</param>
    ''' <returns>新字体</returns>
    Public Function ChangeFontName(ByVal font As Font, ByVal familyName As String) As Font
        If font Is Nothing Then
            font = GetDefaultFont()
        End If

        ' The family is replaced, while size and style are read from a clone that is disposed when
        ' the Using block ends.
        Using copy As Font = CType(font.Clone(), Font)
            Return New Font(familyName, copy.Size, copy.Style)
        End Using
    End Function

    ''' <summary>
    ''' 将指定的字体改为新的大小
    ''' </summary>
    ''' <param name="font">被修改的字体，如果为null，则使用默认字体</param>
    ''' <param name="size">新的字体大小，如果小于等于零，则使用原字体的大小</param>
    ''' <returns>新字体</returns>
    Public Function ChangeFontSize(ByVal font As Font, ByVal size As Single) As Font
        If font Is Nothing Then
            font = GetDefaultFont()
        End If

        ' A size of zero or below keeps the original, so -1 with a 12-point font yields 12 points.
        If size <= 0.0F Then
            size = font.Size
        End If

        Using copy As Font = CType(font.Clone(), Font)
            Return New Font(copy.FontFamily, size, copy.Style)
        End Using
    End Function

    ''' <summary>
    ''' 为指定的字体设置或取消指定的样式
    ''' </summary>
    ''' <param name="font">被修改的字体，如果为null，则使用默认字体</param>
    ''' <param name="style">要修改的字体样式</param>
    ''' <param name="enable">true设置该样式，false取消该样式</param>
    ''' <returns>新字体</returns>
    Private Function ApplyFontStyle(ByVal font As Font, ByVal style As FontStyle, ByVal enable As Boolean) As Font
        If font Is Nothing Then
            font = GetDefaultFont()
        End If

        ' When the bit already matches the request, the same Font instance is returned rather than
        ' a new one.
        If ((font.Style And style) <> 0) = enable Then
            Return font
        End If

        ' Clears the bit, then sets it again only if enabled; Bold|Italic (3) with Bold disabled
        ' gives 3 And Not 1 = 2, Italic only.
        Dim newStyle As FontStyle = font.Style And Not style
        If enable Then
            newStyle = newStyle Or style
        End If

        Return New Font(font, newStyle)
    End Function

    ''' <summary>
    ''' 获得默认字体
    ''' </summary>
    ''' <returns>默认字体</returns>
    Private Function GetDefaultFont() As Font
        Return New Font("仿宋", 9.0!)
    End Function


    Private formatBuffer As Object
    Public Function FormatValue(ByVal value As Object, ByVal formatText As String) As String

        ' Any format other than "gsh" first passes the value through Val, which reads the leading
        ' number of text, so "12abc" formats as 12.
        If formatText <> "gsh" Then
            formatBuffer = Val(value)
            Return Format(formatBuffer, formatText)
        Else
            Return Format(value, formatText)
        End If

    End Function

    Public Sub ClearValue(ByVal value As Object)
    End Sub

    Public Function GetDefaultIndex(ByVal value As Object) As Integer
        ' Returns 0 for every input without reading the argument.
        Return 0
    End Function

    Public Sub ApplyStringFlag(ByVal text As String, ByVal flag As Boolean)
    End Sub

    Public Sub ResetValue(ByVal value As Object)
    End Sub


    ''' <summary>
    ''' 获取控件的IList列表
    ''' </summary>
    ''' <param name="control">控件</param>
    ''' <returns>IList列表</returns>
    Private Function GetItemList(ByVal control As Control) As IList
        ' Any other control type yields Nothing, so callers that index the result throw.
        If TypeOf (control) Is ComboBox Then
            Return CType(control, ComboBox).Items
        ElseIf TypeOf (control) Is ListBox Then
            Return CType(control, ListBox).Items
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' 获取列表中指定位置是否为ControlTag对象，如果是返回该对象的值，如果不是返回0
    ''' </summary>
    ''' <param name="index">列表位置</param>
    ''' <returns>ControlTag对象的值</returns>
    Public Function GetItemNumber(ByVal control As Control, ByVal index As Integer) As Integer
        ' An index outside the list throws; items that are not ControlTag report 0.
        Dim item As Object = GetItemList(control)(index)
        If Not item Is Nothing AndAlso TypeOf (item) Is ControlTag Then
            Return CType(item, ControlTag).GetIndex()
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' 设置列表中指定位置为ControlTag对象
    ''' </summary>
    ''' <param name="index">列表位置</param>
    ''' <param name="value">ControlTag对象值</param>
    Public Sub SetItemNumber(ByVal control As Control, ByVal index As Integer, ByVal value As Object)
        Try
            Dim items As IList = GetItemList(control)

            Dim obj As Object = items(index)
            If Not obj Is Nothing AndAlso TypeOf (obj) Is ControlTag Then
                '如果已经有ControlTag只改值
                Dim tag As ControlTag = CType(obj, ControlTag)
                ' CStr followed by Integer.Parse makes a non-integer value throw FormatException,
                ' which is handled by the Catch below.
                tag.SetIndex(Integer.Parse(CStr(value)))
                items(index) = tag
            Else
                ' A plain item is wrapped in a ControlTag built from its text, or from an empty
                ' string when the slot holds Nothing.
                Dim tag As New ControlTag((If(obj, String.Empty)).ToString())
                tag.SetIndex(Integer.Parse(CStr(value)))
                items(index) = tag
            End If
        Catch ex As Exception
            ' PrintLine needs the file number in ReportBuilder.LogFileNumber to be open already.
            PrintLine(ReportBuilder.LogFileNumber, "空间转换异常：" & ex.Message)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
