' Lets a user fetch a file over FTP. The download button builds the remote address from the server
' box plus the file name, and the local path from the folder box plus the same name. It passes
' both, with the typed credentials, to Download, which reads the whole file into memory and then
' writes it to disk. Other routines list an FTP directory to the console, upload a fixed local
' file to a fixed FTP address, and test whether text splits into a month/day/year date.
Imports System.IO
Imports System.Net

Public NotInheritable Class FtpDownloadForm

    Sub New()
        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    Private Sub Button2_Click()
        ' This is plain concatenation, so the server box must end with a slash unless the file
        ' name starts with one.
        Dim request As FtpWebRequest = WebRequest.Create(TextBox1.Text + FileNameTextBox.Text)

        ' ListDirectory returns bare names, one per line, and the whole text is echoed at once.
        request.Method = WebRequestMethods.Ftp.ListDirectory
        request.Credentials = New NetworkCredential(UserNameTextBox.Text, PasswordTextBox.Text)

        Dim response As FtpWebResponse = request.GetResponse()

        Dim responseStream As Stream = response.GetResponseStream()
        Dim reader As StreamReader = New StreamReader(responseStream)
        Console.WriteLine(reader.ReadToEnd())

        Console.WriteLine("Directory List Complete, status {0}", response.StatusDescription)

        reader.Close()
        response.Close()
    End Sub

    Private Sub UploadInventoryFile()
        Dim request As FtpWebRequest = WebRequest.Create("ftp://localhost:2121/FTP_Pack/Inventory_SELECT.txt")

        request.Credentials = New NetworkCredential("anonymous", "test")

        request.Method = WebRequestMethods.Ftp.UploadFile

        Dim responseStream As Stream

        Dim fileContents As Byte() = File.ReadAllBytes("C:\Users\usuario\Desktop\LIFOPRO_FTP\ReportesFTPSubida\Inventory_SELECT.txt")

        ' The whole file is sent in one write, and closing the request stream ends the transfer.
        responseStream = request.GetRequestStream()
        responseStream.Write(fileContents, 0, fileContents.Length)
        responseStream.Close()
        responseStream.Dispose()
    End Sub

    Private Sub DownloadButton_Click(sender As Object, e As EventArgs) Handles DownloadButton.Click
        Dim fileUrl As String = TextBox1.Text + FileNameTextBox.Text
        ' The folder needs a trailing backslash: "C:\Temp\" plus "a.txt" gives "C:\Temp\a.txt".
        Dim filePath As String = LocalFolderTextBox.Text + FileNameTextBox.Text

        Try
            ' Only errors from the network fetch reach this handler, because file write errors are
            ' caught inside Download.
            Download(filePath, fileUrl, UserNameTextBox.Text, PasswordTextBox.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Download(filePath As String, fileUrl As String, username As String, password As String)
        Dim client As WebClient = New WebClient()

        client.Credentials = New NetworkCredential(username, password)
        ' A failed fetch throws here, before any local file is created.
        Dim buffer As Byte() = client.DownloadData(fileUrl)
        Dim saveFile As FileStream = Nothing

        Try
            saveFile = File.Create(filePath)
            saveFile.Write(buffer, 0, buffer.Length)
            saveFile.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' This skips the success message, though Finally still runs.
            Exit Sub
        Finally
            If saveFile IsNot Nothing Then saveFile.Close()
        End Try

        MessageBox.Show("file downloaded complete ")
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' "anonymous" has no slashes, so index 2 in IsDate throws and this always shows "Hello
        ' False".
        Dim dateCheckText As String = CStr(IsDate("anonymous"))

        MessageBox.Show("Hello  " + dateCheckText)
    End Sub

    Private Sub FtpDownloadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DateTimePicker1.Value = DateTime.Now.AddDays(-30)
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub

    Private Function IsDate(Expression As String) As Boolean
        Dim blnRtn As Boolean
        Try
            'See if conversion to valid date successful.
            Dim dateSegments() As String = Expression.Split("/"c)
            ' The segments are read as month, day and year. Fewer than three parts, non-numeric
            ' text or an impossible day throw, and the result is False.
            Dim parsedDate As New DateTime(Convert.ToInt32(dateSegments(2)), Convert.ToInt32(dateSegments(0)), Convert.ToInt32(dateSegments(1)))
            blnRtn = True
        Catch
            blnRtn = False
        End Try
        Return blnRtn
    End Function

    Private Sub PrintDocument_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage

    End Sub
End Class
