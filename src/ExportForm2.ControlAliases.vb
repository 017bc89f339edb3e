Partial Public NotInheritable Class ExportForm2
    Inherits System.Windows.Forms.Form

    ' The code reaches the form's sheet view and several controls through these accessors.
    Public Function Spreadsheet() As PrintableWorkbookView
        Return _ribbon
    End Function

    Private Function GetTextBox8() As System.Windows.Forms.Label
        Return StatusLabel
    End Function

    Private Function GetTextBox9() As System.Windows.Forms.TextBox
        Return NameTextBox
    End Function

    Private Function GetTextBox12() As System.Windows.Forms.TextBox
        Return TextBox12
    End Function

    Private Function GetTextBox14() As System.Windows.Forms.TextBox
        Return PathTextBox
    End Function

    Private Function GetLabel14() As System.Windows.Forms.Label
        Return _pathLabel
    End Function

    Private Function GetComboBox1() As System.Windows.Forms.ComboBox
        Return ComboBox1
    End Function

    Private Function GetCheckBox3() As System.Windows.Forms.CheckBox
        Return _enableCheck
    End Function

    Private Function GetUseSourceCheckBox() As System.Windows.Forms.CheckBox
        Return CheckBox6
    End Function

    Private Function GetNumericUpDown1() As System.Windows.Forms.NumericUpDown
        Return NumericUpDown1
    End Function

    Private Function GetFirstMenuItem() As System.Windows.Forms.ToolStripMenuItem
        Return FirstMenuItem
    End Function

    Private Function GetThirdMenuItem() As System.Windows.Forms.ToolStripMenuItem
        Return ThirdMenuItem
    End Function

    Private Function GetMenuItem10() As System.Windows.Forms.ToolStripMenuItem
        Return ToggleMenuItem
    End Function

    Private Function GetAutoVersionCheck() As System.Windows.Forms.ToolStripMenuItem
        Return ToggleMenuItem
    End Function

    Private ReadOnly Property GetTitleTextBox As System.Windows.Forms.TextBox
        Get
            Return TitleTextBox
        End Get
    End Property

    Private ReadOnly Property GetResultLabel As System.Windows.Forms.Label
        Get
            Return ResultLabel
        End Get
    End Property

    Private ReadOnly Property DescriptionTextBox As System.Windows.Forms.TextBox
        Get
            Return _descriptionBox
        End Get
    End Property

    Private ReadOnly Property CheckBox7 As System.Windows.Forms.CheckBox
        Get
            Return ReplaceCheckBox
        End Get
    End Property

    Private ReadOnly Property CheckBox8 As System.Windows.Forms.CheckBox
        Get
            Return SecondModeCheckBox
        End Get
    End Property

End Class
