Partial Public NotInheritable Class ExportForm3
    Inherits Form

    ' The code reaches some of the designer's controls under a second name.
    Private ReadOnly Property SummaryTextBox As TextBox
        Get
            Return OverallExactTextBox
        End Get
    End Property

    Private ReadOnly Property ExtraNoteTextBox As TextBox
        Get
            Return Txtrefreshsubbtn
        End Get
    End Property

    Private ReadOnly Property OutputFolderTextBox As TextBox
        Get
            Return Txtrefreshsubbtn
        End Get
    End Property

    Private ReadOnly Property NotifyCaption As TextBox
        Get
            Return Txtl8Dl
        End Get
    End Property

    Private ReadOnly Property Option03Check As CheckBox
        Get
            Return AutoFitCheck
        End Get
    End Property

    Private ReadOnly Property DetailReportCheck As CheckBox
        Get
            Return AutoFitCheck
        End Get
    End Property

    Private ReadOnly Property Option12Check As CheckBox
        Get
            Return Chkp19Supplyp
        End Get
    End Property

    Private ReadOnly Property Option19Check As CheckBox
        Get
            Return Chkp6Itemnamep
        End Get
    End Property

    Private ReadOnly Property Option21Check As CheckBox
        Get
            Return Chkpsettingcbp
        End Get
    End Property

    Private ReadOnly Property PrefixComboBox As ComboBox
        Get
            Return Txtl13Emailo
        End Get
    End Property

    Private ReadOnly Property CaptionTextBox As TextBox
        Get
            Return FormatTextBox
        End Get
    End Property

    Private ReadOnly Property SubtitleTextBox As TextBox
        Get
            Return GetName
        End Get
    End Property

End Class
