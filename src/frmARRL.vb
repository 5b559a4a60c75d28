' Checks the contacts table against the award chosen in cmbAwards and shows progress toward it in
' DataGridView1. Choosing an award rebuilds the grid's columns and seed rows in configureGrid and
' presets the band, limit and QSL controls in configureSettings. Pressing Process runs the
' matching process routine: it queries over the shared odbcConn with AddFilters(Me) appended,
' fills grid cells, passes each used contact's key to addToExport and updates frmMain's status
' bar. The award name strings are the keys for every Select Case and If that branches on the
' award, and Option Compare Text makes those comparisons case-insensitive. Double-clicking a
' worked row of a state or continent award opens frmShowMore with every matching contact.
Option Compare Text
Imports System.Data.Odbc

Public Class frmARRL

    ''' <summary>
    ''' Each string added here must match the Case labels in btnProcess_Click, configureGrid and
    ''' configureSettings and the If tests in DataGridView1_CellDoubleClick, so renaming an entry
    ''' means renaming it in all four places.
    ''' </summary>
    Private Sub Populate_Awards()
        'populates the award ComboBox
        cmbAwards.Items.Add("Worked All States")
        cmbAwards.Items.Add("5 Band Worked All States")
        cmbAwards.Items.Add("WAS Triple Play")
        cmbAwards.Items.Add("Worked All Continents")
        cmbAwards.Items.Add("DX Century Club")
        cmbAwards.Items.Add("VHF/UHF Century Club")
        cmbAwards.Items.Add("Fred Fish Memorial Award")
        ' Moving the index from -1 to 0 raises SelectedIndexChanged, so the grid and settings for
        ' the first award are built here during form load, before any click.
        cmbAwards.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' A run clears the export list, builds a fresh grid so the previous run's results are gone,
    ''' and then dispatches on the selected award name.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        'determine award type, go to correct function
        ADIFRecords = Nothing
        ' The process routines write into seeded rows by fixed index (rows 0 to 49 for the state
        ' awards, 0 to 5 for continents), so the grid must be rebuilt before they start.
        configureGrid()
        ' The process routines call Application.DoEvents, which lets clicks through mid-run;
        ' disabling these two controls stops a second run or an award change from starting while
        ' the grid is being filled.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "Worked All States"
                    processARRLWAS()
                Case "Worked All Continents"
                    processARRLWAC()
                Case "DX Century Club"
                    processARRLDXCC()
                Case "5 Band Worked All States"
                    processARRL5WAS()
                Case "WAS Triple Play"
                    processARRLWASTriplePlay()
                Case "VHF/UHF Century Club"
                    processARRLVUCC()
                Case "Fred Fish Memorial Award"
                    processFFMA()
            End Select
        Finally
            ' Finally re-enables both controls even when a routine throws, as processARRLWAC can
            ' from ExecuteReader; there is no Catch here, so such an exception still leaves this
            ' handler.
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every award change, including the first one raised from Populate_Awards during load.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid()
        configureSettings()
        ' The registry value name is the award's display text, read from a per-user key, so each
        ' award can carry its own link.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\ARRL\", cmbAwards.Text, sErr)
        btnAwardUrl.Enabled = False
        Try
            ' If urlToOpen is Nothing, Trim throws; the Catch logs it and the button stays
            ' disabled from the line above. Blank or whitespace text compares equal to Nothing and
            ' also leaves it disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmARRL : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each award gets its own column set, and some also get seed rows that the process routines
    ''' and the double-click handler later find by index or by column 0 text.
    ''' </summary>
    Private Sub configureGrid()
        'based on awards selected, configures DGV columns
        writeDebug("frmARRL : configureGrid -> Started", True)
        writeDebug("frmARRL : Selected Award -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)
        ' If the form was not already maximized, this raises Resize, and frmARRL_Resize then sizes
        ' the grid to the form.
        WindowState = FormWindowState.Maximized
        ' Clearing the columns also removes every row, so each award starts from an empty grid
        ' before its own columns and seed rows are added.
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        frmMain.statusRecords.Text = "Displaying 0 Records"


        ' The first Case whose text matches the selected name wins, and Option Compare Text makes
        ' the match case-insensitive.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "Worked All States"
                pageHeader = "Worked All States (WAS)"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")

                ' The state routines compare column 0 with COL_STATE and read rows 0 to 49 by
                ' index, so addStates must leave at least 50 state names in column 0.
                addStates(DataGridView1, Nothing)


            Case "5 Band Worked All States"
                pageHeader = "5 Band Worked All States (WAS)"
                DataGridView1.Columns.Add("state", "State")
                ' findColumn matches these header texts against the upper-cased COL_BAND, so a
                ' contact logged on 20m lands in the 20M column; a band with no header here maps
                ' to column 0 and is skipped.
                DataGridView1.Columns.Add("band10", "10M")
                DataGridView1.Columns.Add("band15", "15M")
                DataGridView1.Columns.Add("band20", "20M")
                DataGridView1.Columns.Add("band40", "40M")
                DataGridView1.Columns.Add("band80", "80M")

                addStates(DataGridView1, Nothing)

            Case "WAS Triple Play"
                pageHeader = "WAS Triple Play"
                DataGridView1.Columns.Add("state", "State")
                ' processARRLWASTriplePlay writes columns 1 to 3 by index in this order: phone,
                ' CW, digital.
                DataGridView1.Columns.Add("modePhone", "Phone")
                DataGridView1.Columns.Add("modeCW", "CW")
                DataGridView1.Columns.Add("modeDigi", "Digital")

                addStates(DataGridView1, Nothing)

            Case "Worked All States"
                pageHeader = "Worked All States (WAS)"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                addStates(DataGridView1, Nothing)

            Case "Worked All Continents"
                pageHeader = "Worked All Continents (WAC)"
                ' Column 1, the call sign, is the one processARRLWAC reads to count a continent as
                ' worked and the double-click handler reads to decide whether a row is worked.
                DataGridView1.Columns.Add("cont", "Continent")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("name", "Operator Name")
                DataGridView1.Columns.Add("country", "QTH")
                DataGridView1.Columns.Add("date", "Date")
                ' The seed cells hold empty strings, so they are never Nothing. The row order is
                ' fixed: processARRLWAC writes its AF, AS, EU, NA, OC and SA results to rows 0 to
                ' 5 in this same order.
                DataGridView1.Rows.Add("Africa", "", "", "", "")
                DataGridView1.Rows.Add("Asia", "", "", "", "")
                DataGridView1.Rows.Add("Europe", "", "", "", "")
                DataGridView1.Rows.Add("North America", "", "", "", "")
                DataGridView1.Rows.Add("Oceania", "", "", "", "")
                DataGridView1.Rows.Add("South America", "", "", "", "")

            Case "DX Century Club"
                pageHeader = "DX Century Club"
                ' There are no seed rows. processARRLDXCC adds one row per entity code, and column
                ' 0 holds the code that its duplicate check searches.
                DataGridView1.Columns.Add("dxcc", "DXCC")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("date", "Date")

            Case "VHF/UHF Century Club"
                pageHeader = "VHF/UHF Century Club"
                ' Rows are added at run time, one per four-character grid square, with the square
                ' in column 0.
                DataGridView1.Columns.Add("grid", "Grid")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("date", "Date")

            Case "Fred Fish Memorial Award"
                pageHeader = "Fred Fish Memorial Award"
                DataGridView1.Columns.Add("grid", "Grid")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("date", "Date")
                ' The row headers are widened to hold the 1-based line numbers that
                ' populateFFMAGrids writes.
                DataGridView1.RowHeadersWidth = 75
                ' Seeds one row per line of the data file, with the grid square in column 0;
                ' processFFMA fills the other cells of matching rows.
                populateFFMAGrids()

            Case Else
                ' Reached only by a selected name that none of the Cases above matches.
                MessageBox.Show("The selected award is not yet available in Award Tracker", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Select

    End Sub

    ''' <summary>
    ''' Runs after configureGrid on every award change, so the filter boxes always reflect the award
    ''' now selected.
    ''' </summary>
    Private Sub configureSettings()
        'pre-fills and enables/disables configuration settings based on cmbAward selection
        writeDebug("frmARRL : configureSettings -> Started", True)
        ' The limit and band boxes are re-enabled and cleared first, so a lock set for the
        ' previous award does not carry over.
        textBand.Enabled = True
        txtRecords.Enabled = True
        txtRecords.Text = Nothing
        textBand.Clear()

        writeDebug("frmARRL : configureSettings : arrlQslDefault -> " & arrlQslDefault.ToLower, True)
        ' QSL Received is ticked for every award, whatever was set before.
        chkQSL_RCVD.Checked = True
        ' The arrlQslDefault setting picks the QSL type index: "card" gives 1, "lotw+card" gives 5
        ' and anything else gives 2. These indexes refer to the list Populate_QSLType filled, so
        ' it must already hold at least six items.
        If arrlQslDefault.ToLower = "card" Then
            cmbQSLType.SelectedIndex = 1
        ElseIf arrlQslDefault.ToLower = "lotw+card" Then
            cmbQSLType.SelectedIndex = 5
        Else
            cmbQSLType.SelectedIndex = 2
        End If

        ' Awards with a fixed set of targets disable the record limit and leave it empty, so the
        ' process routines skip their stop check. The century awards preset a limit of 100, and
        ' three awards lock the band box to a preset value.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "Worked All States"
                txtRecords.Enabled = False
            Case "WAS Triple Play"
                txtRecords.Enabled = False
            Case "Worked All Continents"
                txtRecords.Enabled = False
            Case "5 Band Worked All States"
                textBand.Text = "HF"
                textBand.Enabled = False
                txtRecords.Enabled = False
            Case "DX Century Club"
                ' The loop stops once Rows.Count exceeds this value, and recordFound is Rows.Count
                ' - 1, so a limit of 100 stops the run after the 100th entity is added.
                txtRecords.Text = "100"
            Case "VHF/UHF Century Club"
                textBand.Text = "VU"
                textBand.Enabled = False
                txtRecords.Text = "100"
            Case "Fred Fish Memorial Award"
                textBand.Text = "6M"
                textBand.Enabled = False
                txtRecords.Enabled = False
        End Select
        writeDebug("frmARRL : configureSettings -> Complete", True)
    End Sub

    ''' <summary>
    ''' Fills the seeded state rows with the first contact read for each state and then writes a
    ''' summary against 50.
    ''' </summary>
    Private Sub processARRLWAS()
        'process alg for worked all states award
        writeDebug("frmARRL : processARRLWAS -> Started", True)
        Dim strSql As String = Nothing
        ' recordCount only scales the progress bar; the loop ends when the reader runs out or the
        ' limit check exits.
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader
        Dim addRecord As Boolean = False

        'load all records for ARRL DXCC
        strSql = "SELECT * FROM contacts WHERE  (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110')"
        ' The query keeps only the three listed DXCC codes, and the text AddFilters(Me) returns is
        ' appended straight after that condition.
        strSql &= AddFilters(Me)
        writeDebug("frmARRL : processARRLWAS : SQL -> " & strSql, True)

        Try
            ' A failure creating or running the query is only logged; the routine then exits with
            ' the seeded grid unchanged, and addSummary is never reached.
            Dim cmd = New OdbcCommand(strSql, odbcConn)
            sqlReader = cmd.ExecuteReader

        Catch ex As Exception
            writeDebug("frmARRL : processARRLWAS : Error -> " & ex.Message, True)
            Exit Sub
        End Try


        Try
            While sqlReader.Read()
                addRecord = False
                ' The date is read first so it can be passed to convertADIFDate when a row is
                ' filled.
                Dim bDate As String = sqlReader("COL_QSO_DATE")
                'check the output to see if the field already exists
                If NoOpenRowForState(sqlReader("COL_STATE").ToString) = False Then
                    addRecord = True
                End If


                ' NoOpenRowForState returns False only for a listed state whose call cell is
                ' still empty. So the first contact read for each state is kept and later ones are
                ' ignored. The query has no ORDER BY, so which contact comes first depends on the
                ' driver's row order.
                If addRecord = True Then
                    Dim i As Integer = 0
                    ' Only the first 50 rows are scanned. Under Option Compare Text the state test
                    ' below ignores case, and on a match the state cell is rewritten with the
                    ' database's trimmed text.
                    For i = 0 To 49
                        If DataGridView1(0, i).Value.ToString.Trim = sqlReader("COL_STATE").ToString.Trim Then
                            ' Each state filled this way adds its contact's key to the export and
                            ' 1 to recordFound.
                            addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                            DataGridView1(0, i).Value = sqlReader("COL_STATE").ToString.Trim
                            DataGridView1(1, i).Value = convertADIFDate(bDate)
                            DataGridView1(2, i).Value = sqlReader("COL_CALL").ToString.Trim
                            ' The band is upper-cased for display, so 20m shows as 20M.
                            DataGridView1(3, i).Value = UCase(sqlReader("COL_BAND").ToString.Trim)
                            DataGridView1(4, i).Value = sqlReader("COL_MODE").ToString.Trim
                            recordFound += 1
                        End If
                    Next
                    ' The count is padded to five characters, so 7 shows as "    7". DoEvents then
                    ' repaints the status text.
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                ' Empty text compares equal to Nothing in VB, so when configureSettings has
                ' emptied this box for the award, the whole stop check is skipped and every
                ' contact is read.
                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        ' Rows.Count includes the seed rows and the trailing new-row line, so this
                        ' limit measures the grid's size, not the number of contacts found.
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If

                recordSearched += 1
                ' Progress is a percentage: 250 of 1000 contacts read gives (250 / 1000) * 100 =
                ' 25. The Double result is rounded when it is stored in the integer Value.
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            ' The bar is set to 100 after the loop because Exit While can leave before the last
            ' row is read.
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            ' The reader is closed in Finally so odbcConn is free for the next query even after an
            ' error.
            sqlReader.Close()
        End Try
        ' The summary target is "50", the number of rows the loop scans.
        addSummary(DataGridView1, "50", recordFound)
        writeDebug("frmARRL : processARRLWAS -> Complete", True)
    End Sub

    ''' <summary>
    ''' Fills a state-by-band matrix with the first call sign read for each state and band pair.
    ''' </summary>
    Private Sub processARRL5WAS()
        'process alg for 5 band was award
        writeDebug("frmARRL : processARRL5WAS -> Started", True)
        Dim strSql As String = Nothing
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader
        Dim addRecord As Boolean = False

        ' Unlike the plain state query, this one drops rows with an empty COL_STATE in SQL.
        strSql = "SELECT * FROM contacts WHERE COL_STATE <> '' AND (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110')"
        strSql &= AddFilters(Me)
        writeDebug("frmARRL : processARRL5WAS : SQL -> " & strSql, True)

        Try
            Dim cmd = New OdbcCommand(strSql, odbcConn)
            sqlReader = cmd.ExecuteReader
        Catch ex As Exception
            writeDebug("frmARRL : processARRL5WAS : Error -> " & ex.Message, True)
            Exit Sub
        End Try

        Try
            Dim rowOffset As Integer
            Dim colOffset As Integer
            While sqlReader.Read()
                addRecord = False
                ' findColumn returns the column whose header equals the band, or 0 when none does.
                ' Column 0 is the non-empty State cell, so a contact on a band with no column,
                ' such as 6M, fails the empty-cell test below and is skipped.
                colOffset = findColumn(sqlReader("COL_BAND").ToString.ToUpper)
                ' findRow returns -1 when the state has no row, and such contacts are skipped.
                rowOffset = findRow(sqlReader("COL_STATE").ToString.ToUpper)

                writeDebug("frmARRL : processARRL5WAS : thisColumn -> " & colOffset, True)
                writeDebug("frmARRL : processARRL5WAS : thisRow -> " & rowOffset, True)
                ' The guard is needed because indexing row -1 would throw.
                If rowOffset >= 0 Then writeDebug("frmARRL : processARRL5WAS : Cell Value -> " & DataGridView1(colOffset, rowOffset).Value, True)

                ' AndAlso short-circuits, so the cell is not read when the state has no row. A
                ' cell that is unset or holds an empty string compares equal to Nothing, so only
                ' the first contact read per state and band is kept.
                If rowOffset >= 0 AndAlso DataGridView1(colOffset, rowOffset).Value = Nothing Then
                    addRecord = True
                End If
                writeDebug("frmARRL : processARRL5WAS : addRecord -> " & addRecord.ToString, True)

                If addRecord = True Then
                    addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                    ' Only the call sign goes into the band cell. Double-clicking re-queries the
                    ' database for the details.
                    DataGridView1(colOffset, rowOffset).Value = sqlReader("COL_CALL").ToString
                    recordFound += 1
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                ' configureSettings disables and empties the limit box for this award, so this
                ' check is skipped.
                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If

                recordSearched += 1
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
                ' Calling DoEvents on every row keeps the progress bar and status text repainting
                ' during long runs. btnProcess_Click has disabled the controls that could start
                ' another run meanwhile.
                Application.DoEvents()
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmARRL : processARRL5WAS : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            ' Closing in Finally releases odbcConn for later queries even when the loop threw.
            sqlReader.Close()
        End Try
        writeDebug("frmARRL : processARRL5WAS -> Complete", True)
    End Sub

    ''' <summary>
    ''' Runs six one-row lookups, one per continent code, each writing its own seeded row, and then
    ''' counts the filled rows.
    ''' </summary>
    Private Sub processARRLWAC()
        'process alg for worked all continents award
        Dim recordCount As Long = CLng(countRecords(False))
        Dim strSql As String = Nothing
        Dim bDate As String
        Dim odbcReader As OdbcDataReader
        Dim odbcCmd As OdbcCommand
        Dim rCount As Short
        Dim i As Short


        'AF
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'AF'"
        ' The filters are appended before ORDER BY because SQL requires ORDER BY after the WHERE
        ' conditions. Ordering by COL_PRIMARY_KEY makes TOP 1 return the filtered contact with the
        ' lowest key on this continent.
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        ' ExecuteReader is outside the Try, so a query failure propagates to btnProcess_Click
        ' instead of being swallowed like a missing row.
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        ' Read returns False when the continent has no matching contact. The first column access
        ' then throws, and the empty Catch leaves the seeded row blank.
        odbcReader.Read()
        Try
            ' addToExport runs first, so a continent with no contact adds nothing to the export.
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 0 must be Africa, as seeded by configureGrid; each block below writes only to
            ' its own fixed row.
            DataGridView1.Rows(0).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(0).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(0).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(0).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        Finally
            ' The reader is closed before the next block reuses odbcCmd and odbcConn for another
            ' query.
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try

        'AS
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'AS'"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 1 is Asia in the seeded order.
            DataGridView1.Rows(1).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(1).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(1).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(1).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        Finally
            odbcReader.Close()
            odbcCmd.Dispose()
        End Try


        'EU
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'EU'"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 2 is Europe in the seeded order.
            DataGridView1.Rows(2).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(2).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(2).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(2).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        End Try
        ' Closing after the Try has the same effect as the Finally used above, because the Catch
        ' swallows every exception.
        odbcReader.Close()
        odbcCmd.Dispose()

        'NA
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'NA'"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 3 is North America in the seeded order.
            DataGridView1.Rows(3).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(3).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(3).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(3).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        End Try
        odbcReader.Close()
        odbcCmd.Dispose()

        'OC
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'OC'"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 4 is Oceania in the seeded order.
            DataGridView1.Rows(4).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(4).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(4).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(4).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        End Try
        odbcReader.Close()
        odbcCmd.Dispose()

        'SA
        strSql = "SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'SA'"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_PRIMARY_KEY"
        odbcCmd = New OdbcCommand(strSql, odbcConn)
        odbcReader = odbcCmd.ExecuteReader
        odbcReader.Read()
        Try
            addToExport(odbcReader("COL_PRIMARY_KEY").ToString)
            bDate = odbcReader("COL_QSO_DATE")
            ' Row 5 is South America in the seeded order.
            DataGridView1.Rows(5).Cells(1).Value = odbcReader("COL_CALL").ToString.Trim
            DataGridView1.Rows(5).Cells(2).Value = odbcReader("COL_NAME").ToString.Trim
            DataGridView1.Rows(5).Cells(3).Value = odbcReader("COL_COUNTRY").ToString.Trim
            DataGridView1.Rows(5).Cells(4).Value = convertADIFDate(bDate)
        Catch ex As Exception
            'record does not exist, do nothing, move on
        End Try
        odbcReader.Close()
        odbcCmd.Dispose()

        ' A continent counts as worked when its Call Sign cell is non-empty. The cells start as
        ' empty strings, so ToString never meets an unset value.
        rCount = 0
        For i = 0 To 5
            If DataGridView1.Rows(i).Cells(1).Value.ToString.Trim <> Nothing Then
                rCount += 1
            End If
        Next
        frmMain.statusRecords.Text = "Displaying " & rCount.ToString & " Records"
        ' The target is the six seeded continents, so contacts on four continents give a summary
        ' of 4 against 6.
        addSummary(DataGridView1, 6.ToString, rCount.ToString)

        writeDebug("frmARRL : processARRLWAC -> Complete", True)
    End Sub

    ''' <summary>
    ''' Builds one row per distinct entity code from contacts read in numeric code order, stopping
    ''' at the record limit.
    ''' </summary>
    Private Sub processARRLDXCC()
        'process alg for dxcc award
        Dim strSql As String = Nothing
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader
        Dim addRecord As Boolean = False

        ' Rows with an empty COL_DXCC are dropped in SQL, and a code of zero is dropped in the
        ' loop instead.
        strSql = "SELECT * FROM contacts WHERE COL_DXCC <> ''"
        strSql &= AddFilters(Me)
        ' ABS turns the text code into a number for sorting, so 6 comes before 110, where a text
        ' sort would put 110 first. This sets the order in which entities appear in the grid.
        strSql &= " ORDER BY ABS(COL_DXCC)"

        writeDebug("frmARRL : processARRLDXCC : strSql -> " & strSql, True)
        Dim cmd = New OdbcCommand(strSql, odbcConn)
        ' ExecuteReader is outside the Try, so a failing query throws out to btnProcess_Click.
        sqlReader = cmd.ExecuteReader

        Try
            While sqlReader.Read()
                addRecord = True
                ' A String compared with the Integer 0 is converted to a number first, so both "0"
                ' and "00" count as zero.
                If sqlReader("COL_DXCC").ToString = 0 Then
                    writeDebug("frmARRL : processARRLDXCC : Note -> DXCC is 0.  Set addRecord to false", True)
                    addRecord = False
                End If
                ' SearchExisting is given column 0, the entity code, so only the first contact
                ' read for each code is added. Which contact that is within one code depends on
                ' the driver's order.
                If SearchExisting(DataGridView1, 0, sqlReader("COL_DXCC").ToString.Trim) = True Then
                    writeDebug("frmARRL : processARRLDXCC : Note -> DXCC already exists in output.  Set addRecord to false", True)
                    addRecord = False
                End If
                If addRecord = True Then
                    writeDebug("frmARRL : processARRLDXCC : Add Record -> " & sqlReader("COL_PRIMARY_KEY").ToString, True)
                    addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                    DataGridView1.Rows.Add(sqlReader("COL_DXCC").ToString.Trim, sqlReader("COL_COUNTRY").ToString.Trim, sqlReader("COL_CALL").ToString.Trim, sqlReader("COL_BAND").ToString.Trim, sqlReader("COL_MODE").ToString.Trim, convertADIFDate(sqlReader("COL_QSO_DATE").ToString))
                    ' recordFound is taken from the grid rather than counted, less the new-row
                    ' line: 42 entities added give Rows.Count 43 and recordFound 42.
                    recordFound = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        ' With the default limit of 100, Rows.Count reaches 101 after the 100th
                        ' entity is added, and the loop ends.
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If

                recordSearched += 1
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmARRL : processARRLDXCC : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        ' The summary target is the limit text, "100" by default, or empty after All Records
        ' clears it.
        addSummary(DataGridView1, txtRecords.Text, recordFound.ToString)
        writeDebug("frmARRL : processARRLDXCC -> Completed", True)
    End Sub

    ''' <summary>
    ''' Builds one row per distinct four-character grid square from contacts read in square order,
    ''' stopping at the record limit.
    ''' </summary>
    Private Sub processARRLVUCC()
        'process alg for vhf/uhf cc award
        Dim strSql As String = Nothing
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader
        Dim addRecord As Boolean = False

        ' Only contacts with a grid square and a date at or after the fixed cutoff are read, and
        ' sorting by COL_GRIDSQUARE makes the rows appear in square order.
        strSql = "SELECT * FROM contacts WHERE COL_GRIDSQUARE <> '' AND COL_QSO_DATE >= 19830101"
        strSql &= AddFilters(Me)
        strSql &= " ORDER BY COL_GRIDSQUARE"

        writeDebug("frmARRL : processARRLVUCC : strSql -> " & strSql, True)
        Dim cmd = New OdbcCommand(strSql, odbcConn)
        sqlReader = cmd.ExecuteReader

        Try
            While sqlReader.Read()
                addRecord = True
                writeDebug("frmARRL : processARRLVUCC : Checking for existing entry", True)
                Dim tempGrid As String = sqlReader("COL_GRIDSQUARE").ToString.Trim
                writeDebug("frmARRL : processARRLVUCC : tempGrid Length -> " & tempGrid.Length.ToString, True)
                ' Only the first four characters form the square, so FN31pr becomes FN31. A value
                ' shorter than four is never added.
                If tempGrid.Length >= 4 Then
                    tempGrid = tempGrid.Substring(0, 4)
                Else
                    addRecord = False
                End If
                writeDebug("frmARRL : processARRLVUCC : tempGrid -> " & tempGrid, True)
                ' The duplicate check on column 0 uses the four-character square, so FN31pr and
                ' FN31ab count once.
                If SearchExisting(DataGridView1, 0, tempGrid) = True Then
                    addRecord = False
                    writeDebug("frmARRL : processARRLVUCC : Checking for existing entry -> YES", True)
                End If
                writeDebug("frmARRL : processARRLVUCC : Checking for existing entry -> NO", True)
                writeDebug("frmARRL : processARRLVUCC : addRecord -> " & addRecord.ToString, True)
                If addRecord = True Then
                    addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                    ' Each added row carries the square, call, band, mode and converted date of
                    ' the first contact read for that square.
                    DataGridView1.Rows.Add(tempGrid, sqlReader("COL_CALL").ToString.Trim, sqlReader("COL_BAND").ToString.Trim, sqlReader("COL_MODE").ToString.Trim, convertADIFDate(sqlReader("COL_QSO_DATE")))
                    recordFound = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If

                recordSearched += 1
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmARRL : processARRLVUCC : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        ' The summary compares the found count with the limit text, "100" by default.
        addSummary(DataGridView1, txtRecords.Text, recordFound)
        writeDebug("frmARRL : processARRLVUCC -> Complete", True)
    End Sub

    ''' <summary>
    ''' Marks, for each state, whether it has been worked on phone, CW and digital modes, keeping
    ''' the first call read for each pair.
    ''' </summary>
    Private Sub processARRLWASTriplePlay()
        Dim strSql As String = Nothing
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader

        writeDebug("frmARRL : processARRLWASTriplePlay -> Started", True)

        ' Only contacts from the three listed DXCC codes on or after the fixed date cutoff are
        ' read, with the form's filters appended after that.
        strSql = "SELECT * FROM contacts WHERE (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110') AND COL_QSO_DATE >= 20090101"
        strSql &= AddFilters(Me)
        writeDebug("frmARRL : processARRLWASTriplePlay : SQL -> " & strSql, True)
        Dim cmd = New OdbcCommand(strSql, odbcConn)
        sqlReader = cmd.ExecuteReader

        Try
            While sqlReader.Read()
                'check the output to add the field
                Dim i As Integer = 0
                ' Each contact is compared with all of rows 0 to 49, so the grid must hold at
                ' least 50 seeded state rows. The match ignores case through both ToUpper and
                ' Option Compare Text.
                For i = 0 To 49
                    writeDebug("frmARRL : processARRLWASTriplePlay : DatagridRow -> " & i.ToString, True)
                    writeDebug("frmARRL : processARRLWASTriplePlay: Datagrid State -> " & DataGridView1(0, i).Value.ToString.Trim.ToUpper, True)
                    If DataGridView1(0, i).Value.ToString.Trim.ToUpper = sqlReader("COL_STATE").ToString.Trim.ToUpper Then
                        ' Every contact whose state matches is added to the export, whether or not
                        ' it fills a cell below.
                        addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                        writeDebug("frmARRL : processARRLWASTriplePlay : State -> " & sqlReader("COL_STATE").ToString.Trim.ToUpper, True)
                        writeDebug("frmARRL : processARRLWASTriplePlay : Mode -> " & sqlReader("COL_MODE").ToString.Trim, True)

                        ' Modes are tested as phone, then CW, then digital. The first class that
                        ' claims a mode wins, and a mode none of them claims fills nothing.
                        If adifIsPhoneMode(sqlReader("COL_MODE").ToString.Trim) = True Then
                            writeDebug("frmARRL : processARRLWASTriplePlay -> Mode is Phone Checking entry", True)
                            ' Only the first call per state and mode class is kept. recordFound
                            ' counts filled cells, up to 150 for 50 states with all three classes;
                            ' a state worked on phone and CW adds 2.
                            If DataGridView1(1, i).Value = Nothing Then
                                writeDebug("frmARRL : processARRLWASTriplePlay : Phone entry needed? -> YES", True)
                                DataGridView1(1, i).Value = sqlReader("COL_CALL").ToString.Trim
                                recordFound += 1
                            End If
                        ElseIf adifIsCWMode(sqlReader("COL_MODE").ToString.Trim) = True Then
                            writeDebug("frmARRL : processARRLWASTriplePlay -> Mode is CW Checking entry", True)
                            If DataGridView1(2, i).Value = Nothing Then
                                writeDebug("frmARRL : processARRLWASTriplePlay : CW entry needed? -> YES", True)
                                DataGridView1(2, i).Value = sqlReader("COL_CALL").ToString.Trim
                                recordFound += 1
                            End If
                        ElseIf adifIsDigitalMode(sqlReader("COL_MODE").ToString.Trim) = True Then
                            writeDebug("frmARRL : processARRLWASTriplePlay -> Mode is Digital Checking entry", True)
                            If DataGridView1(3, i).Value = Nothing Then
                                writeDebug("frmARRL : processARRLWASTriplePlay : Digital entry needed? -> YES", True)
                                DataGridView1(3, i).Value = sqlReader("COL_CALL").ToString.Trim
                                recordFound += 1
                            End If
                        End If
                    End If
                Next
                ' The status is updated once per contact, after all 50 rows have been checked.
                frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                Application.DoEvents()

                ' configureSettings empties and disables the limit box for this award, so this
                ' check is skipped.
                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If
                recordSearched += 1
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Error")
            writeDebug("frmARRL : processARRLWASTriplePlay : Error -> " & ex.Message, True)
        Finally
            sqlReader.Close()
            writeDebug("frmARRL : processARRLWASTriplePlay : Closing connection -> OK", True)
        End Try
        writeDebug("frmARRL : processARRLWASTriplePlay -> Complete", True)
    End Sub

    ''' <summary>
    ''' Matches each contact's four-character grid square against the squares loaded from the data
    ''' file and shows a contact for every matched square.
    ''' </summary>
    Private Sub processFFMA()
        'process alg for fred fish memorial award
        writeDebug("frmARRL : processFFMA -> Started", True)
        Dim strSql As String = Nothing
        Dim recordCount As Long = CLng(countRecords(False))
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader

        ' The cutoff is strict here: a contact whose date equals the cutoff value is not read.
        strSql = "SELECT * FROM contacts WHERE COL_GRIDSQUARE <> '' AND COL_QSO_DATE > 19830101"
        strSql &= AddFilters(Me)
        writeDebug("frmARRL : processFFMA : SQL -> " & strSql, True)

        Dim cmd = New OdbcCommand(strSql, odbcConn)
        sqlReader = cmd.ExecuteReader

        Try
            While sqlReader.Read()
                ' addRecord starts at 1 for each contact, and a non-zero Integer is True in an If,
                ' so the row scan runs for every contact.
                Dim addRecord As Integer = 1    'exist a rec for this grid?
                Dim bDate As String = sqlReader("COL_QSO_DATE")
                'check the output to add the field
                If addRecord Then
                    Dim i As Integer = 0
                    ' Every seeded row except the last, the new-row line, is checked. Each contact
                    ' is compared with all of them, so the work grows with rows times contacts.
                    For i = 0 To DataGridView1.Rows.Count - 2
                        writeDebug("frmARRL : processFFMA : Checking current grid value -> " & DataGridView1(0, i).Value.ToString.Trim, True)
                        writeDebug("frmARRL : processFFMA : Current db Gridsquare value -> " & Mid(sqlReader("COL_GRIDSQUARE").ToString.Trim, 1, 4), True)
                        ' A match overwrites the row each time, so the last matching contact read
                        ' is the one shown. recordFound counts a grid when its row is first
                        ' filled. Mid gives a COL_GRIDSQUARE shorter than 4 characters whole, and
                        ' it matches no grid.
                        If DataGridView1(0, i).Value.ToString.Trim = Mid(sqlReader("COL_GRIDSQUARE").ToString.Trim, 1, 4) Then
                            writeDebug("frmARRL : processFFMA : Match Found -> YES", True)
                            If DataGridView1(1, i).Value = Nothing Then recordFound += 1
                            addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                            DataGridView1(1, i).Value = convertADIFDate(bDate)
                            DataGridView1(2, i).Value = sqlReader("COL_CALL").ToString.Trim
                            ' The band is upper-cased for display, as in the state grid.
                            DataGridView1(3, i).Value = UCase(sqlReader("COL_BAND").ToString.Trim)
                            DataGridView1(4, i).Value = sqlReader("COL_MODE").ToString.Trim
                        Else
                            writeDebug("frmARRL : processFFMA : Match Found -> NO", True)
                        End If
                    Next
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 Then
                        If DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                            Exit While
                        End If
                    End If
                End If
                recordSearched += 1
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmARRL : processFFMA : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        ' The target is the number of rows loaded from the file, which is RowCount less the
        ' new-row line: 30 loaded lines give RowCount 31 and a target of 30.
        addSummary(DataGridView1, (DataGridView1.RowCount - 1).ToString, recordFound)
        writeDebug("frmARRL : processFFMA -> Complete", True)
    End Sub

    ''' <summary>
    ''' Lays out the grid and the filter group boxes in fixed positions whenever the form's size
    ''' changes.
    ''' </summary>
    Private Sub frmARRL_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'resize function
        writeDebug("frmARRL : frmARRL_Resize -> Started", True)
        ' Nothing is laid out while minimized, so no sizes are taken from the minimized form's
        ' dimensions.
        If Me.WindowState = FormWindowState.Minimized Then
            writeDebug("frmARRL : frmArrl_Resize : Minimized? -> YES", True)
            Return
        Else
            writeDebug("frmARRL : frmArrl_Resize : Minimized? -> NO", True)
            'resize
            DataGridView1.Top = 100
            ' The grid starts 100 pixels down and is 150 pixels shorter and 35 narrower than the
            ' form.
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35

            'groupbox top
            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50
            txtRecords.Top = 20
            txtRecords.Left = 10
            ' This centers the button on the text box's top of 20. A button 23 tall beside a box
            ' 20 tall gives 20 - 1.5 = 18.5, which is stored in the integer Top as 18.
            btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5


            'band groupbox top
            groupBand.Top = 5
            ' The group boxes sit in a row 10 pixels apart, each placed from the previous one's
            ' Left + Width: groupRecords at 10, groupBand at 140, groupMode at 270, groupPower at
            ' 400, groupQSL at 560 and groupOperator at 700.
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10
            groupBand.Width = 120
            groupBand.Height = 50
            textBand.Top = 20
            textBand.Left = 10
            btnClearBand.Top = 20 - ((btnClearBand.Height - textBand.Height) / 2)
            btnClearBand.Left = textBand.Left + textBand.Width + 5

            'mode groupbox top
            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10
            groupMode.Width = 120
            groupMode.Height = 50
            textMode.Top = 20
            textMode.Left = 10
            btnClearMode.Top = 20 - ((btnClearMode.Height - textMode.Height) / 2)
            btnClearMode.Left = textMode.Left + textMode.Width + 5

            'power groupbox top
            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10
            ' The power and QSL boxes are 90 tall, compared with 50 for the first three.
            groupPower.Width = 150
            groupPower.Height = 90
            textPower.Top = 20
            textPower.Left = 10
            btnClearPower.Top = 20 - ((btnClearPower.Height - textPower.Height) / 2)
            btnClearPower.Left = textPower.Left + textPower.Width + 5


            'qsl groupbox top
            groupQSL.Top = 5
            groupQSL.Left = groupPower.Left + groupPower.Width + 10
            groupQSL.Width = 130
            groupQSL.Height = 90

            'operator groupbox top
            groupOperator.Top = 5
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10


            ' btnProcess is centered vertically on cmbAwards and lifted 2 more pixels, and
            ' btnAwardUrl then shares its top.
            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            frmMain.statusPBar.Width = 200
            writeDebug("frmARRL : frmARRL_Resize -> Complete", True)
        End If

    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        writeDebug("frmARRL : btnAllRecords_Click -> Started", True)
        ' Each process routine skips its stop check when this box is empty, so the next run reads
        ' every contact.
        txtRecords.Text = Nothing
        writeDebug("frmARRL : btnAllRecords_Click -> Complete", True)
    End Sub

    ''' <summary>
    ''' Used by processARRLWAS to decide whether a contact may fill a state row.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        'search output to see if field exists
        Dim rowNumber As Integer
        Dim tRecords As String = Nothing


        ' Every row but the new-row line is scanned. It returns False for the first row whose
        ' column 0 equals the state and whose column 2 (the call sign in the state grid) is empty;
        ' otherwise it returns True, both when the state is already filled and when it has no row.
        ' So "ma" with an empty MA row gives False.
        For rowNumber = 0 To DataGridView1.Rows.Count - 2
            tRecords = DataGridView1(2, rowNumber).Value.ToString.Trim
            ' Empty call text compares equal to Nothing in VB string comparison, so an
            ' empty-string cell counts as open.
            If strState.ToUpper = DataGridView1(0, rowNumber).Value.ToString.Trim And tRecords = Nothing Then
                Return False
            End If


        Next

        Return True
    End Function

    ''' <summary>
    ''' Used by processARRL5WAS to turn a band into a column index.
    ''' </summary>
    Private Function findColumn(ByVal text As String, Optional row As Integer = -1) As Integer
        'function used to locate column in grid -> 5 Band WAS award
        writeDebug("frmARRL : findColumn -> Started", True)
        writeDebug("frmARRL : findColumn : Search Text -> " & text, True)
        Dim counter As Integer = 0

        ' With a row given, the search runs along that row's cell values; without one, it matches
        ' header texts. Both comparisons ignore case under Option Compare Text.
        If row >= 0 Then
            writeDebug("frmARRL : findColumn : Is row >= 0 -> YES", True)
            For counter = 0 To DataGridView1.ColumnCount - 1
                writeDebug("frmARRL : findColumn : Current Cell -> " & DataGridView1(counter, row).Value.ToString, True)
                If DataGridView1(counter, row).Value.ToString.Trim = text Then
                    writeDebug("frmARRL : findColumn : Column -> " & counter.ToString, True)
                    Return counter
                End If
            Next
            writeDebug("frmARRL : findColumn : Column -> Not Found", True)
        Else
            writeDebug("frmARRL : findColumn : Is row >= 0 -> NO", True)
            For counter = 0 To DataGridView1.ColumnCount - 1
                writeDebug("frmARRL : findColumn : Current Cell -> " & DataGridView1.Columns(counter).HeaderText.ToString, True)
                If DataGridView1.Columns(counter).HeaderText = text Then
                    writeDebug("frmARRL : findColumn : Column -> " & counter.ToString, True)
                    Return counter
                End If
            Next
        End If

        ' A band that is not found returns 0, the same as a match in column 0. processARRL5WAS
        ' relies on column 0 being the filled State column, so such contacts are dropped.
        Return 0
    End Function

    ''' <summary>
    ''' Searches one column, column 0 by default, case-insensitively, and skips the new-row line. It
    ''' returns -1 when not found.
    ''' </summary>
    Private Function findRow(ByVal text As String, Optional column As Integer = 0) As Integer
        'function used to locate row in int grid -> 5 band was award
        writeDebug("frmARRL : findRow -> Started", True)
        writeDebug("frmARRL : findRow : Search Text -> " & text, True)
        Dim counter As Integer = 0

        ' Upper-cased text is compared, so "ny" finds a row holding "NY", and the first match
        ' wins.
        For counter = 0 To DataGridView1.RowCount - 2
            writeDebug("frmARRL : findRow : Current Cell -> " & DataGridView1(column, counter).Value.ToString, True)
            If DataGridView1(column, counter).Value.ToString.ToUpper = text.ToUpper Then
                writeDebug("frmARRL : findRow : Row -> " & counter.ToString, True)
                Return counter
            End If
        Next
        writeDebug("frmARRL : findRow : Row -> Not Found", True)
        Return -1
    End Function

    ''' <summary>
    ''' Keeps the record-limit box numeric keystroke by keystroke.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        'textbox for number of records limits to numbers only
        If ("0123456789" & vbBack).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Prepares the menus and lists, then shows the form maximized.
    ''' </summary>
    Private Sub frmARRL_Load(sender As Object, e As EventArgs) Handles Me.Load
        'formload event
        setMainMenu("arrl")

        'populate qsl type
        Populate_QSLType(cmbQSLType)

        ' This must follow Populate_QSLType. Setting the award index raises SelectedIndexChanged,
        ' whose configureSettings sets cmbQSLType.SelectedIndex as high as 5, and that needs those
        ' items in place.
        Populate_Awards()
        ' operatorList is pipe-separated, and each entry goes on its own line, so "A|B" shows as
        ' two lines.
        textOperator.Text = operatorList.Replace("|", vbNewLine)
        MyBase.Show()

        ' If the form was not already maximized, this raises Resize, which lays out the grid and
        ' the filter groups.
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()
        ' The main form's status bar shows the database text held in statDatabase.
        frmMain.statusDatabase.Text = statDatabase
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs)
        'clear power text
        textPower.Text = Nothing
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' urlToOpen holds the value read for the current award in cmbAwards_SelectedIndexChanged,
        ' and this button is enabled only when that value was non-blank.
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        'handler to check band entry format
        writeDebug("frmARRL : textBand -> Lost Focus", True)
        writeDebug("frmARRL : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        ' checkBand returns either the text to put in the box or "ERR". On "ERR" the typed text
        ' stays and a message is shown, but focus still moves on.
        Dim checkBandResponse As String = checkBand(textBand.Text)
        If checkBandResponse <> "ERR" Then
            textBand.Text = checkBandResponse
            writeDebug("frmARRL : textBand_LostFocus : Setting textBand value -> " & checkBandResponse, True)
        Else
            writeDebug("frmARRL : textBand_LostFocus : Invalid Band Entered -> " & checkBandResponse, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        writeDebug("frmARRL : btnClearBand_Click -> Button Clicked", True)
        textBand.Text = Nothing
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        writeDebug("frmARRL : btnClearMode_Click -> Button Clicked", True)
        textMode.Text = Nothing
    End Sub


    ''' <summary>
    ''' Lists all contacts behind a state, band cell or continent row in frmShowMore, using the
    ''' form's current filters.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        'handler to show worked contacts
        writeDebug("frmARRL : DataGridView1_CellDoubleClick : Started : Cell -> " & e.ColumnIndex.ToString & ", " & e.RowIndex.ToString, True)
        Dim strSql As String
        ' The contact list opens for any cell when 5 Band Worked All States is selected. For the
        ' other awards it opens only when column 1 of the clicked row is filled, that is, worked.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "5 Band Worked All States" OrElse Convert.ToString(DataGridView1(1, e.RowIndex).Value).Trim <> Nothing Then
            strSql = Nothing
            ' Both rows and columns of frmShowMore's grid are cleared because each branch below
            ' adds its own columns.
            frmShowMore.DataGridView1.Rows.Clear()
            frmShowMore.DataGridView1.Columns.Clear()
            writeDebug("frmARRL : DataGridView1_CellDoubleClick : Award Selected -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)
            ' Both state awards run the same query. The If below differs only in the band shown in
            ' the title: the band box for the state award, and the clicked column's header for 5
            ' Band, such as 20M.
            If cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked All States" Or cmbAwards.Items(cmbAwards.SelectedIndex) = "5 Band Worked All States" Then
                Dim sval As String = DataGridView1(0, e.RowIndex).Value.ToString.Trim
                Dim bval As String = textBand.Text
                writeDebug("frmARRL : DataGridView1_CellDoubleClick : State -> " & sval, True)

                If sval.Trim = Nothing Then
                    writeDebug("frmARRL : DataGridView1_CellDoubleClick : Notice - State is empty!", True)
                    Exit Sub
                End If
                ' The ? marker is filled by the single parameter added below. ODBC binds
                ' parameters by position, so the name given there plays no part in matching. The
                ' text AddFilters(Me) returns follows the state test.
                strSql = "SELECT * FROM contacts WHERE (COL_DXCC='291' OR COL_DXCC='6' OR COL_DXCC='110') AND COL_STATE = ?"
                If cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked All States" Then
                    strSql &= AddFilters(Me)
                Else
                    strSql &= AddFilters(Me)
                    bval = DataGridView1.Columns(e.ColumnIndex).HeaderText
                End If
                writeDebug("frmARRL : DataGridView1_CellDoubleClick : SQL -> " & strSql, True)
                Dim cmd = New OdbcCommand(strSql, odbcConn)
                cmd.Parameters.AddWithValue("@state", sval)
                Dim sqlReader = cmd.ExecuteReader
                Try
                    frmShowMore.DataGridView1.Columns.Add("state", "State")
                    frmShowMore.DataGridView1.Columns.Add("date", "Date")
                    frmShowMore.DataGridView1.Columns.Add("call", "Call Sign")
                    frmShowMore.DataGridView1.Columns.Add("band", "Band")
                    frmShowMore.DataGridView1.Columns.Add("mode", "Mode")
                    frmShowMore.DataGridView1.Columns.Add("qslsent", "QSL Sent")
                    frmShowMore.DataGridView1.Columns.Add("qslsent", "LOTW Sent")

                    ' Every matching contact is listed, not only the one shown in the award grid.
                    While sqlReader.Read()
                        frmShowMore.DataGridView1.Rows.Add(sval, convertADIFDate(sqlReader("COL_QSO_DATE").ToString), sqlReader("COL_CALL").ToString, sqlReader("COL_BAND").ToString, sqlReader("COL_MODE").ToString, sqlReader("COL_QSL_SENT").ToString, sqlReader("COL_LOTW_QSL_SENT").ToString)
                    End While
                Catch ex As Exception
                    writeDebug("frmARRL : DataGridView1_CellDoubleClick : Error -> " & ex.Message, True)
                End Try

                ' The title reads, for example, "All Contacts for TX on 20M" when a band is known.
                frmShowMore.Text = "All Contacts for " & sval
                If bval <> Nothing Then
                    frmShowMore.Text &= " on " & bval
                End If
                ' ShowDialog blocks until frmShowMore is closed.
                frmShowMore.ShowDialog()
            ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked All Continents" Then
                Dim sval As String = DataGridView1(0, e.RowIndex).Value.ToString.Trim
                writeDebug("frmARRL : DataGridView1_CellDoubleClick : Continent -> " & sval, True)
                If sval.Trim = Nothing Then
                    writeDebug("frmARRL : DataGridView1_CellDoubleClick : Notice - State is empty!", True)
                    Exit Sub
                End If

                ' The display name is mapped back to its COL_CONT code. A name outside the six
                ' seeded ones exits, so only these six codes reach the query text below.
                If sval.ToLower = "asia" Then
                    sval = "AS"
                ElseIf sval.ToLower = "africa" Then
                    sval = "AF"
                ElseIf sval.ToLower = "europe" Then
                    sval = "EU"
                ElseIf sval.ToLower = "north america" Then
                    sval = "NA"
                ElseIf sval.ToLower = "oceania" Then
                    sval = "OC"
                ElseIf sval.ToLower = "south america" Then
                    sval = "SA"
                Else
                    writeDebug("frmARRL : DataGridView1_CellDoubleClick : Error -> Invalid continent passed", True)
                    Exit Sub
                End If

                ' The code is written straight into the SQL text rather than bound as a parameter.
                strSql = "SELECT * FROM contacts WHERE COL_CONT ='" & sval & "'"
                strSql &= AddFilters(Me)
                writeDebug("frmARRL : DataGridView1_CellDoubleClick : SQL -> " & strSql, True)

                Dim cmd = New OdbcCommand(strSql, odbcConn)
                Dim sqlReader = cmd.ExecuteReader
                Try
                    frmShowMore.DataGridView1.Columns.Add("continent", "Continent")
                    frmShowMore.DataGridView1.Columns.Add("date", "Date")
                    frmShowMore.DataGridView1.Columns.Add("call", "Call Sign")
                    frmShowMore.DataGridView1.Columns.Add("band", "Band")
                    frmShowMore.DataGridView1.Columns.Add("mode", "Mode")
                    frmShowMore.DataGridView1.Columns.Add("qslsent", "QSL Sent")
                    frmShowMore.DataGridView1.Columns.Add("qslsent", "LOTW Sent")

                    While sqlReader.Read()
                        frmShowMore.DataGridView1.Rows.Add(sval, convertADIFDate(sqlReader("COL_QSO_DATE").ToString), sqlReader("COL_CALL").ToString, sqlReader("COL_BAND").ToString, sqlReader("COL_MODE").ToString, sqlReader("COL_QSL_SENT").ToString, sqlReader("COL_LOTW_QSL_SENT").ToString)
                    End While
                Catch ex As Exception
                    writeDebug("frmARRL : DataGridView1_CellDoubleClick : Error -> " & ex.Message, True)
                End Try
                ' The title shows the two-letter code, such as "All Contacts for EU".
                frmShowMore.Text = "All Contacts for " & sval
                frmShowMore.ShowDialog()
            End If
            writeDebug("frmARRL : DataGridView1_CellDoubleClick -> Completed", True)
        End If
    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Text = Nothing
    End Sub

    ''' <summary>
    ''' Loads the grid-square list for the Fish award from the data folder into the empty grid.
    ''' </summary>
    Private Sub populateFFMAGrids()
        writeDebug("frmARRL : populateFFMAGrids -> Started", True)
        Dim selectedRow As Integer = 0
        ' Without the data file the grid holds no rows, so processFFMA matches nothing and its
        ' summary target is 0.
        If Not IO.File.Exists(datapath & "\arrl-ffma.txt") Then
            writeDebug("frmARRL : populateFFMAGrids : Data File exists? -> NO", True)
            Exit Sub
        Else
            writeDebug("frmARRL : populateFFMAGrids : Data File exists? -> NO", True)
        End If

        Try
            Dim sr As New IO.StreamReader(datapath & "\arrl-ffma.txt")
            While sr.Peek <> -1

                ' Each line becomes one row with the line's text in column 0, the value
                ' processFFMA compares with the first four characters of COL_GRIDSQUARE. The other
                ' cells start unset.
                DataGridView1.Rows.Add(sr.ReadLine.ToString)
                ' configureGrid removed every row before this runs, so the nth line read lands at
                ' row n - 1 and gets header n; the first line is numbered 1.
                DataGridView1.Rows(selectedRow).HeaderCell.Value = (1 + selectedRow).ToString
                selectedRow += 1

            End While
            sr.Close()
        Catch ex As Exception
            ' A read error stops loading, and any rows already added stay in the grid.
            writeDebug("modMain : loadFFMAGrids : Error -> " & ex.Message, True)
        End Try
    End Sub
End Class
