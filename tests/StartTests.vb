Imports System.IO
Imports System.Diagnostics

Public Class StartTests
    ''' <summary>The README's start command on a fresh HOME reaches the first-run configuration screen.</summary>
    <Fact>
    Public Sub FirstStartCreatesTheDatabasesAndOpensConfigure()
        ' A new empty folder serves as HOME, so the program starts as on a first run.
        Dim home As String = Ui.NewFolder()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Award Tracker.exe")
        ' The path is quoted because the file name contains a space.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        ' Makes Mono match Windows-style paths without regard to case.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Dim data As String = Path.Combine(home, ".local/share/Award Tracker")
            Dim windows As String = ""
            ' Polls every 500 ms for at most 60 rounds, about 30 seconds, leaving early once a
            ' notice window appears.
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(500)
                windows = WindowTitles()
                If windows.Contains("Award Tracker - Notice") Then Exit For
            Next
            ' Liveness is read before Kill, so the assertion can tell a crash from the forced
            ' stop.
            Dim alive As Boolean = Not p.HasExited
            If alive Then p.Kill()
            p.WaitForExit()
            Assert.True(alive)
            ' Both databases must have been created under the data folder inside HOME.
            Assert.True(File.Exists(Path.Combine(data, "awardtracker.mdb")))
            Assert.True(File.Exists(Path.Combine(data, "tempdb.mdb")))
            Assert.Contains("Award Tracker - Notice", windows)
            Assert.DoesNotContain("Error", windows)
        End Using
    End Sub

    Private Function WindowTitles() As String
        ' xwininfo -root -tree prints every X window with its title, and the raw text is searched
        ' as a whole.
        Dim psi As New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

    ''' <summary>In the running program: the databases open, checkATDatabase passes and the empty log counts 0.</summary>
    <Fact>
    Public Sub FirstStartInProcessOpensBothDatabases()
        ' Runs the program inside the test process instead of spawning mono, so its state can be
        ' read directly.
        Ui.StartProgram()
        Assert.Contains("Award Tracker - Notice: It appears that this is the first time you have opened Award Tracker." & vbCrLf & "You must set the proper log program then save the configuration", Ui.Messages)
        Assert.Equal(1, Ui.Messages.Count)
        Assert.Equal(0.0, Ui.RunGet(Function() CDbl(Award_Tracker.modMain.countRecords())))
        Assert.True(Ui.RunGet(Function() Award_Tracker.modMain.tableExists("aac_used")))
        Assert.True(Ui.RunGet(Function() Award_Tracker.My.MyProject.Forms.frmConfigure.Visible))
        Assert.StartsWith("https://", Ui.Setting("url Update File"))
    End Sub
End Class
