<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FtpDownloadForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FtpDownloadForm))
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.UrlLabel = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LocalFolderLabel = New System.Windows.Forms.Label()
        Me.LocalFolderTextBox = New System.Windows.Forms.TextBox()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.DownloadButton = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(16, 184)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(2)
        Me.DateTimePicker1.MinimumSize = New System.Drawing.Size(8, 10)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(178, 20)
        Me.DateTimePicker1.TabIndex = 11
        Me.DateTimePicker1.Value = New Date(2019, 3, 9, 0, 0, 0, 0)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(197, 186)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 19)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.Location = New System.Drawing.Point(14, 10)
        Me.UrlLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.UrlLabel.Name = "Label1"
        Me.UrlLabel.Size = New System.Drawing.Size(52, 13)
        Me.UrlLabel.TabIndex = 0
        Me.UrlLabel.Text = "Server_IP"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(82, 10)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(497, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "ftp://localhost/CeldaF01/Inventario/"
        '
        'LocalFolderLabel
        '
        Me.LocalFolderLabel.AutoSize = True
        Me.LocalFolderLabel.Location = New System.Drawing.Point(14, 37)
        Me.LocalFolderLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LocalFolderLabel.Name = "Label2"
        Me.LocalFolderLabel.Size = New System.Drawing.Size(54, 13)
        Me.LocalFolderLabel.TabIndex = 2
        Me.LocalFolderLabel.Text = "Root Path"
        '
        'LocalFolderTextBox
        '
        Me.LocalFolderTextBox.Location = New System.Drawing.Point(82, 37)
        Me.LocalFolderTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.LocalFolderTextBox.Name = "Server"
        Me.LocalFolderTextBox.Size = New System.Drawing.Size(307, 20)
        Me.LocalFolderTextBox.TabIndex = 3
        Me.LocalFolderTextBox.Text = "C:\Users\usuario\Desktop\LIFOPRO_FTP\ReportesFTPDescarga\"
        '
        'FileNameLabel
        '
        Me.FileNameLabel.AutoSize = True
        Me.FileNameLabel.Location = New System.Drawing.Point(14, 72)
        Me.FileNameLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.FileNameLabel.Name = "Label3"
        Me.FileNameLabel.Size = New System.Drawing.Size(84, 13)
        Me.FileNameLabel.TabIndex = 4
        Me.FileNameLabel.Text = "Puerto_Servidor"
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Location = New System.Drawing.Point(82, 71)
        Me.FileNameTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.FileNameTextBox.Name = "Puerto"
        Me.FileNameTextBox.Size = New System.Drawing.Size(307, 20)
        Me.FileNameTextBox.TabIndex = 5
        Me.FileNameTextBox.Text = "Informuser.txt"
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Location = New System.Drawing.Point(14, 101)
        Me.UserNameLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.UserNameLabel.Name = "Label4"
        Me.UserNameLabel.Size = New System.Drawing.Size(60, 13)
        Me.UserNameLabel.TabIndex = 6
        Me.UserNameLabel.Text = "Usuario_FTP"
        '
        'UserNameTextBox
        '
        Me.UserNameTextBox.Location = New System.Drawing.Point(82, 101)
        Me.UserNameTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.UserNameTextBox.Name = "Usuario"
        Me.UserNameTextBox.Size = New System.Drawing.Size(307, 20)
        Me.UserNameTextBox.TabIndex = 7
        Me.UserNameTextBox.Text = "ftpuser"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(14, 132)
        Me.PasswordLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PasswordLabel.Name = "Label5"
        Me.PasswordLabel.Size = New System.Drawing.Size(56, 13)
        Me.PasswordLabel.TabIndex = 8
        Me.PasswordLabel.Text = "Password"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(82, 132)
        Me.PasswordTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.PasswordTextBox.Name = "Password"
        Me.PasswordTextBox.Size = New System.Drawing.Size(307, 20)
        Me.PasswordTextBox.TabIndex = 9
        Me.PasswordTextBox.Tag = ""
        Me.PasswordTextBox.Text = "CHANGE_ME"
        '
        'DownloadButton
        '
        Me.DownloadButton.Location = New System.Drawing.Point(16, 153)
        Me.DownloadButton.Margin = New System.Windows.Forms.Padding(2)
        Me.DownloadButton.Name = "Button2"
        Me.DownloadButton.Size = New System.Drawing.Size(94, 28)
        Me.DownloadButton.TabIndex = 10
        Me.DownloadButton.Text = "Convertir"
        Me.DownloadButton.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'FtpDownloadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 263)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DownloadButton)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UserNameTextBox)
        Me.Controls.Add(Me.UserNameLabel)
        Me.Controls.Add(Me.FileNameTextBox)
        Me.Controls.Add(Me.FileNameLabel)
        Me.Controls.Add(Me.LocalFolderTextBox)
        Me.Controls.Add(Me.LocalFolderLabel)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.UrlLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FtpDownloadForm"
        Me.Text = "FTP Downloader"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents Button1 As Button
    Friend WithEvents UrlLabel As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents LocalFolderLabel As Label
    Friend WithEvents LocalFolderTextBox As TextBox
    Friend WithEvents FileNameLabel As Label
    Friend WithEvents FileNameTextBox As TextBox
    Friend WithEvents UserNameLabel As Label
    Friend WithEvents UserNameTextBox As TextBox
    Friend WithEvents PasswordLabel As Label
    Friend WithEvents PasswordTextBox As TextBox
    Friend WithEvents DownloadButton As Button
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument As Printing.PrintDocument
End Class
