' Builds award-progress reports from the contacts table over an ODBC connection and shows them in
' one grid on this form. Picking an award in cmbAwards rebuilds the grid's columns through
' configureGrid. Pressing Process runs the matching routine, which queries contacts with the
' filters from AddFilters, keeps the first record for each award key and passes that record's
' primary key to addToExport. The WAS summary works differently: it fills a fixed state-by-band
' table with one call sign per cell, then writes per-band totals. Progress and row counts go to
' status controls on frmMain, and Application.DoEvents keeps the window responsive during long
' reads. Option Compare Text makes the = and <> string tests and the Select Case on award names in
' this file ignore letter case.
Option Compare Text
Imports System.Data.Odbc
Public Class frmGeneral

    ''' <summary>
    ''' Sets up the form in order: it sets the main menu, fills the award list (which also builds
    ''' the first grid), fills the QSL type list and shows the operators, then maximizes the form
    ''' and reports the database on frmMain.
    ''' </summary>
    Private Sub frmGeneral_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call setMainMenu("general")

        ' The award list must be filled before the form is shown, because selecting its first
        ' entry is what builds the initial grid.
        Call Populate_Awards()

        Call Populate_QSLType(cmbQSLType)

        'Load the operators
        Me.textOperator.Text = operatorList.Replace("|", vbCrLf)

        ' The form is shown before it is maximized, so the Resize handler lays out the controls
        ' for the maximized size.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        frmMain.statusDatabase.Text = statDatabase
    End Sub

    ''' <summary>
    ''' Each item's text serves as a key in three places: the Select Case in btnProcess_Click, the
    ''' Select Case in configureGrid, and the registry value name read for the award URL. Renaming
    ''' an item means changing all three.
    ''' </summary>
    Private Sub Populate_Awards()
        cmbAwards.Items.Add("WAS - Summary")
        cmbAwards.Items.Add("Counties (US)")
        cmbAwards.Items.Add("ITU Zone")
        cmbAwards.Items.Add("WPX")
        cmbAwards.Items.Add("Grid")
        cmbAwards.Items.Add("Unique Calls - Card Sent")
        cmbAwards.Items.Add("Unique Calls - Card Not Sent")

        ' Each "User Defined n" entry is mapped in btnProcess_Click to the column
        ' COL_USER_DEFINED_n.
        cmbAwards.Items.Add("User Defined 0")
        cmbAwards.Items.Add("User Defined 1")
        cmbAwards.Items.Add("User Defined 2")
        cmbAwards.Items.Add("User Defined 3")
        cmbAwards.Items.Add("User Defined 4")
        cmbAwards.Items.Add("User Defined 5")
        cmbAwards.Items.Add("User Defined 6")
        cmbAwards.Items.Add("User Defined 7")
        cmbAwards.Items.Add("User Defined 8")
        cmbAwards.Items.Add("User Defined 9")

        ' Setting the index raises cmbAwards_SelectedIndexChanged, so the WAS summary grid and its
        ' award URL are loaded during form load.
        cmbAwards.SelectedIndex = 0
    End Sub

    Private Sub OpenDatabaseToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' ShowDialog keeps this form waiting until frmDatabase closes.
        frmDatabase.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs the selected award. It resets the export data, rebuilds the grid, then hands control to
    ''' one process routine. The award controls stay disabled until that routine returns or throws.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ' ADIFRecords is reset at the start of every run, before the process routine adds keys
        ' through addToExport.
        ADIFRecords = Nothing

        ' The grid is rebuilt even when the award did not change, so earlier results are
        ' discarded. For the WAS summary this step also recreates the state and summary rows that
        ' processWASSummary fills.
        Call configureGrid()

        Dim sSelected As Object = cmbAwards.Items(cmbAwards.SelectedIndex)
        ' The process loops call Application.DoEvents, which lets clicks through. Disabling these
        ' controls stops a second Process click or an award change from rebuilding the grid
        ' partway through a read. The Finally block re-enables them even when a routine throws.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' sSelected is an Object holding the item text. An award with no matching Case does
            ' nothing.
            Select Case sSelected
                Case "WAS - Summary"
                    ' The WAS summary skips Rows.Clear because the state and summary rows that
                    ' configureGrid just added are the cells this routine fills.
                    Call processWASSummary()
                Case "Counties (US)"
                    ' The other awards add one row per award key, so any rows left in the grid are
                    ' cleared first.
                    DataGridView1.Rows.Clear()
                    Call processCounties()
                Case "ITU Zone"
                    DataGridView1.Rows.Clear()
                    Call processITUZone()
                Case "WPX"
                    DataGridView1.Rows.Clear()
                    Call processWPX()
                Case "Grid"
                    DataGridView1.Rows.Clear()
                    Call processGrid()
                Case "Unique Calls - Card Sent"
                    DataGridView1.Rows.Clear()
                    ' The Boolean selects both the query (sent or not sent) and whether the QSL
                    ' Sent Date cell is kept.
                    Call processUniqueCalls(True)
                Case "Unique Calls - Card Not Sent"
                    DataGridView1.Rows.Clear()
                    Call processUniqueCalls(False)
                Case "User Defined 0"
                    DataGridView1.Rows.Clear()
                    ' The column name is placed directly into the SQL text by processGeneric, so
                    ' only these fixed names are passed.
                    Call processGeneric("COL_USER_DEFINED_0")
                Case "User Defined 1"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_1")
                Case "User Defined 2"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_2")
                Case "User Defined 3"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_3")
                Case "User Defined 4"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_4")
                Case "User Defined 5"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_5")
                Case "User Defined 6"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_6")
                Case "User Defined 7"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_7")
                Case "User Defined 8"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_8")
                Case "User Defined 9"
                    DataGridView1.Rows.Clear()
                    Call processGeneric("COL_USER_DEFINED_9")
            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the new award and loads that award's URL, which enables or disables
    ''' btnAwardUrl.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        showUsedList = False

        Call configureGrid()

        ' Reads the URL from a per-user registry key. The value name is the award's display text,
        ' for example "Grid".
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser,
                                 "SOFTWARE\TELRENO\Award Tracker\Award Urls\General\",
                                 cmbAwards.Text,
                                 sErr)
        ' The button starts disabled and is enabled only when a non-blank URL was read.
        btnAwardUrl.Enabled = False
        Try
            ' If urlToOpen is Nothing, Trim throws a NullReferenceException. The Catch block logs
            ' it and the button stays disabled.
            If urlToOpen.Trim <> vbNullString Then btnAwardUrl.Enabled = True
        Catch ex As Exception
            Call writeDebug("frmGeneral : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the grid's columns, sets pageHeader, and adds the column layout for the selected
    ''' award. Each layout's column count and order must match the values that the matching process
    ''' routine passes to Rows.Add.
    ''' </summary>
    Private Sub configureGrid()
        Me.WindowState = FormWindowState.Maximized
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        ' The record count is reset here because the old rows are discarded along with the
        ' columns.
        frmMain.statusRecords.Text = "Displaying 0 Records"

        Call writeDebug("frmGeneral : configureGrid : Award Selected -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)

        Dim sSelected As Object = cmbAwards.Items(cmbAwards.SelectedIndex)
        Select Case sSelected
            Case "WAS - Summary"
                pageHeader = "Worked All States (US) Summary"
                Call writeDebug("frmGeneral : configureGrid : WAS Summary : Page Header -> " & pageHeader, True)
                DataGridView1.Columns.Add("state", "State")

                Dim sModify As String = Nothing
                ' Each WASSummaryList entry becomes one band column. processWASSummary matches
                ' that column's Name against COL_BAND, ignoring case. For example, "20" becomes
                ' "20M", "70" becomes "70CM" and "125" becomes "1.25M".
                For Each state In WASSummaryList
                    sModify = state
                    If sModify = "70" Then
                        DataGridView1.Columns.Add(sModify & "CM", sModify & "CM")
                    Else
                        If sModify = "125" Then
                            DataGridView1.Columns.Add("1.25M", "1.25M")
                        Else
                            DataGridView1.Columns.Add(sModify & "M", sModify & "M")
                        End If
                    End If
                Next

                ' processWASSummary treats rows 0 to 49 as state rows and writes its totals to
                ' rows 52 and 53. With fifty state rows, the blank, "Band Summary", "States" and
                ' "Contacts" rows fall at indices 50 to 53.
                Call addStates(DataGridView1, Nothing)
                ' This blank row separates the state rows from the summary rows.
                DataGridView1.Rows.Add("", "", "", "", "")
                DataGridView1.Rows.Add("Band Summary")
                DataGridView1.Rows.Add("States")
                DataGridView1.Rows.Add("Contacts")

            Case "Counties (US)"
                pageHeader = "Counties Award (US)"
                ' Five columns match the five values processCounties adds. The "ST, County" key is
                ' in column 1, which is the column searched for duplicates.
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("name", "ST, County")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Name")
                DataGridView1.Columns.Add("country", "Date")

            Case "ITU Zone"
                pageHeader = "ITU Zones"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("zone", "ITU Zone")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "WPX"
                pageHeader = "Prefixes (WPX)"
                ' The prefix is in the last column, index 6, which processWPX searches for
                ' duplicates. The first column holds the running number.
                DataGridView1.Columns.Add("rec", "WPX #")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "State,Country")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("pfx", "PFX")

            Case "Grid"
                pageHeader = "Grid Squares"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("grid", "Grid Square")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            ' The Card Sent layout has eight columns and the Card Not Sent layout has seven,
            ' without QSL Sent Date. processUniqueCalls drops that cell for the shorter layout.
            Case "Unique Calls - Card Sent"
                pageHeader = "Unique Calls - Card Sent"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("qsl", "QSL Sent")
                DataGridView1.Columns.Add("qsldate", "QSL Sent Date")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "QSL Date")

            Case "Unique Calls - Card Not Sent"
                pageHeader = "Unique Calls - Card Not Sent"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("qsl", "QSL Sent")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            ' In every user-defined layout, column 1 holds the field's value, which processGeneric
            ' searches to keep one row per distinct value.
            Case "User Defined 0"
                pageHeader = "User Defined"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 0")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 1"
                pageHeader = "User Defined 1"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 1")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 2"
                pageHeader = "User Defined 2"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 2")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 3"
                pageHeader = "User Defined 3"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 3")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 4"
                pageHeader = "User Defined 4"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 4")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 5"
                pageHeader = "User Defined 5"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 5")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 6"
                pageHeader = "User Defined 6"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 6")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 7"
                pageHeader = "User Defined 7"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 7")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 8"
                pageHeader = "User Defined 8"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 8")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

            Case "User Defined 9"
                pageHeader = "User Defined 9"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("field", "User Defined 9")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

        End Select
    End Sub

    ''' <summary>
    ''' Lists one contact per distinct state and county, restricted to the three listed DXCC codes
    ''' and to counties that checkCounty accepts.
    ''' </summary>
    Private Sub processCounties()

        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim strCounty As String = vbNullString
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False

        'Build Select Query
        eSql = "SELECT * FROM contacts"
        ' Rows with an empty or NULL county are excluded before any check runs.
        eSql = eSql & " WHERE COL_CNTY <> '' AND COL_CNTY IS NOT NULL"
        ' This is the same DXCC set that the WAS summary query uses.
        eSql = eSql & " AND ((COL_DXCC = '291') OR (COL_DXCC = '6') OR (COL_DXCC = '110'))"
        ' The WHERE clause is already open, so the text from AddFilters is appended to its
        ' conditions before ORDER BY.
        eSql = eSql & AddFilters(Me)
        ' Sorting by state and then county groups the output. The first record read for each pair
        ' is the one kept.
        eSql = eSql & " ORDER BY COL_STATE,COL_CNTY"

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        ' ExecuteReader runs outside the Try block, so a query error reaches btnProcess_Click,
        ' whose Finally block re-enables the controls.
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()
                Dim dateQSO As String

                bProcess = True
                dateQSO = drLocal.Item("COL_QSO_DATE")
                ' The key is built as the trimmed state, a comma, then the upper-cased county. For
                ' example, "TX" and "harris " give "TX, HARRIS".
                strCounty = drLocal.Item("COL_STATE").ToString.Trim & ", " & drLocal.Item("COL_CNTY").ToString.Trim.ToUpper

                ' This replaces the True set above with checkCounty's result, so a county it
                ' rejects is skipped even when it is new.
                bProcess = checkCounty(drLocal.Item("COL_STATE").ToString.Trim, drLocal.Item("COL_CNTY").ToString.Trim)

                ' A key already present in column 1 means this state and county is shown, so later
                ' records for it are dropped.
                If SearchExisting(DataGridView1, 1, strCounty) Then bProcess = False
                If bProcess Then
                    ' Only records that produce a visible row are added to the export.
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    ' The first cell is Rows.Count taken before the add, giving a running record
                    ' number.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, strCounty, drLocal.Item("COL_CALL").ToString.Trim, drLocal.Item("COL_NAME").ToString.Trim, convertADIFDate(dateQSO))
                    rowCount = DataGridView1.Rows.Count - 1
                    ' The status shows Rows.Count - 1 padded to five characters. For example, 42
                    ' is shown as "   42".
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    ' DoEvents repaints the grid and status bar between records. The award
                    ' controls are already disabled by btnProcess_Click.
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    ' Val reads leading digits, so "12abc" gives 12 and non-numeric text gives 0,
                    ' which means no limit. The loop stops once Rows.Count exceeds the limit; a
                    ' limit of 10 stops when Rows.Count reaches 11. The check runs for every
                    ' record read, including skipped ones.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                ' The ratio is a Double scaled to a percentage and converted to Integer. For
                ' example, 3 of 8 records gives 37.5, which becomes 38.
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            ' The bar is set to full after the loop, including an early exit because of the record
            ' limit.
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            ' An error ends the loop. Rows already added stay in the grid.
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        ' The reader is closed after a normal finish, an early exit, or a caught error.
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Lists one contact per distinct prefix, sorted by prefix, using the same loop, limit and
    ''' progress handling as processCounties.
    ''' </summary>
    Private Sub processWPX()

        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False

        'Build Select Query
        eSql = "SELECT * FROM contacts WHERE COL_PFX <> ''"
        eSql = eSql & AddFilters(Me)
        eSql = eSql & " ORDER BY COL_PFX"

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()
                Dim dateQSO As String

                bProcess = True
                dateQSO = drLocal.Item("COL_QSO_DATE")
                ' The prefix is searched in column 6, where the row stores it, so only the first
                ' record in sort order for each prefix is shown.
                If SearchExisting(DataGridView1, 6, drLocal.Item("COL_PFX").ToString.Trim) Then bProcess = False
                If bProcess Then
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    ' The seven values follow the WPX column order, with the prefix last.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           drLocal.Item("COL_CALL").ToString.Trim,
                                           drLocal.Item("COL_BAND").ToString.Trim,
                                           drLocal.Item("COL_MODE").ToString.Trim,
                                           drLocal.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(dateQSO),
                                           drLocal.Item("COL_PFX").ToString.Trim)
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Lists one contact per distinct ITU zone, sorted by zone.
    ''' </summary>
    Private Sub processITUZone()

        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False

        'Build Select Query
        eSql = "SELECT * FROM contacts"
        ' The condition excludes zero, negative and NULL zones.
        eSql = eSql & " WHERE COL_ITUZ > 0"
        eSql = eSql & AddFilters(Me)
        eSql = eSql & " ORDER BY COL_ITUZ"

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()
                Dim dateQSO As String

                bProcess = True
                dateQSO = drLocal.Item("COL_QSO_DATE")
                ' The zone is compared as trimmed text against column 1, so values such as "5" and
                ' "05" count as different zones.
                If SearchExisting(DataGridView1, 1, drLocal.Item("COL_ITUZ").ToString.Trim) Then bProcess = False
                If bProcess Then
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    ' The band is upper-cased for display only; it plays no part in the duplicate
                    ' check.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           drLocal.Item("COL_ITUZ").ToString.Trim,
                                           drLocal.Item("COL_CALL").ToString.Trim,
                                           UCase(drLocal.Item("COL_BAND").ToString.Trim),
                                           drLocal.Item("COL_MODE").ToString.Trim,
                                           drLocal.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(dateQSO))
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Lists one contact per distinct four-character grid square. The query sorts by the full
    ''' locator.
    ''' </summary>
    Private Sub processGrid()

        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False
        Dim dateQSO As String
        Dim gridSquare As String = vbNullString

        'Build Select Query
        eSql = "SELECT * FROM contacts"
        eSql = eSql & " WHERE COL_GRIDSQUARE <> '' AND COL_GRIDSQUARE IS NOT NULL"
        eSql = eSql & AddFilters(Me)
        eSql = eSql & " ORDER BY COL_GRIDSQUARE"

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()

                bProcess = True
                dateQSO = drLocal.Item("COL_QSO_DATE")
                ' Locators longer than four characters are trimmed and cut to four, so "FN31pr"
                ' becomes "FN31" and every sub-square shares one row. The length test uses the
                ' untrimmed value, and shorter values are kept as read.
                If drLocal.Item("COL_GRIDSQUARE").ToString.Length > 4 Then
                    gridSquare = drLocal.Item("COL_GRIDSQUARE").ToString.Trim.Substring(0, 4)
                Else
                    gridSquare = drLocal.Item("COL_GRIDSQUARE").ToString
                End If
                ' The four-character square in column 1 is the duplicate key, so the first record
                ' in sort order for each square is kept.
                If SearchExisting(DataGridView1, 1, gridSquare) Then bProcess = False
                If bProcess Then
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           gridSquare,
                                           drLocal.Item("COL_CALL").ToString.Trim,
                                           UCase(drLocal.Item("COL_BAND").ToString.Trim),
                                           drLocal.Item("COL_MODE").ToString.Trim,
                                           drLocal.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(dateQSO))
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Lists one contact per distinct value of the column named by Field. btnProcess_Click calls it
    ''' only with COL_USER_DEFINED_0 to COL_USER_DEFINED_9. The name is upper-cased and used in
    ''' WHERE, ORDER BY and the reader lookups.
    ''' </summary>
    Private Sub processGeneric(Field As String)

        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False

        'Build Select Query
        eSql = "SELECT * FROM contacts"
        ' Empty and NULL values are both excluded, because a NULL never satisfies <>.
        eSql = eSql & " WHERE " & Field.ToUpper & " <> ''"
        eSql = eSql & AddFilters(Me)
        eSql = eSql & " ORDER BY " & Field.ToUpper

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()
                Dim dateQSO As String

                bProcess = True
                dateQSO = drLocal.Item("COL_QSO_DATE")
                ' The trimmed field value in column 1 is the duplicate key.
                If SearchExisting(DataGridView1, 1, drLocal.Item(Field.ToUpper).ToString.Trim) Then bProcess = False
                If bProcess Then
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           drLocal.Item(Field.ToUpper).ToString.Trim,
                                           drLocal.Item("COL_CALL").ToString.Trim,
                                           UCase(drLocal.Item("COL_BAND").ToString.Trim),
                                           drLocal.Item("COL_MODE").ToString.Trim,
                                           drLocal.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(dateQSO))
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Fills the state-by-band table that configureGrid built. The first record for each state and
    ''' band puts its call sign in that cell. Afterwards the routine writes per-band totals of
    ''' filled cells and of all matching records.
    ''' </summary>
    Private Sub processWASSummary()
        ' Both arrays are indexed by band column, with indices 0 to 12. countContacts counts the
        ' first fills and countOrig counts every matching record.
        Dim countContacts(12) As Integer
        Dim countOrig(12) As Integer
        Dim eSql As String = Nothing
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drSql As OdbcDataReader

        'Build Select Query
        eSql = "SELECT * FROM contacts WHERE COL_STATE <> ''"
        ' There is no ORDER BY, so each cell gets whichever matching record the database returns
        ' first.
        eSql = eSql & " AND (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110')"
        eSql = eSql & AddFilters(Me)

        Call writeDebug("frmGeneral : processWASSummary : SQL String -> " & eSql, True)

        Dim dbCommand As New OdbcCommand(eSql, odbcConn)

        drSql = dbCommand.ExecuteReader()

        Try
            ' Each record is checked against every state row. Only rows whose column 0 matches the
            ' record's state take part.
            While drSql.Read()
                Call writeDebug("frmGeneral : processWASSummary : Field 'COL_STATE' -> " & drSql.Item("COL_STATE").ToString.Trim, True)
                Dim statecount As Short = Nothing
                Dim bandcount As Integer = Nothing
                statecount = 0
                ' Rows 0 to 49 are read as the state rows added by addStates.
                Do While statecount <= 49
                    If DataGridView1.Item(0, statecount).Value.ToString.Trim.ToLower = drSql.Item("COL_STATE").ToString.Trim.ToLower Then 'Found column row to insert into
                        ' Column 0 holds the state name, so the band search starts at column 1.
                        For bandcount = 1 To DataGridView1.Columns.Count - 1 'cycle through columns to find match
                            If DataGridView1.Columns(bandcount).Name.ToLower = drSql.Item("COL_BAND").ToString.Trim.ToLower Then 'Found match
                                ' Every record that matches a band column is counted here, even
                                ' when the cell already holds a call.
                                countOrig(bandcount) += 1
                                ' An unset cell and an empty string both count as empty, so only
                                ' the first record for each state and band writes a call sign.
                                If DataGridView1.Item(bandcount, statecount).Value = "" Then 'Is first instance so enter
                                    addToExport(drSql.Item("COL_PRIMARY_KEY").ToString)
                                    DataGridView1.Item(bandcount, statecount).Value = drSql.Item("COL_CALL").ToString.Trim.ToUpper
                                    rowCount += 1
                                    countContacts(bandcount) += 1
                                    ' Exit For leaves only the band loop, and only after a fill.
                                    ' The state scan continues to row 49.
                                    Exit For 'no need to look for next column match
                                End If
                            End If
                        Next
                    End If
                    statecount += 1
                Loop
                ' The status here counts filled cells, not grid rows.
                frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                Application.DoEvents()
                If txtRecords.Text <> vbNullString Then
                    ' rowCount counts filled cells, so the fixed state and summary rows do not
                    ' count toward the limit.
                    If Val(txtRecords.Text) > 0 And rowCount >= Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                ' Progress advances once per record, using the same scaling as the list reports.
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            Call writeDebug("frmGeneral : processWASSummary : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try

        ' The reader is closed before the totals are written, so the totals appear even after a
        ' caught error.
        drSql.Close()

        'Populate counts entered and possible duplicates
        Dim column As Short
        ' Row 52 gets the first-fill count and row 53 gets all matches. For example, three 20M
        ' contacts, two from one state and one from another, show 2 in row 52 and 3 in row 53.
        For column = 1 To DataGridView1.ColumnCount - 1
            DataGridView1(column, 52).Value = countContacts(column)
            DataGridView1(column, 53).Value = countOrig(column)
        Next column
    End Sub

    ''' <summary>
    ''' Lists one contact per call sign, sorted by call, either where COL_QSL_SENT equals "Y" or
    ''' where it does not.
    ''' </summary>
    Private Sub processUniqueCalls(cardSent As Boolean)
        Dim eSql As String = vbNullString
        Dim dbRecordCount As Long = countRecords(False)
        Dim recordCount As Long = 0
        Dim rowCount As Long = 0
        Dim drLocal As OdbcDataReader
        Dim bProcess As Boolean = False

        'Build Select Query
        eSql = "SELECT * FROM contacts"
        ' "?" is a positional ODBC parameter. The not-sent branch adds IS NULL because a NULL
        ' never satisfies <>.
        eSql = eSql & If(cardSent, " WHERE COL_QSL_SENT = ?", " WHERE (COL_QSL_SENT <> ? OR COL_QSL_SENT IS NULL)")
        eSql = eSql & AddFilters(Me)
        eSql = eSql & " ORDER BY COL_CALL"

        Dim dbCommand As OdbcCommand = New OdbcCommand(eSql, odbcConn)
        ' ODBC binds parameters by position, so the "@sent" name is not matched against the "?".
        ' This single value fills the one placeholder.
        dbCommand.Parameters.AddWithValue("@sent", "Y")
        drLocal = dbCommand.ExecuteReader()

        Try
            While drLocal.Read()

                bProcess = True
                ' The call sign in column 1 is the duplicate key, so the first record for each
                ' call in sort order is kept.
                If SearchExisting(DataGridView1, 1, drLocal.Item("COL_CALL").ToString.Trim) Then bProcess = False
                If bProcess Then
                    addToExport(drLocal.Item("COL_PRIMARY_KEY").ToString)
                    ' The cells are built in the eight-column Card Sent order. Both dates go
                    ' through convertADIFDate.
                    Dim cells As New List(Of Object) From {DataGridView1.Rows.Count,
                                           drLocal.Item("COL_CALL").ToString.Trim,
                                           drLocal.Item("COL_QSL_SENT").ToString.Trim,
                                           convertADIFDate(drLocal.Item("COL_QSLSDATE").ToString),
                                           UCase(drLocal.Item("COL_BAND").ToString.Trim),
                                           drLocal.Item("COL_MODE").ToString.Trim,
                                           drLocal.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(drLocal.Item("COL_QSO_DATE").ToString)}
                    ' The Card Not Sent grid has no QSL Sent Date column.
                    If Not cardSent Then cells.RemoveAt(3)
                    ' The list is turned into an array so its seven or eight values fill the row's
                    ' cells in order.
                    DataGridView1.Rows.Add(cells.ToArray())
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> vbNullString Then
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                End If

                recordCount += 1
                frmMain.statusPBar.Value = (recordCount / dbRecordCount) * 100
            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        End Try
        drLocal.Close()
    End Sub

    ''' <summary>
    ''' Lays out the filter groups in a row along the top, with the grid below them. Positions are
    ''' fixed pixel values.
    ''' </summary>
    Private Sub frmGeneral_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Layout is recomputed only when the form is not minimized.
        If Me.WindowState = FormWindowState.Minimized Then
        Else
            With DataGridView1
                .Top = 100
                ' The grid starts at 100 pixels, below the tallest filter groups (90 pixels high
                ' at top 5), and fills the rest of the form.
                .Height = Me.Height - 150
                .Width = Me.Width - 35
            End With

            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50

            txtRecords.Top = 20
            txtRecords.Left = 10

            ' The button is centred vertically on the text box. For example, a 23-pixel button and
            ' a 20-pixel box give 20 - 1.5 = 18.5, which is stored as 18.
            btnAllRecords.Top = 20 - (btnAllRecords.Height - txtRecords.Height) / 2
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

            groupBand.Top = 5
            ' Each group starts 10 pixels to the right of the previous one, so changing one
            ' group's width moves every group after it.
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

            ' The button is centred on the combo box and then raised by 2 pixels.
            btnProcess.Top = cmbAwards.Top - (btnProcess.Height - cmbAwards.Height) / 2 - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            frmMain.statusPBar.Width = 200
        End If
    End Sub

    ''' <summary>
    ''' Returns False when a row has the state in column 0, compared after upper-casing the state,
    ''' and an empty column 2; otherwise it returns True. The scan stops at Rows.Count - 2, so the
    ''' grid's last row is not checked.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        Dim i As Integer
        Dim value1 As String

        For i = 0 To DataGridView1.Rows.Count - 2
            value1 = DataGridView1.Item(2, i).Value.ToString.Trim()
            If strState.ToUpper = DataGridView1.Item(0, i).Value.ToString.Trim() And value1 = vbNullString Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Allows only digits and backspace. Setting Handled to True drops any other key before it
    ''' reaches the text box.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        Const ValidKeys As String = "0123456789" & vbBack
        If ValidKeys.IndexOf(e.KeyChar) = -1 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' When the band box loses focus, its text is replaced with checkBand's result, or an error is
    ''' shown.
    ''' </summary>
    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        Call writeDebug("frmGeneral : textBand -> Lost Focus", True)
        Call writeDebug("frmGeneral : textBand_LostFocus -> Execute -> checkBand('" & Me.textBand.Text & "')", True)

        Dim sBand As String = checkBand(Me.textBand.Text)

        ' "ERR" is the value checkBand returns for a band it rejects. In that case the text is
        ' left as typed.
        If sBand <> "ERR" Then
            Me.textBand.Text = sBand
            Call writeDebug("frmGeneral : textBand_LostFocus : Setting textBand value -> " & sBand, True)
        Else
            Call writeDebug("frmGeneral : textBand_LostFocus : Invalid Band Entered -> " & sBand, True)
            MessageBox.Show("Invalid band entry '" & Me.textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#Region "Clear Fields"
    ''' <summary>
    ''' An empty txtRecords disables the record limit, because every limit check skips empty text.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        Call writeDebug("frmGeneral : btnAllRecords -> Clicked", True)
        txtRecords.Text = vbNullString
    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        Call writeDebug("frmGeneral : btnClearBand -> Clicked", True)
        textBand.Text = vbNullString
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        Call writeDebug("frmGeneral : btnClearMode -> Clicked", True)
        textMode.Text = vbNullString
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        Call writeDebug("frmGeneral : btnClearPower -> Clicked", True)
        textPower.Text = vbNullString
    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' The button is enabled only when cmbAwards_SelectedIndexChanged read a non-blank URL for
        ' the current award.
        Call openWebBrowser(urlToOpen)
    End Sub
#End Region

End Class
