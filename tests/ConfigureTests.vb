Option Compare Text

Imports System.Collections.Generic
Imports Microsoft.Win32

''' <summary>Settings › Configure (frmConfigure): what it shows and what its Save, Cancel and band boxes write.</summary>
Public Class ConfigureTests
    ''' <summary>
    ''' Reads the My.Forms default instance on every access, so after Configure is closed and
    ''' reopened the tests reach the form now shown. Every use here runs inside a Ui.Run or
    ''' Ui.RunGet lambda.
    ''' </summary>
    Private ReadOnly Property Configure As frmConfigure
        Get
            Return Award_Tracker.My.MyProject.Forms.frmConfigure
        End Get
    End Property

    ''' <summary>Every value under the settings key and its Search Fields subkey, one "name=value" a line.</summary>
    Private Function Settings() As String
        ' Runs on the UI side through Ui.RunGet. Both keys must already exist, since OpenSubKey
        ' gives Nothing for a missing key.
        Return Ui.RunGet(Function()
                             Dim lines As New List(Of String)
                             For Each keyName As String In {Ui.SettingsKey, Ui.SettingsKey & "\Search Fields"}
                                 Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyName)
                                     For Each name As String In key.GetValueNames()
                                         lines.Add(keyName & "\" & name & "=" & CStr(key.GetValue(name)))
                                     Next
                                 End Using
                             Next
                             ' Ordinal sorting removes any dependence on the order the registry
                             ' returns names in, so two snapshots of the same values compare equal
                             ' as text.
                             lines.Sort(StringComparer.Ordinal)
                             Return String.Join(vbLf, lines)
                         End Function)
    End Function

    ''' <summary>
    ''' Seeds a full set of saved settings with First Run set to No, then opens Configure from the
    ''' main menu, so each test that calls it starts with the form showing these values.
    ''' </summary>
    Private Sub StartConfigured()
        Ui.StartProgram(New Dictionary(Of String, String) From {
            {"First Run", "No"}, {"Debug Callsign", "k1abc"}, {"LogProgram", "CommCat"}, {"lastCommCat", "/tmp/log.mdb"},
            {"ACLog Sync", "Manual"}, {"CSV Export Quotes", "NO"}, {"CSV Export Delimiter", "Pipe"}, {"Format Frequency", "mhz"},
            {"10-10 VP Field", "COL_USER_DEFINED_3"}, {"ACLog QTH Field", "COL_COMMENT"}, {"OMISS WAS5Band", "10|17|20|40|80"},
            {"Operator List", "A|B"}, {"ARRL Default Qsl Type", "Card"}, {"YB6DX Field", "COL_USER_DEFINED_4"}})
        Ui.Run(Sub() Award_Tracker.My.MyProject.Forms.frmMain.ConfigureToolStripMenuItem.PerformClick())
    End Sub

    ''' <summary>Fresh start: the first-run screen offers the sixteen programs; a callsign and "ADIF File" saved, it asks for the log file.</summary>
    <Fact>
    Public Sub FirstRunSaveAsksForTheLogFile()
        ' With no settings the program starts as on first run and shows Configure by itself, with
        ' no menu click.
        Ui.StartProgram()
        Dim log As String = Ui.WriteFile("log.adi", "<EOH>" & vbCrLf & "<CALL:4>W1AW<QSO_DATE:8>20200101<TIME_ON:4>1200<BAND:3>20m<MODE:2>CW<EOR>" & vbCrLf)
        Assert.Equal(16, Ui.RunGet(Function() Configure.cmbLogProgram.Items.Count))
        Assert.Equal("Ham Radio Deluxe", Ui.RunGet(Function() Configure.cmbLogProgram.Text))
        ' The queued path answers the file dialog that Save opens, so it must be queued before the
        ' click.
        Ui.Files.Enqueue(log)
        Ui.Run(Sub()
                   Configure.txtDebugCall.Text = "K1ABC"
                   Configure.cmbLogProgram.SelectedIndex = Configure.cmbLogProgram.FindStringExact("ADIF File")
                   Configure.btnSave.PerformClick()
               End Sub)
        Assert.Contains("Award Tracker - Warning: Data file not found.  Please select your log programs data file", Ui.Messages)
        Assert.Equal("ADIF File", Ui.Setting("LogProgram"))
        Assert.Equal(log, Ui.Setting("lastADIFFile"))
        Assert.Equal("NO", Ui.Setting("First Run"))
    End Sub

    ''' <summary>Configure shows what was saved: a second open and Save without change writes every setting as it was.</summary>
    <Fact>
    Public Sub ReopenedConfigureSavesEverySettingUnchanged()
        StartConfigured()
        Ui.Run(Sub()
                   ' Moving Call up one place gives it order 1 and QSO Date order 2 in the Search
                   ' Fields subkey, as the entries checked below show.
                   Configure.tabsConfigure.SelectedTab = Configure.tabSearch
                   Configure.chkListFields.SelectedIndex = Configure.chkListFields.Items.IndexOf("Call")
                   Configure.btnSearchUp.PerformClick()
                   Configure.btnSave.PerformClick()
               End Sub)
        Dim saved As String = Settings()
        For Each setting As String In {"Debug Callsign=k1abc", "LogProgram=CommCat", "CSV Export Quotes=NO", "CSV Export Delimiter=Pipe",
                                       "Format Frequency=mhz", "10-10 VP Field=COL_USER_DEFINED_3", "ACLog QTH Field=COL_COMMENT",
                                       "OMISS WAS5Band=10|17|20|40|80", "Operator List=A|B", "ARRL Default Qsl Type=Card",
                                       "ACLog Sync=Manual", "Search Fields\Call=1", "Search Fields\QSO Date=2", "YB6DX Field=COL_USER_DEFINED_4"}
            ' The needle and the snapshot both end in a line feed, so the last line matches too
            ' and a value cannot match as the prefix of a longer one.
            Assert.Contains(Ui.SettingsKey & "\" & setting & vbLf, saved & vbLf)
        Next
        ' Save also updates the running module, and NO for CSV Export Quotes becomes False there.
        Assert.False(Ui.RunGet(Function() Award_Tracker.modMain.csvExportQuotes))
        Assert.Equal("COL_USER_DEFINED_4", Ui.RunGet(Function() Award_Tracker.modMain.yb6dxField))
        ' A second Save with no edits gives the very same snapshot only if the form loads every
        ' saved value back into its controls.
        Ui.Run(Sub()
                   Award_Tracker.My.MyProject.Forms.frmMain.ConfigureToolStripMenuItem.PerformClick()
                   Configure.btnSave.PerformClick()
               End Sub)
        Assert.Equal(saved, Settings())
    End Sub

    ''' <summary>Save without a callsign warns and writes nothing; Cancel closes and writes nothing.</summary>
    <Fact>
    Public Sub NoCallsignAndCancelWriteNothing()
        StartConfigured()
        Dim before As String = Settings()
        Ui.Run(Sub()
                   ' The city edit gives Save something to write, so the unchanged snapshot below
                   ' shows that the missing callsign stops the whole save.
                   Configure.txtDebugCall.Text = ""
                   Configure.txtOpCity.Text = "Reno"
                   Configure.btnSave.PerformClick()
               End Sub)
        Assert.Equal({"Award Tracker - Alert: Your Callsign is required for some awards to be calculated.  Please enter your callsign in the operator section."}, Ui.Messages)
        Assert.Equal(before, Settings())
        Ui.Run(Sub() Configure.btnCancel.PerformClick())
        ' Configure is looked for among frmMain's MDI children; none of type frmConfigure means
        ' Cancel closed it.
        Assert.False(Ui.RunGet(Function() Award_Tracker.My.MyProject.Forms.frmMain.MdiChildren.Any(Function(f) TypeOf f Is frmConfigure)))
        Assert.Equal(before, Settings())
    End Sub

    ''' <summary>The WAS 5 Band group keeps to five bands: a sixth box is unchecked again.</summary>
    <Fact>
    Public Sub SixthBandInFiveBandGroupIsRefused()
        ' The seeded OMISS WAS5Band list already checks five bands (10, 17, 20, 40 and 80), so 15
        ' is a sixth.
        StartConfigured()
        Ui.Run(Sub() Configure.checkOMISSWAS5B15.Checked = True)
        Assert.False(Ui.RunGet(Function() Configure.checkOMISSWAS5B15.Checked))
        Assert.Equal(5, Ui.RunGet(Function() CInt(Award_Tracker.modMain.countChecked(Configure.groupOMISSWAS5B))))
        Assert.Contains("Award Tracker - Warning: The OMISS WAS 5 Band award counts 5 bands. Uncheck another band first.", Ui.Messages)
    End Sub

    ''' <summary>"All" checks and clears every box of its group; Reset Defaults after it checks the nine default bands.</summary>
    <Fact>
    Public Sub AllChecksAndClearsItsGroup()
        StartConfigured()
        Ui.Run(Sub() Configure.CheckWasAll.Checked = True)
        ' The count is compared with the group's whole control count, so a single control left
        ' unchecked fails the test.
        Assert.Equal(Ui.RunGet(Function() Configure.groupBands.Controls.Count), Ui.RunGet(Function() CInt(Award_Tracker.modMain.countChecked(Configure.groupBands))))
        Ui.Run(Sub() Configure.btnResetDefaults.PerformClick())
        Assert.Equal(9, Ui.RunGet(Function() CInt(Award_Tracker.modMain.countChecked(Configure.groupBands))))
        ' Checking and clearing run as separate Ui.Run calls, so the first change's handler
        ' finishes before the second change starts.
        Ui.Run(Sub() Configure.checkIconAll.Checked = True)
        Ui.Run(Sub() Configure.checkIconAll.Checked = False)
        Assert.Equal(0, Ui.RunGet(Function() CInt(Award_Tracker.modMain.countChecked(Configure.groupIcons))))
    End Sub
End Class
