Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Diagnostics
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports Award_Tracker.My

''' <summary>
''' Runs the stand-in web server (stubs/WebServer) on a free 127.0.0.1 port over a copy of
''' stubs/www, and stops it when the tests of the class are done.
''' </summary>
Public Class LocalSite
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "at-www-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Url As String
    Private ReadOnly server As Process
    Private localUrls As Dictionary(Of String, String)

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Url = "http://127.0.0.1:" & port
        Reset()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebServer.exe")
        server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & Root & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Puts back the served files as stubs/www has them.</summary>
    Public Sub Reset()
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Dim www As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")
        For Each f As String In Directory.GetFiles(www, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(Root, f.Substring(www.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target)
        Next
    End Sub

    Public Sub WriteVersionFile(program As String, supportFiles As String)
        File.WriteAllText(Path.Combine(Root, "awdtrk/atversion"), program & " # Award Tracker" & vbCrLf & supportFiles & " # Support Files" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Starts the program with every web address setting (as checkRegistry fills them) moved to
    ''' this server, path kept, plus the given settings.
    ''' </summary>
    Public Sub StartProgram(ParamArray extra As String())
        Dim settings As New Dictionary(Of String, String) From {{"First Run", "No"}, {"ACLog Sync", "No"}, {"LogProgram", "ADIF File"}}
        If localUrls Is Nothing Then
            Ui.StartProgram(settings)
            localUrls = New Dictionary(Of String, String)
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Ui.SettingsKey)
                For Each name As String In key.GetValueNames()
                    Dim value As String = CStr(key.GetValue(name))
                    If value.StartsWith("http") Then localUrls(name) = Url & New Uri(value).PathAndQuery
                Next
            End Using
        End If
        For Each kv In localUrls
            settings(kv.Key) = kv.Value
        Next
        For i As Integer = 0 To extra.Length - 1 Step 2
            settings(extra(i)) = extra(i + 1)
        Next
        Ui.StartProgram(settings)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
        Directory.Delete(Root, True)
    End Sub
End Class

Public Class DownloadTests
    Implements IClassFixture(Of LocalSite)

    Private ReadOnly site As LocalSite

    Public Sub New(site As LocalSite)
        Me.site = site
        site.Reset()
    End Sub

    Private Function SplashText() As String
        Return Ui.RunGet(Function() MyProject.Forms.frmSplash.lblUpdate.Text)
    End Function

    ''' <summary>Shows frmMain again over the same settings and data folder, as a new start does.</summary>
    Private Sub Restart()
        Ui.Run(Sub()
                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                       If f.GetType().Assembly Is GetType(Award_Tracker.frmMain).Assembly Then f.Dispose()
                   Next
                   MyProject.Forms.frmMain.Show()
               End Sub)
    End Sub

    ''' <summary>
    ''' A fresh install: the splash reports missing files; its 'Update Support Files' button fetches
    ''' them all, stores the award addresses and the support-file version, and the AAC form reads its
    ''' list and opens its award address in the built-in browser.
    ''' </summary>
    <Fact>
    Public Sub SupportFileDownloadFillsTheDataFolderForTheSplashAndTheAwardForms()
        site.StartProgram()
        Assert.StartsWith("One or more support files are missing", SplashText())

        Ui.Run(Sub() MyProject.Forms.frmSplash.btnSupportFiles.PerformClick())

        Assert.Equal("You are using the latest version of Award Tracker", SplashText())
        Assert.Equal("1", Ui.Setting("Support Files Version"))
        Assert.Equal("2024" & vbLf & "W1AW" & vbLf, File.ReadAllText(Path.Combine(Ui.DataPath, "1010volunteers.txt")))
        Assert.True(File.Exists(Path.Combine(Ui.DataPath, "adif-enum-submode.txt")))
        Ui.Run(Sub()
                   MyProject.Forms.frmMain.toolAAC.PerformClick()
                   MyProject.Forms.frmAAC.cmbAwards.SelectedIndex = 0
               End Sub)
        Assert.Equal("ANGOLA", Ui.RunGet(Function() MyProject.Forms.frmAAC.DataGridView1.Rows(0).Cells(0).Value))
        Ui.Run(Sub() MyProject.Forms.frmAAC.btnAwardUrl.PerformClick())
        Assert.Equal(site.Url & "/awards.html", Ui.RunGet(Function() MyProject.Forms.frmWebBrowser.textUrl.Text))
        Assert.True(Ui.RunGet(Function() MyProject.Forms.frmWebBrowser.Visible))
        Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("Error"))
    End Sub

    ''' <summary>
    ''' With every support file in place the start checks the served version file: a newer
    ''' program, newer support files, or neither; without the file it can't tell.
    ''' </summary>
    <Fact>
    Public Sub StartUpCheckReportsNewerProgramOrSupportFilesFromTheVersionFile()
        Dim v As Version = GetType(Award_Tracker.frmMain).Assembly.GetName().Version
        Dim current As String = String.Format("{0}.{1:00}.{2:00}", v.Major, v.Minor, v.Build)
        site.WriteVersionFile(current, "1")
        site.StartProgram()
        Ui.Run(Sub() MyProject.Forms.frmSplash.btnSupportFiles.PerformClick())

        site.WriteVersionFile(String.Format("{0}.{1:00}.{2:00}", v.Major, v.Minor, v.Build + 1), "1")
        Restart()
        Assert.Equal("An update is available!" & vbNewLine & v.Major & "." & v.Minor & "." & (v.Build + 1), SplashText())
        Assert.True(Ui.RunGet(Function() MyProject.Forms.frmSplash.btnUpdate.Visible))

        site.WriteVersionFile(current, "2")
        Restart()
        Assert.Equal("An update is available for the support files!" & vbNewLine, SplashText())

        site.WriteVersionFile(current, "1")
        Restart()
        Assert.Equal("You are using the latest version of Award Tracker", SplashText())

        ' A first check, with no version read before, while the site lacks the file: the start goes on.
        File.Delete(Path.Combine(site.Root, "awdtrk/atversion"))
        File.Delete(Path.Combine(Path.GetTempPath(), "atversion.txt"))
        Array.Clear(Award_Tracker.modMain.atLatest, 0, Award_Tracker.modMain.atLatest.Length)
        Restart()
        Assert.Equal("Unable to determine if update is available." & vbNewLine, SplashText())
        Assert.True(Ui.RunGet(Function() MyProject.Forms.frmMain.Visible))
    End Sub

    ''' <summary>Help › Debug › Upload Debug Log posts debug.log with the call and e-mail added.</summary>
    <Fact>
    Public Sub UploadDebugLogPostsTheLogWithCallAndEmail()
        site.StartProgram("Debug", "YES", "Debug Callsign", "n0call", "Debug Email", "n0call@example.org")
        Ui.Run(Sub() MyProject.Forms.frmMain.UploadDebugLogToolStripMenuItem.PerformClick())

        Assert.Contains(Ui.Messages, Function(m) m.StartsWith("Award Tracker - Server Message: The file debug.log has been uploaded"))
        Dim uploaded As String = File.ReadAllText(Path.Combine(site.Root, "uploads", "debug.log"))
        Assert.Contains("Application Started", uploaded)
        Assert.EndsWith("USER-CALL:N0CALL" & vbCrLf & "USER-EMAIL:n0call@example.org", uploaded)
    End Sub

    ''' <summary>ACLog Tools: the FCC licence zip downloads and EN.dat unzips into the chosen folder.</summary>
    <Fact>
    Public Sub FccZipDownloadsAndUnzipsEnDat()
        Dim target As String = Path.Combine(site.Root, "aclog")
        Directory.CreateDirectory(target)
        site.StartProgram("LogProgram", "ACLog")
        Ui.Run(Sub()
                   Assert.True(MyProject.Forms.frmMain.ACLogToolsToolStripMenuItem.Available)
                   MyProject.Forms.frmMain.ACLogToolsToolStripMenuItem.PerformClick()
                   MyProject.Forms.frmACLogTools.btnFCCDownload.PerformClick()
                   MyProject.Forms.frmACLogTools.txtFCCDestination.Text = target
                   MyProject.Forms.frmACLogTools.btnFCCUnzip.PerformClick()
               End Sub)

        Assert.True(File.Exists(Path.Combine(Ui.DataPath, "l_amat.zip")))
        Assert.Equal("EN|1|||W1AW|L||ARRL HQ" & vbLf, File.ReadAllText(Path.Combine(target, "EN.dat")))
    End Sub

    ''' <summary>
    ''' Ham Radio Deluxe Tools fetch the country file through frmDownload; a file missing on the
    ''' server shows the code's own error, and a missing support file stops the update before the
    ''' support-file version is stored.
    ''' </summary>
    <Fact>
    Public Sub HrdToolsAndAFailedDownloadShowTheError()
        site.StartProgram("LogProgram", "Ham Radio Deluxe")
        Dim hrd As String = Ui.RunGet(Function() Award_Tracker.modMain.hrdDataPath).Replace("\", "/")
        Directory.CreateDirectory(hrd)
        File.Delete(Path.Combine(site.Root, "hrdxmlcountries/UniqueCallSignDatabase.xml"))
        File.Delete(Path.Combine(site.Root, "awdtrk/aac-list.txt"))
        Ui.Run(Sub()
                   MyProject.Forms.frmMain.HamRadioDeluxeToolsToolStripMenuItem.PerformClick()
                   MyProject.Forms.frmHRDTools.btnHRDCountryFile.PerformClick()
                   MyProject.Forms.frmHRDTools.btnHRDUniqueCall.PerformClick()
                   MyProject.Forms.frmMain.UpdateSupportFilesToolStripMenuItem.PerformClick()
               End Sub)

        Assert.True(File.Exists(Path.Combine(hrd, "LogbookCountryDataEx.xml")))
        Assert.Contains("Award Tracker Error: The remote server returned an error: (404) Not Found.", Ui.Messages)
        Assert.Contains("Award Tracker - Error: Unable to download " & site.Url & "/awdtrk/aac-list.txt" & vbCrLf & "The remote server returned an error: (404) Not Found.", Ui.Messages)
        Assert.False(File.Exists(Path.Combine(Ui.DataPath, "adif-fields.txt")))
        Assert.Equal("0", Ui.Setting("Support Files Version"))
    End Sub
End Class
