''' <summary>
''' The OSVERSIONINFO block that GetVersionExA fills. dwOSVersionInfoSize must hold the block's
''' size before the call.
''' </summary>
Public Structure OsVersionInfo
    Public dwOSVersionInfoSize As Integer
    Public dwMajorVersion As Integer
    Public dwMinorVersion As Integer
    Public dwBuildNumber As Integer
    Public dwPlatformId As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)>
    Public szCSDVersion As String
End Structure
