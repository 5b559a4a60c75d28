Imports System.IO
Imports System.Collections.Generic
Imports Award_Tracker
Imports AT = Award_Tracker.My.MyProject

''' <summary>
''' Drives the program's award forms over one shared log and a set of support files, and reads each
''' result back from the form's grid as text. A test starts the program through StartLog, opens a
''' form through Open, and then either compares whole grids through Check or acts on the form
''' directly with double-clicks, filters, settings and the export list. Process is the single path
''' from picking an award to reading its grid, and Check adds the comparison and the rule that no
''' message appears.
''' </summary>
Public Class AwardTests
    ''' <summary>
    ''' Builds one ADIF record from name/value pairs. Each pair becomes &lt;NAME:length&gt;value,
    ''' where length is the value's character count, and the record ends with &lt;EOR&gt; and CRLF.
    ''' For example, Q("CALL", "K6AA") gives "&lt;CALL:4&gt;K6AA&lt;EOR&gt;" and a line break. The
    ''' pairs must come in an even number, because an odd last name makes f(i + 1) read past the
    ''' array and throw. An array passed whole fills the ParamArray, and this is how LogText hands
    ''' in its concatenated field lists.
    ''' </summary>
    Private Shared Function Q(ParamArray f() As String) As String
        Dim s As String = ""
        For i As Integer = 0 To f.Length - 1 Step 2
            ' The length is taken from the value itself, so values of any size, such as a county
            ' name with a space or a hyphen, keep a correct count.
            s &= "<" & f(i) & ":" & f(i + 1).Length & ">" & f(i + 1)
        Next
        Return s & "<EOR>" & vbCrLf
    End Function

    ''' <summary>
    ''' In January this is the previous year, and in any other month it is the current year. Both
    ''' the anniversary contact in LogText and the expected rows in TenTenAwards are built from this
    ''' one value, so they move together with the clock.
    ''' </summary>
    Private Shared ReadOnly Anniversary As Integer = If(Now.Month = 1, Now.Year - 1, Now.Year)

    ''' <summary>The shared log. APP_NETLOGGER_* fill the user-defined columns only through the NetLogger sync.</summary>
    Private Shared Function LogText() As String
        ' Card and LOTW_QSL_RCVD both set to Y. Every record concatenates these except the 40M CW
        ' one that uses the us fields alone, so that record has no received confirmation.
        Dim ok() As String = {"QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y"}
        ' Country fields for the domestic records that name no DXCC of their own. Records for
        ' other entities carry DXCC, COUNTRY and CONT inline instead.
        Dim us() As String = {"DXCC", "291", "COUNTRY", "United States", "CONT", "NA"}
        ' The header ends in <EOH>, followed by one Q record per contact. The last record's date
        ' and TEN_TEN number come from Anniversary, so the text is built on each call rather than
        ' stored.
        Return "Award Tracker test log <EOH>" & vbCrLf &
            Q({"CALL", "W1AW", "BAND", "20M", "MODE", "CW", "QSO_DATE", "20200101", "TIME_ON", "1200", "STATE", "CT", "CNTY", "Hartford", "CQZ", "5", "ITUZ", "8", "GRIDSQUARE", "FN31pr", "PFX", "W1", "TX_PWR", "100", "QSL_SENT", "Y", "QSLSDATE", "20200201", "OPERATOR", "K1ABC", "NAME", "Hiram", "APP_NETLOGGER_CLUB", "OMISS", "APP_NETLOGGER_CLUBMEMBERID", "5002"}.Concat(us).Concat(ok).ToArray()) &
            Q({"CALL", "K6AA", "BAND", "20M", "MODE", "SSB", "QSO_DATE", "20200102", "TIME_ON", "1300", "STATE", "CA", "CNTY", "Los Angeles", "CQZ", "3", "ITUZ", "6", "GRIDSQUARE", "DM04", "PFX", "K6", "TX_PWR", "5", "OPERATOR", "K1ABC", "APP_NETLOGGER_CLUB", "OMISS", "APP_NETLOGGER_CLUBMEMBERID", "5001"}.Concat(us).Concat(ok).ToArray()) &
            Q({"CALL", "W7XX/M", "BAND", "10M", "MODE", "CW", "QSO_DATE", "20200103", "TIME_ON", "1400", "STATE", "OR", "CNTY", "Multnomah", "CQZ", "3", "ITUZ", "6", "GRIDSQUARE", "CN85", "PFX", "W7", "TEN_TEN", "3003", "TX_PWR", "100", "APP_NETLOGGER_CLUBMEMBERID", "5004", "APP_NETLOGGER_NET", "W7O/CN-001"}.Concat(us).Concat(ok).ToArray()) &
            Q({"CALL", "KL7AA", "BAND", "10M", "MODE", "PSK31", "QSO_DATE", "20200104", "TIME_ON", "1500", "STATE", "AK", "DXCC", "6", "COUNTRY", "Alaska", "CONT", "NA", "CQZ", "1", "ITUZ", "1", "GRIDSQUARE", "BP51", "PFX", "KL7", "TEN_TEN", "44", "TX_PWR", "50", "APP_NETLOGGER_CLUB", "OMISS", "APP_NETLOGGER_CLUBMEMBERID", "5003"}.Concat(ok).ToArray()) &
            Q({"CALL", "KH6BB", "BAND", "15M", "MODE", "PSK31", "QSO_DATE", "20200105", "TIME_ON", "1600", "STATE", "HI", "DXCC", "110", "COUNTRY", "Hawaii", "CONT", "OC", "CQZ", "31", "ITUZ", "61", "GRIDSQUARE", "BL01", "PFX", "KH6", "IOTA", "OC-019", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "VE3XX", "BAND", "40M", "MODE", "SSB", "QSO_DATE", "20200106", "TIME_ON", "1700", "STATE", "ON", "QTH", "Toronto", "DXCC", "1", "COUNTRY", "Canada", "CONT", "NA", "CQZ", "4", "ITUZ", "4", "GRIDSQUARE", "FN03", "PFX", "VE3", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "VE7YY", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200107", "TIME_ON", "1800", "STATE", "BC", "QTH", "Victoria", "DXCC", "1", "COUNTRY", "Canada", "CONT", "NA", "CQZ", "3", "ITUZ", "2", "GRIDSQUARE", "CN88", "PFX", "VE7", "TX_PWR", "5"}.Concat(ok).ToArray()) &
            Q({"CALL", "G3XYZ", "BAND", "15M", "MODE", "PSK31", "QSO_DATE", "20200108", "TIME_ON", "0800", "DXCC", "223", "COUNTRY", "England", "CONT", "EU", "CQZ", "14", "ITUZ", "27", "GRIDSQUARE", "IO91", "PFX", "G3", "IOTA", "EU-005", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "JA1ZZ", "BAND", "17M", "MODE", "PSK31", "QSO_DATE", "20200109", "TIME_ON", "0900", "DXCC", "339", "COUNTRY", "Japan", "CONT", "AS", "CQZ", "25", "ITUZ", "45", "GRIDSQUARE", "PM95", "PFX", "JA1", "IOTA", "AS-007", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "ZS6AA", "BAND", "12M", "MODE", "CW", "QSO_DATE", "20200110", "TIME_ON", "1000", "DXCC", "462", "COUNTRY", "South Africa", "CONT", "AF", "CQZ", "38", "ITUZ", "57", "GRIDSQUARE", "KG33", "PFX", "ZS6", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "LU1AA", "BAND", "30M", "MODE", "PSK31", "QSO_DATE", "20200111", "TIME_ON", "1100", "DXCC", "100", "COUNTRY", "Argentina", "CONT", "SA", "CQZ", "13", "ITUZ", "14", "GRIDSQUARE", "GF05", "PFX", "LU1", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "VK2AA", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200112", "TIME_ON", "2100", "STATE", "NSW", "DXCC", "150", "COUNTRY", "Australia", "CONT", "OC", "CQZ", "30", "ITUZ", "59", "GRIDSQUARE", "QF56", "PFX", "VK2", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "TI2AA", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200113", "TIME_ON", "2200", "DXCC", "308", "COUNTRY", "Costa Rica", "CONT", "NA", "CQZ", "7", "ITUZ", "11", "GRIDSQUARE", "EK70", "PFX", "TI2", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "EA4AA", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200114", "TIME_ON", "2300", "STATE", "M", "DXCC", "281", "COUNTRY", "Spain", "CONT", "EU", "CQZ", "14", "ITUZ", "37", "GRIDSQUARE", "IN80", "PFX", "EA4", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "VP2EAA", "BAND", "20M", "MODE", "SSB", "QSO_DATE", "20200115", "TIME_ON", "0100", "DXCC", "12", "COUNTRY", "Anguilla", "CONT", "NA", "CQZ", "8", "ITUZ", "11", "PFX", "VP2E", "IOTA", "NA-022", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "OX3AA", "BAND", "20M", "MODE", "SSB", "QSO_DATE", "20200116", "TIME_ON", "0200", "DXCC", "237", "COUNTRY", "Greenland", "CONT", "NA", "CQZ", "40", "ITUZ", "5", "PFX", "OX3", "IOTA", "NA-018", "TX_PWR", "100"}.Concat(ok).ToArray()) &
            Q({"CALL", "W5ZZ", "BAND", "6M", "MODE", "SSB", "QSO_DATE", "20200117", "TIME_ON", "0300", "STATE", "TX", "CNTY", "Travis", "GRIDSQUARE", "EM10", "PFX", "W5", "TX_PWR", "100"}.Concat(us).Concat(ok).ToArray()) &
            Q({"CALL", "W4PSK", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200118", "TIME_ON", "0400", "STATE", "FL", "CNTY", "Miami-Dade", "GRIDSQUARE", "EL95", "PFX", "W4", "TX_PWR", "100"}.Concat(us).Concat(ok).ToArray()) &
            Q({"CALL", "N2NC", "BAND", "40M", "MODE", "CW", "QSO_DATE", "20200119", "TIME_ON", "0500", "STATE", "NY", "CNTY", "Albany", "GRIDSQUARE", "FN32", "PFX", "N2", "TX_PWR", "1000", "OPERATOR", "K2XYZ"}.Concat(us).ToArray()) &
            Q({"CALL", "N0ANN", "BAND", "10M", "MODE", "SSB", "QSO_DATE", Anniversary & "0615", "TIME_ON", "0600", "TEN_TEN", (Anniversary - 1963) & "77", "PFX", "N0", "TX_PWR", "100"}.Concat(us).Concat(ok).ToArray())
    End Function

    ''' <summary>The support files the awards read, in the form their readers parse.</summary>
    Private Shared ReadOnly SupportFiles As New Dictionary(Of String, String) From {
        {"counties.txt", "CT, Hartford" & vbCrLf & "CA, Los Angeles" & vbCrLf & "OR, Multnomah" & vbCrLf & "TX, Travis" & vbCrLf & "FL, Miami-Dade" & vbCrLf & "NY, Albany" & vbCrLf & "CT, Fairfield" & vbCrLf},
        {"awdtrk-digital-modes.txt", "PSK31|PSK" & vbCrLf & "RTTY|RTTY" & vbCrLf},
        {"070pskgolf.txt", "1,EL" & vbCrLf & "2,CN" & vbCrLf & "3,IO" & vbCrLf},
        {"arrl-ffma.txt", "EM10" & vbCrLf & "EM11" & vbCrLf},
        {"iotaarcticisles.txt", "NA-018,Greenland" & vbCrLf},
        {"iotabritishisles.txt", "EU-005,Great Britain" & vbCrLf & "EU-011,Isle of Man" & vbCrLf},
        {"iotawestindies.txt", "NA-022,Anguilla" & vbCrLf},
        {"iota-af.txt", "AF-001,Canary Islands" & vbCrLf},
        {"iota-an.txt", "AN-001,Antarctica" & vbCrLf},
        {"iota-as.txt", "AS-007,Honshu" & vbCrLf},
        {"iota-eu.txt", "EU-005,Great Britain" & vbCrLf & "EU-011,Isle of Man" & vbCrLf},
        {"iota-na.txt", "NA-018,Greenland" & vbCrLf & "NA-022,Anguilla" & vbCrLf},
        {"iota-oc.txt", "OC-019,Oahu" & vbCrLf},
        {"iota-sa.txt", "SA-001,Fernando de Noronha" & vbCrLf},
        {"sota.txt", "W7O/CN-001,USA,Oregon,Mount Hood,3429,11249,x,y,-121.7,45.4,10,3" & vbCrLf},
        {"epcespana.txt", "EA4,Madrid,x,M" & vbCr & vbLf & "EA1,Galicia,x,C"},
        {"1010volunteers.txt", "2020" & vbCrLf & "KL7AA" & vbCrLf},
        {"aac-list.txt", "1,Japan,JA" & vbCrLf & "2,South Africa,ZS" & vbCrLf & "3,India,VU" & vbCrLf}}

    ''' <summary>
    ''' Starts the program on the shared log through either the ADIF File sync or the NetLogger
    ''' sync. The netLogger flag decides whether the APP_NETLOGGER_* fields reach the user-defined
    ''' columns. Settings are passed as name/value pairs: summaries and the icon are shown, both
    ''' 10-10 dates are set, the VP and OMISS awards read user-defined column 1, and the SOTA award
    ''' reads column 2. The caller's pairs follow these defaults.
    ''' EmptyRequiredInputShowsTheFormsMessage passes names already listed here with empty values
    ''' and expects the forms to find them unset.
    ''' </summary>
    Private Shared Sub StartLog(netLogger As Boolean, ParamArray more As String())
        Ui.StartWithLog(If(netLogger, "NetLogger", "ADIF File"),
                        {If(netLogger, "lastNetLogger", "lastADIFFile"), Ui.WriteFile("log.adi", LogText()), "Show Summaries", "YES", "Show Icon YB6DX", "YES",
                         "10-10 Date", "20000101", "10-10 VP Date", "20000101", "10-10 VP Field", "COL_USER_DEFINED_1",
                         "OMISS Field", "COL_USER_DEFINED_1", "SOTA Field", "COL_USER_DEFINED_2"}.Concat(more).ToArray())
        ' The support files are written into the data folder after start-up, replacing any file of
        ' the same name, so each award's reader finds them when Process runs.
        For Each kv In SupportFiles
            File.WriteAllText(Path.Combine(Ui.DataPath, kv.Key), kv.Value)
        Next
        ' LoadSettings reads the digital modes list at start, before the test has written it.
        Ui.Run(Sub() Award_Tracker.modMain.loadDigitalModes())
    End Sub

    ''' <summary>The grid as text: each row with two or more filled cells, cells joined by " | ".</summary>
    Private Shared Function Grid(frm As Form) As String
        Dim rows As New List(Of String)
        ' Find searches nested controls too. Taking the first match throws if the form has no grid
        ' named DataGridView1.
        For Each r As DataGridViewRow In CType(frm.Controls.Find("DataGridView1", True)(0), DataGridView).Rows
            ' A null cell value becomes an empty string, so an empty cell still keeps its place
            ' between separators and produces runs such as "AK |  | KL7AA".
            Dim cells = r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.Value Is Nothing, "", c.Value.ToString)).ToList()
            ' Rows with at most one filled cell are dropped. This removes the blank new-row line
            ' and any row that holds only a label, so expected grids list only rows that carry
            ' data.
            If cells.Where(Function(c) c <> "").Count > 1 Then rows.Add(String.Join(" | ", cells))
        Next
        ' Rows are joined without a trailing line feed, so a grid with no qualifying rows comes
        ' back as the empty string.
        Return String.Join(vbLf, rows)
    End Function

    ''' <summary>Picks the award in cmbAwards as the user does, lets setup set the filters, clicks Process and returns the grid.</summary>
    Private Shared Function Process(frm As Form, award As String, Optional setup As Action = Nothing) As String
        ' The pick, the setup, the click and the grid read all run inside one Ui.RunGet call, in
        ' that order.
        Return Ui.RunGet(Function()
                             Dim cmb = CType(frm.Controls.Find("cmbAwards", True)(0), ComboBox)
                             ' Setting SelectedIndex raises the combo's selection events, as a
                             ' user's pick would. A name that is not in Items gives -1, which
                             ' leaves no award selected.
                             cmb.SelectedIndex = cmb.Items.IndexOf(award)
                             ' Setup runs after the pick, so the filter values it writes replace
                             ' anything the selection itself put into the form's controls.
                             If setup IsNot Nothing Then setup()
                             CType(frm.Controls.Find("btnProcess", True)(0), Button).PerformClick()
                             ' A form that closes itself while processing yields Nothing instead
                             ' of a grid. The missing-setting test relies on this, and Check would
                             ' fail on Nothing, so only direct callers use that case.
                             Return If(frm.IsDisposed, Nothing, Grid(frm))
                         End Function)
    End Function

    ''' <summary>
    ''' Runs each award (a case is the award's name, then its expected grid lines) and compares the
    ''' whole grid; a case whose first line is "#n" wants n lines, the lines after it among them.
    ''' No award may show a message box.
    ''' </summary>
    Private Shared Sub Check(frm As Form, ParamArray cases As String()())
        ' Each case starts with an empty message log, so a message raised by one award cannot fail
        ' the next.
        For Each c In cases
            Ui.Messages.Clear()
            Dim actual As String = Process(frm, c(0))
            ' Empty lines are dropped before counting, so "#n" counts only the grid's rows.
            Dim lines = actual.Split(CChar(vbLf)).Where(Function(l) l <> "").ToList()
            ' In "#n" mode the row count must be exactly n, and each listed line must appear
            ' somewhere in the grid. This lets long awards be checked with a few sample rows:
            ' {"WPX", "#20", a, b} passes only for a 20-row grid that contains both a and b.
            If c.Length > 1 AndAlso c(1).StartsWith("#") Then
                Assert.True(CInt(c(1).Substring(1)) = lines.Count, c(0) & vbLf & actual)
                For Each l In c.Skip(2)
                    Assert.True(lines.Contains(l), c(0) & ": " & l & vbLf & actual)
                Next
            Else
                ' Otherwise the listed lines, joined by line feeds, must equal the whole grid in
                ' order. A case that holds only the award name therefore requires an empty grid.
                Assert.True(String.Join(vbLf, c.Skip(1)) = actual, c(0) & vbLf & actual)
            End If
            ' Any message raised while the award ran fails the case, and the failure text includes
            ' the messages.
            Assert.True(Ui.Messages.Count = 0, c(0) & ": " & String.Join(" | ", Ui.Messages))
        Next
    End Sub

    ''' <summary>Clicks the program's menu item or toolbar button and returns the award form it shows.</summary>
    Private Shared Function Open(item As Func(Of frmMain, ToolStripItem), form As Func(Of Form)) As Form
        ' The item is taken from frmMain's default instance and clicked. The award form's default
        ' instance must be visible afterwards, and that same instance is returned for the test to
        ' drive.
        Return Ui.RunGet(Function()
                             item(AT.Forms.frmMain).PerformClick()
                             Assert.True(form().Visible)
                             Return form()
                         End Function)
    End Function

    ''' <summary>The General form on the NetLogger load, whose user-defined columns the User Defined awards read.</summary>
    <Fact>
    Public Sub GeneralAwards()
        ' This uses the NetLogger sync, so the club, member number and net fields fill
        ' user-defined columns 0, 1 and 2, which the User Defined awards list.
        StartLog(True)
        Dim frm = Open(Function(m) m.GeneralAwardsToolStripMenuItem, Function() AT.Forms.frmGeneral)
        ' User Defined 9 expects an empty grid because nothing in the log fills that column. The
        ' "#n" cases check the first and last numbered rows.
        Check(frm,
              {"WAS - Summary", "AK |  | KL7AA |  |  |  |  |  |  | ", "CA |  |  |  |  |  | K6AA |  |  | ", "CT |  |  |  |  |  | W1AW |  |  | ", "FL |  |  |  |  |  | W4PSK |  |  | ", "HI |  |  |  | KH6BB |  |  |  |  | ", "NY |  |  |  |  |  |  | N2NC |  | ", "OR |  | W7XX/M |  |  |  |  |  |  | ", "TX | W5ZZ |  |  |  |  |  |  |  | ", "States | 1 | 2 | 0 | 1 | 0 | 3 | 1 | 0 | 0", "Contacts | 1 | 2 | 0 | 1 | 0 | 3 | 1 | 0 | 0"},
              {"Counties (US)", "1 | CA, LOS ANGELES | K6AA |  | 2020-01-02", "2 | CT, HARTFORD | W1AW | Hiram | 2020-01-01", "3 | FL, MIAMI-DADE | W4PSK |  | 2020-01-18", "4 | NY, ALBANY | N2NC |  | 2020-01-19", "5 | OR, MULTNOMAH | W7XX/M |  | 2020-01-03", "6 | TX, TRAVIS | W5ZZ |  | 2020-01-17"},
              {"ITU Zone", "#14", "1 | 1 | KL7AA | 10M | PSK31 | Alaska | 2020-01-04", "14 | 61 | KH6BB | 15M | PSK31 | Hawaii | 2020-01-05"},
              {"WPX", "#20", "1 | EA4AA | 20M | PSK31 | Spain | 2020-01-14 | EA4", "20 | ZS6AA | 12M | CW | South Africa | 2020-01-10 | ZS6"},
              {"Grid", "#17", "2 | BP51 | KL7AA | 10M | PSK31 | Alaska | 2020-01-04", "10 | FN31 | W1AW | 20M | CW | United States | 2020-01-01"},
              {"Unique Calls - Card Sent", "1 | W1AW | Y | 2020-02-01 | 20M | CW | United States | 2020-01-01"},
              {"Unique Calls - Card Not Sent", "#19", "1 | EA4AA |  | 20M | PSK31 | Spain | 2020-01-14", "19 | ZS6AA |  | 12M | CW | South Africa | 2020-01-10"},
              {"User Defined 0", "1 | OMISS | W1AW | 20M | CW | United States | 2020-01-01"},
              {"User Defined 1", "1 | 5001 | K6AA | 20M | SSB | United States | 2020-01-02", "2 | 5002 | W1AW | 20M | CW | United States | 2020-01-01", "3 | 5003 | KL7AA | 10M | PSK31 | Alaska | 2020-01-04", "4 | 5004 | W7XX/M | 10M | CW | United States | 2020-01-03"},
              {"User Defined 2", "1 | W7O/CN-001 | W7XX/M | 10M | CW | United States | 2020-01-03"},
              {"User Defined 9"})
    End Sub

    ''' <summary>The ARRL form; a double-click on a 5 Band WAS cell lists that state's contacts, and Award URL opens the award's page.</summary>
    <Fact>
    Public Sub ArrlAwards()
        ' This uses the plain ADIF File sync, so the APP_NETLOGGER_* fields stay out of the
        ' user-defined columns here.
        StartLog(False)
        Dim frm = Open(Function(m) m.ARRLToolStripMenuItem, Function() AT.Forms.frmARRL)
        ' 5 Band Worked All States runs last, so its grid is the one still on the form when the
        ' double-clicks below act on it.
        Check(frm,
              {"Worked All States", "AK | 2020-01-04 | KL7AA | 10M | PSK31", "CA | 2020-01-02 | K6AA | 20M | SSB", "CT | 2020-01-01 | W1AW | 20M | CW", "FL | 2020-01-18 | W4PSK | 20M | PSK31", "HI | 2020-01-05 | KH6BB | 15M | PSK31", "OR | 2020-01-03 | W7XX/M | 10M | CW", "TX | 2020-01-17 | W5ZZ | 6M | SSB", "Summary | Required | Found | Needed | ", " | 50 | 7 | 43 | "},
              {"WAS Triple Play", "AK |  |  | KL7AA", "CA | K6AA |  | ", "CT |  | W1AW | ", "FL |  |  | W4PSK", "HI |  |  | KH6BB", "OR |  | W7XX/M | ", "TX | W5ZZ |  | "},
              {"Worked All Continents", "Africa | ZS6AA |  | South Africa | 2020-01-10", "Asia | JA1ZZ |  | Japan | 2020-01-09", "Europe | G3XYZ |  | England | 2020-01-08", "North America | W1AW | Hiram | United States | 2020-01-01", "Oceania | KH6BB |  | Hawaii | 2020-01-05", "South America | LU1AA |  | Argentina | 2020-01-11", "Summary | Required | Found | Needed | ", " | 6 | 6 | 0 | "},
              {"DX Century Club", "#15", "1 | Canada | VE3XX | 40M | SSB | 2020-01-06", "291 | United States | W1AW | 20M | CW | 2020-01-01", " | 100 | 13 | 87 |  | "},
              {"VHF/UHF Century Club", "EM10 | W5ZZ | 6M | SSB | 2020-01-17", "Summary | Required | Found | Needed | ", " | 100 | 1 | 99 | "},
              {"Fred Fish Memorial Award", "EM10 | 2020-01-17 | W5ZZ | 6M | SSB", "Summary | Required | Found | Needed | ", " | 2 | 1 | 1 | "},
              {"5 Band Worked All States", "AK | KL7AA |  |  |  | ", "CA |  |  | K6AA |  | ", "CT |  |  | W1AW |  | ", "FL |  |  | W4PSK |  | ", "HI |  | KH6BB |  |  | ", "OR | W7XX/M |  |  |  | "})

        ' Holds the title and grid of the contact list that a double-click opens. It is reset
        ' before each click, so a click that opens nothing leaves it as Nothing and the assertion
        ' fails.
        Dim shown As String = Nothing
        Dim doubleClick = Sub(col As Integer, row As Integer)
                              shown = Nothing
                              Ui.Run(Sub()
                                         ' WhenShown is registered before the click, so the
                                         ' handler catches the list form as it appears, records
                                         ' its text and grid, and closes it.
                                         Ui.WhenShown(Function() AT.Forms.frmShowMore,
                                                      Sub(more)
                                                          shown = more.Text & vbLf & Grid(more)
                                                          more.Close()
                                                      End Sub)
                                         ' OnCellDoubleClick is protected, so reflection calls it
                                         ' on the award grid with the given column and row. This
                                         ' raises CellDoubleClick as a user's double-click would.
                                         GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.Controls.Find("DataGridView1", True)(0), {New DataGridViewCellEventArgs(col, row)})
                                     End Sub)
                          End Sub
        ' CT is row 6 of the state list and 20M is column 3.
        doubleClick(3, 6)
        Assert.Equal("All Contacts for CT on 20M" & vbLf & "CT | 2020-01-01 | W1AW | 20M | CW | Y | ", shown)
        ' A worked continent's row lists its contacts too.
        Process(frm, "Worked All Continents")
        ' After Worked All Continents runs, row 0 column 0 is the Africa row, and the list it
        ' opens is titled with the continent code rather than its name.
        doubleClick(0, 0)
        Assert.Equal("All Contacts for AF" & vbLf & "AF | 2020-01-10 | ZS6AA | 12M | CW |  | ", shown)

        ' Stores an Award URL for Worked All States under the settings key, pointing at the local
        ' machine. This is the value the Award URL button should hand to the browser form.
        Ui.Run(Sub() Award_Tracker.modMain.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, Ui.SettingsKey & "\Award Urls\ARRL\", "Worked All States", "http://127.0.0.1:9/was"))
        ' The button is clicked from setup, after Worked All States is selected and before Process
        ' runs.
        Process(frm, "Worked All States", Sub() CType(frm, frmARRL).btnAwardUrl.PerformClick())
        Assert.Equal("http://127.0.0.1:9/was", Ui.RunGet(Function() AT.Forms.frmWebBrowser.textUrl.Text))

        ' A state with no row and a two-letter grid credit nothing, and a grid worked twice counts once.
        Ui.OpenLog(Ui.WriteFile("more.adi", "<EOH>" &
            Q("CALL", "W3DC", "BAND", "80M", "MODE", "CW", "QSO_DATE", "20200120", "STATE", "DC", "DXCC", "291", "QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y") &
            Q("CALL", "W5AA", "BAND", "6M", "MODE", "SSB", "QSO_DATE", "20200121", "STATE", "TX", "DXCC", "291", "GRIDSQUARE", "EM", "QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y") &
            Q("CALL", "W5BB", "BAND", "6M", "MODE", "SSB", "QSO_DATE", "20200122", "STATE", "TX", "DXCC", "291", "GRIDSQUARE", "EM10aa", "QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y") &
            Q("CALL", "W5CC", "BAND", "6M", "MODE", "SSB", "QSO_DATE", "20200123", "STATE", "TX", "DXCC", "291", "GRIDSQUARE", "EM10", "QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y")))
        ' After File > Open of this file, the expected grids hold only its four contacts, so the
        ' start-up log's 6M contact is gone. Of the two EM10 contacts, only the later one is
        ' listed and Found stays 1. The 5 Band grid is empty because none of these contacts
        ' credits a state on it.
        Check(Open(Function(m) m.ARRLToolStripMenuItem, Function() AT.Forms.frmARRL),
              {"5 Band Worked All States"},
              {"Fred Fish Memorial Award", "EM10 | 2020-01-23 | W5CC | 6M | SSB", "Summary | Required | Found | Needed | ", " | 2 | 1 | 1 | "})
    End Sub

    ''' <summary>
    ''' The CQ form on the ADIF File load. The counted cases end with a summary row giving the found
    ''' and needed figures.
    ''' </summary>
    <Fact>
    Public Sub CqAwards()
        StartLog(False)
        Check(Open(Function(m) m.CQToolStripMenuItem, Function() AT.Forms.frmCQ),
              {"CQ DX Award", "#15", "1 | KL7AA | Alaska | 10M | PSK31", "13 | W1AW | United States | 20M | CW", " |  | 13 | 0 | "},
              {"CQ DX Field Award", "#16", "1 | KH6BB | BL | 15M | PSK31", "14 | VK2AA | QF | 20M | PSK31", " |  | 14 | 0 | "},
              {"USA-CA Award", "1 | CA, Los Angeles | K6AA | 2020-01-02 | 20M | SSB", "2 | CT, Hartford | W1AW | 2020-01-01 | 20M | CW", "3 | FL, Miami-Dade | W4PSK | 2020-01-18 | 20M | PSK31", "4 | OR, Multnomah | W7XX/M | 2020-01-03 | 10M | CW", "5 | TX, Travis | W5ZZ | 2020-01-17 | 6M | SSB"},
              {"WAZ", "#15", "1 | KL7AA | 2020-01-04 | 15:00 | 10M | PSK31", "40 | OX3AA | 2020-01-16 | 02:00 | 20M | SSB", " |  | 13 | 0 |  | "})
    End Sub

    ''' <summary>
    ''' The IOTA form reads references from the IOTA field and island names from the regional
    ''' support files. IOTA AFRICA expects an empty grid because no contact has an AF- reference.
    ''' The unworked British Isles reference still shows because its name fills a second cell.
    ''' </summary>
    <Fact>
    Public Sub IotaAwards()
        StartLog(False)
        Check(Open(Function(m) m.IOTAToolStripMenuItem, Function() AT.Forms.frmIOTA),
              {"IOTA ISLANDS OF THE WORLD", "1 | AS-007 | 2020-01-09 | 09:00 | JA1ZZ |  | 17M | PSK31", "2 | EU-005 | 2020-01-08 | 08:00 | G3XYZ |  | 15M | PSK31", "3 | NA-018 | 2020-01-16 | 02:00 | OX3AA |  | 20M | SSB", "4 | NA-022 | 2020-01-15 | 01:00 | VP2EAA |  | 20M | SSB", "5 | OC-019 | 2020-01-05 | 16:00 | KH6BB |  | 15M | PSK31"},
              {"IOTA AFRICA"},
              {"IOTA EUROPE", "1 | EU-005 | 2020-01-08 | 08:00 | G3XYZ |  | 15M | PSK31"},
              {"IOTA NORTH AMERICA", "1 | NA-018 | 2020-01-16 | 02:00 | OX3AA |  | 20M | SSB", "2 | NA-022 | 2020-01-15 | 01:00 | VP2EAA |  | 20M | SSB"},
              {"IOTA ARCTIC ISLES", "NA-018 | Greenland | 2020-01-16 | 02:00 | OX3AA | 20M | SSB"},
              {"IOTA BRITISH ISLES", "EU-005 | Great Britain | 2020-01-08 | 08:00 | G3XYZ | 15M | PSK31", "EU-011 | Isle of Man |  |  |  |  | "},
              {"IOTA WEST INDIES", "NA-022 | Anguilla | 2020-01-15 | 01:00 | VP2EAA | 20M | SSB"},
              {"IOTA WORLD DIPLOMA", "#23", "EU-005 | Great Britain | 2020-01-08 | 08:00 | G3XYZ | 15M | PSK31", " | 2 | 1 | 50 |  |  | ", "NA-018 | Greenland | 2020-01-16 | 02:00 | OX3AA | 20M | SSB", " | 2 | 2 | 100 |  |  | ", " | 1 | 0 | 0 |  |  | "})
    End Sub

    ''' <summary>
    ''' The RAC form on the log's two Canadian contacts, listed by province and by the QTH field.
    ''' </summary>
    <Fact>
    Public Sub RacAwards()
        StartLog(False)
        Check(Open(Function(m) m.RACToolStripMenuItem, Function() AT.Forms.frmRAC),
              {"Canadaward", "BC | VE7YY | 20M | PSK31 | 2020-01-07", "ON | VE3XX | 40M | SSB | 2020-01-06"},
              {"Provincial Capitals", "Toronto, ON | 2020-01-06 | 17:00 | 40M | SSB", "Victoria, BC | 2020-01-07 | 18:00 | 20M | PSK31"})
    End Sub

    ''' <summary>
    ''' counties.txt lists a second Connecticut county that no contact worked, yet the expected
    ''' Connecticut grid holds only the worked one.
    ''' </summary>
    <Fact>
    Public Sub CountyHunterAwards()
        StartLog(False)
        Check(Open(Function(m) m.CountyHunterToolStripMenuItem, Function() AT.Forms.frmCountyHunter),
              {"Connecticut", "CT, Hartford | W1AW | 2020-01-01 | 20M | CW"},
              {"All US Counties Worked", "CA, Los Angeles | K6AA | 2020-01-02 | 20M | SSB", "CT, Hartford | W1AW | 2020-01-01 | 20M | CW", "FL, Miami-Dade | W4PSK | 2020-01-18 | 20M | PSK31", "NY, Albany | N2NC | 2020-01-19 | 40M | CW", "OR, Multnomah | W7XX/M | 2020-01-03 | 10M | CW", "TX, Travis | W5ZZ | 2020-01-17 | 6M | SSB"})
    End Sub

    ''' <summary>The 10-10 form on the NetLogger load: the VP awards read the VP number from a user-defined column.</summary>
    <Fact>
    Public Sub TenTenAwards()
        StartLog(True)
        ' These repeat how LogText dates and numbers the anniversary contact. The date is written
        ' as year-06-15, and the TEN_TEN number is the year less 1963 followed by 77.
        Dim ann As String = Anniversary & "-06-15", num As String = (Anniversary - 1963) & "77"
        ' Cast to frm1010 so that txtRecords can be read at the end.
        Dim frm = CType(Open(Function(m) m.Tool1010, Function() AT.Forms.frm1010), frm1010)
        ' The VP awards take the member number from user-defined column 1, which the NetLogger
        ' load fills and StartLog names as the 10-10 VP field.
        Check(frm,
              {"Bar Awards", "1 | 44 | KL7AA |  | AK | 2020-01-04", "2 | 3003 | W7XX/M |  | OR | 2020-01-03", "3 | " & num & " | N0ANN |  | United States | " & ann, "Summary | Required | Found | Needed |  | ", " | 100 | 3 | 97 |  | "},
              {"Continents Award", "North America | 44 | KL7AA |  | Alaska | 2020-01-04", "Summary | Required | Found | Needed |  | ", " | 5 | 1 | 4 |  | "},
              {"Counties Award", "1 | W7XX/M | 3003 |  | OR, MULTNOMAH | 2020-01-03", "Summary | Required | Found | Needed |  | ", " | 100 | 1 | 99 |  | "},
              {"Countries Award", "1 | KL7AA |  | Alaska | 2020-01-04 | 44", "2 | W7XX/M |  | United States | 2020-01-03 | 3003", "Summary | Required | Found | Needed |  | ", " | 25 | 2 | 23 |  | "},
              {"CW Award", "1 | W7XX/M | 3003 |  | OR | 2020-01-03", "Summary | Required | Found | Needed |  | ", " | 25 | 1 | 24 |  | "},
              {"Digital Award", "1 | KL7AA | 44 |  | AK, Alaska | 2020-01-04 | PSK31", "Summary | Required | Found | Needed |  |  | ", " | 25 | 1 | 24 |  |  | "},
              {"Mobile Contact Award", "1 | 3003 | W7XX/M |  | OR | 2020-01-03", "Summary | Required | Found | Needed |  | ", " | 25 | 1 | 24 |  | "},
              {"Mobile WAS Award", "OR | W7XX/M | 3003 | , OR, USA | 2020-01-03", "Summary | Required | Found | Needed | ", " | 50 | 1 | 49 | "},
              {"WPX (Prefix) Award", "1 | KL7AA | 44 | Alaska | 2020-01-04 | KL7", "2 | N0ANN | " & num & " | United States | " & ann & " | N0", "3 | W7XX/M | 3003 | United States | 2020-01-03 | W7", "Summary | Required | Found | Needed |  | ", " | 100 | 3 | 97 |  | "},
              {"VP Contact Award", "1 | 5003 | 44 | KL7AA |  | AK | 2020-01-04", "2 | 5004 | 3003 | W7XX/M |  | OR | 2020-01-03", "Summary | Required | Found | Needed |  |  | ", " | 100 | 2 | 98 |  |  | "},
              {"VP Worked All States (WAS) Award", "AK | 5003 | 44 | KL7AA |  | 2020-01-04", "OR | 5004 | 3003 | W7XX/M |  | 2020-01-03", "Summary | Required | Found | Needed |  | ", " | 50 | 2 | 48 |  | "},
              {"Worked All States (WAS) Award", "AK | KL7AA | 44 | , AK, USA | 2020-01-04", "OR | W7XX/M | 3003 | , OR, USA | 2020-01-03", "Summary | Required | Found | Needed | ", " | 50 | 2 | 48 | "},
              {"Meet the Volunteers", "1 | 44 | KL7AA |  | AK | 2020-01-04", "Summary | Required | Found | Needed |  | ", " | 1 | 1 | 0 |  | "},
              {"Anniversary QSO Party", "1 | " & num & " | N0ANN |  | United States | " & ann, "Summary | Required | Found | Needed |  | ", " |  | 1 | 0 |  | "})
        ' Meet the Volunteers clears the limit an award before it set.
        Process(frm, "Bar Awards")
        Process(frm, "Meet the Volunteers")
        Assert.Equal("", Ui.RunGet(Function() frm.txtRecords.Text))
    End Sub

    ''' <summary>The 070 Club form, opened by its Awards menu item (PSK31 and HF+6 preset).</summary>
    <Fact>
    Public Sub Club070Awards()
        ' The 070 Club form with its own presets. PSK Golf reads 070pskgolf.txt, in which each of
        ' the three numbered grid fields matches one contact's grid.
        StartLog(False)
        Dim frm = Open(Function(m) m.ClubToolStripMenuItem, Function() AT.Forms.frm070)
        ' 12/12M expects an empty grid because the log's only 12M contact is a CW one.
        Check(frm,
              {"WALC-NA - Worked All Left Coast North America", "AK | KL7AA | 10M | 2020-01-04", "BC | VE7YY | 20M | 2020-01-07"},
              {"Lower 48", "FL | 2020-01-18 | 04:00 | W4PSK | 20M"},
              {"Alaska", "AK | 2020-01-04 | 15:00 | KL7AA | 10M"},
              {"Central-America", "Costa Rica | 2020-01-13 | 22:00 | TI2AA | 20M"},
              {"Maple Leaf", "BC | 2020-01-07 | 18:00 | VE7YY | 20M"},
              {"South American PSK31", "Argentina | 2020-01-11 | 11:00 | LU1AA | 30M"},
              {"Wrk'd All Oz", "NSW | VK2AA | 20M | 2020-01-12"},
              {"Aloha", "HI | 2020-01-05 | 16:00 | KH6BB | 15M"},
              {"China Clipper", "Hawaii | 2020-01-05 | 16:00 | KH6BB | 15M", "Japan | 2020-01-09 | 09:00 | JA1ZZ | 17M"},
              {"PSK Golf", "1 | 2020-01-18 | 04:00 | W4PSK | 20M | EL95", "2 | 2020-01-07 | 18:00 | VE7YY | 20M | CN88", "3 | 2020-01-08 | 08:00 | G3XYZ | 15M | IO91"},
              {"WAC", "Asia | 2020-01-09 | 09:00 | JA1ZZ | 17M", "Europe | 2020-01-14 | 23:00 | EA4AA | 20M", "North America | 2020-01-04 | 15:00 | KL7AA | 10M", "Oceania | 2020-01-05 | 16:00 | KH6BB | 15M", "South America | 2020-01-11 | 11:00 | LU1AA | 30M"},
              {"TRI-WARC", "17M | 2020-01-09 | 09:00 | JA1ZZ", "30M | 2020-01-11 | 11:00 | LU1AA"},
              {"12/12M"},
              {"17/17M", "1 | 17M | 2020-01-09 | 09:00 | JA1ZZ"},
              {"30/30M", "1 | 30M | 2020-01-11 | 11:00 | LU1AA"},
              {"QRP Tri-Band", "2020-01-07 | 18:00 | VE7YY | 20M"})

        ' The contacts an award lists go into its export: Central-America's, and a Chile contact in
        ' the South American award like the other countries.
        Process(frm, "Central-America")
        ' ADIFRecords holds the primary key of each listed contact followed by "|".
        ' Central-America lists one contact, so the value is that key and a single bar.
        Assert.Equal(Ui.Contacts("COL_PRIMARY_KEY", "TI2AA")(0) & "|", Ui.RunGet(Function() modMain.ADIFRecords))
        ' Opens a file with one contact in Chile, whose entity appears nowhere in the shared log.
        Ui.OpenLog(Ui.WriteFile("chile.adi", "<EOH>" & Q("CALL", "CE3AA", "BAND", "20M", "MODE", "PSK31", "QSO_DATE", "20200120", "TIME_ON", "1200", "DXCC", "112", "COUNTRY", "Chile", "CONT", "SA", "QSL_RCVD", "Y", "LOTW_QSL_RCVD", "Y")))
        ' The form is fetched and opened again after File > Open, so it processes the newly loaded
        ' contacts.
        frm = Open(Function(m) m.ClubToolStripMenuItem, Function() AT.Forms.frm070)
        Assert.Contains("CE3AA", Process(frm, "South American PSK31"))
        ' The opened file holds one contact, so the first contact's key is the only entry in the
        ' export list.
        Assert.Equal(Ui.Contacts("COL_PRIMARY_KEY")(0) & "|", Ui.RunGet(Function() modMain.ADIFRecords))
    End Sub

    ''' <summary>The EPC form, opened by its toolbar button (PSK preset).</summary>
    <Fact>
    Public Sub EpcAwards()
        ' The EPC form, opened by its toolbar button. epcespana.txt separates its lines with CR
        ' then LF and leaves its last line without an ending, and the Madrid row still matches.
        StartLog(False)
        Check(Open(Function(m) m.ToolEPC, Function() AT.Forms.frmEPC),
              {"WACPA - Worked All Continents PSK Awards", "Asia | JA1ZZ | 2020-01-09 | 09:00 | 18.068 | PSK31 | PM95 | AS-007 | 25 | 45", "Europe | EA4AA | 2020-01-14 | 23:00 | 14 | PSK31 | IN80 |  | 14 | 37", "North America | KL7AA | 2020-01-04 | 15:00 | 28 | PSK31 | BP51 |  | 1 | 1", "Oceania | KH6BB | 2020-01-05 | 16:00 | 21 | PSK31 | BL01 | OC-019 | 31 | 61", "South America | LU1AA | 2020-01-11 | 11:00 | 10.1 | PSK31 | GF05 |  | 13 | 14"},
              {"ESPANA - Spanish PSK Award Series", "Madrid | EA4AA | 2020-01-14 | 23:00 | 14 | PSK31 | IN80 |  | 14 | 37"})
    End Sub

    <Fact>
    Public Sub AacAwards()
        StartLog(False)
        ' Declared as Form, so the limit box is reached through a cast to frmAAC.
        Dim frm As Form = Open(Function(m) m.AsianAfricanConferenceToolStripMenuItem, Function() AT.Forms.frmAAC)
        ' Rows follow the order of aac-list.txt. The unworked country keeps its row because its
        ' prefix fills a second cell.
        Dim allBandAllMode As String = "Japan | JA | JA1ZZ | 2020-01-09 | 09:00 | 17M | PSK31" & vbLf & "South Africa | ZS | ZS6AA | 2020-01-10 | 10:00 | 12M | CW" & vbLf & "India | VU |  |  |  |  | "
        ' A limit of 2 stops once two of the three listed countries are filled.
        Assert.Equal(allBandAllMode, Process(frm, "All Band All Mode", Sub() CType(frm, frmAAC).txtRecords.Text = "2"))
        ' Clearing the limit lets the Check cases below run on every contact.
        Ui.Run(Sub() CType(frm, frmAAC).txtRecords.Text = "")
        ' The same country list under mode and band filters. The CW and digital awards each credit
        ' one country, and 20 Meter Phone credits none because the log has no 20M SSB contact in
        ' these countries.
        Check(frm,
              {"All Band All Mode", "Japan | JA | JA1ZZ | 2020-01-09 | 09:00 | 17M | PSK31", "South Africa | ZS | ZS6AA | 2020-01-10 | 10:00 | 12M | CW", "India | VU |  |  |  |  | "},
              {"All Band CW", "Japan | JA |  |  |  |  | ", "South Africa | ZS | ZS6AA | 2020-01-10 | 10:00 | 12M | CW", "India | VU |  |  |  |  | "},
              {"All Band Digital", "Japan | JA | JA1ZZ | 2020-01-09 | 09:00 | 17M | PSK31", "South Africa | ZS |  |  |  |  | ", "India | VU |  |  |  |  | "},
              {"20 Meter Phone", "Japan | JA |  |  |  |  | ", "South Africa | ZS |  |  |  |  | ", "India | VU |  |  |  |  | "})
    End Sub

    ''' <summary>WAP lists the contacts that the filters let through.</summary>
    <Fact>
    Public Sub WapAwards()
        ' WAP on the ADIF File load lists the 20 contacts its default filters let through,
        ' numbered from the first row.
        StartLog(False)
        Check(Open(Function(m) m.toolWAP, Function() AT.Forms.frmWAP),
              {"Worked Antarctic Call Signs", "#20", "1 |  | W1AW | 2020-01-01 | 12:00 | 20M | CW |  | ", "19 |  | N2NC | 2020-01-19 | 05:00 | 40M | CW |  | "})
    End Sub

    <Fact>
    Public Sub SotaAwards()
        ' The SOTA award reads the summit reference from user-defined column 2, named as the SOTA
        ' field in StartLog. This column holds the NetLogger net value, which matches the one
        ' summit in sota.txt.
        StartLog(True)
        Check(Open(Function(m) m.SOTAAwardsToolStripMenuItem, Function() AT.Forms.frmSOTA),
              {"SOTA List", "1 | W7O/CN-001 | 10 | W7XX/M | 10M | CW | United States | 2020-01-03"})
    End Sub

    <Fact>
    Public Sub Yb6Awards()
        ' On the NetLogger load, the 3 Mode award takes one contact per mode group and shows its
        ' date as stored in the log, without dashes.
        StartLog(True)
        Check(Open(Function(m) m.toolYb6DX, Function() AT.Forms.frmYb6DxCom),
              {"President Award (3 Mode)", "Phone | SSB | 20200102 | K6AA |  | 20M", "CW | CW | 20200101 | W1AW | Hiram | 20M", "Data/Digital | PSK31 | 20200104 | KL7AA |  | 10M"})
    End Sub

    ''' <summary>The OMISS form from its menu item and its toolbar button, on the member numbers the NetLogger load puts in the OMISS field.</summary>
    <Fact>
    Public Sub OmissAwards()
        ' OMISS WAS7Band lists the seven bands, separated by pipes, that the WAS 7 Band columns
        ' follow.
        StartLog(True, "OMISS WAS7Band", "10|12|15|17|20|30|40")
        ' The toolbar button must open the form as well. The menu item then returns the same
        ' default instance, and Check runs on that.
        Open(Function(m) m.toolOMISS, Function() AT.Forms.frmOMISS)
        ' The member numbers come from user-defined column 1, named as the OMISS field. The
        ' required counts are 50 states times 5, 6 and 7 bands: 250, 300 and 350.
        Check(Open(Function(m) m.OMISSToolStripMenuItem, Function() AT.Forms.frmOMISS),
              {"OMISS Members", "1 | 5001 | K6AA | 20M | SSB | CA | 2020-01-02", "2 | 5002 | W1AW | 20M | CW | CT | 2020-01-01", "3 | 5003 | KL7AA | 10M | PSK31 | AK | 2020-01-04", "4 | 5004 | W7XX/M | 10M | CW | OR | 2020-01-03", "Summary | Required | Found | Needed |  |  | ", " |  | 4 | 0 |  |  | "},
              {"Worked All States", "AK | 5003 | KL7AA | 10M | 2020-01-04", "CA | 5001 | K6AA | 20M | 2020-01-02", "CT | 5002 | W1AW | 20M | 2020-01-01", "OR | 5004 | W7XX/M | 10M | 2020-01-03", "Summary | Required | Found | Needed | ", " | 50 | 4 | 46 | "},
              {"WAS 5 Band", "AK | KL7AA |  |  |  | ", "CA |  |  | K6AA |  | ", "CT |  |  | W1AW |  | ", "OR | W7XX/M |  |  |  | ", "Summary | Required | Found | Needed |  | ", " | 250 | 4 | 246 |  | "},
              {"WAS 6 Band", "AK | KL7AA |  |  |  |  | ", "CA |  |  | K6AA |  |  | ", "CT |  |  | W1AW |  |  | ", "OR | W7XX/M |  |  |  |  | ", "Summary | Required | Found | Needed |  |  | ", " | 300 | 4 | 296 |  |  | "},
              {"WAS 7 Band", "AK | KL7AA |  |  |  |  |  | ", "CA |  |  |  |  | K6AA |  | ", "CT |  |  |  |  | W1AW |  | ", "OR | W7XX/M |  |  |  |  |  | ", "Summary | Required | Found | Needed |  |  |  | ", " | 350 | 4 | 346 |  |  |  | "})
    End Sub

    ''' <summary>AddFilters' branches on the General WPX award, which lists one row per prefix: the prefixes left by each filter.</summary>
    <Fact>
    Public Sub FiltersNarrowTheAward()
        StartLog(False)
        ' Cast to frmGeneral so that the filter controls can be set from the cases.
        Dim frm = CType(Open(Function(m) m.toolGeneral, Function() AT.Forms.frmGeneral), frmGeneral)
        ' Each case pairs a setup that sets one or more filters with the prefixes, in grid order,
        ' of the rows that should be left.
        Dim cases As New List(Of Tuple(Of Action, String)) From {
            Tuple.Create(Of Action, String)(Sub() frm.textBand.Text = "40M", "N2,VE3"),
            Tuple.Create(Of Action, String)(Sub() frm.textBand.Text = "6M;12M", "W5,ZS6"),
            Tuple.Create(Of Action, String)(Sub() frm.textBand.Text = "WARC", "JA1,LU1,ZS6"),
            Tuple.Create(Of Action, String)(Sub() frm.textMode.Text = "cw", "N2,W1,W7,ZS6"),
            Tuple.Create(Of Action, String)(Sub() frm.textMode.Text = "PHONE", "K6,N0,OX3,VE3,VP2E,W5"),
            Tuple.Create(Of Action, String)(Sub()
                                                ' DIGITAL together with HF keeps the PSK31 contacts
                                                ' on HF bands.
                                                frm.textMode.Text = "DIGITAL"
                                                frm.textBand.Text = "HF"
                                            End Sub, "EA4,G3,JA1,KH6,KL7,LU1,TI2,VE7,VK2,W4"),
            Tuple.Create(Of Action, String)(Sub()
                                                ' Card confirmation on 40M leaves VE3, because the
                                                ' other 40M contact carries no QSL_RCVD.
                                                frm.chkQSL_RCVD.Checked = True
                                                frm.cmbQSLType.Text = "Card"
                                                frm.textBand.Text = "40M"
                                            End Sub, "VE3"),
            Tuple.Create(Of Action, String)(Sub()
                                                ' Less than 100 keeps the 5 W and 50 W contacts: K6,
                                                ' KL7 and VE7.
                                                frm.textPower.Text = "100"
                                                frm.radioPowerLess.Checked = True
                                            End Sub, "K6,KL7,VE7"),
            Tuple.Create(Of Action, String)(Sub()
                                                frm.textPower.Text = "5"
                                                ' Equal to 5 keeps only the two 5 W contacts.
                                                frm.radioPowerEqual.Checked = True
                                            End Sub, "K6,VE7"),
            Tuple.Create(Of Action, String)(Sub()
                                                frm.textPower.Text = "100"
                                                ' Greater than 100 keeps only the 1000 W contact.
                                                frm.radioPowerGreater.Checked = True
                                            End Sub, "N2"),
            Tuple.Create(Of Action, String)(Sub() frm.textOperator.Text = "K1ABC" & vbCrLf & "K2XYZ", "K6,N2,W1")}
        For Each c In cases
            Dim grid As String = Process(frm, "WPX", Sub()
                                                         ' Every filter is cleared before each case, so a
                                                         ' value left by an earlier case cannot narrow a
                                                         ' later one.
                                                         frm.textBand.Clear() : frm.textMode.Clear() : frm.textPower.Clear() : frm.textOperator.Clear()
                                                         frm.chkQSL_RCVD.Checked = False
                                                         c.Item1.Invoke()
                                                     End Sub)
            ' Column 6 is the prefix. For example, "1 | EA4AA | 20M | PSK31 | Spain | 2020-01-14 |
            ' EA4" splits to "EA4" at index 6. An empty grid would throw here because its single
            ' empty line has no column 6.
            Assert.Equal(c.Item2, String.Join(",", grid.Split(CChar(vbLf)).Select(Function(l) l.Split("|"c)(6).Trim)))
        Next
        ' A band list is checked as the box loses focus; lower-case m and named bands pass.
        Ui.Messages.Clear()
        Ui.Run(Sub()
                   frm.textBand.Text = "6m;HF"
                   ' OnLostFocus is protected, so reflection raises LostFocus on the band box, as
                   ' leaving the box would.
                   GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.textBand, {EventArgs.Empty})
               End Sub)
        ' The check rewrites the semicolons as commas, keeps the lower-case m, and accepts HF as a
        ' named band.
        Assert.Equal("6m,HF", Ui.RunGet(Function() frm.textBand.Text))
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>Without the 10-10 date, the VP date or the OMISS field, the award shows the form's own message and opens Configure.</summary>
    <Fact>
    Public Sub EmptyRequiredInputShowsTheFormsMessage()
        ' The three required settings are passed empty, after StartLog's defaults have set them.
        StartLog(True, "10-10 Date", "", "10-10 VP Date", "", "OMISS Field", "")
        Dim messages = {"Award Tracker - Notice: You must set the Ten Ten Date in the Configuration",
                        "Award Tracker - Notice: You must set the VP Date in the Configuration",
                        "Award Tracker - Notice: You must set the OMISS Field in the Configuration"}
        For i As Integer = 0 To 2
            ' The first two rounds use the 10-10 form and the third uses the OMISS form. Open runs
            ' again each round because the previous form has closed.
            Dim frm As Form = If(i < 2, Open(Function(m) m.Tool1010, Function() AT.Forms.frm1010), Open(Function(m) m.toolOMISS, Function() AT.Forms.frmOMISS))
            Ui.Messages.Clear()
            ' Each round picks an award that needs the setting under test, so its message is the
            ' first one raised.
            Process(frm, If(i = 0, "Bar Awards", If(i = 1, "VP Contact Award", "OMISS Members")))
            Assert.Equal(messages(i), Ui.Messages.FirstOrDefault())
            ' The award form must have closed itself and Configure must be showing.
            Assert.True(Ui.RunGet(Function() AT.Forms.frmConfigure.Visible And frm.IsDisposed))
            ' Configure's Save would store the date; the VP award then needs its own date.
            If i = 0 Then Ui.Run(Sub() Award_Tracker.modMain.WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, Ui.SettingsKey, "10-10 Date", "20000101"))
        Next
    End Sub
End Class
