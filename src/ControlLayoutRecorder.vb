''' <summary>
''' Records where each named control inside a given control sits and how large it is, as fractions
''' of its immediate parent's height and width, plus its absolute size and font size.
''' RecordControlLayout walks the control tree depth first and adds every record to one dictionary
''' shared by all levels of the recursion. It writes failures to the file numbered
''' ReportBuilder.LogFileNumber. ReportFormName logs a control's name next to the name of its form.
''' </summary>
Public NotInheritable Class ControlLayoutRecorder

    ''' <summary>
    ''' Keyed by control name across the whole tree, so names must be unique below the starting
    ''' control.
    ''' </summary>
    Dim resizeableControls As Collections.Generic.Dictionary(Of String, ControlLayoutInfo)

    Sub New()
        Try
            resizeableControls = New Collections.Generic.Dictionary(Of String, ControlLayoutInfo)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Sub

    Public Sub RecordControlLayout(ByVal control As Control)
        Dim counter As Integer = 0
        Dim ComboBox_counter As Integer = 0

        Try

            For Each ctrl As Control In control.Controls

                If control.Name = cx.drh(1771273505) Then
                    ComboBox_counter += 1
                End If

                Try
                    If Not IsNothing(ctrl.Parent) Then

                        Dim parentHeight As Integer = ctrl.Parent.Height
                        Dim parentWidth As Integer = ctrl.Parent.Width

                        Dim rsControl As ControlLayoutInfo

                        rsControl = New ControlLayoutInfo
                        rsControl.ControlName = ctrl.Name
                        rsControl.ParentName = ctrl.Parent.Name
                        ' Position is divided by parent size, so Top 50 in a parent 200 high gives
                        ' 0.25. Because the division is in Double, a zero-size parent gives
                        ' infinity or NaN rather than an exception.
                        rsControl.TopRatio = Convert.ToDouble(ctrl.Top) / Convert.ToDouble(parentHeight)
                        rsControl.LeftRatio = Convert.ToDouble(ctrl.Left) / Convert.ToDouble(parentWidth)
                        rsControl.HeightRatio = Convert.ToDouble(ctrl.Height) / Convert.ToDouble(parentHeight)
                        rsControl.WidthRatio = Convert.ToDouble(ctrl.Width) / Convert.ToDouble(parentWidth)
                        rsControl.FontSize = ctrl.Font.Size
                        rsControl.Height = ctrl.Height
                        rsControl.Width = ctrl.Width

                        If rsControl.ControlName = String.Empty Then
                            counter += 1
                        Else
                            ' Add throws on a name already recorded, even one from an earlier
                            ' call; the catch logs it and the walk still goes on into this child's
                            ' children.
                            resizeableControls.Add(rsControl.ControlName, rsControl)
                        End If
                    End If
                Catch ex As Exception
                    PrintLine(ReportBuilder.LogFileNumber, cx.drh(1771273523) & ex.Message)
                End Try


                If ctrl.Controls.Count > 0 Then
                    RecordControlLayout(ctrl)
                End If
            Next

        Catch ex As Exception
            PrintLine(ReportBuilder.LogFileNumber, cx.drh(1771273523) & ex.Message)
        End Try
    End Sub

    Public Sub ReportFormName(ByVal control As Control)
        Dim layoutInfo As ControlLayoutInfo
        layoutInfo = New ControlLayoutInfo
        Dim controlName As String = Nothing

        Try
            controlName = control.Name
            ' Errors are swallowed with nothing logged, for example when FindForm returns Nothing
            ' because the control is on no form.
            PrintLine(ReportBuilder.LogFileNumber, cx.drh(1771273891) & controlName & cx.drh(1771273923) & control.FindForm().Name)
        Catch ex As Exception
        End Try
    End Sub


    Private Structure ControlLayoutInfo
        Dim ControlName As String
        Dim ParentName As String
        Dim LeftRatio As Double
        Dim TopRatio As Double
        Dim HeightRatio As Double
        Dim Height As Integer
        Dim Width As Integer
        Dim WidthRatio As Double
        Dim FontSize As Single
    End Structure

End Class
