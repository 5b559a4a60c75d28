Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports Award_Tracker.My.MyProject

''' <summary>File › Export, Print and Backup Award Tracker on the result of an award run.</summary>
Public Class ExportTests
    Private ReadOnly dir As String = Ui.NewFolder()

    ''' <summary>
    ''' Loads an 80-QSO log, one prefix each, through the start-up ADIF File sync, opens 10-10 (its Bar
    ''' award sets a fixed-width header) and then runs General › WPX twice.
    ''' </summary>
    Private Sub RunWpxAward()
        Dim sb As New Text.StringBuilder("test log" & vbCrLf & "<eoh>" & vbCrLf)
        For i As Integer = 1 To 80
            sb.Append($"<call:{("K" & i & "AB").Length}>K{i}AB<pfx:{("K" & i).Length}>K{i}<band:3>20m<mode:2>CW<qso_date:8>20200101<time_on:4>1200<name:6>Jo, Jr<eor>" & vbCrLf)
        Next
        Ui.StartWithAdif(sb.ToString(), "Export CSV Headers", "YES")
        Ui.Run(Sub()
                   Forms.frmMain.Tool1010.PerformClick()
                   Forms.frmMain.toolGeneral.PerformClick()
                   Forms.frmGeneral.cmbAwards.SelectedIndex = 3
                   Forms.frmGeneral.btnProcess.PerformClick()
                   Forms.frmGeneral.btnProcess.PerformClick()
               End Sub)
    End Sub

    Private Function Export(item As Func(Of ToolStripItem), name As String) As String()
        Ui.Files.Enqueue(Path.Combine(dir, name))
        Ui.Run(Sub() item().PerformClick())
        Assert.Contains("Award Tracker - Notice: " & name & " has been created", Ui.Messages)
        Return File.ReadAllLines(Path.Combine(dir, name))
    End Function

    ''' <summary>
    ''' Each export menu writes the award just run: ADIF and CSV (All fields) the 80 records of the
    ''' second run alone, the displayed-fields exports every grid row, empty cells included, and the
    ''' fixed-width file no header left from the 10-10 form and each column in its field's width.
    ''' </summary>
    <Fact>
    Public Sub EachExportWritesTheAwardJustRun()
        RunWpxAward()
        Dim adif As String = String.Join(vbCrLf, Export(Function() Forms.frmMain.ADIFToolStripMenuItem, "wpx.adi"))
        Assert.Equal(80, Regex.Matches(adif, "<eor>").Count)
        Assert.Contains("<call:4>K1AB<band:3>20M", adif)
        For Each tag As Match In Regex.Matches(adif, "<(\w+):(\d+)>([^<]*)")
            Assert.Equal(CInt(tag.Groups(2).Value), tag.Groups(3).Value.TrimEnd().Length)
        Next

        Dim all As String() = Export(Function() Forms.frmMain.CSVToolStripMenuItem, "wpx-all.csv")
        Assert.Equal(81, all.Length)
        Assert.StartsWith("""CALL"",""ADDRESS"",", all(0))
        Assert.All(all, Sub(line) Assert.Equal(109, line.Split({""","""}, StringSplitOptions.None).Length))
        Assert.StartsWith("""K1AB"",", all(1))
        Assert.Contains(",""Jo, Jr"",", all(1))
        Assert.Contains(",""20200101"",", all(1))

        Dim shown As String() = Export(Function() Forms.frmMain.CSVDisplayedFieldsToolStripMenuItem, "wpx.csv")
        Assert.Equal(81, shown.Length)
        Assert.Equal("""WPX #"",""Call Sign"",""Band"",""Mode"",""State,Country"",""Date"",""PFX""", shown(0))
        Assert.Equal("""80"",""K9AB"",""20M"",""CW"","""",""2020-01-01"",""K9""", shown(80))

        File.WriteAllText(Path.Combine(Ui.DataPath, "adif-fields.txt"), "CALL|String||13" & vbCrLf & "BAND|Enumeration||6" & vbCrLf)
        Ui.Run(Sub() Award_Tracker.modADIF.adifLoadFields())
        Dim fixedWidth As String() = Export(Function() Forms.frmMain.FixedWidthDisplayedFieldsToolStripMenuItem, "wpx.txt")
        Assert.Equal(80, fixedWidth.Length)
        Assert.All(fixedWidth, Sub(line) Assert.Equal(13 + 6 + 5 * 10, line.Length))
        Assert.Equal("80        K9AB         20M   CW                  2020-01-01K9        ", fixedWidth(79))

        ' WAS - Summary leaves cells of its spacer and summary rows empty.
        Ui.Run(Sub()
                   Forms.frmGeneral.cmbAwards.SelectedIndex = 0
                   Forms.frmGeneral.btnProcess.PerformClick()
               End Sub)
        Dim was As String() = Export(Function() Forms.frmMain.CSVDisplayedFieldsToolStripMenuItem, "was.csv")
        Assert.Equal(55, was.Length)
        Assert.StartsWith("""Band Summary"","""",", was(52))
    End Sub

    ''' <summary>
    ''' The toolbar's Print shows the preview of PrintDocument1, which starts its print run; page by
    ''' page the document puts the 80-row grid on more than one page.
    ''' </summary>
    <Fact>
    Public Sub PrintPreviewsTheAwardGridPageByPage()
        RunWpxAward()
        Dim began As New ManualResetEvent(False)
        Dim preview As PrintPreviewDialog = Nothing
        Dim document As Printing.PrintDocument = Nothing
        Ui.Run(Sub()
                   preview = Forms.frmMain.PrintPreviewDialog1
                   document = Forms.frmMain.PrintDocument1
                   AddHandler document.BeginPrint, Sub() began.Set()
               End Sub)
        Dim click As New Thread(Sub() Ui.Run(Sub() Forms.frmMain.ToolPrint.PerformClick()))
        click.Start()
        Assert.True(began.WaitOne(60000))
        ' Mono's preview then reports that no printer is installed.
        SpinWait.SpinUntil(Function() Ui.Messages.Count > 0, 60000)
        preview.BeginInvoke(Sub() preview.Close())
        click.Join()
        Assert.Same(document, preview.Document)
        Assert.InRange(Ui.RunGet(Function() PrintPages(document)), 2, 3)
    End Sub

    ''' <summary>
    ''' Backup Award Tracker zips the data folder with a dump of the settings; a second backup holds
    ''' one dump, not the first one's lines as well.
    ''' </summary>
    <Fact>
    Public Sub BackupZipsTheDataFolderAndTheSettings()
        Ui.StartProgram(New Dictionary(Of String, String) From {{"First Run", "No"}, {"LogProgram", "ADIF File"}})
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Ui.SettingsKey, True)
            key.SetValue("Binary Value", New Byte() {1, 255})
        End Using
        Dim zip As String = Nothing
        For i As Integer = 1 To 2
            zip = Path.Combine(dir, $"backup{i}.zip")
            Ui.Files.Enqueue(zip)
            Ui.Run(Sub() Forms.frmMain.ToolStripMenuBackup.PerformClick())
        Next
        Assert.Equal(2, Ui.Messages.Where(Function(m) m = "Notice: Backup Complete").Count())
        Using archive As New ICSharpCode.SharpZipLib.Zip.ZipFile(zip)
            Dim names As List(Of String) = archive.Cast(Of ICSharpCode.SharpZipLib.Zip.ZipEntry)().Select(Function(entry) entry.Name).ToList()
            Assert.Contains("awardtracker.mdb", names)
            Using reader As New StreamReader(archive.GetInputStream(archive.GetEntry("registry.bkp")))
                Dim settings As String = reader.ReadToEnd()
                Assert.Single(settings.Split({vbCrLf}, StringSplitOptions.None), "[LogProgram]=ADIF File")
                Assert.Contains("[Binary Value]=01-FF" & vbCrLf, settings)
            End Using
        End Using
        Assert.True(Ui.RunGet(Function() Award_Tracker.modMain.tableExists("aac_used")))
    End Sub

    ''' <summary>
    ''' Runs the document's print events as the preview's rendering does, on Letter page images:
    ''' Mono's PrintDocument.Print and PreviewPrintController refuse to start without an installed
    ''' printer.
    ''' </summary>
    Private Function PrintPages(document As Printing.PrintDocument) As Integer
        Dim raise = Sub(name As String, args As EventArgs) GetType(Printing.PrintDocument).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(document, {args})
        raise("OnBeginPrint", New Printing.PrintEventArgs())
        Dim pages As Integer = 0
        Dim page As Printing.PrintPageEventArgs
        Do
            Using image As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(image)
                page = New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                raise("OnPrintPage", page)
            End Using
            pages += 1
        Loop While page.HasMorePages AndAlso pages < 10
        raise("OnEndPrint", New Printing.PrintEventArgs())
        Return pages
    End Function
End Class
