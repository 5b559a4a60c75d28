' Builds and fills the 070 Club award checklists in DataGridView1. Picking an award in cmbAwards
' sets up the grid's columns and blank rows and resets the filter boxes through configureGrid and
' configureSettings. btnProcess_Click repeats that reset and then calls the process method for the
' selected award. Those methods query the contacts table over the shared odbcConn, most of them
' with AddFilters(Me) appended. They write qualifying contacts into cells by fixed row index or
' append new rows, and pass each used record's key to addToExport. Option Compare Text makes the
' =, <> and Select Case string tests here case-insensitive.
Option Compare Text

Public Class frm070

    Dim oStringFormat As StringFormat
    Dim oStringFormatComboBox As StringFormat
    Dim oButton As Button
    Dim oCheckbox As CheckBox
    Dim oComboBox As ComboBox

    Dim nTotalWidth As Int16
    Dim nRowPos As Int16
    Dim NewPage As Boolean
    Dim nPageNo As Int16
    Dim Header As String = Nothing
    Dim sUserName As String = Nothing

    ''' <summary>
    ''' Fills the award list with the exact strings that btnProcess_Click and configureGrid match in
    ''' their Select Case blocks, and that configureSettings tests in its If lines. Renaming an item
    ''' here means changing those cases as well. An item with no matching case reaches
    ''' configureGrid's Case Else notice, and btnProcess_Click then runs no process method at all.
    ''' </summary>
    Private Sub Populate_Awards()
        writeDebug("frm070 : Populate_Awards -> Started", True)

        cmbAwards.Items.Add("WALC-NA - Worked All Left Coast North America")
        cmbAwards.Items.Add("Lower 48")
        cmbAwards.Items.Add("Alaska")
        cmbAwards.Items.Add("Central-America")
        cmbAwards.Items.Add("Maple Leaf")
        cmbAwards.Items.Add("South American PSK31")
        cmbAwards.Items.Add("Wrk'd All Oz")
        cmbAwards.Items.Add("Aloha")
        cmbAwards.Items.Add("China Clipper")
        cmbAwards.Items.Add("PSK Golf")
        cmbAwards.Items.Add("WAC")
        cmbAwards.Items.Add("TRI-WARC")
        cmbAwards.Items.Add("12/12M")
        cmbAwards.Items.Add("17/17M")
        cmbAwards.Items.Add("30/30M")
        cmbAwards.Items.Add("QRP Tri-Band")
        ' Setting SelectedIndex from its initial -1 to 0 raises cmbAwards_SelectedIndexChanged. So
        ' the first award's grid layout, default filters and URL button state are prepared as soon
        ' as the list is filled at load, before the user picks anything.
        cmbAwards.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Runs one award check from start to end. It resets the export list, rebuilds the grid and
    ''' filter defaults, locks the award controls, dispatches on the selected item text to one
    ''' process method, and then records the export title. The title is set only after that method
    ''' returns normally.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        writeDebug("frm070: btnProcess Clicked", True)

        writeDebug("frm070 : btnProcess_Click : Clear ADIF Records", True)
        ' The shared export list is dropped before any process method runs, so the addToExport
        ' calls made during this run are the only ones issued since the reset.
        modMain.ADIFRecords = Nothing

        writeDebug("frm070 : btnProcess_Click -> Execute configureGrid", True)
        ' The grid is rebuilt because the process methods fill preset cells only while they still
        ' test empty, or append rows after existing ones. Without this reset a second run would
        ' treat the previous run's cells as already filled and skip every contact.
        configureGrid()

        writeDebug("frm070 : btnProcess_Click -> Execute configureSettings", True)
        ' configureSettings runs after configureGrid in both callers and assigns txtRecords again.
        ' Its value (12, 17, 30 or empty) is therefore the one the record-limit tests in the
        ' process methods read, replacing whatever configureGrid placed there.
        configureSettings()

        ' The process methods call Application.DoEvents inside their read loops, which lets queued
        ' clicks run mid-scan. Disabling the button and the list keeps a second run or an award
        ' change from rebuilding the grid while it is being filled.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' Items() returns Object, so each Case is a late-bound string comparison,
            ' case-insensitive under Option Compare Text. ADIFTitle is assigned after the process
            ' call in each branch, so an exception leaves the previous title in place.
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "WALC-NA - Worked All Left Coast North America"
                    writeDebug("frm070: btnProcess: Execute processWALCNA", True)
                    processWALCNA()
                    ADIFTitle = "070 Club - Worked All Left Coast - NA"
                Case "Lower 48"
                    writeDebug("frm070: btnProcess: Execute processLower48", True)
                    processLower48()
                    ADIFTitle = "070 Club - Lower 48"
                Case "Alaska"
                    writeDebug("frm070: btnProcess: Execute processAlaska", True)
                    process070Alaska()
                    ADIFTitle = "070 Club - Alaska"
                Case "Central-America"
                    writeDebug("frm070: btnProcess: Execute processCentralAmerica", True)
                    process070CentralAmerica()
                    ADIFTitle = "070 Club - Central-America"
                Case "Maple Leaf"
                    writeDebug("frm070: btnProcess: Execute processMapleLeaf", True)
                    processMapleLeaf()
                    ADIFTitle = "070 Club - Maple Leaf"
                Case "South American PSK31"
                    writeDebug("frm070: btnProcess: Execute process070SouthAmerican", True)
                    process070SouthAmerican()
                    ADIFTitle = "070 Club - South American PSK31"
                Case "Wrk'd All Oz"
                    writeDebug("frm070: btnProcess: Execute process070WkdAllOz", True)
                    process070WkdAllOz()
                    ADIFTitle = "070 Club - Worked All OZ"
                Case "Aloha"
                    writeDebug("frm070: btnProcess: Execute process070Aloha", True)
                    process070Aloha()
                    ADIFTitle = "070 Club - Aloha"
                Case "China Clipper"
                    writeDebug("frm070: btnProcess: Execute process070ChinaClipper", True)
                    process070ChinaClipper()
                    ADIFTitle = "070 Club - China Clipper"
                Case "PSK Golf"
                    writeDebug("frm070: btnProcess: Execute process070PSKGolf", True)
                    process070PSKGolf()
                    ADIFTitle = "070 Club - PSK Golf"
                Case "WAC"
                    writeDebug("frm070: btnProcess: Execute process070WAC", True)
                    process070WAC()
                    ADIFTitle = "070 Club - Worked All Continents"
                Case "TRI-WARC"
                    writeDebug("frm070: btnProcess: Execute process070TriWARC", True)
                    process070TriWARC()
                    ADIFTitle = "070 Club - Tri-WARC"
                Case "12/12M"
                    writeDebug("frm070: btnProcess: Execute process0701212", True)
                    process0701212()
                    ADIFTitle = "070 Club - 12/12M"
                Case "17/17M"
                    writeDebug("frm070: btnProcess: Execute process0701717", True)
                    process0701717()
                    ADIFTitle = "070 Club - 17/17M"
                Case "30/30M"
                    writeDebug("frm070: btnProcess: Execute process0703030", True)
                    process0703030()
                    ADIFTitle = "070 Club - 30/30M"
                Case "QRP Tri-Band"
                    writeDebug("frm070: btnProcess: Execute process070QRPTriBand", True)
                    process070QRPTriBand()
                    ADIFTitle = "070 Club - QRP Tri-Band"
            End Select
        Finally
            ' Because this sits in Finally, the button and list are re-enabled even when a process
            ' method throws. The exception still propagates past this handler after the Finally
            ' block runs.
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

        ' Reached only when the Select block finished without an exception, since the Try has no
        ' Catch.
        writeDebug("frm070 : btnProcess_Click : ADIFTitle -> " & ADIFTitle, True)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid and defaults for the newly chosen award, then looks up that award's web
    ''' page address so btnAwardUrl can be enabled only when an address is stored.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid()
        configureSettings()

        ' The registry value name is the displayed award text, under a fixed per-club key in
        ' HKEY_CURRENT_USER. The result lands in the shared urlToOpen, which btnAwardUrl_Click
        ' later opens. sErr is passed through to ReadRegValue unchanged here.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\070 Club\", cmbAwards.Text, sErr)

        ' The button starts disabled and is enabled only for a non-blank address. If ReadRegValue
        ' returns Nothing, calling Trim throws NullReferenceException, which the Catch logs while
        ' leaving the button off. A value of spaces trims to "", which VB's string comparison
        ' treats as equal to Nothing, so that also leaves it disabled.
        btnAwardUrl.Enabled = False
        Try
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frm070 : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out DataGridView1 for the selected award. It sets the column set, the shared pageHeader
    ''' text and, for fixed-list awards, one preset row per target (state, country, hole, continent
    ''' or band slot). Each process method addresses these rows by index, so a row's position here
    ''' must match the index its process method writes to.
    ''' </summary>
    Private Sub configureGrid()
        writeDebug("frm070 : configureGrid -> Started", True)

        ' Removing every column also removes every row, so the preset rows below always start from
        ' an empty grid.
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        ' The main form's record counter is reset at the same time as the grid so it never shows a
        ' count from the previous award.
        frmMain.statusRecords.Text = "Displaying 0 Records"

        ' The power and record-limit boxes are cleared and the power comparison set back to
        ' "equal". Only the QRP Tri-Band case below changes them again.
        textPower.Text = Nothing
        txtRecords.Text = Nothing
        radioPowerEqual.Checked = True

        writeDebug("frm070 : configureGrid : Selected Award -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)

        ' Same late-bound, case-insensitive dispatch on the item text as in btnProcess_Click. The
        ' two Select blocks must list the same awards.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "WALC-NA - Worked All Left Coast North America"
                ' pageHeader is shared state outside this form. Each case sets it to a title for
                ' the current award.
                pageHeader = "070 Club - WALC-NA"

                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")

                ' The cells are seeded with "" rather than left empty. The process methods test
                ' Value = Nothing, which VB's string comparison also treats as true for "", so
                ' these cells count as unfilled. processWALCNA writes AK to row 0 through CA to
                ' row 4 in this order, with call, band and date in columns 1 to 3.
                DataGridView1.Rows.Add("AK", "", "", "")
                DataGridView1.Rows.Add("BC", "", "", "")
                DataGridView1.Rows.Add("WA", "", "", "")
                DataGridView1.Rows.Add("OR", "", "", "")
                DataGridView1.Rows.Add("CA", "", "", "")


            Case "Lower 48"
                pageHeader = "070 Club - Lower 48"

                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")

                ' addStates supplies the state rows from the "070Lower48" list. processLower48
                ' later matches column 0 text against each contact's state, and it reads column 2
                ' of every row through NoOpenRowForState.
                addStates(DataGridView1, "070Lower48")

            Case "Alaska"
                pageHeader = "070 Club - Alaska"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' A single row. process070Alaska writes date, time, call and band into columns 1
                ' to 4 of row 0.
                DataGridView1.Rows.Add("AK", "", "", "", "")

            Case "Central-America"
                pageHeader = "070 Club - Central-America"
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' Seven rows in a fixed order. process070CentralAmerica writes each DXCC code to
                ' one of rows 0 to 6, so reordering these names would put contacts beside the
                ' wrong country.
                DataGridView1.Rows.Add("Belize", "", "", "", "")
                DataGridView1.Rows.Add("Costa Rica", "", "", "", "")
                DataGridView1.Rows.Add("El Salvador", "", "", "", "")
                DataGridView1.Rows.Add("Guatemala", "", "", "", "")
                DataGridView1.Rows.Add("Honduras", "", "", "", "")
                DataGridView1.Rows.Add("Nicaragua", "", "", "", "")
                DataGridView1.Rows.Add("Panama", "", "", "", "")

            Case "Maple Leaf"
                pageHeader = "070 Club - Maple Leaf"
                DataGridView1.Columns.Add("state", "Province")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")

                ' add070Provinces supplies the province rows. processMapleLeaf looks for a
                ' contact's state only in rows 0 to 9.
                add070Provinces(DataGridView1)

            Case "South American PSK31"
                pageHeader = "070 Club - South American PSK31"
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' Thirteen rows, Argentina at index 0 through Venezuela at index 12. Each ElseIf
                ' branch in process070SouthAmerican writes to one fixed index, so this order and
                ' those branches must stay aligned.
                DataGridView1.Rows.Add("Argentina", "", "", "", "")
                DataGridView1.Rows.Add("Bolivia", "", "", "", "")
                DataGridView1.Rows.Add("Brazil", "", "", "", "")
                DataGridView1.Rows.Add("Chile", "", "", "", "")
                DataGridView1.Rows.Add("Colombia", "", "", "", "")
                DataGridView1.Rows.Add("Ecuador", "", "", "", "")
                DataGridView1.Rows.Add("French Guiana", "", "", "", "")
                DataGridView1.Rows.Add("Guyana", "", "", "", "")
                DataGridView1.Rows.Add("Paraguay", "", "", "", "")
                DataGridView1.Rows.Add("Peru", "", "", "", "")
                DataGridView1.Rows.Add("Suriname", "", "", "", "")
                DataGridView1.Rows.Add("Uruguay", "", "", "", "")
                DataGridView1.Rows.Add("Venezuela", "", "", "", "")

            Case "Wrk'd All Oz"
                pageHeader = "070 Club - Worked All Oz"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                ' Same column order as WALC-NA (state, call, band, date), so process070WkdAllOz
                ' writes the call sign into column 1. Its eight branches target rows 0 to 7 in the
                ' order listed here.
                DataGridView1.Rows.Add("WA", "", "", "")
                DataGridView1.Rows.Add("SA", "", "", "")
                DataGridView1.Rows.Add("QLD", "", "", "")
                DataGridView1.Rows.Add("NSW", "", "", "")
                DataGridView1.Rows.Add("VIC", "", "", "")
                DataGridView1.Rows.Add("TAS", "", "", "")
                DataGridView1.Rows.Add("NT", "", "", "")
                DataGridView1.Rows.Add("ACT", "", "", "")

            Case "Aloha"
                pageHeader = "070 Club - Aloha"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' A single row. process070Aloha fills columns 1 to 4 of row 0 from the first
                ' matching contact.
                DataGridView1.Rows.Add("HI", "", "", "", "")

            Case "China Clipper"
                pageHeader = "070 Club - China Clipper"
                DataGridView1.Columns.Add("state", "QTH")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' Five rows. process070ChinaClipper maps California to row 0, then DXCC codes 110,
                ' 339, 386 and 375 to rows 1 to 4, matching the names shown here.
                DataGridView1.Rows.Add("California", "", "", "", "")
                DataGridView1.Rows.Add("Hawaii", "", "", "", "")
                DataGridView1.Rows.Add("Japan", "", "", "", "")
                DataGridView1.Rows.Add("Taiwan", "", "", "", "")
                DataGridView1.Rows.Add("Philippines", "", "", "", "")

            Case "PSK Golf"
                pageHeader = "070 Club - PSK Golf"

                DataGridView1.Columns.Add("hole", "Hole")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("grid", "Grid")


                ' Add 18 rows (holes) for PODXS Golf Configuration
                For i As Int16 = 1 To 18
                    ' Column 0 holds the hole number as text, and row index = hole - 1. For
                    ' example, hole 7 is row 6, which is the index process070PSKGolf writes to
                    ' when podxsCheckHole returns "7".
                    DataGridView1.Rows.Add(i.ToString, "", "", "", "", "")
                Next

            Case "WAC"
                pageHeader = "070 Club - WAC"

                DataGridView1.Columns.Add("cont", "Continent")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                ' process070WAC runs its queries in this same continent order, AF, AS, EU, NA, OC,
                ' SA, and writes result n to row n.
                DataGridView1.Rows.Add("Africa", "", "", "", "")
                DataGridView1.Rows.Add("Asia", "", "", "", "")
                DataGridView1.Rows.Add("Europe", "", "", "", "")
                DataGridView1.Rows.Add("North America", "", "", "", "")
                DataGridView1.Rows.Add("Oceania", "", "", "", "")
                DataGridView1.Rows.Add("South America", "", "", "", "")

            Case "TRI-WARC"
                pageHeader = "070 Club - Tri - WARC"
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                ' Three slots per band. process070TriWARC fills the first empty slot among rows
                ' 0-2 for 12M, 3-5 for 17M and 6-8 for 30M, and ignores a band's contacts once its
                ' three slots are full.
                DataGridView1.Rows.Add("12M", "", "", "")
                DataGridView1.Rows.Add("12M", "", "", "")
                DataGridView1.Rows.Add("12M", "", "", "")
                DataGridView1.Rows.Add("17M", "", "", "")
                DataGridView1.Rows.Add("17M", "", "", "")
                DataGridView1.Rows.Add("17M", "", "", "")
                DataGridView1.Rows.Add("30M", "", "", "")
                DataGridView1.Rows.Add("30M", "", "", "")
                DataGridView1.Rows.Add("30M", "", "", "")

            Case "12/12M"
                pageHeader = "070 Club - 12/12M"
                ' No preset rows. process0701212 appends one row per new call sign. The call sits
                ' in column 4, which is the column it passes to SearchExisting for its duplicate
                ' test.
                DataGridView1.Columns.Add("count", "Count")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")


            Case "17/17M"
                pageHeader = "070 Club - 17/17M"
                DataGridView1.Columns.Add("count", "Count")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")

            Case "30/30M"
                pageHeader = "070 Club - 30/30M"
                DataGridView1.Columns.Add("count", "Count")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")

            Case "QRP Tri-Band"
                pageHeader = "070 Club - QRP Tri-Band"
                ' These boxes and the radio button are form state that AddFilters(Me) receives
                ' through Me, so they can shape the QRP query. txtRecords is assigned again by
                ' configureSettings straight after this method.
                txtRecords.Text = "3"
                textPower.Text = "6"
                radioPowerLess.Checked = True
                ' No preset rows. process070QRPTriBand appends date, time, call and band in this
                ' column order and searches column 3 (band) to keep one row per band.
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")

            Case Else
                ' Reached only by a list item that has no case above. The grid is then left with
                ' no columns, and btnProcess_Click finds no process method for that item.
                writeDebug("frm070 : configureGrid : Notice -> The selected endorsement is not yet available in Award Tracker", True)
                MessageBox.Show("The selected endorsement is not yet available in Award Tracker", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Select

    End Sub

    ''' <summary>
    ''' Sets the band and record-limit defaults that depend on the award. It runs after
    ''' configureGrid in both callers, so its txtRecords value stands.
    ''' </summary>
    Private Sub configureSettings()
        writeDebug("frm070 : configureSettings -> started", True)
        ' "HF+6" is the band filter text for every award except the four handled below. A user can
        ' still edit it before pressing Process.
        textBand.Text = "HF+6"

        txtRecords.Text = Nothing

        ' Each test reads the item again as Object and compares it late-bound and
        ' case-insensitively. Only one of the four If blocks can match a given item.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "TRI-WARC" Then textBand.Text = "WARC"

        If cmbAwards.Items(cmbAwards.SelectedIndex) = "12/12M" Then
            textBand.Text = "12M"
            ' For 12/12M the limit becomes 12. process0701212 stops reading once it has appended
            ' 12 distinct call signs, so with "12" here the grid ends with at most 12 data rows.
            txtRecords.Text = "12"
        End If

        If cmbAwards.Items(cmbAwards.SelectedIndex) = "17/17M" Then
            textBand.Text = "17M"
            txtRecords.Text = "17"
        End If

        If cmbAwards.Items(cmbAwards.SelectedIndex) = "30/30M" Then
            textBand.Text = "30M"
            txtRecords.Text = "30"
        End If

    End Sub

    ''' <summary>
    ''' Scans every contact past the start date (plus the form's filters) once. It puts the first
    ''' contact found for each of the five listed areas into that area's preset row and ignores all
    ''' later contacts for an area once its call cell is set.
    ''' </summary>
    Private Sub processWALCNA()
        writeDebug("frm070 : processWALCNA -> Started", True)
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        ' There is no ORDER BY, so "first contact" for an area means first in whatever order the
        ' ODBC driver returns rows. A different driver or index can pick a different contact.
        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"
        sSQL = sSQL & modMain.AddFilters(Me)

        writeDebug("frm070: processWALCNA: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                ' The Object-to-String conversion throws InvalidCastException on a DBNull date.
                ' That lands in the Catch, which shows the message and ends the scan with the grid
                ' only partly filled.
                Dim sDate As String = odbcReader("COL_QSO_DATE")

                'First Area
                If odbcReader("COL_STATE").ToString.Trim = "AK" And odbcReader("COL_DXCC").ToString.Trim = "6" Then
                    writeDebug("frm070: processWALCNA: State Match: AK", True)
                    ' The call cell (column 1) decides whether the row is taken. It still holds ""
                    ' from configureGrid until a contact is written, and "" compares equal to
                    ' Nothing here.
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processWALCNA: Data for State AK Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 0).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 0).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processWALCNA: Data for State AK Exist: YES -> No action needed", True)
                    End If

                    'Second Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "BC" And odbcReader("COL_DXCC").ToString.Trim = "1" Then
                    writeDebug("frm070: processWALCNA: State Match: BC", True)
                    If DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processWALCNA: Data for State BC Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 1).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 1).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processWALCNA: Data for State BC Exist: YES -> No action needed", True)
                    End If

                    'Third Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "WA" And odbcReader("COL_DXCC").ToString.Trim = "291" Then
                    writeDebug("frm070: processWALCNA: State Match: WA", True)
                    If DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processWALCNA: Data for State WA Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 2).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 2).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processWALCNA: Data for State WA Exist: YES -> No action needed", True)
                    End If

                    'Fourth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "OR" And odbcReader("COL_DXCC").ToString.Trim = "291" Then
                    writeDebug("frm070: processWALCNA: State Match: OR", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processWALCNA: Data for State OR Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 3).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 3).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processWALCNA: Data for State OR Exist: YES -> No action needed", True)
                    End If

                    'Fifth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "CA" And odbcReader("COL_DXCC").ToString.Trim = "291" Then
                    writeDebug("frm070: processWALCNA: State Match: CA", True)
                    If DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processWALCNA: Data for State CA Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 4).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 4).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processWALCNA: Data for State CA Exist: YES -> No action needed", True)
                    End If
                Else
                    writeDebug("frm070: processWALCNA: State Match: NONE (" & odbcReader("COL_STATE").ToString & ") -> No action needed", True)
                End If

                ' PadLeft(5) pads the count to five characters so the status text keeps its width.
                ' For example, 7 becomes "Displaying     7 Records".
                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                ' Lets the window repaint and process input during a long scan. This is why
                ' btnProcess_Click disables the Process button and the award list first.
                Application.DoEvents()

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit Do
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                ' Integer progress from a Double, rounded to even. For example, 25 of 200 records
                ' gives 12.5, stored as 12. nTotalRecords comes from countRecords(False) and is
                ' used only as this denominator.
                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
            Loop
            ' Forces the bar to full after a normal finish, including when Exit Do ended the loop
            ' before the counter reached the total.
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing in Finally frees the reader even after an error, which leaves odbcConn ready
            ' for the next query.
            odbcReader.Close()
        End Try
    End Sub

    Private Sub processWPX()

        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601 AND COL_PFX <> ''"

        If chkQSL_RCVD.Checked = True Then
            sSQL = sSQL & " AND COL_QSL_RCVD='Y'"
        End If

        sSQL = sSQL & " ORDER BY COL_PFX"


        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = True

                Dim sDate As String = odbcReader("COL_QSO_DATE")

                'Check to see if Entity Exists already
                If SearchExisting(DataGridView1, 1, odbcReader("COL_PFX").ToString.Trim) = True Then
                    'Exists....do not add to grid
                    bResult = False
                End If

                'Did not find entry so add it to the grid.
                If bResult = True Then
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                               odbcReader("COL_PFX").ToString.Trim, _
                                               odbcReader("COL_CALL").ToString.Trim.ToUpper, _
                                               UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper, _
                                               odbcReader("COL_MODE").ToString.Trim.ToUpper, _
                                               odbcReader("COL_COUNTRY").ToString.Trim, _
                                               modADIF.convertADIFDate(sDate))
                    nDisplayed = DataGridView1.Rows.Count - 1

                    frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

            Loop

            'Update Progress to 100%
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            odbcReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the six continent rows with one query per continent. Each query's first returned row
    ''' is taken as that continent's contact. Afterwards it counts the rows that got a time value
    ''' and shows that number in the main status bar; the progress bar is not used here.
    ''' </summary>
    Private Sub process070WAC()
        Dim nTotalRecords As Long = countRecords(False)
        Dim sSQL As String = Nothing

        ' Unlike the other five queries, this one has no ORDER BY, so the Africa row gets
        ' whichever matching row the driver returns first.
        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'AF' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader

        ' The Boolean from Read is not checked. When no contact matches, the first column access
        ' throws InvalidOperationException, the empty Catch swallows it, and the row keeps its ""
        ' cells.
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            ' The reader is closed and the command disposed before the next ExecuteReader on the
            ' shared odbcConn, since many ODBC drivers allow only one open reader per connection.
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try

        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'AS' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        ' Ordering by call sign makes the chosen contact the matching one whose call sorts first.
        sSQL = sSQL & " ORDER BY COL_CALL"

        odbcCmd = New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 1).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 1).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 1).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try


        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'EU' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        sSQL = sSQL & " ORDER BY COL_CALL"

        odbcCmd = New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 2).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 2).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 2).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 2).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try


        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'NA' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        sSQL = sSQL & " ORDER BY COL_CALL"

        odbcCmd = New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 3).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 3).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 3).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 3).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try

        ' The Oceania query, like the South America one below, also requires COL_MODE = 'PSK31',
        ' on top of whatever mode filter AddFilters adds.
        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'OC' AND COL_MODE = 'PSK31' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        sSQL = sSQL & " ORDER BY COL_CALL"

        odbcCmd = New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 4).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 4).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 4).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 4).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        End Try
        ' The close and dispose sit after the Try rather than in a Finally. The empty Catch still
        ' lets execution reach them after a failed read.
        odbcReader.Close()
        odbcCmd.Dispose()


        sSQL = "SELECT * FROM contacts WHERE COL_CONT = 'SA' AND COL_MODE = 'PSK31' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        sSQL = sSQL & " ORDER BY COL_CALL"

        odbcCmd = New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 5).Value = modADIF.convertADIFDate(odbcReader("COL_QSO_DATE"))
            DataGridView1.Item(2, 5).Value = modADIF.convertADIFTime(odbcReader("COL_TIME_ON"))
            DataGridView1.Item(3, 5).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 5).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        End Try
        odbcReader.Close()
        odbcCmd.Dispose()

        ' Counts filled rows by their Time On cell (column 2). For example, if only the Africa and
        ' Europe queries found contacts, the status shows "Displaying 2 Records".
        Dim nCountRecords As Int16 = 0
        For i As Int16 = 0 To 5
            ' ToString is safe here because configureGrid seeded every WAC cell with "", so even
            ' an unfilled cell's Value is a string.
            If DataGridView1.Item(2, i).Value.ToString.Trim <> Nothing Then
                nCountRecords = nCountRecords + 1
            End If
        Next

        frmMain.statusRecords.Text = "Displaying " & nCountRecords.ToString & " Records"

    End Sub

    ''' <summary>
    ''' Takes the single first PSK31 contact with DXCC code '6' for the Alaska row. AddFilters is
    ''' not appended, so the band, power and other filter boxes do not affect this query.
    ''' </summary>
    Private Sub process070Alaska()
        Dim nTotalRecords As Long = countRecords(False)
        Dim sSQL As String = Nothing

        sSQL = "SELECT TOP 1 * FROM contacts WHERE COL_DXCC = '6' AND COL_MODE = 'PSK31' AND COL_QSO_DATE >= 20000601"

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader

        ' The return value of Read is ignored. With no matching contact the column access throws,
        ' the empty Catch swallows it, and row 0 stays blank.
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            Dim dDate As String = odbcReader("COL_QSO_DATE")
            Dim tTime As String = odbcReader("COL_TIME_ON")
            DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(dDate)
            DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
            DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Takes one contact with DXCC code '110' for the single Aloha row. AddFilters(Me) is appended,
    ''' so TOP 1 picks from the already-filtered set.
    ''' </summary>
    Private Sub process070Aloha()
        Dim nTotalRecords As Long = countRecords(False)
        Dim sSQL As String = Nothing

        sSQL = "SELECT TOP 1 * FROM contacts WHERE COL_DXCC = '110' AND COL_QSO_DATE >= 20000601"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader

        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            Dim dDate As String = odbcReader("COL_QSO_DATE")
            Dim tTime As String = odbcReader("COL_TIME_ON")
            DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(dDate)
            DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
            DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
        Catch ex As Exception

        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads all dated, filtered contacts and routes each by its trimmed DXCC text to one of seven
    ''' fixed rows. A row's first contact sticks; later contacts for the same code only log "Exist:
    ''' YES".
    ''' </summary>
    Private Sub process070CentralAmerica()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: processCentralAmerica: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                ' The DXCC value is compared as text after Trim, so the column's stored type does
                ' not matter. The codes map to rows 0 to 6 in the order configureGrid added the
                ' seven countries.
                If odbcReader("COL_DXCC").ToString.Trim = "66" Then
                    writeDebug("frm070: processCentralAmerica: DXCC 66 Match: Belize", True)
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 66 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 66 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "308" Then
                    writeDebug("frm070: processCentralAmerica: DXCC 308 Match: Costa Rica", True)
                    If DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 308 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 1).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 1).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 308 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "74" Then
                    writeDebug("frm070: processCentralAmerica: DXCC 74 Match: El Salvador", True)
                    If DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 74 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 2).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 2).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 74 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "76" Then
                    writeDebug("frm070: processCentralAmerica: DXCC Match: 76", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 76 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 3).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 3).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 76 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "80" Then
                    writeDebug("frm070: processCentralAmerica: DXCC Match: 80", True)
                    If DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 80 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 4).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 4).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 80 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "86" Then
                    writeDebug("frm070: processCentralAmerica: DXCC Match: 86", True)
                    If DataGridView1.Item(1, 5).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 86 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 5).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 5).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 5).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 5).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 86 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "88" Then
                    writeDebug("frm070: processCentralAmerica: DXCC Match: 88", True)
                    If DataGridView1.Item(1, 6).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 88 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 6).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 6).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 6).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 6).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: processCentralAmerica: Data for DXCC 88 Exist: YES -> No action needed", True)
                    End If
                Else
                    writeDebug("frm070: processCentralAmerica: DXCC Match: NONE (" & odbcReader("COL_DXCC").ToString & ") -> No action needed", True)
                End If

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit Do
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
            Loop
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same first-contact-per-row scan as the Central America check. California needs both DXCC
    ''' '291' and state "CA", while the other four rows match on DXCC code alone.
    ''' </summary>
    Private Sub process070ChinaClipper()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070ChinaClipper: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                ' California is tested first, so a DXCC '291' contact with state "CA" never
                ' reaches the DXCC-only branches below.
                If odbcReader("COL_DXCC").ToString.Trim = "291" And odbcReader("COL_STATE").ToString.Trim = "CA" Then
                    writeDebug("frm070: process070ChinaClipper: Match: California", True)
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070ChinaClipper: Data for California Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070ChinaClipper: Data for California Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "110" Then
                    writeDebug("frm070: process070ChinaClipper: DXCC 110 Match: Hawaii", True)
                    If DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 110 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 1).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 1).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 110 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "339" Then
                    writeDebug("frm070: process070ChinaClipper: DXCC 339 Match: Japan", True)
                    If DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 339 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 2).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 2).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 339 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "386" Then
                    writeDebug("frm070: process070ChinaClipper: DXCC 386 Match: Taiwan", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 386 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 3).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 3).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 386 Exist: YES -> No action needed", True)
                    End If
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "375" Then
                    writeDebug("frm070: process070ChinaClipper: DXCC 375 Match: Philippines", True)
                    If DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 375 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 4).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 4).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070ChinaClipper: Data for DXCC 375 Exist: YES -> No action needed", True)
                    End If
                    writeDebug("frm070: process070ChinaClipper: DXCC Match: NONE (" & odbcReader("COL_DXCC").ToString & ") -> No action needed", True)
                End If

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit Do
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
            Loop
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the 18 hole rows. Each contact's grid square is turned into a hole number through the
    ''' 070pskgolf.txt support file, and a hole's first contact is kept. Here nCounter counts filled
    ''' holes, not records read, and it drives both the status text and the progress bar.
    ''' </summary>
    Private Sub process070PSKGolf()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0

        ' Checked once before the query so the user gets a single warning and no scan.
        ' podxsCheckHole repeats the check on each call and returns "0" if the file disappears
        ' mid-run.
        If IO.File.Exists(datapath & "\070pskgolf.txt") = False Then
            MessageBox.Show("PSK Golf support file was not found.  Please 'click' on 'Help -> Update Support Files' to resolve this issue", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Requiring a non-empty COL_GRIDSQUARE keeps blank squares out of podxsCheckHole, which
        ' takes the first two characters of the square.
        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000603 AND COL_GRIDSQUARE <> ''"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070PSKGolf: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim dDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")
                Dim nHole As Int16 = 0

                writeDebug("frm070 : process070PSKGolf -> Checking for Hole Number from Grid", True)
                ' Val converts the returned hole text. "7" gives 7, while Nothing (no match) and
                ' "0" (missing file) both give 0, which the range test below rejects.
                nHole = Val(podxsCheckHole(odbcReader("COL_GRIDSQUARE").ToString.Trim))
                writeDebug("frm070 : process070PSKGolf : Checking for Hole Number from Grid -> " & nHole, True)

                ' AndAlso evaluates left to right and stops early, so Item(1, nHole - 1) is read
                ' only for holes 1 to 18 and never with index -1 or 18.
                If nHole >= 1 AndAlso nHole <= 18 AndAlso DataGridView1.Item(1, nHole - 1).Value = Nothing Then
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Item(1, nHole - 1).Value = modADIF.convertADIFDate(dDate)
                    DataGridView1.Item(2, nHole - 1).Value = modADIF.convertADIFTime(tTime)
                    DataGridView1.Item(3, nHole - 1).Value = odbcReader("COL_CALL").ToString.Trim
                    DataGridView1.Item(4, nHole - 1).Value = odbcReader("COL_BAND").ToString.Trim
                    DataGridView1.Item(5, nHole - 1).Value = odbcReader("COL_GRIDSQUARE").ToString.Trim

                    ' Counts holes filled, so at most 18. For example, 5 holes found among 400
                    ' records puts the bar at 5 / 400 * 100 = 1.25, stored as 1.
                    nCounter = nCounter + 1

                End If

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

                frmMain.statusRecords.Text = "Displaying " & nCounter.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

            Loop
        Catch ex As Exception

        End Try

        ' These lines are outside the Try, so they run even when the empty Catch has ended the
        ' scan early.
        odbcReader.Close()
        frmMain.statusPBar.Value = 100

    End Sub

    Private Sub processGrid()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_TIME_ON >= 20000601"

        sSQL = sSQL & " AND COL_GRIDSQUARE <> ''"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        sSQL = sSQL & " ORDER BY COL_GRIDSQUARE"

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Dim sDate As String
        Dim sEntity As String = Nothing

        Do While odbcReader.Read
            bResult = True

            sDate = odbcReader("COL_QSO_DATE")
            sEntity = odbcReader("COL_GRIDSQUARE").ToString.Trim.Substring(0, 4)

            'Check to see if Entity Exists already
            If SearchExisting(DataGridView1, 1, sEntity) = True Then
                'Exists....do not add to grid
                bResult = False
            End If

            'Did not find entry so add it to the grid.
            If bResult = True Then
                addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                           sEntity, _
                                           odbcReader("COL_CALL").ToString.Trim, _
                                           UCase(odbcReader("COL_BAND").ToString.Trim), _
                                           odbcReader("COL_MODE").ToString.Trim, _
                                           odbcReader("COL_COUNTRY").ToString.Trim, _
                                           modADIF.convertADIFDate(sDate))
                nDisplayed = DataGridView1.Rows.Count - 1

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()
            End If

            'Stop only if txtRecord has a value
            If txtRecords.Text <> Nothing Then
                'Stop if we have enough records
                If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                    Exit Do
                End If
            End If

            'Stop if all criteria met
            nCounter = nCounter + 1

            frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

        Loop

        'Update Progress to 100%
        frmMain.statusPBar.Value = 100

        'Close the reader
        odbcReader.Close()

    End Sub

    ''' <summary>
    ''' Keeps one contact per distinct band from contacts with a positive transmit power. It appends
    ''' a row the first time a band is seen and skips later contacts on the same band, so the grid
    ''' ends with one row per band found.
    ''' </summary>
    Private Sub process070QRPTriBand()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        ' COL_TX_PWR > 0 drops contacts logged with zero power before AddFilters adds the form's
        ' own power test from textPower and the power radio buttons.
        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20020101 AND COL_TX_PWR > 0"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070QRPTriBand: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = False
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                writeDebug("frm070: process070QRPTriBand: This Record Band -> " & odbcReader("COL_BAND").ToString.Trim, True)

                'Check to see if Entity Exists already
                If SearchExisting(DataGridView1, 3, odbcReader("COL_BAND").ToString) = False Then
                    bResult = True
                End If

                'Did not find entry so add it to the grid.
                If bResult = True Then
                    writeDebug("frm070: process070QRPTriBand: Add this record -> YES", True)
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    ' Values are given in the grid's column order: date, time, call, band. Call
                    ' and band are upper-cased before they are stored.
                    DataGridView1.Rows.Add(modADIF.convertADIFDate(sDate), _
                                           modADIF.convertADIFTime(tTime), _
                                           odbcReader("COL_CALL").ToString.Trim.ToUpper, _
                                           UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper)
                    nDisplayed = nDisplayed + 1

                    frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                Else
                    writeDebug("frm070: process070QRPTriBand: Add this record -> NO", True)
                End If

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit Do
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

            Loop

            'Update Progress to 100%
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Maple Leaf fills each province row once, using NoOpenRowForState to find rows still empty.
    ''' </summary>
    Private Sub processMapleLeaf()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"

        ' DXCC code '1' and a non-empty state narrow the scan to contacts that can match a
        ' province row.
        sSQL = sSQL & " AND COL_DXCC = '1' AND COL_STATE <> ''"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = False
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                'Check to see if State Exists already
                If NoOpenRowForState(odbcReader("COL_STATE").ToString) = False Then
                    bResult = True
                End If

                'Write the entry...but only to a row that has yet to get filled
                If bResult = True Then
                    'First find the correct state
                    For i = 0 To 9
                        If DataGridView1.Item(0, i).Value.ToString.Trim = odbcReader("COL_STATE").ToString.Trim Then
                            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                            ' The state match is case-insensitive under Option Compare Text, so
                            ' column 0 is rewritten in upper case. For example, "on" matches a row
                            ' "ON" and stores "ON".
                            DataGridView1.Item(0, i).Value = odbcReader("COL_STATE").ToString.Trim.ToUpper
                            DataGridView1.Item(1, i).Value = modADIF.convertADIFDate(sDate)
                            DataGridView1.Item(2, i).Value = modADIF.convertADIFTime(tTime)
                            DataGridView1.Item(3, i).Value = odbcReader("COL_CALL").ToString.Trim.ToUpper
                            DataGridView1.Item(4, i).Value = UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper
                            nDisplayed = nDisplayed + 1
                        End If
                    Next

                    frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

            Loop

            'Update Progress to 100%
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same first-contact-per-row scan as the Central America check, with a later start date and
    ''' thirteen DXCC codes. Each code maps to one of rows 0 to 12 in the order configureGrid added
    ''' the countries.
    ''' </summary>
    Private Sub process070SouthAmerican()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20100528"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070SouthAmerican: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                'First Area
                If odbcReader("COL_DXCC").ToString.Trim = "100" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 100 Match: Argentina", True)
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 100 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 0).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 100 Exist: YES -> No action needed", True)
                    End If

                    'Second Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "104" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 104 Match: Bolivia", True)
                    If DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 104 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 1).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 1).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 104 Exist: YES -> No action needed", True)
                    End If

                    'Third Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "108" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 108 Match: Brazil", True)
                    If DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 108 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 2).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 2).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 108 Exist: YES -> No action needed", True)
                    End If

                    'Fourth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "112" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 112 Match: Chile", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 112 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 3).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 3).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 112 Exist: YES -> No action needed", True)
                    End If

                    'Fifth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "116" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 116 Match: Colombia", True)
                    If DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 116 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 4).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 4).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 116 Exist: YES -> No action needed", True)
                    End If

                    'Sixth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "120" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 120 Match: Ecuador", True)
                    If DataGridView1.Item(1, 5).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 120 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 5).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 5).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 5).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 5).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 120 Exist: YES -> No action needed", True)
                    End If

                    'Seventh Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "63" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 63 Match: French Guiana", True)
                    If DataGridView1.Item(1, 6).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 63 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 6).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 6).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 6).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 6).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 63 Exist: YES -> No action needed", True)
                    End If

                    'Eighth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "129" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 129 Match: Guyana", True)
                    If DataGridView1.Item(1, 7).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 129 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 7).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 7).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 7).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 7).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 129 Exist: YES -> No action needed", True)
                    End If

                    'Ninth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "132" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 132 Match: Paraguay", True)
                    If DataGridView1.Item(1, 8).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 132 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 8).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 8).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 8).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 8).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 132 Exist: YES -> No action needed", True)
                    End If

                    'Tenth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "136" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 136 Match: Peru", True)
                    If DataGridView1.Item(1, 9).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 136 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 9).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 9).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 9).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 9).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 136 Exist: YES -> No action needed", True)
                    End If

                    'Eleventh Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "140" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC Match: Suriname", True)
                    If DataGridView1.Item(1, 10).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 140 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 10).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 10).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 10).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 10).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 140 Exist: YES -> No action needed", True)
                    End If

                    'Twelfth Area
                ElseIf odbcReader("COL_DXCC").ToString.Trim = "144" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 144 Match: Uruguay", True)
                    If DataGridView1.Item(1, 11).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 144 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 11).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 11).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 11).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 11).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 144 Exist: YES -> No action needed", True)
                    End If

                ElseIf odbcReader("COL_DXCC").ToString.Trim = "148" Then
                    writeDebug("frm070: process070SouthAmerican: DXCC 148 Match: Venezuela", True)
                    If DataGridView1.Item(1, 12).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 148 Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 12).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 12).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 12).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, 12).Value = odbcReader("COL_BAND").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070SouthAmerican: Data for DXCC 148 Exist: YES -> No action needed", True)
                    End If

                Else
                    writeDebug("frm070: process070SouthAmerican: DXCC Match: NONE (" & odbcReader("COL_DXCC").ToString & ") -> No action needed", True)
                End If

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit Do
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
            Loop
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Gives each WARC band three slots and fills them with the first three contacts returned on
    ''' that band. Contacts on other bands are logged and ignored.
    ''' </summary>
    Private Sub process070TriWARC()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010705"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070TriWARC: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                writeDebug("frm070 : process070TriWARC : Band for this record -> " & odbcReader("COL_BAND").ToString, True)

                ' The band text is upper-cased and trimmed before the test, so "12m " and "12M"
                ' both match.
                If odbcReader("COL_BAND").ToString.ToUpper.Trim = "12M" Then
                    writeDebug("frm070: process070TriWARC: BAND Match: 12M", True)
                    ' The cascade tries rows 0, 1 and 2 in turn and writes to the first one whose
                    ' date cell is still blank. A fourth 12M contact falls through to the log-only
                    ' Else.
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 12M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 0).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 12M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 1).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 12M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 2).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070TriWARC: Data for BAND 12M Exist: YES -> No action needed", True)
                    End If

                    'Second Area
                ElseIf odbcReader("COL_BAND").ToString.ToUpper.Trim = "17M" Then
                    writeDebug("frm070: process070TriWARC: BAND Match: 17M", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 17M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 3).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 17M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 4).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 5).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 17M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 5).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 5).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 5).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070TriWARC: Data for BAND 17M Exist: YES -> No action needed", True)
                    End If

                    'Third Area
                ElseIf odbcReader("COL_BAND").ToString.ToUpper.Trim = "30M" Then
                    writeDebug("frm070: process070TriWARC: BAND Match: 30M", True)
                    If DataGridView1.Item(1, 6).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 30M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 6).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 6).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 6).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 7).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 30M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 7).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 7).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 7).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    ElseIf DataGridView1.Item(1, 8).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070TriWARC: Data for BAND 30M Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 8).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, 8).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, 8).Value = odbcReader("COL_CALL").ToString.Trim
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070TriWARC: Data for BAND 30M Exist: YES -> No action needed", True)
                    End If

                Else
                    ' The log line records the DXCC value for a contact whose band matched none of
                    ' the three.
                    writeDebug("frm070: process070TriWARC: DXCC Match: NONE (" & odbcReader("COL_DXCC").ToString & ") -> No action needed", True)
                End If

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
                ' DoEvents runs here after the progress update rather than beside the status text,
                ' so the bar and the count repaint together once per contact.
                Application.DoEvents()

            Loop

            'Update Progress to 100%
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Collects distinct call signs from contacts past the start date plus the form's filters, with
    ''' textBand set to "12M" by configureSettings. It appends one row per new call until
    ''' txtRecords' count is reached. Exceptions are only logged, then Finally sets the bar to full
    ''' and releases the reader and command.
    ''' </summary>
    Private Sub process0701212()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010705" '070 Club opens

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process0701212: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = True

                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                writeDebug("frm070: process0701212M: BAND Match: 12M", True)

                'Check to see if Entity Exists already
                If SearchExisting(DataGridView1, 4, odbcReader("COL_CALL").ToString.Trim) = True Then
                    'Exists....do not add to grid
                    bResult = False
                End If

                If bResult = True Then
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    ' The Count cell gets Rows.Count as it stands before the add. In a grid that
                    ' keeps a blank new-row entry that is 1 for the first added row, 2 for the
                    ' second, and so on.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                           UCase(odbcReader("COL_BAND").ToString.Trim), _
                                           modADIF.convertADIFDate(sDate), _
                                           modADIF.convertADIFTime(tTime), _
                                           odbcReader("COL_CALL").ToString.Trim)

                    nCounter = nCounter + 1
                Else
                    writeDebug("frm070: process0701212M: Data for BAND 12M Exist: YES -> No action needed", True)
                End If

                ' The limit is checked after every contact, added or not. With txtRecords "12" the
                ' loop exits right after the 12th new call. If txtRecords is empty (All Records),
                ' Val gives 0 and the loop exits after the first contact.
                If nCounter >= Val(txtRecords.Text) Then
                    Exit Do
                End If

                frmMain.statusRecords.Text = "Displaying " & nCounter.ToString.PadLeft(5) & " Records"

                frmMain.statusPBar.Value = nDisplayed / nCounter * 100

                Application.DoEvents()
            Loop

        Catch ex As Exception
            writeDebug("frm070 : process0701212 : " & ex.Message, True)
        Finally
            ' Setting the bar to 100 in Finally covers the normal end, the early Exit Do and a
            ' logged exception alike.
            frmMain.statusPBar.Value = 100
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same distinct-call collection as process0701212 with a limit of 17 from configureSettings.
    ''' Here the status and progress are updated both before and after the limit test.
    ''' </summary>
    Private Sub process0701717()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010705" '070 Club opens

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process0701717: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = True

                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                'Check to see if Entity Exists already
                If SearchExisting(DataGridView1, 4, odbcReader("COL_CALL").ToString.Trim) = True Then
                    'Exists....do not add to grid
                    bResult = False
                End If

                If bResult = True Then
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                           UCase(odbcReader("COL_BAND").ToString.Trim), _
                                           modADIF.convertADIFDate(sDate), _
                                           modADIF.convertADIFTime(tTime), _
                                           odbcReader("COL_CALL").ToString.Trim)

                    nCounter = nCounter + 1
                End If

                frmMain.statusRecords.Text = "Displaying " & nCounter.ToString.PadLeft(5) & " Records"

                frmMain.statusPBar.Value = nDisplayed / nCounter * 100

                Application.DoEvents()


                If nCounter >= Val(txtRecords.Text) Then
                    Exit Do
                End If

                frmMain.statusRecords.Text = "Displaying " & nCounter.ToString.PadLeft(5) & " Records"

                frmMain.statusPBar.Value = nDisplayed / nCounter * 100

                Application.DoEvents()
            Loop

        Catch ex As Exception
            writeDebug("frm070 : process0701717 : " & ex.Message, True)
        Finally
            frmMain.statusPBar.Value = 100
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same distinct-call collection as process0701212, using the 30M band text and the limit of 30
    ''' set by configureSettings.
    ''' </summary>
    Private Sub process0703030()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010705" '070 Club opens

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process0703030: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                bResult = True

                Dim sDate As String = odbcReader("COL_QSO_DATE")
                Dim tTime As String = odbcReader("COL_TIME_ON")

                'Check to see if Entity Exists already
                If SearchExisting(DataGridView1, 4, odbcReader("COL_CALL").ToString.Trim) = True Then
                    'Exists....do not add to grid
                    bResult = False
                End If

                If bResult = True Then
                    addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                           UCase(odbcReader("COL_BAND").ToString.Trim), _
                                           modADIF.convertADIFDate(sDate), _
                                           modADIF.convertADIFTime(tTime), _
                                           odbcReader("COL_CALL").ToString.Trim)

                    nCounter = nCounter + 1
                End If

                If nCounter >= Val(txtRecords.Text) Then
                    Exit Do
                End If

                frmMain.statusRecords.Text = "Displaying " & nCounter.ToString.PadLeft(5) & " Records"

                frmMain.statusPBar.Value = nDisplayed / nCounter * 100

                Application.DoEvents()
            Loop

        Catch ex As Exception
            writeDebug("frm070 : process0703030 : " & ex.Message, True)
        Finally
            frmMain.statusPBar.Value = 100
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lower 48 fills each state row once from DXCC '291' contacts, using NoOpenRowForState to
    ''' find rows still empty.
    ''' </summary>
    Private Sub processLower48()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader
        Dim bResult As Boolean = False

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"

        ' The SQL excludes states HI and AK, so only contacts with DXCC code '291' and another
        ' non-blank state reach the row search.
        sSQL = sSQL & " AND COL_DXCC = '291' AND COL_STATE <> '' AND COL_STATE <> 'HI' AND COL_STATE <> 'AK'"

        'Add Filters for Mode, Band, Records, Power, and Logs
        sSQL = sSQL & AddFilters(Me)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        ' There is no Try around this loop. A reader or grid error propagates to btnProcess_Click,
        ' whose Finally re-enables the controls, but this reader is not closed on that path.
        Do While odbcReader.Read
            bResult = False

            Dim sDate As String = odbcReader("COL_QSO_DATE")
            Dim tTime As String = odbcReader("COL_TIME_ON")

            'Check to see if State Exists already
            If NoOpenRowForState(odbcReader("COL_STATE").ToString) = False Then
                bResult = True
            End If

            'Write the entry...but only to a row that has yet to get filled
            If bResult = True Then
                'First find the correct state
                For i = 0 To 47
                    If DataGridView1.Item(0, i).Value.ToString.Trim = odbcReader("COL_STATE").ToString.Trim Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        DataGridView1.Item(0, i).Value = odbcReader("COL_STATE").ToString.Trim.ToUpper
                        DataGridView1.Item(1, i).Value = modADIF.convertADIFDate(sDate)
                        DataGridView1.Item(2, i).Value = modADIF.convertADIFTime(tTime)
                        DataGridView1.Item(3, i).Value = odbcReader("COL_CALL").ToString.Trim.ToUpper
                        DataGridView1.Item(4, i).Value = UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper
                        nDisplayed = nDisplayed + 1
                    End If
                Next

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

            End If

            'Stop only if txtRecord has a value
            If txtRecords.Text <> Nothing Then
                'Stop if we have enough records
                If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                    Exit Do
                End If
            End If

            'Stop if all criteria met
            nCounter = nCounter + 1

            frmMain.statusPBar.Value = nCounter / nTotalRecords * 100

        Loop

        'Update Progress to 100%
        frmMain.statusPBar.Value = 100

        'Close the reader
        odbcReader.Close()

    End Sub


    ''' <summary>
    ''' Same first-contact-per-row scan as processWALCNA for eight Australian states. Each needs the
    ''' state text plus DXCC code '150', and a row counts as filled once its call cell (column 1) is
    ''' set.
    ''' </summary>
    Private Sub process070WkdAllOz()
        Dim sSQL As String = Nothing
        Dim nTotalRecords As Long = countRecords(False)
        Dim nCounter As Long = 0
        Dim nDisplayed As Long = 0

        Dim odbcReader As Odbc.OdbcDataReader

        sSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20000601"

        sSQL = sSQL & AddFilters(Me)

        writeDebug("frm070: process070WkdAllOz: SQL String -> " & sSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(sSQL, odbcConn)
        odbcReader = odbcCmd.ExecuteReader

        Try
            Do While odbcReader.Read
                Dim sDate As String = odbcReader("COL_QSO_DATE")

                ' The DXCC check keeps the shared abbreviations "WA" and "SA" here from matching
                ' contacts logged with those states under another country.
                If odbcReader("COL_STATE").ToString.Trim = "WA" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: WA", True)
                    If DataGridView1.Item(1, 0).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State WA Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 0).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 0).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 0).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State WA Exist: YES -> No action needed", True)
                    End If

                    'Second Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "SA" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: SA", True)
                    If DataGridView1.Item(1, 1).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State SA Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 1).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 1).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 1).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State SA Exist: YES -> No action needed", True)
                    End If

                    'Third Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "QLD" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: QLD", True)
                    If DataGridView1.Item(1, 2).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State QLD Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 2).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 2).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 2).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State QLD Exist: YES -> No action needed", True)
                    End If

                    'Fourth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "NSW" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: NSW", True)
                    If DataGridView1.Item(1, 3).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State NSW Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 3).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 3).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 3).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State NSW Exist: YES -> No action needed", True)
                    End If

                    'Fifth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "VIC" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: VIC", True)
                    If DataGridView1.Item(1, 4).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State VIC Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 4).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 4).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 4).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State VIC Exist: YES -> No action needed", True)
                    End If

                    'Sixth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "TAS" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: TAS", True)
                    If DataGridView1.Item(1, 5).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State TAS Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 5).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 5).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 5).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State TAS Exist: YES -> No action needed", True)
                    End If

                    'Seventh Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "NT" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: NT", True)
                    If DataGridView1.Item(1, 6).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State NT Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 6).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 6).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 6).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State NT Exist: YES -> No action needed", True)
                    End If

                    'Eighth Area
                ElseIf odbcReader("COL_STATE").ToString.Trim = "ACT" And odbcReader("COL_DXCC").ToString.Trim = "150" Then
                    writeDebug("frm070: process070WkdAllOz: State Match: ACT", True)
                    If DataGridView1.Item(1, 7).Value = Nothing Then
                        addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frm070: process070WkdAllOz: Data for State ACT Exist: NO -> Adding", True)
                        DataGridView1.Item(1, 7).Value = odbcReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 7).Value = odbcReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(3, 7).Value = modADIF.convertADIFDate(sDate)
                        nDisplayed = nDisplayed + 1
                    Else
                        writeDebug("frm070: process070WkdAllOz: Data for State ACT Exist: YES -> No action needed", True)
                    End If

                Else
                    writeDebug("frm070: process070WkdAllOz: State Match: NONE (" & odbcReader("COL_STATE").ToString & ") -> No action needed", True)
                End If

                frmMain.statusRecords.Text = "Displaying " & nDisplayed.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

                'Stop only if txtRecord has a value
                If txtRecords.Text <> Nothing Then
                    'Stop if we have enough records
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If

                'Stop if all criteria met
                nCounter = nCounter + 1

                frmMain.statusPBar.Value = nCounter / nTotalRecords * 100
            Loop
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odbcReader.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the form whenever it is resized, except while minimized. The grid fills the space
    ''' below a 100-pixel strip, and the filter group boxes sit in a row across the top.
    ''' </summary>
    Private Sub frm070_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            DataGridView1.Top = 100
            ' Height and width follow the form, less fixed margins for the filter strip, borders
            ' and status area. For example, a form 800 pixels tall gives a grid 650 pixels high.
            DataGridView1.Height = Me.Height - 150

            DataGridView1.Width = Me.Width - 35

            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50

            txtRecords.Top = 20
            txtRecords.Left = 10

            ' Centers the button on the text box's row. For example, a 23-pixel button beside a
            ' 20-pixel box gives Top = 20 - 1.5 = 18.5, which rounds to even as 18.
            btnAllRecords.Top = 20 - (btnAllRecords.Height - txtRecords.Height) / 2
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

            groupBand.Top = 5
            ' Each group starts 10 pixels right of the previous one. With the widths set here,
            ' Band is at 140, Mode at 270, Power at 400, QSL at 560 (400 + 150 + 10) and Operator
            ' at 700.
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10
            groupBand.Width = 120
            groupBand.Height = 50

            textBand.Top = 20
            textBand.Left = 10

            btnClearBand.Top = 20 - (btnClearBand.Height - textBand.Height) / 2
            btnClearBand.Left = textBand.Left + textBand.Width + 5

            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10
            groupMode.Width = 120
            groupMode.Height = 50

            textMode.Top = 20
            textMode.Left = 10

            btnClearMode.Top = 20 - (btnClearMode.Height - textMode.Height) / 2
            btnClearMode.Left = textMode.Left + textMode.Width + 5

            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10
            groupPower.Width = 150
            groupPower.Height = 90

            textPower.Top = 20
            textPower.Left = 10

            btnClearPower.Top = 20 - (btnClearPower.Height - textPower.Height) / 2
            btnClearPower.Left = textPower.Left + textPower.Width + 5

            groupQSL.Top = 5
            groupQSL.Left = groupPower.Left + groupPower.Width + 10
            groupQSL.Width = 130
            groupQSL.Height = 90

            groupOperator.Top = 5
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

            ' The extra -2 raises the Process button two pixels above the centered position beside
            ' the award list. The URL button then shares its Top.
            btnProcess.Top = cmbAwards.Top - (btnProcess.Height - cmbAwards.Height) / 2 - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            ' The main form's progress bar width is reset on each resize of this form, not only
            ' once at load.
            frmMain.statusPBar.Width = 200
        End If
    End Sub

    ''' <summary>
    ''' An empty txtRecords turns off the "Rows.Count &gt; limit" stop in the fixed-row and QRP
    ''' checks. In the 12/12M, 17/17M and 30/30M checks it becomes a limit of 0.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        txtRecords.Text = Nothing
    End Sub

    ''' <summary>
    ''' Returns False when some row has strState in column 0 and an empty column 2 (the Time On
    ''' cell), which tells the caller that row may still be filled. It returns True when the state
    ''' has no row or its row is already filled, so callers test for False.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        Dim bResult As Boolean

        Dim strQSO_DATE As String = Nothing

        ' The bound leaves out the grid's last row. In a grid that lets users add rows, that is
        ' the blank new-row entry, whose Nothing cell values would make ToString throw.
        For i = 0 To DataGridView1.Rows.Count - 2
            ' Column 2 is the Time On cell in the Lower 48 and Maple Leaf layouts. Its ToString
            ' relies on each scanned row's cells holding a value, not Nothing.
            strQSO_DATE = DataGridView1.Item(2, i).Value.ToString.Trim
            ' strState is upper-cased but not trimmed, while the cell text is trimmed. Under
            ' Option Compare Text the match ignores case either way.
            If strState.ToUpper = DataGridView1.Item(0, i).Value.ToString.Trim And strQSO_DATE = Nothing Then
                'State is found in Grid so is present
                bResult = False
                ' The jump exits at the first open row for the state, so a later duplicate row is
                ' never reached.
                GoTo END_FUNCTION
            End If
        Next i

        'If we are here then it did not find it, so we want to add it
        bResult = True

END_FUNCTION:

        NoOpenRowForState = bResult
    End Function

    ''' <summary>
    ''' When attached to a KeyPress event, it swallows every key except the digits and Backspace by
    ''' setting Handled, which keeps letters out of the record-limit box.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Chr(Keys.Back) gives the Backspace character, so it stays editable. IndexOf returns -1
        ' for any key not found in the allowed string.
        If ("0123456789" & Chr(Keys.Back)).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub frm070_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Shows and maximizes the form before the slower setup below, so the user sees a full-size
        ' window while the award list and first grid are built.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' PSK31 is the default mode filter, set before Populate_Awards triggers configureGrid and
        ' configureSettings, neither of which touches textMode.
        textMode.Text = "PSK31"

        ' The shared operator list is stored with "|" between entries. Replacing it with line
        ' breaks shows one operator per line in the multiline box.
        textOperator.Text = operatorList.Replace("|", vbNewLine)

        Populate_Awards()
        ' Populate_Awards selects the first award, which builds its grid through
        ' SelectedIndexChanged. setMainMenu then receives this form's "070club" key.
        setMainMenu("070club")

        frmMain.statusDatabase.Text = statDatabase
    End Sub

    ''' <summary>
    ''' Clearing a filter box changes only the form state that AddFilters(Me) reads the next time a
    ''' process method runs.
    ''' </summary>
    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        textBand.Clear()
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        textMode.Clear()
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        textPower.Clear()
    End Sub

    ''' <summary>
    ''' urlToOpen was set by the last cmbAwards_SelectedIndexChanged, and this button is enabled
    ''' only when that value was non-blank.
    ''' </summary>
    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

    ''' <summary>
    ''' Maps a grid square to a PSK Golf hole number by reading 070pskgolf.txt. Each line holds a
    ''' hole number followed by comma-separated two-character fields. The first line listing the
    ''' square's leading two characters wins, and the hole text is returned for Val to convert.
    ''' </summary>
    Private Function podxsCheckHole(grid As String) As String
        writeDebug("frm070 : podxsCheckHole -> Started", True)
        writeDebug("frm070 : podxsCheckHole : grid -> " & grid, True)

        Dim line() As String
        Dim hole As String = Nothing

        ' Only the first two characters take part. For example, "AB12cd" becomes "AB", and any
        ' square in that field matches the same hole. A square shorter than two characters makes
        ' Substring throw back into the caller.
        grid = grid.Trim.Substring(0, 2).ToUpper
        writeDebug("frm070 : podxsCheckHole : Check if pskgolf support file exists -> " & datapath & "\070pskgolf.txt", True)
        If IO.File.Exists(datapath & "\070pskgolf.txt") = False Then
            writeDebug("frm070 : podxsCheckHole : pskgolf support file exists -> NO", True)
            ' Assigning 0 to the String result returns "0", which Val turns into 0 and the
            ' caller's range test rejects.
            podxsCheckHole = 0 'Just a pick up on an error as the find does not exist.
            Exit Function
        End If

        writeDebug("frm070 : podxsCheckHole : pskgolf support file exists -> YES", True)

        writeDebug("frm070 : podxsCheckHole : Opening pskgolf support file", True)
        ' The file is opened and read from the top on every call, so each contact scanned in
        ' process070PSKGolf costs one pass over the file.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(datapath & "\070pskgolf.txt")

        writeDebug("frm070 : podxsCheckHole : Opening pskgolf support file -> Opened", True)

        Do While sr.Peek() <> -1

            ' line(0) is taken as the hole. For example, a line "7,AB,CD" maps both "AB" and "CD"
            ' to hole "7".
            line = sr.ReadLine.Split(",")
            hole = line(0)

            'Look over every grid on this line for a match
            For Each compareGrid As String In line
                If grid.ToUpper = compareGrid.ToUpper Then
                    writeDebug("frm070 : podxsCheckHole : GRID match found -> " & grid & " = " & compareGrid.ToUpper & " : Hole = " & hole, True)
                    ' The reader is disposed before returning so the file is not left open for the
                    ' next call.
                    sr.Dispose()
                    Return hole
                End If
            Next
        Loop
        sr.Dispose()
        writeDebug("frm070 : podxsCheckHole : Unable to find grid match -> " & grid, True)
        ' Nothing means no line listed the field; Val(Nothing) gives 0 in the caller, so the
        ' contact is skipped.
        Return Nothing

    End Function

    ''' <summary>
    ''' Normalizes the band text when the box loses focus. checkBand returns the accepted form of
    ''' the band text, or "ERR" for text it rejects.
    ''' </summary>
    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        writeDebug("frm070 : textBand -> Lost Focus", True)
        writeDebug("frm070 : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        Dim sResult As String = checkBand(textBand.Text)

        ' On success the box is overwritten with checkBand's form of the text. On "ERR" the user's
        ' text is left in place and echoed in the error message.
        If sResult <> "ERR" Then
            textBand.Text = sResult
            writeDebug("frm070 : textBand_LostFocus : Setting textBand value -> " & sResult, True)
        Else
            writeDebug("frm070 : textBand_LostFocus : Invalid Band Entered -> " & sResult, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the operator box changes only the form state that AddFilters(Me) receives on the
    ''' next run.
    ''' </summary>
    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub
End Class
