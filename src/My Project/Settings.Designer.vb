Option Strict On
Option Explicit On

''' <summary>
''' The application's settings (My.Settings), reached through SettingsAccess.AppSettings.
''' </summary>
Partial Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()), Settings)

    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property

    ''' <summary>The host the splash asks for the trial code; it points at this machine.</summary>
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),
     Global.System.Configuration.DefaultSettingValueAttribute("localhost")>
    Public ReadOnly Property TrialCodeHost() As String
        Get
            Return CType(Me("TrialCodeHost"), String)
        End Get
    End Property
End Class
