''' <summary>
''' The program's ChDrive, found before Microsoft.VisualBasic's by every call: it changes the drive
''' where the system has drive letters, and leaves the one root of a Unix system (Mono) as it is,
''' where the run-time's ChDrive refuses a path that starts with no drive letter.
''' </summary>
Public Module DriveHelpers

    Public Sub ChDrive(ByVal Drive As String)
        If IO.Path.VolumeSeparatorChar <> IO.Path.DirectorySeparatorChar Then Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
    End Sub
End Module
