Option Compare Text

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.Odbc

''' <summary>
''' The 10-10 award form. It searches the contacts log over ODBC and keeps each award's used list
''' through the OLE DB connection usedConn.
''' </summary>
Public Class frm1010

    Private oStringFormat As StringFormat
    Private oStringFormatComboBox As StringFormat

    Private oButton As Button
    Private oCheckbox As CheckBox
    Private oComboBox As ComboBox

    Private nTotalWidth As Int16
    Private nRowPos As Int16
    Private NewPage As Boolean
    Private nPageNo As Int16
    Private Header As String = Nothing

    Private sUserName As String = Nothing

    ''' <summary>
    ''' Runs once when the form opens. It shows and maximizes the form, loads the operator box,
    ''' fills the award and QSL lists, and then sets the main form's status text and used-list
    ''' menus. The award list is filled before the menu lines at the end, so those lines, not the
    ''' configureOptions call made for the first award, decide the final state of
    ''' TenTenUsedToolStripMenuItem.
    ''' </summary>
    Private Sub frm1010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        setMainMenu("tenten")

        ' The band box starts at 10M on every new form, and btnClearBand_Click empties it. The box
        ' sits in the filter group that frm1010_Resize lays out, and every award routine passes
        ' the whole form to AddFilters when it builds its query.
        textBand.Text = "10M"

        ' Show and maximize run before Populate_Awards, so the grid for the first award is built
        ' on a form already at full size. The WindowState change also raises frm1010_Resize, which
        ' places the filter groups and buttons.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized

        ' The stored operator list is separated by "|". It is shown one operator per line.
        textOperator.Text = operatorList.Replace("|", vbCrLf)

        disableUsedLists()

        ' Populate_Awards must run before anything reads cmbAwards.SelectedIndex. It also runs
        ' before Populate_QSLType has added its entries. That order works only because the first
        ' award, Bar, leaves cmbQSLType alone in configureOptions. If an award that sets
        ' cmbQSLType.SelectedIndex = 1 were first in the list, that line would throw at this
        ' point.
        Populate_Awards()
        Populate_QSLType(cmbQSLType)

        frmMain.statusDatabase.Text = statDatabase

        ' These lines run after Populate_Awards, so any value configureOptions gave
        ' TenTenUsedToolStripMenuItem for the first award is replaced by True here. The Ignore
        ' Used check mark read from the registry is what the process routines consult before they
        ' search a used list.
        With frmMain
            .TenTenUsedToolStripMenuItem.Enabled = True
            ' The stored registry value must convert to Boolean when assigned to Checked.
            .TenTenIgnoreUsedListsToolStripMenuItem.Checked = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 Ignore Used", sErr)
            .UsedListsToolStripMenuItem.Enabled = True
            .TenTenUsedToolStripMenuItem.Enabled = True
        End With


    End Sub

    ''' <summary>
    ''' The order of these items is part of the contract. addToUsed, ViewUsedList and
    ''' AddToolStripMenuItem_Click pick tables and columns by SelectedIndex, so inserting or moving
    ''' an entry changes which used list they touch.
    ''' </summary>
    Private Sub Populate_Awards()

        cmbAwards.Items.Add("Bar Awards")
        cmbAwards.Items.Add("Continents Award")
        cmbAwards.Items.Add("Counties Award")
        cmbAwards.Items.Add("Countries Award")
        cmbAwards.Items.Add("CW Award")
        cmbAwards.Items.Add("Digital Award")
        cmbAwards.Items.Add("Mobile Contact Award")
        cmbAwards.Items.Add("Mobile WAS Award")
        cmbAwards.Items.Add("WPX (Prefix) Award")
        cmbAwards.Items.Add("VP Contact Award")
        cmbAwards.Items.Add("VP Worked All States (WAS) Award")
        cmbAwards.Items.Add("Worked All States (WAS) Award")
        cmbAwards.Items.Add("Meet the Volunteers")
        cmbAwards.Items.Add("Anniversary QSO Party")

        ' Setting SelectedIndex raises SelectedIndexChanged, which builds the grid and options for
        ' the first award before the form finishes loading.
        cmbAwards.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' Starts a search. Control passes through the date checks, a reset of the export list and
    ''' status text, and configureGrid, then goes to the one process routine that matches the
    ''' selected award text. The button and the award combo are locked for the run and unlocked in
    ''' Finally, whether or not the routine throws.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click

        ' Every award query filters on the 10-10 date, so nothing runs until it is set.
        If checkTenTenDate() = False Then
            MessageBox.Show("You must set the Ten Ten Date in the Configuration", "Award Tracker - Notice", MessageBoxButtons.OK)
            ' When a date is missing, the other child forms are hidden and the configuration form
            ' opens inside frmMain. The method then returns before any grid or export state is
            ' touched.
            hideAllForms()
            frmConfigure.MdiParent = frmMain
            frmConfigure.Show()
            Exit Sub
        End If

        ' The VP awards also need the VP date, which processVPBar and processVPWAS use in place of
        ' the 10-10 date.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "VP Contact Award" And checkVPDate() = False Then
            MessageBox.Show("You must set the VP Date in the Configuration", "Award Tracker - Notice", MessageBoxButtons.OK)
            hideAllForms()
            frmConfigure.MdiParent = frmMain
            frmConfigure.Show()
            Exit Sub
        End If

        ' And does not short-circuit in VB, so checkVPDate runs on every click in both VP tests,
        ' even when another award is selected. Its result only stops the search for the two VP
        ' awards.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "VP Worked All States (WAS) Award" And checkVPDate() = False Then
            MessageBox.Show("You must set the VP Date in the Configuration", "Award Tracker - Notice", MessageBoxButtons.OK)
            hideAllForms()
            frmConfigure.MdiParent = frmMain
            frmConfigure.Show()
            Exit Sub
        End If

        ' Cleared before each run; the process routines add primary keys to it through
        ' addToExport.
        ADIFRecords = Nothing

        ' Cleared here, then set to "Displaying 0 Records" by configureGrid and updated row by row
        ' by the process routine.
        frmMain.statusRecords.Text = Nothing

        writeDebug("frm1010 : btnProcess_Click : cmbAwards Selected Text -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)

        ' Rebuilding the columns also drops every row. The continents and WAS awards therefore
        ' skip Rows.Clear, because configureGrid has just added their fixed rows.
        configureGrid()

        ' The process routines call Application.DoEvents inside their read loops. Locking these
        ' two controls stops a second click from starting a search in the middle of a read loop.
        ' It also stops an award change, which would rebuild the grid through
        ' SelectedIndexChanged, from happening mid-loop.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' Option Compare Text makes these string cases ignore letter case, but otherwise the
            ' text must match an entry in Populate_Awards exactly. An item with no matching case
            ' runs no routine and sets no ADIFTitle.
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "Bar Awards"
                    DataGridView1.Rows.Clear()
                    processBar()
                    ' ADIFTitle is assigned only after the routine returns. If the routine throws,
                    ' the exception leaves through Finally and ADIFTitle keeps the value it had
                    ' before this click.
                    ADIFTitle = "10-10 - Bar"
                Case "Continents Award"
                    processContinents()
                    ADIFTitle = "10-10 - Worked all Continents"
                Case "Counties Award"
                    DataGridView1.Rows.Clear()
                    processCounties()
                    ADIFTitle = "10-10 - US Counties"
                Case "Countries Award"
                    DataGridView1.Rows.Clear()
                    processCountries()
                    ADIFTitle = "10-10 - Countries"
                Case "CW Award"
                    DataGridView1.Rows.Clear()
                    processCW()
                    ADIFTitle = "10-10 - CW Award"
                Case "Digital Award"
                    DataGridView1.Rows.Clear()
                    processDigital()
                    ADIFTitle = "10-10 - Digital Award"
                Case "Mobile Contact Award"
                    DataGridView1.Rows.Clear()
                    processMobile()
                    ADIFTitle = "10-10 - Mobile Contact Award"
                Case "Mobile WAS Award"
                    processMobileWAS()
                    ADIFTitle = "10-10 - Mobile WAS"
                Case "OM/XYL Award"
                    ADIFTitle = "10-10 - OM/XYL"
                Case "WPX (Prefix) Award"
                    DataGridView1.Rows.Clear()
                    processWPX()
                    ADIFTitle = "10-10 - WPX Award"
                Case "VP Contact Award"
                    DataGridView1.Rows.Clear()
                    processVPBar()
                    ADIFTitle = "10-10 - VP Contact Award"
                Case "VP Worked All States (WAS) Award"
                    processVPWAS()
                    ADIFTitle = "10-10 - VP Worked All States"
                Case "Worked All States (WAS) Award"
                    processWAS()
                    ADIFTitle = "10-10 - Worked All States"
                Case "Meet the Volunteers"
                    processMeetVol()
                    ADIFTitle = "10-10 - Meet the Volunteers"
                Case "Anniversary QSO Party"
                    processAnniversary()
                    ADIFTitle = "10-10 - Anniversary QSO Party"
            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs at start-up, when Populate_Awards sets index 0, and again after each change by the
    ''' user. It rebuilds the empty grid, resets the options for the award, and looks up that
    ''' award's web page so that btnAwardUrl can open it.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged

        ' Leaving the used-list view: once the combo changes, the grid holds award results again,
        ' so adding to the used list is allowed.
        showUsedList = False

        writeDebug("frm1010 : cmbAwards_SelectedIndexChanged : Execute -> configureGrid", True)
        ' configureGrid runs before configureOptions. Both call countUsed, so a used list that is
        ' not a multiple of 100 has already raised its warning before the limit defaults are
        ' chosen.
        configureGrid()
        writeDebug("frm1010 : cmbAwards_SelectedIndexChanged : Execute -> configureOptions", True)
        configureOptions()

        ' The award URL is stored per award under its combo text. Renaming an item in
        ' Populate_Awards breaks the lookup.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\Ten-Ten\", cmbAwards.Text, sErr)
        ' Disabled first, so the button can only be enabled by a non-blank URL read for the
        ' current award. It never stays enabled from the previous award when this lookup fails.
        btnAwardUrl.Enabled = False
        Try
            ' ReadRegValue can give Nothing. Trim then throws, and the Catch leaves the button
            ' disabled.
            If urlToOpen.Trim <> vbNullString Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frm1010 : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid columns for the selected award and sets its page header. Several other
    ''' places depend on the column order set here: each process routine's Rows.Add and cell writes,
    ''' the SearchExisting column numbers, and the column that addToUsed reads. A column moved here
    ''' must be moved in all of those places too. For the continents and WAS awards, this method
    ''' also adds the fixed rows that the routines fill in place.
    ''' </summary>
    Private Sub configureGrid()

        ' Called on every award change and every search, so the form is forced back to maximized
        ' each time.
        WindowState = FormWindowState.Maximized

        ' Reset here as well as in SelectedIndexChanged, because btnProcess_Click calls this
        ' method directly, possibly after ViewUsedList has set the flag.
        showUsedList = False
        ' Only the Bar award below sets a fixed-width header.
        fixedWidthHeader = Nothing

        ' The count starts at zero for the new layout. The process routines overwrite it as they
        ' add rows.
        frmMain.statusRecords.Text = "Displaying 0 Records"

        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.Refresh()

        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

            Case "Bar Awards"
                pageHeader = "10-10 - Bar Awards "
                ' Each header line is two 40-wide fields, matching the 80-character rule lines.
                fixedWidthHeader = "APPLICATION FOR 10-10 BAR AWARD" & vbCrLf & StrDup(80, "-") & vbCrLf & vbCrLf &
                    createFixedWidth("Name: Name Here", 40) & createFixedWidth("Addr1: " & appOpAddress1, 40) & vbCrLf &
                    createFixedWidth("Call: " & appDebugCall, 40) & createFixedWidth("Addr2: " & appOpCity & ", " & appOpState & "  " & appOpZp & vbCrLf, 40) &
                    createFixedWidth("10-10: " & tentenNumber, 40) & createFixedWidth("Date : 0000-00-00", 40) & vbCrLf &
                    createFixedWidth("Email: " & appDebugEmail, 80) & vbCrLf &
                    createFixedWidth("Application for the 0000 Bar Award / Endorsement", 80) & vbCrLf &
                    StrDup(80, "-") & vbCrLf & vbCrLf &
                    "Record, Ten-Ten Number, Call Sign, Operator Name, DX Country or STate, QSO Date" & vbCrLf &
                    StrDup(80, "-") & vbCrLf
                ' Bar layout. Column 1 holds the 10-10 number. processBar checks it for duplicates
                ' and addToUsed copies it into bar_used, so it must stay at index 1. processBar's
                ' Rows.Add passes six values in this order.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "DX Country or State")
                DataGridView1.Columns.Add("date", "Date")
                ' Used lists are expected to grow in blocks of 100 claimed entries. Any other
                ' count only produces a warning, and the grid is still built.
                If countUsed("BAR") Mod 100 <> 0 Then
                    MessageBox.Show("Your BAR used list is not a multiple of 100. Your list contains " & countUsed("BAR") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            ' Continents layout. processContinents writes columns 1 to 5 by cell index, not by
            ' name. Column 2 holds the call sign, which it tests to count the continents that were
            ' filled.
            Case "Continents Award"

                pageHeader = "10-10 - Continents (WAC)"
                DataGridView1.Columns.Add("call", "Continent")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "QTH")
                DataGridView1.Columns.Add("date", "Date")
                ' processContinents writes into rows 0 to 5 by position, so these six rows must
                ' stay in this order. The blank strings give columns 1 to 4 a value, so the
                ' filled-count loop can call ToString on column 2 without a null check.
                DataGridView1.Rows.Add("Africa", "", "", "", "")
                DataGridView1.Rows.Add("Asia", "", "", "", "")
                DataGridView1.Rows.Add("Europe", "", "", "", "")
                DataGridView1.Rows.Add("North America", "", "", "", "")
                DataGridView1.Rows.Add("Oceania", "", "", "", "")
                DataGridView1.Rows.Add("South America", "", "", "", "")

            Case "Counties Award"

                pageHeader = "10-10 - Counties"
                ' Counties layout. The "STATE, COUNTY" key goes in column 4. processCounties
                ' checks it for duplicates there, and addToUsed reads it from there for cnty_used.
                ' The 10-10 number sits in column 2.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Name")
                DataGridView1.Columns.Add("name", "County")
                DataGridView1.Columns.Add("country", "Date")
                If countUsed("COUNTY") Mod 100 <> 0 Then
                    MessageBox.Show("Your counties used list is not a multiple of 100. Your list contains " & countUsed("COUNTY") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "Countries Award"

                pageHeader = "10-10 - Countries"
                ' Countries layout. Column 3 holds the country name, which processCountries uses
                ' for duplicates and addToUsed stores in country_used. Here the 10-10 number is
                ' the last column, index 5.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Name")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                If countUsed("COUNTRY") Mod 100 <> 0 Then
                    MessageBox.Show("Your countries used list is not a multiple of 100. Your list contains " & countUsed("COUNTRY") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "CW Award"

                pageHeader = "10-10 - CW Award"
                ' CW layout. The 10-10 number is in column 2, the index that processCW searches
                ' for duplicates and that addToUsed reads for cw_used.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("name", "Name")
                DataGridView1.Columns.Add("country", "DX Country or State")
                DataGridView1.Columns.Add("date", "Date")
                If countUsed("CW") Mod 100 <> 0 Then
                    MessageBox.Show("Your CW used list is not a multiple of 100. Your list contains " & countUsed("CW") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "Digital Award"

                pageHeader = "10-10 - Digital Award"
                ' Digital layout. It has the same first six columns as CW, with the 10-10 number
                ' at index 2, plus a seventh column for the mode. processDigital therefore passes
                ' seven values per row.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "DX Country or State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("mode", "Digital Mode")
                If countUsed("DIGITAL") Mod 100 <> 0 Then
                    MessageBox.Show("Your digital used list is not a multiple of 100. Your list contains " & countUsed("DIGITAL") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "Great Britain 10-10 Counties and Regions Certificate"
                pageHeader = "10-10 - Great Britian Counties"
            Case "Lucky 13 Certificate"
                pageHeader = "10-10 - Lucky 13 Certificate"
            Case "Mobile Contact Award"

                pageHeader = "10-10 - Mobile Contact"
                ' Mobile Contact layout. Unlike CW and Digital, the 10-10 number is at index 1,
                ' which is the index that processMobile and addToUsed use for this award.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Name")
                DataGridView1.Columns.Add("country", "State/Country")
                DataGridView1.Columns.Add("date", "Date")
                If countUsed("MOBILE") Mod 100 <> 0 Then
                    MessageBox.Show("Your mobile used list is not a multiple of 100. Your list contains " & countUsed("MOBILE") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "Mobile WAS Award"

                pageHeader = "10-10 - Mobile Worked all States (WAS)"
                ' Mobile WAS layout. The search does not add rows. addStates adds the state rows
                ' once the columns exist, and processMobileWAS then writes columns 1 to 4 of those
                ' rows in place.
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("country", "Name,Town,State & Country")
                DataGridView1.Columns.Add("date", "Date")
                addStates(DataGridView1, Nothing)

            Case "OM/XYL Award"

                pageHeader = "10-10 - OM/XYL Award"
                DataGridView1.Columns.Add("omtenten", "OM Ten Ten")
                DataGridView1.Columns.Add("xyltenten", "XYL Ten Ten")
                DataGridView1.Columns.Add("omcall", "OM Call Sign")
                DataGridView1.Columns.Add("xylcall", "XYL Call Sign")
                DataGridView1.Columns.Add("omname", "OM Name")
                DataGridView1.Columns.Add("xylname", "XYL Name")
                DataGridView1.Columns.Add("date", "Date")

            Case "WPX (Prefix) Award"

                pageHeader = "10-10 - Prefix (WPX)"
                ' WPX layout. The prefix is in column 5, where processWPX checks for duplicates
                ' and addToUsed reads the value for wpx_used. The first column is headed "WPX #"
                ' but gets the same running record number as the other lists.
                DataGridView1.Columns.Add("rec", "WPX #")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("country", "DX Country")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("pfx", "PFX")
                If countUsed("WPX") Mod 100 <> 0 Then
                    MessageBox.Show("Your WPX used list is not a multiple of 100. Your list contains " & countUsed("WPX") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "VP Contact Award"

                pageHeader = "10-10 - VP Contact Award"
                ' VP Contact layout. Column 1 holds the VP number, read from the column named in
                ' the registry. processVPBar checks for duplicates there, and addToUsed stores
                ' that value in vp_used.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("vp", "VP Number")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Name")
                DataGridView1.Columns.Add("country", "State/Country")
                DataGridView1.Columns.Add("date", "Date")
                If countUsed("VP") Mod 100 <> 0 Then
                    MessageBox.Show("Your VP used list is not a multiple of 100. Your list contains " & countUsed("VP") & " entries and should be corrected.", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Case "VP Worked All States (WAS) Award"

                pageHeader = "10-10 - VP Worked all States (WAS)"
                ' VP WAS layout. Column 1 is the VP number, so for this award the blank-cell test
                ' in NoOpenRowForState looks at the VP number, while for the other two WAS awards
                ' it looks at the call sign. The call sign moves to column 3 and the name to
                ' column 4.
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("vp", "VP Number")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("country", "Name")
                DataGridView1.Columns.Add("date", "Date")
                addStates(DataGridView1, Nothing)

            Case "Worked All States (WAS) Award"

                pageHeader = "10-10 - Worked All States (WAS)"
                ' WAS layout, the same five columns as Mobile WAS. processWAS and
                ' NoOpenRowForState both read the state from column 0 and treat a blank column 1
                ' as a state not yet worked.
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("country", "Name,Town,State & Country")
                DataGridView1.Columns.Add("date", "Date")
                addStates(DataGridView1, Nothing)

            Case "Meet the Volunteers"

                pageHeader = "10-10 - Meet the Volunteers"
                ' The Meet the Volunteers layout, and the Anniversary layout below it, match the
                ' Bar layout column for column. The 10-10 number is at index 1, where their
                ' routines check for duplicates.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "DX Country or State")
                DataGridView1.Columns.Add("date", "Date")

            Case "Anniversary QSO Party"

                pageHeader = "Anniversary QSO Party"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("ten_ten", "Ten Ten Number")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "DX Country or State")
                DataGridView1.Columns.Add("date", "Date")

            ' Reached by any combo text that has no case above, for example after an entry in
            ' Populate_Awards is renamed. The grid is then left with no columns.
            Case Else
                writeDebug("frm1010 : configureGrid : Notice -> The selected award is not yet available in Award Tracker", True)
                MessageBox.Show("The selected award is not yet available in Award Tracker", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select

    End Sub

    ''' <summary>
    ''' Sets the per-award defaults that do not live in the grid: the records limit, the used-list
    ''' menu item and the QSL type. It runs right after configureGrid on every award change, so
    ''' limits based on countUsed reflect the used tables at the moment the award is selected.
    ''' Adding to a used list later does not change the limit until the award is selected again.
    ''' </summary>
    Private Sub configureOptions()

        ' Both groups are disabled before the branches run, and no branch below sets either one
        ' back to True. The QSL group and the power group therefore stay disabled whichever award
        ' is chosen. chkQSL_RCVD is also unchecked each time.
        groupQSL.Enabled = False
        chkQSL_RCVD.Checked = False

        groupPower.Enabled = False

        ' Sets the default record limit for each award. An empty box means no limit, as the WAS
        ' and continents awards use.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "Bar Awards" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            ' The Integer 100 is stored as the text "100". The read loops stop once Rows.Count
            ' exceeds this value. Rows.Count includes the blank new-row line, so a limit of 100
            ' ends the loop right after the hundredth data row, when Rows.Count is 101.
            txtRecords.Text = 100
            groupQSL.Enabled = False
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Continents Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            ' Needs Populate_QSLType to have added at least two entries, or setting index 1
            ' throws.
            cmbQSLType.SelectedIndex = 1
            txtRecords.Text = Nothing
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Counties Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            ' Clears the QSL type text for an award that does not use one. This drops the index 1
            ' that a WAS or continents selection may have set earlier.
            cmbQSLType.Text = Nothing
            txtRecords.Text = 100
            groupQSL.Enabled = False
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Countries Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            cmbQSLType.Text = Nothing
            groupQSL.Enabled = False
            ' The limit shrinks as more countries are claimed: fewer than 25 used gives 25, 25 to
            ' 75 gives 10, more gives 5. For example, 30 used gives 10.
            Select Case countUsed("COUNTRY")
                Case Is < 25
                    txtRecords.Text = 25
                ' Both ends are inclusive: exactly 25 or exactly 75 used gives 10, and 76 used
                ' gives 5.
                Case 25 To 75
                    txtRecords.Text = 10
                Case Else
                    txtRecords.Text = 5
            End Select
        ElseIf (cmbAwards.Items(cmbAwards.SelectedIndex) = "CW Award") Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            cmbQSLType.Text = Nothing
            groupQSL.Enabled = False
            ' Below 100 claimed the limit is 25, after that 100.
            If countUsed("CW") < 100 Then
                txtRecords.Text = 25
            Else
                txtRecords.Text = 100
            End If
        ElseIf (cmbAwards.Items(cmbAwards.SelectedIndex) = "Digital Award") Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            cmbQSLType.Text = Nothing
            ' The same thresholds as the CW branch: 99 entries in the DIGITAL list give a limit of
            ' 25, and 100 entries give 100.
            If countUsed("DIGITAL") < 100 Then
                txtRecords.Text = 25
            Else
                txtRecords.Text = 100
            End If
        ElseIf (cmbAwards.Items(cmbAwards.SelectedIndex) = "Meet the Volunteers") Then
            ' Meet the Volunteers has no used table, so the used menu is turned off and the limit
            ' box is cleared. The read loop then runs until the query is exhausted, unless the
            ' user types a limit.
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            groupQSL.Enabled = False
            txtRecords.Text = Nothing
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Mobile Contact Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            If countUsed("MOBILE") < 100 Then
                txtRecords.Text = 25
            Else
                txtRecords.Text = 100
            End If
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Mobile WAS Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            ' The WAS awards fill fixed state rows, so they have no row limit by default and no
            ' used list to add to. As for the continents award, the QSL type is set to the second
            ' entry.
            cmbQSLType.SelectedIndex = 1
            txtRecords.Text = Nothing
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "OM/XYL Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            cmbQSLType.SelectedIndex = 1
            If countUsed("OMXYL") < 10 Then
                txtRecords.Text = 25
            Else
                txtRecords.Text = 25
            End If
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "WPX (Prefix) Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            ' WPX and VP Contact keep a fixed limit of 100, however many entries their used lists
            ' hold.
            txtRecords.Text = 100
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "VP Contact Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = True
            txtRecords.Text = 100
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "VP Worked All States (WAS) Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            cmbQSLType.SelectedIndex = 1
            txtRecords.Text = Nothing
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked All States (WAS) Award" Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            cmbQSLType.SelectedIndex = 1
            txtRecords.Text = Nothing
        ElseIf (cmbAwards.Items(cmbAwards.SelectedIndex) = "Meet the Volunteers") Then
            frmMain.TenTenUsedToolStripMenuItem.Enabled = False
            groupQSL.Enabled = False
            cmbQSLType.SelectedIndex = 1
            txtRecords.Text = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Lists contacts for the Bar award, one row per 10-10 number not already in the BAR used list.
    ''' Each row from the query passes three gates in turn: the used-list test (skipped when Ignore
    ''' Used is checked), the duplicate test on grid column 1, and the records limit. Accepted rows
    ''' go into the grid and their primary keys into the export list, and addSummary then closes the
    ''' list.
    ''' </summary>
    Private Sub processBar()

        Dim strSql As String = Nothing
        ' Used only as the divisor for the progress bar. The number of rows the query returns is
        ' never counted in advance.
        Dim numRecords As Long = countRecords(False)
        ' Nothing for a Long is 0, so the processed count starts at zero.
        Dim numRecProcessed As Long = Nothing
        Dim numRecRows As Long = 0
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False

        ' tentenDate is appended as unquoted text. It must therefore already be in a form the
        ' database can compare directly with COL_QSO_DATE, such as the eight-digit year, month and
        ' day values that processMeetVol builds.
        strSql = "SELECT * FROM contacts" &
                " WHERE COL_TEN_TEN > 0" &
                " AND COL_QSO_DATE >= " & tentenDate

        ' AddFilters output is appended to the WHERE clause and must come before the ORDER BY
        ' added next.
        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"

        writeDebug("frm1010 : processBar : strSql -> " & strSql, True)

        Dim selectBarCMD As New OdbcCommand(strSql, odbcConn)
        odbcDR = selectBarCMD.ExecuteReader

        Dim strState As String = Nothing

        While odbcDR.Read

            ' The fifth column shows the state when the contact has one, and the country
            ' otherwise.
            If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                strState = odbcDR("COL_STATE").ToString.Trim
            Else
                strState = odbcDR("COL_COUNTRY").ToString.Trim
            End If

            ' With "Ignore Used" checked, the BAR used list is not consulted at all and previously
            ' claimed numbers show again.
            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = False And SearchUsed("BAR", odbcDR("COL_TEN_TEN").ToString.Trim, Nothing) = False Then
                okToAdd = True
            Else
                okToAdd = False
            End If

            ' A 10-10 number already in column 1 is skipped, so each member counts once per run
            ' even if worked many times. Because the query sorts by COL_TEN_TEN, the first
            ' matching contact returned for that number is the one kept.
            If okToAdd = True And SearchExisting(DataGridView1, 1, odbcDR("COL_TEN_TEN").ToString) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                ' Keys are added only for accepted rows, so the keys passed to addToExport are the
                ' contacts shown in the grid, in grid order.
                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Values must follow the column order set for this award in configureGrid. The
                ' record number is the row count before the add, so numbering follows the order
                ' rows are accepted.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, strState, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                ' Rows.Count includes the blank new-row line, so subtracting one gives the number
                ' of data rows. After the third accepted contact, Rows.Count is 4 and numRecRows
                ' is 3.
                numRecRows = DataGridView1.Rows.Count - 1
                ' PadLeft(5) keeps the status text at a steady width. For example, 42 shows as "
                ' 42".
                frmMain.statusRecords.Text = "Displaying " & numRecRows.ToString.PadLeft(5) & " Records"

                ' Lets the grid and status bar repaint while the reader loop runs on the UI
                ' thread. It also processes other pending UI events mid-loop.
                Application.DoEvents()

            End If

            ' An empty box or a value of 0 means no limit. Otherwise the loop ends once the grid
            ' holds more rows than the box asks for. Val reads only the leading digits, so "100x"
            ' counts as 100.
            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numRecProcessed = numRecProcessed + 1
            ' Progress is the share of counted records read, e.g. 250 of 1000 gives 25. It is
            ' forced to 100 after the loop, because an early exit or a filtered query stops it
            ' short.
            frmMain.statusPBar.Value = (numRecProcessed / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        ' The reader must be closed before another command uses odbcConn, because the next search
        ' opens a new reader on the same connection.
        odbcDR.Close()

        ' numRecRows is the number of data rows before any summary rows are added. txtRecords.Text
        ' is passed as the target and is empty when no limit was set.
        addSummary(DataGridView1, txtRecords.Text, numRecRows)

    End Sub

    ''' <summary>
    ''' Fills the six fixed continent rows made by configureGrid. Each continent has its own query
    ''' with the same date and filter clauses. Only the first contact returned in 10-10 order is
    ''' written, by cell index, into that continent's row, from Africa in row 0 to South America in
    ''' row 5. The filled rows are then counted for the summary.
    ''' </summary>
    Private Sub processContinents()

        Dim numRecords As Long = countRecords(True)

        Dim strSql As String = Nothing

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT LIKE 'AF'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)
        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"

        ' Each block reuses selectContinentCMD and selectContinentDR. It closes the reader and
        ' disposes the command before building the next query, so only one reader is open on
        ' odbcConn at a time.
        Dim selectContinentCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        Dim selectContinentDR As OdbcDataReader = selectContinentCMD.ExecuteReader

        ' Only the first matching contact for each continent is used. When there is none, Read
        ' returns False, reading a field throws, and the empty Catch leaves that continent's row
        ' blank.
        selectContinentDR.Read()
        Try
            ' addToExport runs before the cells are filled. If a later line in the block throws,
            ' this key is still in the export while the row shows nothing.
            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            ' Row 0 is Africa. Columns 1 to 5 get the 10-10 number, call, name, country and date.
            ' Column 0 keeps the continent name set by configureGrid.
            DataGridView1.Item(1, 0).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 0).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 0).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 0).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 0).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)
        Catch AFException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()

        ' The Asia block writes to row 1. The remaining blocks repeat this pattern with the
        ' continent code and row index changed: EU in row 2, NA in row 3, OC in row 4 and SA in
        ' row 5.
        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT = 'AS'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"

        selectContinentCMD = New Odbc.OdbcCommand(strSql, odbcConn)
        selectContinentDR = selectContinentCMD.ExecuteReader

        selectContinentDR.Read()

        Try

            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 1).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 1).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 1).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 1).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 1).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)

        Catch ASException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT = 'EU'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"
        selectContinentCMD = New Odbc.OdbcCommand(strSql, odbcConn)
        selectContinentDR = selectContinentCMD.ExecuteReader

        selectContinentDR.Read()
        Try

            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 2).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 2).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 2).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 2).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 2).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)

        Catch EUException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT = 'NA'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"
        selectContinentCMD = New Odbc.OdbcCommand(strSql, odbcConn)
        selectContinentDR = selectContinentCMD.ExecuteReader

        selectContinentDR.Read()
        Try

            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 3).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 3).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 3).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 3).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 3).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)

        Catch NAException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT = 'OC'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"
        selectContinentCMD = New Odbc.OdbcCommand(strSql, odbcConn)
        selectContinentDR = selectContinentCMD.ExecuteReader

        selectContinentDR.Read()
        Try

            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 4).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 4).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 4).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 4).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 4).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)

        Catch OCException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()


        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_CONT = 'SA'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"
        selectContinentCMD = New Odbc.OdbcCommand(strSql, odbcConn)
        selectContinentDR = selectContinentCMD.ExecuteReader

        selectContinentDR.Read()
        Try

            addToExport(selectContinentDR("COL_PRIMARY_KEY").ToString)
            DataGridView1.Item(1, 5).Value = selectContinentDR("COL_TEN_TEN").ToString.Trim
            DataGridView1.Item(2, 5).Value = selectContinentDR("COL_CALL").ToString.Trim
            DataGridView1.Item(3, 5).Value = selectContinentDR("COL_NAME").ToString.Trim
            DataGridView1.Item(4, 5).Value = selectContinentDR("COL_COUNTRY").ToString.Trim
            DataGridView1.Item(5, 5).Value = convertADIFDate(selectContinentDR("COL_QSO_DATE").ToString)

        Catch SAException As Exception
        End Try
        selectContinentDR.Close()
        selectContinentCMD.Dispose()

        ' Both counters start at 0. x ends as the number of continents that have a call sign, from
        ' 0 to 6.
        Dim x As Int16
        Dim cnt As Int16

        ' A continent counts as worked when its Call Sign cell is not blank. With all six filled
        ' this gives 6.
        For cnt = 0 To 5
            If DataGridView1.Item(2, cnt).Value.ToString.Trim <> vbNullString Then
                x = x + 1
            End If
        Next

        ' The summary is given a target of "5" while up to six rows can be counted.
        addSummary(DataGridView1, 5.ToString, x.ToString)
        ' Shows the number of continents filled, not the number of contacts read.
        frmMain.statusRecords.Text = "Displaying " & x.ToString & " Records"

    End Sub

    ''' <summary>
    ''' Lists one contact per county for the Counties award. It reads contacts that have a county
    ''' and one of the three listed COL_DXCC codes, sorted by state and county. A contact is kept
    ''' when checkCounty returns True and its county key is not already in the grid. Unless Ignore
    ''' Used is checked, the key must also be absent from the CNTY used list.
    ''' </summary>
    Private Sub processCounties()

        Dim strSql As String = Nothing
        Dim numRecords As Long = countRecords(True)

        Dim numRecProcessed As Long = Nothing
        Dim numRecRows As Long = 0
        Dim stringCounty As String = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False

        ' The three COL_DXCC values and the non-empty COL_CNTY test limit the search to contacts
        ' that have a county. The date test uses the same tentenDate as the other awards.
        strSql = "SELECT * FROM contacts WHERE COL_TEN_TEN > 0 AND COL_CNTY <> '' AND COL_QSO_DATE >= " & tentenDate & " AND (COL_DXCC = '291' OR COL_DXCC = '6' OR COL_DXCC = '1')"

        strSql = strSql & AddFilters(Me)
        ' Sorting by state, then county, keeps the grid grouped by state.
        strSql = strSql & " ORDER BY COL_STATE,COL_CNTY"

        Dim selectCountiesCMD As New OdbcCommand(strSql, odbcConn)
        odbcDR = selectCountiesCMD.ExecuteReader
        While odbcDR.Read

            okToAdd = False

            ' checkCounty decides first. The duplicate and used-list checks below can only turn a
            ' county off, never back on.
            okToAdd = checkCounty(odbcDR("COL_STATE").ToString.Trim, odbcDR("COL_CNTY").ToString.Trim)

            ' The county key is "STATE, COUNTY" in upper case. The same text is shown in column 4,
            ' checked against the CNTY used list, and stored by addToUsed in cnty_used, so all
            ' three must keep this format.
            stringCounty = odbcDR("COL_STATE").ToString.Trim.ToUpper & ", " & odbcDR("COL_CNTY").ToString.Trim.ToUpper

            ' Runs for every row, whatever checkCounty returned, so a county already in column 4
            ' is never added twice. The first contact in state and county order is the one shown.
            If SearchExisting(DataGridView1, 4, stringCounty) = True Then
                okToAdd = False
            End If

            ' And evaluates every operand, so SearchUsed is called even for rows already rejected
            ' or when Ignore Used is checked. Only the combined result decides.
            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = False And okToAdd = True And SearchUsed("CNTY", stringCounty, Nothing) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Six values in the Counties column order: record number, call, 10-10 number,
                ' name, county key and date.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, stringCounty, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                numRecRows = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numRecRows.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If
            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numRecProcessed = numRecProcessed + 1
            frmMain.statusPBar.Value = (numRecProcessed / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numRecRows.ToString)

    End Sub

    ''' <summary>
    ''' Lists one contact per country for the Countries award. A row is accepted when its country is
    ''' not in the COUNTRY used list (or Ignore Used is checked) and the country is not already in
    ''' grid column 3. The limit of 25, 10 or 5 set by configureOptions applies through the usual
    ''' Rows.Count test.
    ''' </summary>
    Private Sub processCountries()

        Dim strSql As String = Nothing
        Dim numRecords As Long = countRecords(True)

        Dim numRecProcessed As Long = Nothing
        Dim numRecRows As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False

        strSql = "SELECT * FROM contacts" &
                " WHERE COL_COUNTRY <> ''" &
                " AND COL_TEN_TEN > 0" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"

        Dim selectCntyCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectCntyCMD.ExecuteReader

        While odbcDR.Read

            okToAdd = False

            ' With Ignore Used checked, the used list is skipped. Otherwise okToAdd stays False
            ' unless SearchUsed reports the country as not used.
            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("COUNTRY", odbcDR("COL_COUNTRY").ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            ' One row per country. The used list is keyed by country name, so renaming a country
            ' in the log makes it look unclaimed.
            If SearchExisting(DataGridView1, 3, odbcDR("COL_COUNTRY").ToString.Trim) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Values follow the Countries columns, so the 10-10 number comes last, after the
                ' date.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, odbcDR("COL_COUNTRY").ToString.Trim, convertADIFDate(odbcDR("COL_QSO_DATE").ToString), odbcDR("COL_TEN_TEN").ToString.Trim)

                numRecRows = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numRecRows.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numRecProcessed = numRecProcessed + 1
            frmMain.statusPBar.Value = (numRecProcessed / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numRecRows)

    End Sub

    ''' <summary>
    ''' Lists one contact per 10-10 number worked in CW. The gates are the same as in processBar,
    ''' but the duplicate check, and the key stored by addToUsed, use column 2. The place column can
    ''' combine state and country.
    ''' </summary>
    Private Sub processCW()

        Dim strSql As String = Nothing
        Dim NumberOfRecords As Long = countRecords(True)
        Dim processedRecord As Long = Nothing
        Dim numRecRows As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        Dim strState As String = Nothing

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_MODE = 'CW'" &
                " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"
        Dim selectCntyCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectCntyCMD.ExecuteReader
        While odbcDR.Read

            okToAdd = False

            ' Contacts whose COL_DXCC is "291" show the state alone. Others with a state show
            ' "state, country". With no state, only the country is shown.
            If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                strState = odbcDR("COL_STATE").ToString.Trim
                ' Example: a contact with COL_STATE "ON" and a COL_DXCC other than "291" shows
                ' "ON, " followed by its COL_COUNTRY. The same state with COL_DXCC "291" shows
                ' "ON" alone.
                If odbcDR("COL_DXCC").ToString.Trim <> "291" Then
                    strState = strState & ", " & odbcDR("COL_COUNTRY").ToString.Trim
                End If
            Else
                strState = odbcDR("COL_COUNTRY").ToString.Trim
            End If

            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("CW", odbcDR("COL_TEN_TEN").ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            If SearchExisting(DataGridView1, 2, odbcDR("COL_TEN_TEN").ToString.Trim) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, strState, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                numRecRows = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numRecRows.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            processedRecord = processedRecord + 1
            frmMain.statusPBar.Value = (processedRecord / NumberOfRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numRecRows)

    End Sub

    ''' <summary>
    ''' Lists one contact per 10-10 number worked in a digital mode. The mode list in the query
    ''' decides which contacts qualify. The rest of the loop matches processCW, with the mode added
    ''' as a seventh column.
    ''' </summary>
    Private Sub processDigital()

        Dim strSql As String = Nothing
        Dim numRecords As Long = countRecords(True)
        Dim numProcessedRecords As Long = Nothing
        Dim numRecRows As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        Dim strState As String = Nothing

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
                " AND COL_QSO_DATE >= " & tentenDate

        ' The mode tests are wrapped in parentheses because AND binds tighter than OR. Without
        ' them, a row matching any of the later modes would pass without the 10-10 number and date
        ' tests.
        strSql = strSql & " AND ("
        ' Exact mode names are compared with =. The two LIKE patterns match any mode containing
        ' PSK or PAC, for example PSK31 or PACTOR.
        strSql = strSql & "COL_MODE = 'AMTORFEC'" &
                 " OR COL_MODE = 'GTOR'" &
                 " OR COL_MODE = 'TOR'" &
                 " OR COL_MODE = 'THRB'" &
                 " OR COL_MODE ='RTTY'" &
                 " OR COL_MODE = 'MFSK16'" &
                 " OR COL_MODE = 'OLIVIA'" &
                 " OR COL_MODE LIKE '%PSK%'" &
                 " OR COL_MODE = 'CLO'" &
                 " OR COL_MODE LIKE '%PAC%'" &
                 " OR COL_MODE = 'PKT'"
        strSql = strSql & ")"

        strSql = strSql & AddFilters(Me)
        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"
        Dim selectCntyCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectCntyCMD.ExecuteReader

        While odbcDR.Read

            okToAdd = False

            If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                strState = odbcDR("COL_STATE").ToString.Trim
                If odbcDR("COL_DXCC").ToString.Trim <> "291" Then
                    strState = strState & ", " & odbcDR("COL_COUNTRY").ToString.Trim
                End If
            Else
                strState = odbcDR("COL_COUNTRY").ToString.Trim
            End If


            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("DIGITAL", odbcDR("COL_TEN_TEN").ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            If SearchExisting(DataGridView1, 2, odbcDR("COL_TEN_TEN").ToString.Trim) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Seven values: the six used by processCW, plus COL_MODE for the Digital Mode
                ' column.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, strState, convertADIFDate(odbcDR("COL_QSO_DATE").ToString), odbcDR("COL_MODE").ToString.Trim)

                numRecRows = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numRecRows.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numProcessedRecords = numProcessedRecords + 1
            frmMain.statusPBar.Value = (numProcessedRecords / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numRecRows)

    End Sub

    ''' <summary>
    ''' Lists contacts for the WPX award, one per prefix not yet claimed. Only contacts with a
    ''' non-empty COL_PFX are read. A row passes when its prefix is not in the WPX used list (or
    ''' Ignore Used is checked) and is not yet in the grid. The limit of 100 from configureOptions
    ''' stops the loop.
    ''' </summary>
    Private Sub processWPX()

        Dim strSql As String = Nothing
        Dim numRecords As Long = countRecords(True)
        Dim numProcessRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False

        strSql = "SELECT * FROM contacts WHERE COL_TEN_TEN > 0 AND COL_PFX <> '' AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)
        strSql = strSql & " ORDER BY " & "COL_PFX"

        Dim selectWPXCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectWPXCMD.ExecuteReader

        While odbcDR.Read

            okToAdd = False

            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("WPX", odbcDR("COL_PFX").ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            ' Unlike the other lists, WPX is keyed on prefix in column 5. The query sorts by
            ' COL_PFX so each prefix appears once, from the first contact returned for it.
            If SearchExisting(DataGridView1, 5, odbcDR("COL_PFX").ToString.Trim) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Six values in WPX column order: record number, call, 10-10 number, country, date
                ' and prefix.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_COUNTRY").ToString.Trim, convertADIFDate(odbcDR("COL_QSO_DATE").ToString), odbcDR("COL_PFX").ToString.Trim)

                ' numTotalRecords does the job that numRecRows does in the other routines: it
                ' counts the data rows shown, leaving out the new-row line.
                numTotalRecords = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numProcessRecords = numProcessRecords + 1
            frmMain.statusPBar.Value = (numProcessRecords / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numTotalRecords)

    End Sub

    ''' <summary>
    ''' Lists contacts for the VP Contact award, one per VP number. The VP number lives in a column
    ''' of contacts whose name is read from the registry. That same strFieldName is used in the
    ''' WHERE clause, the sort, the used-list test, the duplicate test and the grid row. The cut-off
    ''' date is tentenvpDate.
    ''' </summary>
    Private Sub processVPBar()

        Dim strSql As String = Nothing
        Dim numRecords As Long = countRecords(True)
        Dim numProcessRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim strFieldName As String = Nothing
        Dim strState As String = Nothing
        Dim okToAdd As Boolean = False
        Dim odbcDR As OdbcDataReader

        ' Read on every search, so a change to this registry value takes effect at the next click
        ' without reopening the form.
        strFieldName = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Field", sErr)

        ' The column named in the registry is spliced straight into the SQL. It must be a real
        ' column of contacts, or ExecuteReader throws. Rows with a blank value in it are left out.
        strSql = "SELECT * FROM contacts WHERE " & strFieldName & " <> '' AND COL_QSO_DATE >= " & tentenvpDate

        strSql = strSql & AddFilters(Me)

        ' ABS forces a numeric sort of a text column, so VP number 9 comes before 10 instead of
        ' after it.
        strSql = strSql & " ORDER BY ABS(" & strFieldName & ")"

        Dim selectBarCMD As New OdbcCommand(strSql, odbcConn)
        odbcDR = selectBarCMD.ExecuteReader

        While odbcDR.Read

            okToAdd = False

            If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                strState = odbcDR("COL_STATE").ToString.Trim
            Else
                strState = odbcDR("COL_COUNTRY").ToString.Trim
            End If

            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("VPBAR", odbcDR(strFieldName).ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            If SearchExisting(DataGridView1, 1, odbcDR(strFieldName).ToString.Trim) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' Seven values in VP column order. The state or country is upper-cased here, which
                ' the Bar and Mobile routines do not do.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, _
                                       odbcDR(strFieldName).ToString.Trim, _
                                       odbcDR("COL_TEN_TEN").ToString.Trim, _
                                       odbcDR("COL_CALL").ToString.Trim, _
                                       odbcDR("COL_NAME").ToString.Trim, _
                                       strState.ToUpper, _
                                       convertADIFDate(odbcDR("COL_QSO_DATE").ToString))
                numTotalRecords = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            numProcessRecords = numProcessRecords + 1
            frmMain.statusPBar.Value = (numProcessRecords / numRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numTotalRecords)

    End Sub

    ''' <summary>
    ''' Lists one contact per 10-10 number for the Mobile Contact award. The gates are the same as
    ''' in processBar: the MOBILE used list unless Ignore Used is checked, then the duplicate test
    ''' on column 1, then the limit.
    ''' </summary>
    Private Sub processMobile()

        Dim strSql As String = Nothing
        Dim numberOfRecords As Long = countRecords(False)
        Dim processedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False

        ' Only calls ending in "/M" are read; a call such as "/MM" or "/M1" does not match.
        strSql = "SELECT * FROM contacts WHERE COL_TEN_TEN > 0 AND COL_CALL LIKE '%/M' AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY " & "COL_TEN_TEN"

        Dim selectBarCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectBarCMD.ExecuteReader

        Dim state As String = Nothing
        While odbcDR.Read

            okToAdd = False

            If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                state = odbcDR("COL_STATE").ToString.Trim
            Else
                state = odbcDR("COL_COUNTRY").ToString.Trim
            End If

            If frmMain.TenTenIgnoreUsedListsToolStripMenuItem.Checked = True Then
                okToAdd = True
            ElseIf SearchUsed("MOBILE", odbcDR("COL_TEN_TEN").ToString.Trim, Nothing) = False Then
                okToAdd = True
            End If

            If SearchExisting(DataGridView1, 1, odbcDR("COL_TEN_TEN").ToString) = True Then
                okToAdd = False
            End If

            If okToAdd = True Then

                addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                ' The same six-value order as processBar, matching the Mobile Contact columns.
                DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, state, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                numTotalRecords = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                Exit While
            End If

            processedRecords = processedRecords + 1
            frmMain.statusPBar.Value = (processedRecords / numberOfRecords) * 100

        End While

        frmMain.statusPBar.Value = 100

        odbcDR.Close()

        addSummary(DataGridView1, txtRecords.Text, numTotalRecords)

    End Sub

    ''' <summary>
    ''' Fills the fixed state rows for the WAS award. Each contact with a state and one of the three
    ''' listed COL_DXCC codes is offered to the grid. If its state still has an open row, that row
    ''' gets the call, the 10-10 number, a "name, state, USA" text and the date. Progress and the
    ''' optional limit work as in the list routines, but the count is of states filled rather than
    ''' rows added.
    ''' </summary>
    Private Sub processWAS()

        Dim strSql As String = Nothing
        Dim NumberOfRecords As Long = countRecords(False)
        Dim ProcessedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        Dim strField As String = Nothing

        ' There is no ORDER BY here. Which contact claims a state therefore depends on the order
        ' the database returns rows.
        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
            " AND COL_STATE <> ''" &
            " AND COL_QSO_DATE >= " & tentenDate

        ' The parentheses keep the three COL_DXCC tests together, so the ORs do not escape the AND
        ' conditions before them.
        strSql = strSql & " AND (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110')"

        strSql = strSql & AddFilters(Me)

        writeDebug("frm1010 : processWAS : strSql -> " & strSql, True)

        Dim selectWasCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectWasCMD.ExecuteReader

        Try

            While odbcDR.Read

                okToAdd = False

                ' NoOpenRowForState also returns True for a state text with no row in the grid.
                ' Such contacts are skipped, along with contacts for states already filled.
                If Not NoOpenRowForState(odbcDR("COL_STATE").ToString) Then
                    okToAdd = True
                End If


                If okToAdd = True Then

                    ' Assumes addStates has put at least 50 state rows in the grid. The contact's
                    ' state is compared against column 0 of each, and every matching row is filled
                    ' and counted.
                    For I As Integer = 0 To 49
                        ' Option Compare Text makes this comparison case-insensitive, so "ny" in
                        ' the log still matches "NY" in the grid.
                        If DataGridView1.Item(0, I).Value.ToString.Trim = odbcDR("COL_STATE").ToString.Trim Then
                            addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                            ' Example: COL_NAME "Pat" and COL_STATE "OH" give "Pat, OH, USA".
                            ' Every filled row ends in ", USA", whichever of the three COL_DXCC
                            ' codes the contact had.
                            strField = odbcDR("COL_NAME").ToString.Trim
                            strField = strField & ", " & odbcDR("COL_STATE").ToString.Trim
                            strField = strField & ", USA"
                            DataGridView1.Item(1, I).Value = odbcDR("COL_CALL").ToString.Trim
                            DataGridView1.Item(2, I).Value = odbcDR("COL_TEN_TEN").ToString.Trim
                            DataGridView1.Item(3, I).Value = strField
                            DataGridView1.Item(4, I).Value = convertADIFDate(odbcDR("COL_QSO_DATE").ToString)
                            ' Counted once per matching row. With one row per state, this equals
                            ' the number of states filled, which is the count passed to
                            ' addSummary.
                            numTotalRecords = numTotalRecords + 1
                        End If
                    Next
                    ' Updated only when a contact was accepted. The progress bar below, by
                    ' contrast, moves for every row read.
                    frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                    Application.DoEvents()

                End If

                ' configureOptions clears txtRecords for the WAS awards, so this only stops the
                ' loop when the user has typed a limit. numTotalRecords counts the states filled,
                ' so the fixed state rows do not count toward the limit.
                If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (numTotalRecords >= Val(txtRecords.Text))) Then
                    Exit While
                End If

                ProcessedRecords = ProcessedRecords + 1
                ' The bar moves for every row read, accepted or not. For example, 30 of 120 rows
                ' read gives 25.
                frmMain.statusPBar.Value = (ProcessedRecords / NumberOfRecords) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch WASException As Exception
            writeDebug("frm1010 : processWAS : Error -> " & WASException.Message, True)
        Finally
            ' The reader is closed and the summary added even when reading fails part-way. The
            ' error itself is only logged.
            odbcDR.Close()
            ' The target passed to the summary is fixed at 50 states, whatever the records box
            ' holds.
            addSummary(DataGridView1, "50", numTotalRecords)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same fill-in-place logic as processWAS for the Mobile WAS award, reading only calls
    ''' with the mobile suffix. There is no COL_DXCC filter and no ORDER BY. Any state text that
    ''' matches a grid row can therefore be claimed, by whichever qualifying contact the database
    ''' returns first.
    ''' </summary>
    Private Sub processMobileWAS()

        Dim strSql As String = Nothing
        Dim NumberOfRecords As Long = countRecords(False)
        Dim ProcessedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        Dim strField As String = Nothing

        strSql = "SELECT * FROM contacts" &
            " WHERE COL_TEN_TEN > 0" &
            " AND COL_STATE <> ''" &
            " AND COL_CALL LIKE '%/M'" &
            " AND COL_QSO_DATE >= " & tentenDate

        strSql = strSql & AddFilters(Me)

        Dim selectWasCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectWasCMD.ExecuteReader
        While odbcDR.Read

            okToAdd = False

            If Not NoOpenRowForState(odbcDR("COL_STATE").ToString) Then
                okToAdd = True
            End If

            If okToAdd = True Then

                For I As Integer = 0 To 49
                    If DataGridView1.Item(0, I).Value.ToString.Trim = odbcDR("COL_STATE").ToString.Trim Then
                        addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                        strField = odbcDR("COL_NAME").ToString.Trim
                        strField = strField & ", " & odbcDR("COL_STATE").ToString.Trim
                        strField = strField & ", USA"
                        DataGridView1.Item(1, I).Value = odbcDR("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, I).Value = odbcDR("COL_TEN_TEN").ToString.Trim
                        DataGridView1.Item(3, I).Value = strField
                        DataGridView1.Item(4, I).Value = convertADIFDate(odbcDR("COL_QSO_DATE").ToString)
                        ' As in processWAS, this counts states filled. The limit test below
                        ' compares it using >=, rather than the Rows.Count > test used by the list
                        ' routines.
                        numTotalRecords = numTotalRecords + 1
                    End If
                Next
                frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (numTotalRecords >= Val(txtRecords.Text))) Then
                Exit While
            End If

            ProcessedRecords = ProcessedRecords + 1
            frmMain.statusPBar.Value = (ProcessedRecords / NumberOfRecords) * 100

        End While

        frmMain.statusPBar.Value = 100
        odbcDR.Close()

        addSummary(DataGridView1, "50", numTotalRecords)

    End Sub

    ''' <summary>
    ''' Fill-in-place WAS logic for the VP WAS award. Contacts must have a state and a non-empty
    ''' value in the VP column named in the registry, and the date test uses tentenvpDate. Each
    ''' claimed state row gets the VP number, 10-10 number, call, name and date, in the column order
    ''' configureGrid set for this award.
    ''' </summary>
    Private Sub processVPWAS()

        Dim strSql As String = Nothing
        Dim NumberOfRecords As Long = countRecords(False)
        Dim ProcessedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        Dim strField As String = Nothing

        ' Reads the same registry column name as processVPBar. Both VP awards use tentenvpDate
        ' instead of tentenDate.
        strField = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "10-10 VP Field", sErr)

        strSql = "SELECT * FROM contacts"
        strSql = strSql & " WHERE COL_TEN_TEN > 0" &
            " AND COL_STATE <> ''" &
            " AND " & strField & " <> ''" &
            " AND COL_QSO_DATE >= " & tentenvpDate

        strSql = strSql & AddFilters(Me)

        Dim selectVpWasCMD As New Odbc.OdbcCommand(strSql, odbcConn)
        odbcDR = selectVpWasCMD.ExecuteReader

        While odbcDR.Read()

            okToAdd = False

            If Not NoOpenRowForState(odbcDR("COL_STATE").ToString) Then
                okToAdd = True
            End If

            If okToAdd = True Then

                For I As Integer = 0 To 49
                    ' For this award column 1 holds the VP number. NoOpenRowForState treats a
                    ' blank column 1 as "state still open", so the VP number must always be
                    ' written when a state is claimed.
                    If DataGridView1.Item(0, I).Value.ToString.Trim = odbcDR("COL_STATE").ToString.Trim Then
                        addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                        ' Reads the same registry-named column that the WHERE clause tested for a
                        ' non-empty value.
                        DataGridView1.Item(1, I).Value = odbcDR.Item(strField).ToString.Trim
                        DataGridView1.Item(2, I).Value = odbcDR("COL_TEN_TEN").ToString.Trim
                        DataGridView1.Item(3, I).Value = odbcDR("COL_CALL").ToString.Trim
                        DataGridView1.Item(4, I).Value = odbcDR("COL_NAME").ToString.Trim
                        DataGridView1.Item(5, I).Value = convertADIFDate(odbcDR("COL_QSO_DATE").ToString)
                        numTotalRecords = numTotalRecords + 1
                    End If
                Next
                frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                Application.DoEvents()

            End If

            If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (numTotalRecords >= Val(txtRecords.Text))) Then
                Exit While
            End If

            ProcessedRecords = ProcessedRecords + 1
            frmMain.statusPBar.Value = (ProcessedRecords / NumberOfRecords) * 100

        End While

        frmMain.statusPBar.Value = 100
        odbcDR.Close()

        addSummary(DataGridView1, "50", numTotalRecords)

    End Sub

    ''' <summary>
    ''' Lists contacts for Meet the Volunteers, one per 10-10 number, among contacts in the
    ''' volunteer year whose call check1010Volunteer accepts. There is no used list, and
    ''' configureOptions clears the limit box, so the loop reads every row unless the user types a
    ''' limit. Errors are shown in a message box, and Finally still closes the reader and adds the
    ''' summary.
    ''' </summary>
    Private Sub processMeetVol()

        writeDebug("frm1010 : processMeetVol -> Started", True)

        Dim strSql As String = Nothing
        Dim numberOfRecords As Long = countRecords(False)
        Dim processedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        ' The year from get1010VolunteerYear is joined to 0101 and 1231 below, so it must be a
        ' four-digit year string for the bounds to be eight-digit dates.
        Dim curYear As String = get1010VolunteerYear()

        ' QSO dates are compared as YYYYMMDD numbers, so 0101 through 1231 covers the whole
        ' volunteer year inclusive.
        strSql = "SELECT * FROM contacts WHERE COL_TEN_TEN > 0 AND COL_QSO_DATE >= " & curYear & "0101"
        strSql = strSql & " AND COL_QSO_DATE <= " & curYear & "1231"

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"

        writeDebug("frm1010 : processMeetVol : SQL -> " & strSql, True)

        Dim selectBarCMD As New OdbcCommand(strSql, odbcConn)
        odbcDR = selectBarCMD.ExecuteReader

        Dim state As String = Nothing

        Try

            While odbcDR.Read

                okToAdd = False


                If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                    state = odbcDR("COL_STATE").ToString.Trim
                Else
                    state = odbcDR("COL_COUNTRY").ToString.Trim
                End If

                ' Only contacts whose call check1010Volunteer accepts are kept. Duplicates by
                ' 10-10 number are then dropped.
                If check1010Volunteer(odbcDR("COL_CALL").ToString) Then
                    okToAdd = True
                End If

                If SearchExisting(DataGridView1, 1, odbcDR("COL_TEN_TEN").ToString) Then
                    okToAdd = False
                End If

                ' Logged once for every row read, so the debug log grows with the number of
                ' contacts in the year.
                writeDebug("frm1010 : processMeetVol : addRecord -> " & okToAdd.ToString, True)

                If okToAdd Then

                    addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, state, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                    numTotalRecords = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                    Application.DoEvents()

                End If

                If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                    Exit While
                End If

                processedRecords = processedRecords + 1
                frmMain.statusPBar.Value = (processedRecords / numberOfRecords) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch MVException As Exception
            ' Errors while reading are shown to the user, not only written to the debug log as
            ' processWAS does.
            MsgBox(MVException.Message)
        Finally
            odbcDR.Close()
            ' The target passed here is the number of rows added so far, not the records box.
            addSummary(DataGridView1, DataGridView1.RowCount - 1, numTotalRecords)
        End Try

    End Sub

    ''' <summary>
    ''' Lists contacts for the Anniversary QSO Party, one per 10-10 number, among contacts in the
    ''' party year whose 10-10 number contains the anniversary count. Every row starts as accepted,
    ''' and only the duplicate test can reject it. Errors go to a message box, and Finally closes
    ''' the reader and adds the summary.
    ''' </summary>
    Private Sub processAnniversary()

        writeDebug("frm1010 : processAnniversary -> Started", True)

        Dim strSql As String = Nothing
        Dim numberOfRecords As Long = countRecords(False)
        Dim processedRecords As Long = Nothing
        Dim numTotalRecords As Long = Nothing
        Dim odbcDR As OdbcDataReader
        Dim okToAdd As Boolean = False
        ' In January the previous calendar year is searched. From February on it is the current
        ' year.
        Dim curYear As String = Year(Now)
        If Month(Now) = 1 Then
            curYear = Year(Now) - 1
        End If
        ' Example: in 2024, curYear is "2024" and cntYear is 2024 - 1963 = 61. In January 2025,
        ' curYear drops back to 2024, so cntYear is again 61.
        Dim cntYear = Val(curYear) - 1963

        ' The same eight-digit date bounds as processMeetVol, built from curYear.
        strSql = "SELECT * FROM contacts WHERE COL_TEN_TEN > 0 AND COL_QSO_DATE >= " & curYear.ToString & "0101"
        ' The anniversary number is matched anywhere in COL_TEN_TEN as text, so 61 also matches
        ' 610 and 1612.
        strSql = strSql & " AND COL_QSO_DATE <= " & curYear.ToString & "1231 AND COL_TEN_TEN LIKE '%" & cntYear & "%'"

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_TEN_TEN"

        writeDebug("frm1010 : processAnniversary : SQL -> " & strSql, True)

        Dim selectBarCMD As New OdbcCommand(strSql, odbcConn)
        odbcDR = selectBarCMD.ExecuteReader

        Dim state As String = Nothing

        Try

            While odbcDR.Read

                ' Every row starts as accepted. There is no used-list check for this award, only
                ' the duplicate check on the 10-10 number.
                okToAdd = True

                If odbcDR("COL_STATE").ToString.Trim <> vbNullString Then
                    state = odbcDR("COL_STATE").ToString.Trim
                Else
                    state = odbcDR("COL_COUNTRY").ToString.Trim
                End If

                If SearchExisting(DataGridView1, 1, odbcDR("COL_TEN_TEN").ToString) Then
                    okToAdd = False
                End If

                writeDebug("frm1010 : processAnniversary : addRecord -> " & okToAdd.ToString, True)

                If okToAdd Then

                    addToExport(odbcDR("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, odbcDR("COL_TEN_TEN").ToString.Trim, odbcDR("COL_CALL").ToString.Trim, odbcDR("COL_NAME").ToString.Trim, state, convertADIFDate(odbcDR("COL_QSO_DATE").ToString))

                    numTotalRecords = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & numTotalRecords.ToString.PadLeft(5) & " Records"

                    Application.DoEvents()

                End If

                If Not txtRecords.Text = Nothing AndAlso (Val(txtRecords.Text) > 0 And (DataGridView1.Rows.Count > Val(txtRecords.Text))) Then
                    Exit While
                End If

                processedRecords = processedRecords + 1
                frmMain.statusPBar.Value = (processedRecords / numberOfRecords) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch aqspException As Exception
            MsgBox(aqspException.Message)
        Finally
            odbcDR.Close()
            ' Unlike processMeetVol, the target passed here is the text of the records box.
            addSummary(DataGridView1, txtRecords.Text, numTotalRecords)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the controls by hand whenever the form is not minimized. Positions are fixed
    ''' numbers, and the filter groups are chained left to right, so each group's Left depends on
    ''' the group before it.
    ''' </summary>
    Private Sub frm1010_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        If Me.WindowState <> FormWindowState.Minimized Then

            ' The grid sits below the filter boxes and fills the rest of the form. The groups are
            ' laid out left to right, 10 pixels apart.
            DataGridView1.Top = 100
            ' Example: a form 900 pixels high gives a grid 750 high, running from Top 100 down to
            ' 850. A form 1200 pixels wide gives a grid 1165 wide.
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35

            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50
            txtRecords.Top = 20
            txtRecords.Left = 10
            ' Centers the button on the text box: a 26-pixel button beside a 20-pixel box gets Top
            ' 17.
            btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5


            groupBand.Top = 5
            ' Example of the chain: groupRecords at 10 with width 120 puts groupBand at 140 and
            ' groupMode at 270. groupPower, with width 150, goes to 400, groupQSL, with width 130,
            ' to 560, and groupOperator to 700.
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10
            groupBand.Width = 120
            groupBand.Height = 50
            textBand.Top = 20
            textBand.Left = 10
            btnClearBand.Top = 20 - ((btnClearBand.Height - textBand.Height) / 2)
            btnClearBand.Left = textBand.Left + textBand.Width + 5

            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10
            groupMode.Width = 120
            groupMode.Height = 50
            textMode.Top = 20
            textMode.Left = 10
            btnClearMode.Top = 20 - ((btnClearMode.Height - textMode.Height) / 2)
            btnClearMode.Left = textMode.Left + textMode.Width + 5

            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10
            groupPower.Width = 150
            groupPower.Height = 90
            textPower.Top = 20
            textPower.Left = 10
            btnClearPower.Top = 20 - ((btnClearPower.Height - textPower.Height) / 2)
            btnClearPower.Left = textPower.Left + textPower.Width + 5

            groupQSL.Top = 5
            groupQSL.Left = groupPower.Left + groupPower.Width + 10
            groupQSL.Width = 130
            groupQSL.Height = 90

            groupOperator.Top = 5
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

            ' Centers the process button on the award combo, then moves it 2 pixels up.
            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            ' btnAwardUrl is placed just right of btnProcess at the same Top, so moving btnProcess
            ' moves both.
            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            ' Resizing this form also sets the width of the main form's progress bar.
            frmMain.statusPBar.Width = 200

        End If

    End Sub

    ''' <summary>
    ''' Every read loop treats an empty box as "no limit", so the next search returns all qualifying
    ''' rows.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        txtRecords.Text = Nothing
    End Sub


    ''' <summary>
    ''' Returns False only while the state still has an open slot: a grid row whose column 0 equals
    ''' the state and whose column 1 is still blank. The WAS routines fill column 1 when they claim
    ''' a state, so the first accepted contact for each state wins.
    ''' </summary>
    Private Function NoOpenRowForState(ByVal strState As String) As Boolean

        Dim strString As String = Nothing

        ' The loop stops at Rows.Count - 2, which leaves out the blank new-row line at the end of
        ' the grid.
        For I As Integer = 0 To DataGridView1.Rows.Count - 2
            strString = DataGridView1.Item(1, I).Value.ToString.Trim
            ' The grid holds the state upper-cased on the left, but with Option Compare Text the
            ' "=" comparison ignores case anyway.
            If strState.ToUpper = DataGridView1.Item(0, I).Value.ToString.Trim And strString = vbNullString Then
                Return False
            End If
        Next

        ' True covers two cases: every row for the state is already filled, or no row has that
        ' state at all.
        Return True

    End Function

    ''' <summary>
    ''' Called from AddtoUsedListToolStripMenuItem_Click after the user confirms. It walks the
    ''' result rows and inserts one key per row into the selected award's used table over usedConn.
    ''' The key is read from the column that configureGrid assigned to it for that award.
    ''' </summary>
    Public Sub addToUsed()

        Me.Cursor = Cursors.WaitCursor

        Dim strSql As String = Nothing

        Dim strTableName As String = Nothing
        Dim strFieldName As String = Nothing
        Dim strValue As String = Nothing

        frmMain.statusPBar.Value = 0

        ' The blank new-row line, and the Summary and totals rows that addSummary adds when
        ' summaries are shown, are never inserted. All other rows go in, from the top of the grid.
        For I As Integer = 0 To DataGridView1.Rows.Count - If(appShowSummary, 4, 2)

            ' Progress runs from 0 toward 100 across the grid rows, e.g. row 50 of 101 gives 50.
            If DataGridView1.Rows.Count - 1 > 0 Then
                frmMain.statusPBar.Value = (I / (DataGridView1.Rows.Count - 1)) * 100
            Else
                frmMain.statusPBar.Value = 100
            End If

            ' These branches test the combo position, not its text, so they depend on the order in
            ' Populate_Awards: 0 Bar, 2 Counties, 3 Countries, 4 CW, 5 Digital, 6 Mobile Contact,
            ' 8 WPX, 9 VP Contact. The column read in each branch must be the one configureGrid
            ' gave that award's key: 10-10 number, county, country, prefix or VP number.
            If cmbAwards.SelectedIndex = 0 Then
                strTableName = "bar_used"
                strFieldName = "col_ten_ten"
                ' The cell value is converted to String. An empty cell gives Nothing, which the
                ' test below skips.
                strValue = DataGridView1.Item(1, I).Value
            ElseIf cmbAwards.SelectedIndex = 2 Then
                strTableName = "cnty_used"
                strFieldName = "col_cnty"
                strValue = DataGridView1.Item(4, I).Value
            ElseIf cmbAwards.SelectedIndex = 3 Then
                strTableName = "country_used"
                strFieldName = "col_country"
                strValue = DataGridView1.Item(3, I).Value
            ElseIf cmbAwards.SelectedIndex = 4 Then
                strTableName = "cw_used"
                strFieldName = "col_ten_ten"
                strValue = DataGridView1.Item(2, I).Value
            ElseIf cmbAwards.SelectedIndex = 5 Then
                strTableName = "digital_used"
                strFieldName = "col_ten_ten"
                strValue = DataGridView1.Item(2, I).Value
            ElseIf cmbAwards.SelectedIndex = 6 Then
                strTableName = "mobile_used"
                strFieldName = "col_ten_ten"
                strValue = DataGridView1.Item(1, I).Value
            ElseIf cmbAwards.SelectedIndex = 8 Then
                strTableName = "wpx_used"
                strFieldName = "col_pfx"
                strValue = DataGridView1.Item(5, I).Value
            ElseIf cmbAwards.SelectedIndex = 9 Then
                strTableName = "vp_used"
                strFieldName = "col_ten_ten_vp"
                strValue = DataGridView1.Item(1, I).Value
            Else
                writeDebug("frm1010 : addToUsed : Error -> Award type not found!", True)
                MsgBox("Award Type not found. Please submit a bug report.", vbOKOnly, "Error")
                Exit Sub
            End If


            ' In VB, Nothing compares equal to "", so empty strings and empty cells are both
            ' skipped.
            If strValue <> "" Then
                ' OLE DB parameters are positional, so the "?" name passed to AddWithValue is
                ' ignored. Only the single placeholder in the VALUES list is bound.
                strSql = "INSERT INTO " & strTableName & " (" & strFieldName & ") VALUES (?)"
                writeDebug("addToUsed :: strSql " & strSql, True)
                ' Each row runs as its own command with no transaction. If one INSERT throws, the
                ' rows before it stay in the table and the exception leaves the method.
                Dim cmd As New OleDbCommand(strSql, usedConn)
                cmd.Parameters.AddWithValue("?", strValue)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If

        Next

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub AwardTrackerDataFilesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        frmImport.ShowDialog()
    End Sub

    Private Sub ConfigureToolStripMenuItem_Click(sender As Object, e As EventArgs)
        frmConfigure.ShowDialog()
    End Sub


    Private Sub AddtoUsedListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Only offered when results are shown. The grid must hold more than one row and must not
        ' be the used-list view.
        If (DataGridView1.Rows.Count > 1 AndAlso showUsedList = False) Then
            If MsgBox("Add the displayed records to the used list?", vbYesNo, "Confirm") = vbYes Then
                addToUsed()
            End If
        End If

    End Sub
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Accepts only digits and backspace (vbBack), so the records box holds a whole number or
        ' nothing.
        If ("0123456789" & vbBack).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid with the stored used list of the selected award. The list is read over
    ''' usedConn and laid out five values per row, in the table's sort order. The status bar shows
    ''' the count from countUsed, not the number of grid cells. showUsedList stays True until
    ''' SelectedIndexChanged or configureGrid clears it.
    ''' </summary>
    Public Sub ViewUsedList()
        Dim strSql As String = Nothing
        Dim reader As OleDbDataReader
        Dim numItemRecordsDisplay As Long = 0
        Dim numRecords As Long = countRecords(False)
        ' Indices 1 to 5 hold one grid row of five values; slot 0 is never used. The counter
        ' resets to 0 after each full row.
        Dim x(5) As String
        Dim numTotal As Long = 0
        Dim cnt As Int16 = 0

        ' While this is True, AddtoUsedListToolStripMenuItem_Click will not add the grid's
        ' contents back as contacts.
        showUsedList = True

        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.Refresh()

        ' Bar is matched by item text, the rest by SelectedIndex. Both must agree with the order
        ' in Populate_Awards.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "Bar Awards" Then

            numTotal = countUsed("BAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM bar_used ORDER BY col_ten_ten"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            ' The used tables are read over usedConn with OLE DB, separately from the ODBC
            ' contacts connection that the searches use.
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_TEN_TEN")
                ' Example: 12 stored numbers give two full rows of five from this loop. The last
                ' two values, left in x(1) and x(2), are added as a third row after the branches.
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 2 Then

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' The counties list holds "STATE, COUNTY" keys, as written by addToUsed, so sorting by
            ' COL_CNTY groups the entries by state.
            strSql = "SELECT * FROM cnty_used ORDER BY COL_CNTY"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_CNTY")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

            numTotal = countUsed("COUNTY")

        ElseIf cmbAwards.SelectedIndex = 3 Then

            numTotal = countUsed("COUNTRY")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM country_used ORDER BY col_country"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("col_country")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 4 Then

            numTotal = countUsed("CW")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM cw_used ORDER BY COL_TEN_TEN"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_TEN_TEN")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 5 Then

            numTotal = countUsed("DIGITAL")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM digital_used ORDER BY COL_TEN_TEN"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_TEN_TEN")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 6 Then

            numTotal = countUsed("MOBILE")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM mobile_used ORDER BY COL_TEN_TEN"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_TEN_TEN")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 8 Then

            numTotal = countUsed("WPX")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM wpx_used ORDER BY COL_PFX"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_PFX")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        ElseIf cmbAwards.SelectedIndex = 9 Then

            ' The VP list is counted under "VPBAR", the same key processVPBar searches.
            numTotal = countUsed("VPBAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM vp_used ORDER BY COL_TEN_TEN_VP"
            Dim cmdReadUsedList As New OleDbCommand(strSql, usedConn)
            reader = cmdReadUsedList.ExecuteReader()
            While reader.Read()
                numItemRecordsDisplay = numItemRecordsDisplay + 1
                x(numItemRecordsDisplay) = reader("COL_TEN_TEN_VP")
                If numItemRecordsDisplay >= 5 Then
                    DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
                    numItemRecordsDisplay = 0
                    For cnt = 1 To 5
                        x(cnt) = Nothing
                    Next
                End If
            End While
            reader.Close()

        End If

        ' Flushes the last, partly filled row. An empty string equals Nothing in VB, so a partial
        ' row whose first value is blank is dropped.
        If Not x(1) = Nothing Then
            DataGridView1.Rows.Add(x(1), x(2), x(3), x(4), x(5))
        End If

        ' numTotal comes from countUsed, so it is the size of the stored list, not the number of
        ' grid rows. For an award with no branch above, it stays 0 and the grid has no columns.
        frmMain.statusRecords.Text = "Displaying " & numTotal & " Records"

    End Sub

    ''' <summary>
    ''' Empties the selected award's used table after a Yes/No confirmation. The table name comes
    ''' only from the Select below, and the delete runs on usedConn. Both the outcome and any error
    ''' are reported in a message box and in the debug log.
    ''' </summary>
    Public Sub ClearUsedList()

        writeDebug("frm1010 : ClearUsedList -> Started", True)

        Dim strTable As String = Nothing
        Dim strMsg As String
        Dim strSql As String

        ' Only awards with a used-list table are mapped here. Any other selection logs and leaves
        ' without asking or deleting.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

            ' Here the tables are matched by award text, while addToUsed matches them by index.
            ' Both must name the same table for each award.
            Case "Bar Awards"
                strTable = "bar_used"
            Case "Counties Award"
                strTable = "cnty_used"
            Case "Countries Award"
                strTable = "country_used"
            Case "CW Award"
                strTable = "cw_used"
            Case "Digital Award"
                strTable = "digital_used"
            Case "Mobile Contact Award"
                strTable = "mobile_used"
            Case "WPX (Prefix) Award"
                strTable = "wpx_used"
            Case "VP Contact Award"
                strTable = "vp_used"
            Case Else
                writeDebug("frm1010 : ClearUsedList : Error ->  Award selected does not use a table for used lists.", True)
                writeDebug("frm1010 : ClearUsedList -> Error encountered.  Leaving ClearUsedList.", True)
                Exit Sub
        End Select

        ' Removes every row of the table, not just the ones on screen. The table name only ever
        ' comes from the fixed list above.
        strSql = "DELETE FROM " & strTable & ";"

        ' The award text from the combo is put into the question, so the user sees which list will
        ' be emptied.
        strMsg = "This will delete all records from the 10-10 " & cmbAwards.Items(cmbAwards.SelectedIndex) & " used list. " &
                        "This action can not be undone. " &
                        "Are you sure you want to continue?"

        writeDebug("frm1010 : ClearUsedList -> Confirm with user they want to delete data in the table " & strTable, True)

        If MsgBox(strMsg, vbYesNo) = vbYes Then

            writeDebug("frm1010 : ClearUsedList : Confirm with user they want to delete data in the table " & strTable & " -> YES", True)
            writeDebug("frm1010 : ClearUsedList : strSql -> " & strSql, True)

            Try
                Dim cmd As OleDbCommand = New OleDbCommand(strSql, usedConn)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                MsgBox("The 10-10 " & cmbAwards.Items(cmbAwards.SelectedIndex) & " used list has been cleared.")
                writeDebug("frm1010 : ClearUsedList -> Table " & strTable & " has been cleared", True)
            Catch exception As Exception
                writeDebug("frm1010 : ClearUsedList : Error -> " & exception.Message, True)
                MsgBox("An error has occurred." & vbCrLf & exception.Message)
            End Try

        Else

            writeDebug("frm1010 : ClearUsedList : Confirm with user they want to delete data in the table " & strTable & " -> NO", True)

        End If

    End Sub

    Private Sub ImportAwardTrackerV1xFilesToolStripMenuItem_Click(sender As Object, e As EventArgs)

        hideAllForms()

        frmImport.MdiParent = frmMain
        frmImport.Show()

    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        textBand.Text = Nothing
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        textMode.Text = Nothing
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs)
        textPower.Text = Nothing
    End Sub

    ''' <summary>
    ''' urlToOpen is read in SelectedIndexChanged, which enables this button only when that value is
    ''' not blank.
    ''' </summary>
    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

    ''' <summary>
    ''' Removes the selected numbers from bar_used after a Yes/No confirmation, then redraws the
    ''' list with ViewUsedList. The selection is read cell by cell from the five-column used-list
    ''' grid, so several numbers can be removed in one action.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

        writeDebug("frm1010 : ToolStripMenu1Item1_Click -> Started", True)

        Try

            If MessageBox.Show("Remove selected entrie(s) from the used list?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                Dim strSql As String = Nothing

                writeDebug("frm1010 : ToolStripMenu1Item1_Click : STATUS ->  Cycling through each selected cell.", True)

                For Each cell As DataGridViewCell In DataGridView1.SelectedCells
                    writeDebug("frm1010 : ToolStripMenu1Item1_Click : cell Value -> " & cell.Value.ToString, True)
                    ' Deletion only acts when Bar Awards is selected, and the cell text is spliced
                    ' in as a numeric literal, so it must be a bare number. And evaluates every
                    ' part of the condition, so a cell that cannot be read throws and the Catch
                    ' ends the loop.
                    If cmbAwards.Items(cmbAwards.SelectedIndex) = "Bar Awards" And cell.Value.ToString <> "" And Not cell.Value.ToString = 1 Then
                        strSql = "DELETE FROM bar_used WHERE col_ten_ten = " & cell.Value.ToString
                        Dim cmd As New OleDbCommand(strSql, usedConn)
                        cmd.ExecuteNonQuery()
                        cmd.Dispose()
                    End If
                Next

            End If

        Catch tsmic1ex As Exception
            writeDebug("frm1010 : ToolStripMenu1Item1_Click : ERROR -> " & tsmic1ex.Message, True)
        End Try

        ' The list is redrawn even when the user answers No or the delete fails.
        ViewUsedList()

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

    ''' <summary>
    ''' Adds one value typed by the user to the selected award's used table over usedConn, then
    ''' redraws the list with ViewUsedList. A zero or non-numeric entry shows a notice and redraws
    ''' the list without inserting anything.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click

        Dim strSql As String = Nothing
        Dim strTableName As String = Nothing
        Dim strFieldName As String = Nothing
        Dim strValue As String = Nothing
        ' InputBox returns an empty string on Cancel, which equals Nothing, so Cancel does
        ' nothing.
        Dim tenten As Object = InputBox("Enter 10-10 Number to add.", "Add 10-10 Number", "")

        If Not tenten = Nothing Then
            ' Val keeps only the leading number and skips blanks, e.g. "12 34" becomes 1234 and
            ' "abc" becomes 0. Every list, including counties, countries and prefixes, can only
            ' receive a number from this menu.
            tenten = Val(tenten)
            If tenten = 0 Then
                MsgBox("Invalid 10-10 number!", vbOKOnly, "Notice!")
                ViewUsedList()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            ' Same index-to-table mapping as addToUsed. It must change with it and with
            ' Populate_Awards.
            If cmbAwards.SelectedIndex = 0 Then
                strTableName = "bar_used"
                strFieldName = "col_ten_ten"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 2 Then
                strTableName = "cnty_used"
                strFieldName = "col_cnty"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 3 Then
                strTableName = "country_used"
                strFieldName = "col_country"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 4 Then
                strTableName = "cw_used"
                strFieldName = "col_ten_ten"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 5 Then
                strTableName = "digital_used"
                strFieldName = "col_ten_ten"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 8 Then
                strTableName = "wpx_used"
                strFieldName = "col_pfx"
                strValue = tenten
            ElseIf cmbAwards.SelectedIndex = 9 Then
                strTableName = "vp_used"
                strFieldName = "col_ten_ten_vp"
                strValue = tenten
            Else
                writeDebug("frm1010 : addToUsed : Error -> Award type not found!", True)
                MsgBox("Award Type not found. Please submit a bug report.", vbOKOnly, "Error")
                Exit Sub
            End If

            If strValue <> "" Then
                ' Val has already reduced the input to a number, so the quoted text is its string
                ' form, for example "1234" or "12.5".
                strSql = "INSERT INTO " & strTableName & " (" & strFieldName & ") VALUES ('" & strValue & "')"
                writeDebug("addToUsed :: strSql " & strSql, True)
                Dim cmd As New OleDbCommand(strSql, usedConn)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If

            Me.Cursor = Cursors.Default

            ' Redraws the used list so the new entry appears in its sorted place.
            ViewUsedList()

        End If

    End Sub

End Class
