Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

Public Class FtpDownloadFormTests

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    <Fact>
    Public Sub DownloadButtonFetchesTheFileIntoTheRootPathFromTheServer()
        Dim root As String = Path.Combine(Path.GetTempPath(), "ftproot" & Guid.NewGuid().ToString("N"))
        Dim local As String = Path.Combine(Path.GetTempPath(), "ftplocal" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Directory.CreateDirectory(local)
        File.WriteAllText(Path.Combine(root, "stock.txt"), "item;qty" & vbLf & "A;3")
        Dim port As Integer = FreePort()
        Dim server As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -d " & root) With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(1500)
            Using form As New FtpDownloadForm(), closer As New DialogCloser()
                form.Show()
                ' The two path boxes filled as their labels say: the box on the label's row.
                Dim beside As Func(Of String, TextBox) = Function(caption) form.Controls.OfType(Of TextBox)().Single(Function(t) Math.Abs(t.Top - form.Controls.OfType(Of Label)().Single(Function(l) l.Text = caption).Top) < 5)
                beside("Server_IP").Text = "ftp://127.0.0.1:" & port & "/"
                beside("Root Path").Text = local & Path.DirectorySeparatorChar
                form.FileNameTextBox.Text = "stock.txt"
                form.UserNameTextBox.Text = "anonymous"
                form.PasswordTextBox.Text = "test@"
                form.DownloadButton.PerformClick()
                Application.DoEvents()
            End Using
            Assert.Equal("item;qty" & vbLf & "A;3", File.ReadAllText(Path.Combine(local, "stock.txt")))
        Finally
            server.Kill()
        End Try
    End Sub
End Class
