' Checks a radio log against two PSK club awards: one slot per continent, or one per Spanish area
' listed in a support file. Each query adds the form's filters to a fixed WHERE clause and copies
' one qualifying contact into that slot. Load fills the award list, and selecting the first item
' raises SelectedIndexChanged, which builds the grid and reads the award URL. The Process button
' rebuilds the grid and runs the query routine for the selected award text. Every routine writes
' cells by column index, so all of them depend on the column order that configureGrid creates.
' Option Compare Text makes the string comparisons below ignore case, including Select Case, label
' matching and state lookup.
Option Compare Text

Imports System.IO
Imports Award_Tracker.modMain
Imports Award_Tracker.modADIF

''' <summary>
''' The form writes status text and the progress bar on frmMain directly. Fields such as urlToOpen,
''' pageHeader, ADIFTitle, sErr, datapath and odbcConn belong to the imported modules and are shared
''' with other forms.
''' </summary>
Public Class frmEPC

    ' ======================================================================================================
    ' European PSK Club
    ' ======================================================================================================

    ' For the Continent awards here are the restrictions
    '   WACPA Must be worked with PSK - No other mode

    Private Sub Populate_Awards()
        ' ===============================================================================================
        ' This procedure populates the list of our awards for the program
        '
        ' ===============================================================================================
        cmbAwards.Items.Add("WACPA - Worked All Continents PSK Awards")
        ' These item strings are the keys for everything else. btnProcess_Click and configureGrid
        ' pick their branch by matching the same text, and the registry lookup uses the combo text
        ' as the value name, so renaming an item means renaming it in all three places. Setting
        ' SelectedIndex to 0 on the next statement raises SelectedIndexChanged, and that first
        ' event builds the grid.
        cmbAwards.Items.Add("ESPANA - Spanish PSK Award Series")

        ' Selected the main item
        cmbAwards.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Runs the check for the selected award. The process routines only write into rows that match,
    ''' so calling configureGrid again first is what clears values left from an earlier run.
    ''' ADIFRecords is also reset before the run.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ' ======================================================================================================
        ' Process a call button was clicked
        '
        ' ======================================================================================================

        ' Re-Initialize ADIFRecords
        ADIFRecords = Nothing

        ' Configure the grid
        configureGrid()

        ' Disabling both controls stops a second click, or a change of award, while the queries
        ' run. The Finally block re-enables them even when a query error escapes the routine, for
        ' example from ExecuteReader, which sits outside the routines' own Try blocks.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' Items(...) returns an Object, so each Case is a string comparison, and under Option
            ' Compare Text that comparison ignores case.
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "WACPA - Worked All Continents PSK Awards"
                    ' ADIFTitle is module-level and is set before the routine runs, so it is in
                    ' place before any record is added for this award.
                    ADIFTitle = "EPC - Worked all Continents"
                    processEpcContinents()

                Case "ESPANA - Spanish PSK Award Series"
                    ADIFTitle = "EPC - Spanish PSK Award Series"
                    processEpcEspana()

                ' Any other item falls through with only a cleared grid and no query.
                Case Else

            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs both for the initial selection made in Populate_Awards and for every change by the
    ''' user. It rebuilds the grid layout, applies award settings and decides whether the award
    ''' web-page button is usable.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        ' ===============================================================================================
        ' cmbAwards changed - Then we are done, reset for any processing in the DB
        '
        ' ===============================================================================================

        writeDebug("frmEPC : cmbAwards -> Changed", True)

        writeDebug("frmEPC : cmbAwards_SelectedIndexChanged : Execute -> configureGrid", True)
        configureGrid()

        writeDebug("frmEPC : cmbAwards_SelectedIndexChanged : Execute -> configureSettings", True)
        configureSettings()

        ' Get The URL for the award
        writeDebug("frmEPC : cmbAwards_SelectedIndexChanged : urlToOpen -> Read award URL from system registry", True)
        ' The registry value name is the combo's display text under the EPC key in the current
        ' user's hive. The URL for an award is found only if a value of exactly that name exists.
        ' sErr is the shared error holder passed by reference.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser,
                                   "SOFTWARE\TELRENO\Award Tracker\Award Urls\EPC\",
                                   cmbAwards.Text, sErr)

        btnAwardUrl.Enabled = False
        Try
            ' Comparing a String to Nothing with <> treats Nothing as an empty string, so any
            ' non-blank URL enables the button. If ReadRegValue returns Nothing, .Trim throws, the
            ' Catch logs it, and the button stays disabled from the line above.
            If urlToOpen.Trim <> Nothing Then btnAwardUrl.Enabled = True

        Catch ex As Exception
            writeDebug("frmEPC : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the empty report for the selected award. Column 0 holds the row label. Columns 1 to 9
    ''' are call, date, time, frequency, mode, grid, IOTA, CQ zone and ITU zone, and the process
    ''' routines write to them by these numeric positions. Clearing the columns also removes every
    ''' row, so the grid starts empty each time.
    ''' </summary>
    Private Sub configureGrid()
        ' ===============================================================================================
        ' This procedure sets the default grid layout based on the selected award
        '
        ' ===============================================================================================

        ' Windows State
        WindowState = FormWindowState.Maximized

        ' Create the columns for our report and it's order
        DataGridView1.Columns.Clear()

        ' Refresh the grid
        DataGridView1.Refresh()

        ' Reset the records displayed stat
        frmMain.statusRecords.Text = "Displaying 0 Records"


        ' The same item text as in btnProcess_Click chooses the layout and the page header for the
        ' report.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "WACPA - Worked All Continents PSK Awards"
                pageHeader = "Worked All Continents PSK Award (WACPA)"

                ' Column order here is the contract for processEpcContinents, which writes
                ' Item(1..9, row) by position. Inserting or reordering a column shifts every
                ' write.
                DataGridView1.Columns.Add("cont", "Continent")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("date", "QSO Date")
                DataGridView1.Columns.Add("timeon", "Time On")
                DataGridView1.Columns.Add("freq", "Freq")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("grid", "Grid")
                DataGridView1.Columns.Add("iota", "IOTA")
                DataGridView1.Columns.Add("cqz", "CQZ")
                DataGridView1.Columns.Add("ituz", "ITUZ")

                ' Row order is fixed: Africa 0, Asia 1, Europe 2, North America 3, Oceania 4,
                ' South America 5. processEpcContinents writes each continent to its hard-coded
                ' row index, and its count loop reads exactly rows 0 to 5. The blank strings fill
                ' columns 1 to 4, so the date cell (column 2) holds "" rather than Nothing, and
                ' the later ToString on it works.
                DataGridView1.Rows.Add("Africa", "", "", "", "")
                DataGridView1.Rows.Add("Asia", "", "", "", "")
                DataGridView1.Rows.Add("Europe", "", "", "", "")
                DataGridView1.Rows.Add("North America", "", "", "", "")
                DataGridView1.Rows.Add("Oceania", "", "", "", "")
                DataGridView1.Rows.Add("South America", "", "", "", "")

            ' This text is not in the combo list. If it were selected, it would leave the grid
            ' with no columns and keep the previous pageHeader.
            Case "DXDA - DX Discovery Award"


            ' One row is made per line of the support file, and the label in column 0 is the value
            ' that processEpcEspana compares against spainStateToArea's result.
            Case "ESPANA - Spanish PSK Award Series"
                pageHeader = "Spanish PSK Award Series (ESPANA)"

                ' The column layout is the same as for continents, so processEpcEspana can use the
                ' same column indexes.
                DataGridView1.Columns.Add("area", "Area")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("date", "QSO Date")
                DataGridView1.Columns.Add("timeon", "Time On")
                DataGridView1.Columns.Add("freq", "Freq")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("grid", "Grid")
                DataGridView1.Columns.Add("iota", "IOTA")
                DataGridView1.Columns.Add("cqz", "CQZ")
                DataGridView1.Columns.Add("ituz", "ITUZ")

                ' Add all the areas from the support file
                If File.Exists(datapath & "epcespana.txt") Then
                    writeDebug("frmEPC : configureGrid : epcespana.txt exists -> YES", True)
                    ' The file is split on carriage return only. With CR LF endings, each
                    ' following line keeps a leading line feed, but that character lands in field
                    ' 0, so field 1 is unaffected.
                    Dim strLines As String = GetFileContents(datapath & "epcespana.txt", sErr)
                    Dim allLines() As String = strLines.Split(vbCr)
                    Dim lineBits As String() = Nothing

                    For Each Line As String In allLines

                        ' Every piece after the split, including one after a trailing line break,
                        ' needs at least two comma fields. A shorter piece makes lineBits(1)
                        ' throw, and there is no Try here to catch it.
                        lineBits = Line.Split(",")
                        '                lineBits(1) CHAR Area

                        ' Add a row for each area
                        DataGridView1.Rows.Add(lineBits(1), "", "", "", "", "", "", "")

                    Next

                Else
                    ' Without the file, the grid keeps its columns but has no rows, so a later
                    ' processEpcEspana run finds no row to fill.
                    writeDebug("frmEPC : configureGrid : epcespana.txt exists -> NO - Display an error", True)
                    MessageBox.Show("The epcespana.txt support file does not exist!  Please update the support files.  File -> Update Support Files", "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            ' Reached by any item that has no layout branch above. The grid stays without columns.
            Case Else
                MessageBox.Show("The selected award is not yet available in Award Tracker",
                                "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Select

    End Sub

    ''' <summary>
    ''' Holds per-award setup run on every selection change. Both branches are empty, so it changes
    ''' nothing for either award.
    ''' </summary>
    Private Sub configureSettings()
        ' ===============================================================================================
        ' This procedure configures any special awards settings needed
        '
        ' ===============================================================================================
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

            Case "ESPANA - Spanish PSK Award Series"

            Case Else

        End Select
    End Sub


    ''' <summary>
    ''' Fills the six continent rows. Each continent runs its own query for contacts with that
    ''' COL_CONT code from the fixed date bound onward, with the form filters added. Only the first
    ''' returned row is read and copied into the continent's fixed row. A continent with no match
    ''' stays blank, and the final count reports how many rows were filled.
    ''' </summary>
    Private Sub processEpcContinents()
        ' ======================================================================================================
        ' Process the QSOs
        '
        ' use parameter strSQL for additional filtering
        ' ======================================================================================================
        Dim strSQL As String = Nothing

        Dim lngRecCount As Long = 0
        Dim sDate As String = Nothing
        Dim sTime As String = Nothing
        Dim iRow As Short = 0
        Dim iRecCount As Short = 0

        ' Get Record Count
        lngRecCount = countRecords(False)

        ' ======================================================================================================
        ' AFRICA
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'AF' AND COL_QSO_DATE >= 20010101"
        ' AddFilters(Me) appends clauses built from this form's filter controls after the
        ' continent test, so the band, mode, power, QSL and operator inputs narrow each query. The
        ' same date bound is repeated in all six queries, and changing it means editing every
        ' copy.
        strSQL &= AddFilters(Me)

        ' Go get the records
        Dim cmdContact As New Odbc.OdbcCommand(strSQL, odbcConn)
        ' ExecuteReader runs outside the Try, so a SQL or connection error leaves this routine at
        ' once. Later continents are skipped, and btnProcess_Click's Finally re-enables the
        ' buttons.
        Dim drContact As Odbc.OdbcDataReader = cmdContact.ExecuteReader()

        ' The result of Read() is ignored. When there is no row, the first column access throws,
        ' the empty Catch swallows it, and the Africa row stays blank. This query has no ORDER BY,
        ' so the row read first is whatever the driver returns first.
        drContact.Read()
        Try
            ' The key is added for export before any field is copied. If a later conversion fails,
            ' for example a DBNull date cast to String, the key is already recorded while the row
            ' stays blank.
            addToExport(drContact("COL_PRIMARY_KEY").ToString)

            ' Assigning the field to a String converts it implicitly, so a NULL date or time
            ' throws InvalidCastException. The empty Catch then leaves the row without the call
            ' sign, because the call sign is written after this line.
            sDate = drContact("COL_QSO_DATE")
            sTime = drContact("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 0).Value = drContact("COL_CALL").ToString.Trim
            ' Row index 0 is Africa, from configureGrid's fixed row order. The column indexes 1 to
            ' 9 follow configureGrid's column order.
            DataGridView1.Item(2, 0).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 0).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 0).Value = drContact("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 0).Value = drContact("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 0).Value = drContact("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 0).Value = drContact("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 0).Value = drContact("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 0).Value = drContact("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            ' The reader is closed and the command disposed on every path, so no reader is left
            ' open on the shared odbcConn when the next continent's command executes.
            drContact.Close()
            cmdContact.Dispose()

        End Try

        ' ======================================================================================================
        ' ASIA
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'AS' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' With ORDER BY COL_CALL, the single row read is the matching contact with the lowest call
        ' sign, for example AB1C before JA1XYZ.
        strSQL &= " ORDER BY COL_CALL"

        ' Go get the records
        Dim cmdContact2 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact2 As Odbc.OdbcDataReader = cmdContact2.ExecuteReader()

        drContact2.Read()
        Try
            addToExport(drContact2("COL_PRIMARY_KEY").ToString)

            sDate = drContact2("COL_QSO_DATE")
            sTime = drContact2("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 1).Value = drContact2("COL_CALL").ToString.Trim
            ' Asia is row 1.
            DataGridView1.Item(2, 1).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 1).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 1).Value = drContact2("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 1).Value = drContact2("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 1).Value = drContact2("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 1).Value = drContact2("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 1).Value = drContact2("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 1).Value = drContact2("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            drContact2.Close()
            cmdContact2.Dispose()

        End Try

        ' ======================================================================================================
        ' EUROPE
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'EU' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' Europe uses the same pattern: first row by call sign, written to row 2.
        strSQL &= " ORDER BY COL_CALL"

        ' Go get the records
        Dim cmdContact3 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact3 As Odbc.OdbcDataReader = cmdContact3.ExecuteReader()

        drContact3.Read()
        Try
            addToExport(drContact3("COL_PRIMARY_KEY").ToString)

            sDate = drContact3("COL_QSO_DATE")
            sTime = drContact3("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 2).Value = drContact3("COL_CALL").ToString.Trim
            DataGridView1.Item(2, 2).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 2).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 2).Value = drContact3("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 2).Value = drContact3("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 2).Value = drContact3("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 2).Value = drContact3("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 2).Value = drContact3("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 2).Value = drContact3("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            drContact3.Close()
            cmdContact3.Dispose()

        End Try

        ' ======================================================================================================
        ' NORTH AMERICA
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'NA' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' North America uses the same pattern, written to row 3.
        strSQL &= " ORDER BY COL_CALL"

        ' Go get the records
        Dim cmdContact4 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact4 As Odbc.OdbcDataReader = cmdContact4.ExecuteReader()

        drContact4.Read()
        Try
            addToExport(drContact4("COL_PRIMARY_KEY").ToString)

            sDate = drContact4("COL_QSO_DATE")
            sTime = drContact4("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 3).Value = drContact4("COL_CALL").ToString.Trim
            DataGridView1.Item(2, 3).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 3).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 3).Value = drContact4("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 3).Value = drContact4("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 3).Value = drContact4("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 3).Value = drContact4("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 3).Value = drContact4("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 3).Value = drContact4("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            drContact4.Close()
            cmdContact4.Dispose()

        End Try

        ' ======================================================================================================
        ' OCEANIA
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'OC' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' Oceania uses the same pattern, written to row 4.
        strSQL &= " ORDER BY COL_CALL"

        ' Go get the records
        Dim cmdContact5 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact5 As Odbc.OdbcDataReader = cmdContact5.ExecuteReader()

        drContact5.Read()
        Try
            addToExport(drContact5("COL_PRIMARY_KEY").ToString)

            sDate = drContact5("COL_QSO_DATE")
            sTime = drContact5("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 4).Value = drContact5("COL_CALL").ToString.Trim
            DataGridView1.Item(2, 4).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 4).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 4).Value = drContact5("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 4).Value = drContact5("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 4).Value = drContact5("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 4).Value = drContact5("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 4).Value = drContact5("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 4).Value = drContact5("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            drContact5.Close()
            cmdContact5.Dispose()

        End Try

        ' ======================================================================================================
        ' SOUTH AMERICA
        ' --------------------------------------------------------------------------------------------------
        strSQL = "SELECT * FROM contacts WHERE COL_CONT = 'SA' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' South America uses the same pattern, written to row 5.
        strSQL &= " ORDER BY COL_CALL"

        ' Go get the records
        Dim cmdContact6 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact6 As Odbc.OdbcDataReader = cmdContact6.ExecuteReader()

        drContact6.Read()
        Try
            addToExport(drContact6("COL_PRIMARY_KEY").ToString)

            sDate = drContact6("COL_QSO_DATE")
            sTime = drContact6("COL_TIME_ON")

            ' Record 
            DataGridView1.Item(1, 5).Value = drContact6("COL_CALL").ToString.Trim
            DataGridView1.Item(2, 5).Value = convertADIFDate(sDate)
            DataGridView1.Item(3, 5).Value = convertADIFTime(sTime)
            DataGridView1.Item(4, 5).Value = drContact6("COL_FREQ").ToString.Trim
            DataGridView1.Item(5, 5).Value = drContact6("COL_MODE").ToString.Trim
            DataGridView1.Item(6, 5).Value = drContact6("COL_GRIDSQUARE").ToString.Trim
            DataGridView1.Item(7, 5).Value = drContact6("COL_IOTA").ToString.Trim
            DataGridView1.Item(8, 5).Value = drContact6("COL_CQZ").ToString.Trim
            DataGridView1.Item(9, 5).Value = drContact6("COL_ITUZ").ToString.Trim

        Catch ex As Exception

        Finally
            drContact6.Close()
            cmdContact6.Dispose()

        End Try

        ' Set record count
        iRow = 0
        ' Counts filled rows by checking the date column (index 2). configureGrid seeds it with
        ' "", so the ToString call does not fail, and <> Nothing treats "" as empty. For example,
        ' if only Africa and Europe were found, the status reads "Displaying 2 Records".
        iRecCount = 0
        For iRow = 0 To 5
            If DataGridView1.Item(2, iRow).Value.ToString.Trim <> Nothing Then iRecCount += 1
        Next

        ' Update record count in the form
        frmMain.statusRecords.Text = "Displaying " & iRecCount.ToString & " Records"

        Exit Sub

    End Sub

    ''' <summary>
    ''' Walks every dated contact with a non-empty prefix, in prefix order, and appends one row per
    ''' prefix not yet present in grid column 1. That column is checked with SearchExisting before
    ''' each add. Each row holds a running index, prefix, call, band, mode, country and date, a
    ''' column layout different from the one configureGrid creates.
    ''' </summary>
    Private Sub processWPX()
        Dim strSQL As String = Nothing
        Dim lngRecCount As Long = 0
        Dim lngCount As Long = 0
        Dim lngRowCount As Long = 0

        Dim boolAddRecord As Boolean = False

        ' Get Record Count
        lngRecCount = countRecords(False)
        lngCount = 0
        lngRowCount = 0

        ' Determine the entity
        strSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010101"
        strSQL &= " AND COL_PFX <> ''"

        ' When the QSL-received box is ticked, only contacts marked 'Y' are read.
        If chkQSL_RCVD.Checked Then strSQL &= " AND COL_QSL_RCVD='Y'"

        ' Add Ascending Order
        strSQL &= " ORDER BY COL_PFX"

        ' Go get the records
        Dim cmdContact As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact As Odbc.OdbcDataReader = cmdContact.ExecuteReader()

        Try
            ' Loop through them
            Do While drContact.Read()

                boolAddRecord = True

                ' Capture this entity
                Dim sDate As Date = drContact("COL_TIME_ON")

                ' Check to see if the prefix is already captured
                If SearchExisting(DataGridView1, 1, drContact("COL_PFX").ToString.Trim) Then boolAddRecord = False

                ' Do we add a record
                If boolAddRecord Then

                    addToExport(drContact("COL_PRIMARY_KEY").ToString)

                    ' Add a record
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           drContact("COL_PFX").ToString.Trim,
                                           drContact("COL_CALL").ToString.Trim.ToUpper,
                                           UCase(drContact("COL_BAND").ToString.Trim).ToUpper,
                                           drContact("COL_MODE").ToString.Trim.ToUpper,
                                           drContact("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(sDate))

                    ' Get the row count and display
                    lngRowCount = DataGridView1.Rows.Count - 1
                    ' The status count is Rows.Count minus one. The padding keeps the number in a
                    ' field of at least five characters.
                    frmMain.statusRecords.Text = "Displaying " & lngRowCount.ToString.PadLeft(5) & " Records"

                    ' Allow the events to fire
                    Application.DoEvents()

                End If

                ' See if we have a number of records we want to capture
                If txtRecords.Text <> Nothing Then
                    ' Stops early once the grid holds more rows than the number typed in
                    ' txtRecords. For example, "10" exits after the row count passes 10. A blank
                    ' or zero value means no limit. Val reads leading digits and ignores the rest.
                    If (Val(txtRecords.Text) > 0) And (DataGridView1.Rows.Count > Val(txtRecords.Text)) Then
                        Exit Do
                    End If
                End If

                ' Increment the record count
                lngCount += 1

                ' Increment the counts
                frmMain.statusPBar.Value = (lngCount / lngRecCount) * 100

            Loop

            ' Set to full both after the last record and after an early exit from the loop.
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")

        Finally
            drContact.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Works like processWPX but groups by the first four characters of COL_GRIDSQUARE. For
    ''' example, "FN31pr" and "FN31ab" both count as "FN31", and only the first contact in sorted
    ''' order for that square is added.
    ''' </summary>
    Private Sub processGrid()

        Dim strSQL As String = Nothing
        Dim lngRecCount As Long = 0
        Dim lngCount As Long = 0
        Dim lngRowCount As Long = 0

        Dim boolAddRecord As Boolean = False

        ' Get Record Count
        lngRecCount = countRecords(False)
        lngCount = 0
        lngRowCount = 0

        ' Determine the entity
        strSQL = "SELECT * FROM contacts"
        ' Empty grid squares are excluded in SQL. A non-empty value shorter than four characters
        ' still makes Substring throw, and the Catch then ends the whole loop with a message.
        strSQL &= " WHERE COL_GRIDSQUARE <> ''"

        If chkQSL_RCVD.Checked Then strSQL &= " AND COL_QSL_RCVD='Y'"

        ' Add Ascending Order
        strSQL &= " ORDER BY COL_GRIDSQUARE"

        ' Go get the records
        Dim cmdContact As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact As Odbc.OdbcDataReader = cmdContact.ExecuteReader()

        Dim sDate As String = Nothing
        Dim sGrid As String = Nothing

        Try
            ' Loop through them
            Do While drContact.Read()

                boolAddRecord = True

                ' Capture this entity
                sDate = drContact("COL_QSO_DATE")

                ' Get the first four
                sGrid = drContact("COL_GRIDSQUARE").ToString.Trim.Substring(0, 4)

                ' Check to see if the grid is already captured
                If SearchExisting(DataGridView1, 1, sGrid) Then boolAddRecord = False

                ' Do we add a record
                If boolAddRecord Then

                    addToExport(drContact("COL_PRIMARY_KEY").ToString)

                    ' Add a record
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           sGrid,
                                           drContact("COL_CALL").ToString.Trim,
                                           UCase(drContact("COL_BAND").ToString.Trim),
                                           drContact("COL_MODE").ToString.Trim,
                                           drContact("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(sDate))

                    ' Get the row count and display
                    lngRowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & lngRowCount.ToString.PadLeft(5) & " Records"

                    ' Allow the events to fire
                    Application.DoEvents()

                End If

                ' See if we have a number of records we want to capture
                If txtRecords.Text <> Nothing Then
                    ' Uses the same record limit as processWPX: the loop stops when the grid row
                    ' count exceeds the typed number.
                    If (Val(txtRecords.Text) > 0) And (DataGridView1.Rows.Count > Val(txtRecords.Text)) Then
                        Exit Do
                    End If
                End If

                ' Increment the record count
                lngCount += 1

                ' Increment the counts
                frmMain.statusPBar.Value = (lngCount / lngRecCount) * 100

            Loop

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")

        Finally
            drContact.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Reads every contact with one of the two listed COL_DXCC codes, a non-empty state and a date
    ''' at or after the bound, then maps each state to an area label. The contact is copied into the
    ''' first grid row whose column 0 equals that label. There is no ORDER BY and each match
    ''' overwrites the row, so the last matching contact in reader order is the one shown for an
    ''' area.
    ''' </summary>
    Private Sub processEpcEspana()
        ' ======================================================================================================
        ' Process the QSOs
        '
        ' use parameter strSQL for additional filtering
        ' ======================================================================================================
        Dim strSQL As String = Nothing

        Dim lngRecCount As Long = 0
        Dim sDate As String = Nothing
        Dim sTime As String = Nothing
        Dim intState As Short = 0


        ' Get Record Count
        lngRecCount = countRecords(False)

        ' Set the SQL
        strSQL = "SELECT * FROM contacts WHERE (COL_DXCC = '281' OR COL_DXCC = '21') AND COL_STATE <> '' AND COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        ' The full statement, including the appended filters, is written to the debug log, which
        ' shows exactly what was sent to the driver.
        writeDebug("frmEPC : processEpcEspana : SQL -> " & strSQL, True)

        ' Go get the records
        Dim cmdContact As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact As Odbc.OdbcDataReader = cmdContact.ExecuteReader()

        ' Any exception ends the whole pass. Rows filled so far stay, and the error goes to the
        ' debug log and is shown to the user.
        Try

            ' Read Records one at a time - We have to read all records
            Do While drContact.Read()

                ' Loop through the rows
                For intState = 0 To DataGridView1.Rows.Count - 1

                    ' Match the area of the state
                    If spainStateToArea(drContact("COL_STATE").ToString) = DataGridView1.Item(0, intState).Value Then

                        ' spainStateToArea is evaluated inside the row loop, so it re-reads the
                        ' support file once for every row tried per contact. With 20 rows, a
                        ' contact whose area matches the last row causes 20 file reads.
                        addToExport(drContact("COL_PRIMARY_KEY").ToString)

                        sDate = drContact("COL_QSO_DATE")
                        sTime = drContact("COL_TIME_ON")

                        ' Record 
                        DataGridView1.Item(1, intState).Value = drContact("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, intState).Value = convertADIFDate(sDate)
                        DataGridView1.Item(3, intState).Value = convertADIFTime(sTime)
                        DataGridView1.Item(4, intState).Value = drContact("COL_FREQ").ToString.Trim
                        DataGridView1.Item(5, intState).Value = drContact("COL_MODE").ToString.Trim
                        DataGridView1.Item(6, intState).Value = drContact("COL_GRIDSQUARE").ToString.Trim
                        DataGridView1.Item(7, intState).Value = drContact("COL_IOTA").ToString.Trim
                        DataGridView1.Item(8, intState).Value = drContact("COL_CQZ").ToString.Trim
                        DataGridView1.Item(9, intState).Value = drContact("COL_ITUZ").ToString.Trim

                        ' Record has been added
                        Exit For

                    End If

                Next

            Loop

        Catch ex As Exception
            writeDebug("frmEPC : processEpcEspana : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            drContact.Close()
            ' Both objects are released whether the loop finished or the Catch ran.
            cmdContact.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same state-to-area matching as processEpcEspana over all dated contacts that pass
    ''' the form filters. When a contact's mapped area equals a row label, its fields are written
    ''' into grid row 0, and the row search stops.
    ''' </summary>
    Private Sub processEpcDxda()
        ' ======================================================================================================
        ' Process the QSOs
        '
        ' use parameter strSQL for additional filtering
        ' ======================================================================================================
        Dim strSQL As String = Nothing

        Dim lngRecCount As Long = 0
        Dim sDate As String = Nothing
        Dim sTime As String = Nothing
        Dim intState As Short = 0


        ' Get Record Count
        lngRecCount = countRecords(False)

        ' Set the SQL
        strSQL = "SELECT * FROM contacts WHERE COL_QSO_DATE >= 20010101"
        strSQL &= AddFilters(Me)
        writeDebug("frmEPC : processEpcEspana : SQL -> " & strSQL, True)

        ' Go get the records
        Dim cmdContact As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim drContact As Odbc.OdbcDataReader = cmdContact.ExecuteReader()

        Try

            ' Read Records one at a time - We have to read all records
            Do While drContact.Read()

                ' Loop through the rows
                For intState = 0 To DataGridView1.Rows.Count - 1

                    ' Match the area of the state
                    If spainStateToArea(drContact("COL_STATE").ToString) = DataGridView1.Item(0, intState).Value Then

                        ' The key is added for each contact that matches any row label.
                        addToExport(drContact("COL_PRIMARY_KEY").ToString)

                        sDate = drContact("COL_QSO_DATE")
                        sTime = drContact("COL_TIME_ON")

                        ' Record 
                        DataGridView1.Item(1, 0).Value = drContact("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, 0).Value = convertADIFDate(sDate)
                        DataGridView1.Item(3, 0).Value = convertADIFTime(sTime)
                        DataGridView1.Item(4, 0).Value = drContact("COL_FREQ").ToString.Trim
                        DataGridView1.Item(5, 0).Value = drContact("COL_MODE").ToString.Trim
                        DataGridView1.Item(6, 0).Value = drContact("COL_GRIDSQUARE").ToString.Trim
                        DataGridView1.Item(7, 0).Value = drContact("COL_IOTA").ToString.Trim
                        DataGridView1.Item(8, 0).Value = drContact("COL_CQZ").ToString.Trim
                        DataGridView1.Item(9, 0).Value = drContact("COL_ITUZ").ToString.Trim

                        ' Record has been added
                        Exit For

                    End If

                Next

            Loop

        Catch ex As Exception
            writeDebug("frmEPC : processEpcEspana : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            drContact.Close()
            cmdContact.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Lays out the filter groups in a left-to-right strip, each group 10 pixels after the previous
    ''' one. For example, Records at 10 (width 120), Band at 140, Mode at 270, Power at 400 (width
    ''' 150), QSL at 560 (width 130) and Operator at 700. The grid fills the space below 100 pixels.
    ''' The early exit skips the layout while minimized, when the form's small size would give
    ''' negative grid sizes.
    ''' </summary>
    Private Sub frmEPC_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' ===============================================================================================
        ' Capture the Form resizings
        ' ===============================================================================================

        If WindowState = FormWindowState.Minimized Then Exit Sub

        DataGridView1.Top = 100
        ' The grid keeps a 150-pixel margin in height and 35 pixels in width. For example, an
        ' 800×1200 form gives a grid 650 high and 1165 wide.
        DataGridView1.Height = Me.Height - 150
        DataGridView1.Width = Me.Width - 35

        groupRecords.Top = 5
        groupRecords.Left = 10
        groupRecords.Width = 120
        groupRecords.Height = 50

        txtRecords.Top = 20
        txtRecords.Left = 10
        ' Centres the button vertically on the text box. The Double result is narrowed to Integer
        ' with banker's rounding, so a 23-pixel button beside a 20-pixel box gives 20 − 1.5 =
        ' 18.5, which becomes 18.
        btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
        btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

        groupBand.Top = 5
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

        ' Centres the Process button on the award combo, then raises it 2 more pixels. The URL
        ' button is placed to its right at the same height.
        btnProcess.Top = (cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2)) - 2

        btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

        btnAwardUrl.Top = btnProcess.Top
        btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

        ' Status Bar
        frmMain.statusPBar.Width = 200

    End Sub

    ''' <summary>
    ''' An empty txtRecords removes the record limit, because the process loops skip the limit check
    ''' when the text is blank.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        ' ===============================================================================================
        ' Clear the record count
        '
        ' ===============================================================================================
        txtRecords.Clear()
    End Sub

    ''' <summary>
    ''' Returns False as soon as a row whose column 0 equals the state has a blank column 2, and
    ''' True when no such open row exists. Under Option Compare Text, the ToUpper does not change
    ''' the result. For example, a blank "Africa" row makes the call with "africa" return False.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        ' ===============================================================================================
        ' Lookup existing state is unworked - Read through the grid - If state found then check to see
        ' if the column 2 has a value.  If it has one then don't add it.
        '
        ' ===============================================================================================

        Dim strCall As String = Nothing
        Dim intX As Integer = Nothing

        ' The loop stops at Count−2, so the last grid row is never examined. Every examined row
        ' must have non-Nothing values in columns 0 and 2, or ToString throws. And is not
        ' short-circuiting, so both sides are always evaluated.
        For intX = 0 To DataGridView1.Rows.Count - 2
            strCall = DataGridView1.Item(2, intX).Value.ToString.Trim

            If (strState.ToUpper) = DataGridView1.Item(0, intX).Value.ToString.Trim And strCall = Nothing Then
                Return (False)
            End If

        Next

        Return (True)

    End Function

    Private Sub ConfigureToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Opens the configuration form modally, so this handler returns only after that dialog
        ' closes.
        frmConfigure.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lets only digits and Backspace through as typed keys, by marking any other key as handled.
    ''' Text pasted in does not pass through KeyPress, which is why the process loops still read it
    ''' with Val.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' ===============================================================================================
        ' Capture the number of records 
        ' ===============================================================================================
        If ("0123456789" & ControlChars.Back).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs)
        aboutBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' The order of setup matters. The form is shown and maximised first, then the QSL types are
    ''' filled, and then Populate_Awards selects the first award, which triggers the grid build and
    ''' the URL lookup. The mode filter is fixed to PSK last, so every query made through AddFilters
    ''' sees that value.
    ''' </summary>
    Private Sub frmEPC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ===============================================================================================
        ' Setup the environment
        '
        ' ===============================================================================================

        writeDebug("frmEPC -> Loaded", True)
        ' Switches the shared main menu to this form's entries.
        setMainMenu("epc")

        ' Show the form
        Me.Show()
        WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' Populate the Operators
        textOperator.Text = operatorList.Replace("|", vbCrLf)

        ' QSLType
        writeDebug("frmEPC : frmEPC_Load : Execute -> Populate_QSLType", True)
        ' The QSL type list is filled before the awards, so it is already populated when the first
        ' award's grid and settings are built.
        Call Populate_QSLType(cmbQSLType)

        ' Populate the awards
        writeDebug("frmEPC : frmEPC_Load : Execute -> Populate_Awards", True)
        Populate_Awards()

        ' Program Status Bar on Main Form
        frmMain.statusDatabase.Text = statDatabase

        ' The mode box holds PSK and is disabled, so the user cannot type another mode.
        ' btnClearMode_Click can still set it to Nothing.
        textMode.Text = "PSK"
        textMode.Enabled = False

    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        ' Clearing the box removes the band filter for the next run.
        textBand.Text = Nothing
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        textMode.Text = Nothing
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs)
        ' Clearing the box removes the power filter for the next run.
        textPower.Text = Nothing
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' Uses the URL read for the current award in cmbAwards_SelectedIndexChanged. That handler
        ' enables this button only when the URL is non-blank.
        openWebBrowser(urlToOpen)
    End Sub

    ''' <summary>
    ''' Reads the support file on every call, splits it into lines on CR and each line on commas. It
    ''' returns field 1 of the first line whose field 3 equals the given state, ignoring case under
    ''' Option Compare Text. For example, a line "x,A,y,SP-AN" maps "sp-an" to "A". When no line
    ''' matches, or the file is missing, the input comes back unchanged, so it can only match a grid
    ''' row whose label is that same text.
    ''' </summary>
    Private Function spainStateToArea(text As String) As String
        ' ---------------------------------------------------------------------------------------------
        ' Based on the name of the state, return the area letter
        '
        ' ---------------------------------------------------------------------------------------------
        Dim strBuf As String = Nothing

        ' State 
        writeDebug("frmEPC : spainStateToArea : State -> " & text, True)

        ' Read the support file
        If File.Exists(datapath & "epcespana.txt") Then

            strBuf = GetFileContents(datapath & "epcespana.txt", sErr)
            Dim allLines() As String = strBuf.Split(vbCr)

            '                lineBits(1) CHAR Area
            '                lineBits(3) CHAR State Shortcut SP-AN SP-AR SP-AS SP-CB SP-CL SP-CM SP-CN SP-CT SP-EX SP-GA SP-IB SP-MA SP-MU SP-NA SP-PV SP-RI SP-VC SP-CE SP-ML

            Dim lineBits As String() = Nothing

            For Each Line As String In allLines
                lineBits = Line.Split(",")

                ' Each piece needs at least four comma fields before a match is found. A shorter
                ' piece, such as an empty one after a trailing line break, makes lineBits(3) throw
                ' to the caller. The state text is compared untrimmed, so surrounding spaces
                ' prevent a match.
                If text = lineBits(3) Then
                    writeDebug("frmEPC : spainStateToArea : State Found -> " & lineBits(1), True)
                    Return (lineBits(1))
                End If

            Next

            ' State not found
            writeDebug("frmEPC : spainStateToArea : State Not Found -> " & text, True)

        Else
            writeDebug("frmEPC : spainStateToArea : epcespana.txt exists -> NO", True)

        End If

        ' Return Text as Default
        Return (text)

    End Function

    ''' <summary>
    ''' Normalises the band entry when the box loses focus. checkBand returns the corrected text, or
    ''' the sentinel "ERR" for an invalid entry.
    ''' </summary>
    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        ' ---------------------------------------------------------------------------------------------
        ' Band Lost Focus
        '
        ' ---------------------------------------------------------------------------------------------
        writeDebug("frmEPC : textBand -> Lost Focus", True)

        ' Check for a valid band combination
        writeDebug("frmEPC : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)

        Dim checkedBand As String = checkBand(textBand.Text)

        ' Display any error message
        If checkedBand <> "ERR" Then
            ' Only a valid result replaces the box text, so the box holds the normalised band that
            ' AddFilters will read.
            textBand.Text = checkedBand
            writeDebug("frmEPC : textBand_LostFocus : Setting textBand value -> " & checkedBand, True)

        Else
            writeDebug("frmEPC : textBand_LostFocus : Invalid Band Entered -> " & checkedBand, True)
            ' The box is left unchanged, so the message shows exactly what the user typed.
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        ' Clearing the box removes the operator list that Load filled from operatorList.
        textOperator.Clear()
    End Sub
End Class
