Option Strict On
Option Explicit On

''' <summary>
''' The application's settings (My.Settings), reached through SettingsAccess.AppSettings. No
''' setting is read or written by the program.
''' </summary>
Partial Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()), Settings)

    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property
End Class
