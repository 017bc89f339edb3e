Imports System.IO

''' <summary>
''' Test fixture: a company (pool) in a data root. The program joins folder and file with the path separator
''' 1771165662, a hidden string, so the company's BasePath is root/TESTCO &amp; 1771165662 and its files lie in the root
''' under BasePath &amp; name (MainForm12's Start builds BasePath so from the scanned entry root/TESTCO):
''' - the definition file BasePath &amp; 1771166345 that ConfigFileLoader.LoadDataFile reads when the company opens, also under the name
'''   root/TESTCO &amp; 1771156827 the scan's ReportBuilder.ReadFileTitles reads titles from;
''' - the record file BasePath &amp; 1771174335 written by the program's own ReportBuilder.SaveRecords.
''' The definition file's writer, ReportBuilder.WriteReport, writes under other string ids than the reader's keys
''' (e.g. name 1771152487 against 1771164930), so under the digit tokens its output reads back as nothing; the file
''' is therefore laid out as WriteReport lays it out, with the reader's tokens. Its period lines are compared with a
''' six-column tag (Left(line, 6) = a ten-digit token), which digit tokens can never meet: Load sets the periods and
''' the items' start period (InputLines, ItemGroups) after LoadDataFile, as that section would have.
''' </summary>
Public Module CompanyData
    Public Const CompanyName As String = "TESTCO"
    Private ReadOnly Sep As String = StringTable.GetString(1771160615)

    ''' <summary>Period labels 1..n (month/day/year with separator 1771173437, as LoadDataFile parses them).</summary>
    Public Function PeriodLabel(ByVal period As Integer) As String
        Return "12" & StringTable.GetString(1771173437) & "31" & StringTable.GetString(1771173437) & CStr(2015 + period)
    End Function

    ''' <summary>Inventory balance of an item in a period, as the fixture stores it.</summary>
    Public Function Balance(ByVal item As Integer, ByVal period As Integer) As Double
        Return 1000 * item + 100 * period
    End Function

    ''' <summary>Price index of a period, as the fixture stores it.</summary>
    Public Function Index(ByVal period As Integer) As Single
        Return CSng(1 + period / 10)
    End Function

    ''' <summary>Makes the company TESTCO's files in root (a new temp folder by default), loads it; returns its BasePath.</summary>
    Public Function Create(Optional ByVal root As String = Nothing, Optional ByVal items As Integer = 3, Optional ByVal periods As Integer = 4) As String
        If root Is Nothing Then root = Path.Combine(Path.GetTempPath(), "lifo" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Dim folder As String = Path.Combine(root, CompanyName) & StringTable.GetString(1771165662)
        Using w As New StreamWriter(folder & StringTable.GetString(1771166345))
            w.WriteLine(StringTable.GetString(1771171190) & " " & folder)   ' first line: the scan's marker; LoadDataFile skips it
            w.WriteLine()
            w.WriteLine(StringTable.GetString(1771164930) & Sep & " " & CompanyName)
            w.WriteLine(StringTable.GetString(1771157440) & Sep & " " & CompanyName & " POOLS")  ' description, for the home tree
            w.WriteLine(StringTable.GetString(1771165052) & Sep & " " & periods)
            w.WriteLine(StringTable.GetString(1771165019) & Sep & " 1")
            w.WriteLine()
            w.WriteLine(StringTable.GetString(1771165508) & " " & StringTable.GetString(1771165520))
            w.WriteLine(StringTable.GetString(1771153354) & "   " & StringTable.GetString(1771153348))   ' heading line, skipped
            For i As Integer = 1 To items
                w.WriteLine(CStr(i).PadRight(4) & "POOL " & i)     ' number in columns 1-4, text from column 5
            Next
            w.WriteLine()
            ' The section-end marker; indented so its digits are not taken for an item number in columns 1-4.
            w.WriteLine("    " & StringTable.GetString(1771163821))
            For p As Integer = 1 To periods
                w.WriteLine(StringTable.GetString(1771163804) & " " & p & "   " & PeriodLabel(p))
            Next
        End Using
        File.Copy(folder & StringTable.GetString(1771166345), Path.Combine(root, CompanyName) & StringTable.GetString(1771156827))
        Load(folder, periods)
        For i As Integer = 1 To items
            ReportBuilder.ActiveIndex = i
            For p As Integer = 1 To periods
                ReportBuilder.Balances(p) = Balance(i, p)
                ReportBuilder.RateFactors(p) = Index(p)
            Next
            ReportBuilder.SaveRecords()
        Next
        Return folder
    End Function

    ''' <summary>Shows the host and the work panel of a fixture company in root, as opening it from the home tree leaves them; returns its BasePath.</summary>
    Public Function Open(ByVal root As String) As String
        AppHost.GetInstance().Show()
        Application.DoEvents()
        Dim folder As String = Create(root)
        MainForm4.GetInstance().Show()
        Application.DoEvents()
        ' The panel's first activation reloads the data file, whose periods the fixture sets after loading.
        Load(folder)
        Return folder
    End Function

    ''' <summary>Shows the MDI host when it is not up: its Load opens the access log the loader writes to (a file
    ''' number belongs to the assembly that opened it, so a test cannot open the log for the program).</summary>
    Public Sub EnsureHost()
        If Not AppHost.GetInstance().Visible Then AppHost.GetInstance().Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Loads the company as MainForm12's Start does (BasePath, CurrentFolder, LoadDataFile), then the periods.</summary>
    Public Sub Load(ByVal folder As String, Optional ByVal periods As Integer = 4)
        EnsureHost()
        ConfigFileLoader.ErrorFlag = 0
        ReportBuilder.BasePath = folder
        ReportBuilder.CurrentFolder = folder
        ConfigFileLoader.LoadDataFile()
        For p As Integer = 1 To periods
            ReportBuilder.InputLines(p) = PeriodLabel(p)
        Next
        For i As Integer = 1 To ReportBuilder.ItemCount
            ReportBuilder.ItemGroups(i) = 1
        Next
    End Sub
End Module

''' <summary>Test base: the fixture company in a new temp root, made the current directory; disposing closes every
''' form and the host.</summary>
Public MustInherit Class CompanyFixture
    Implements IDisposable

    Protected ReadOnly root As String = Path.Combine(Path.GetTempPath(), "lifo" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly closer As New DialogCloser()
    Protected ReadOnly basePath As String

    Protected Sub New()
        Directory.CreateDirectory(root)
        ChDir(root)
        basePath = CompanyData.Create(root)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not TypeOf x Is AppHost).ToList()
            f.Dispose()
        Next
        AppHost.GetInstance().Dispose()
        closer.Dispose()
    End Sub
End Class
