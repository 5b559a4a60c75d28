' Lets the user pick an award, sets up grid columns for it, and fills the grid with contacts read
' over ODBC from the contacts table, narrowed by filter text that AddFilters builds from this
' form. Selecting an award rebuilds the grid and looks up that award's web page in the current
' user's registry; the page button is enabled only when a non-blank URL is found. Processing must
' follow configureGrid, because each row is added by position into the nine columns it creates.
' urlToOpen is shared between the selection handler and the page button, and frmMain's status
' label and progress bar report progress. Option Compare Text makes every "=" string comparison
' here ignore case.
Option Compare Text
Imports System.Data.Odbc
Imports System.Data.OleDb

Public Class frmWAP
    Private Sub Populate_Awards()
        ' Add Awards to combo box
        ToolTip1.SetToolTip(cmbAwards, "Awards preceded with X-- are not yet available")

        cmbAwards.Items.Add("Worked Antarctic Call Signs")
        cmbAwards.Items.Add("Worked Antarctic Directory")

        ' Moving the index from -1 to 0 raises SelectedIndexChanged, so the grid columns and the
        ' page button are ready before the user acts, and configureGrid always gets a valid index.
        cmbAwards.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilding the columns also clears any earlier rows. Only the call-sign award is processed;
    ''' choosing the directory entry leaves a grid with no columns.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ' Clear out array
        ADIFRecords = Nothing
        Call configureGrid()

        ' Under Option Compare Text this match ignores case, so it depends only on the item's
        ' spelling.
        If cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked Antarctic Call Signs" Then
            Call processWAPCallSigns()
        End If
    End Sub

    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        Dim fName As String = "frmWAP : cmbAwards_SelectedIndexChanged"

        Call configureGrid()

        ' The award's display text is the registry value name, so renaming a combo item breaks its
        ' URL lookup.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\WAP\", cmbAwards.Text, sErr)
        btnAwardUrl.Enabled = False

        ' If urlToOpen is Nothing, calling Trim throws; the Catch logs it and the button stays
        ' disabled. A blank or all-space URL equals Nothing in VB string comparison, so it also
        ' leaves the button disabled.
        Try
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            Call writeDebug(fName & " : Error -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the columns drops every row as well, so this doubles as the grid reset. The order
    ''' of the nine columns must match the argument order of Rows.Add in processWAPCallSigns.
    ''' </summary>
    Private Sub configureGrid()
        Dim fName As String = "frmWAP : configureGrid"

        Call writeDebug(fName & " -> Started", True)
        Call writeDebug(fName & " : cmbAwards -> " & cmbAwards.Items(cmbAwards.SelectedIndex), True)
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        If cmbAwards.Items(cmbAwards.SelectedIndex) = "Worked Antarctic Call Signs" Then
            DataGridView1.Columns.Add("rec", "Rec #")
            DataGridView1.Columns.Add("reference", "Reference")
            DataGridView1.Columns.Add("call", "Call")
            DataGridView1.Columns.Add("date", "Date QSO")
            DataGridView1.Columns.Add("gmt", "GMT")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")
            DataGridView1.Columns.Add("rst", "RST")
            DataGridView1.Columns.Add("baseName", "Base Name")
        End If
    End Sub

    Private Sub processWAPCallSigns()
        Dim dbSQLstr As String = Nothing
        ' Total record count, used only as the denominator of the progress percentage.
        Dim totRecords As Long = countRecords(False)
        Dim recs As Long = 0
        Dim dgRecs As Long = 0

        ' Build SQL statement
        dbSQLstr = "SELECT * FROM contacts"
        dbSQLstr &= AddFilters(Me)

        Dim cmd As OdbcCommand = New OdbcCommand(dbSQLstr, odbcConn)
        Dim reader As OdbcDataReader = cmd.ExecuteReader()
        ' The loop below calls DoEvents, so the user could otherwise click again mid-run and
        ' rebuild the columns under it. Both controls are re-enabled in Finally, even when a read
        ' fails.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False

        Try
            Do While reader.Read()
                ' Values go in by position: Rec # takes the grid's row count before this row is
                ' added, and Reference and Base Name are left blank. Call, band and mode are
                ' trimmed and uppercased; RST is only trimmed.
                DataGridView1.Rows().Add((DataGridView1.Rows.Count), "", reader("COL_CALL").ToString.Trim.ToUpper, convertADIFDate(reader("COL_QSO_DATE")), convertADIFTime(reader("COL_TIME_ON")), UCase(reader("COL_BAND").ToString.Trim).ToUpper, reader("COL_MODE").ToString.Trim.ToUpper, reader("COL_RST_SENT").ToString.Trim, "")

                dgRecs = DataGridView1.Rows.Count - 1
                frmMain.statusRecords.Text = "Displaying " & dgRecs.ToString.PadLeft(5) & " Records"
                ' Lets the status text and progress bar repaint while a long read runs on the UI
                ' thread.
                Application.DoEvents()

                ' A blank or zero limit means no limit. Otherwise, with a limit of 10, the loop
                ' exits once Rows.Count reaches 11. The record that tipped it over is already in
                ' the grid and is not counted in recs.
                If txtRecords.Text <> Nothing Then
                    If (Val(txtRecords.Text) > 0) And (DataGridView1.Rows.Count > Val(txtRecords.Text)) Then
                        Exit Do
                    End If
                End If

                recs += 1
                ' The ratio is a Double that is rounded when assigned: 50 of 200 records gives 25.
                frmMain.statusPBar.Value = (recs / totRecords) * 100
            Loop

            ' Fills the bar both after the last record and after an early exit on the limit.
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            ' A read error stops the run but keeps the rows already added; Finally still closes
            ' the reader.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            reader.Close()
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try
    End Sub

    Private Sub frmWAP_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' On form size change, resize the datagridview to fill the form
        If Me.WindowState <> FormWindowState.Minimized Then
            ' Fixed offsets leave room for the filter boxes above and the buttons below. For an
            ' 800 x 600 form, the grid is 765 wide and 450 high.
            DataGridView1.Top = 100     ' Move location of top
            DataGridView1.Height = Me.Height - 150  ' Size remaining height from top to button box
            DataGridView1.Width = Me.Width - 35     ' Size remaining width from left to right of form

            groupRecords.Top = 5
            groupRecords.Left = 10

            txtRecords.Top = 20
            txtRecords.Left = 10

            ' Centres the button vertically on the text box. With a 23-high button and a 20-high
            ' box, the top is 20 - 1.5 = 18.5, which VB's banker's rounding stores as 18.
            btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

            groupBand.Top = 5
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10

            textBand.Top = 20
            textBand.Left = 10

            btnClearBand.Top = 20 - ((btnClearBand.Height - textBand.Height) / 2)
            btnClearBand.Left = textBand.Left + textBand.Width + 5

            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10

            textMode.Top = 20
            textMode.Left = 10

            btnClearMode.Top = 20 - ((btnClearMode.Height - textMode.Height) / 2)
            btnClearMode.Left = textMode.Left + textMode.Width + 5

            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10

            textPower.Top = 20
            textPower.Left = 10

            btnClearPower.Top = 20 - ((btnClearPower.Height - textPower.Height) / 2)
            btnClearPower.Left = textPower.Left + textPower.Width + 5

            groupOperator.Top = 5
            ' groupQSL's position is not set in this handler, so groupOperator follows wherever
            ' groupQSL sits.
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

            ' Centres the process button on the combo box and lifts it 2 pixels.
            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            frmMain.statusPBar.Width = 200
        End If
    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs)
        ' An empty limit box means every matching record is shown.
        txtRecords.Text = Nothing
    End Sub

    ''' <summary>
    ''' Case-insensitive scan of one grid column for a value. "USA", "UNITED STATES" and "United
    ''' States of America" all count as the same entry. For example, "usa" is rewritten before the
    ''' loop and matches a cell holding "United States".
    ''' </summary>
    Private Function SearchExisting(col As Integer, strData As String) As Boolean
        Dim r As Integer
        Dim colData As String = Nothing

        If UCase(strData).ToString.Trim = "UNITED STATES" Or UCase(strData).ToString.Trim = "USA" Then
            strData = "United States of America"
        End If

        For r = 0 To DataGridView1.Rows.Count - 1
            ' UCase turns an empty cell's Nothing value into an empty string, so blank cells
            ' compare without error.
            colData = UCase(DataGridView1.Item(col, r).Value).ToString.Trim
            If colData = "USA" Or colData = "UNITED STATES" Then
                colData = "United States of America"
            End If

            If UCase(colData).ToString.Trim = UCase(strData).ToString.Trim Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns False as soon as a row has the state in column 0 and an empty column 2; otherwise
    ''' True. The loop stops at Count - 2, so the grid's last row is never checked.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        Dim cntyEnd As String = Nothing
        Dim r As Integer = 0

        For r = 0 To DataGridView1.Rows.Count - 2
            cntyEnd = DataGridView1.Item(2, r).Value.ToString.Trim

            If strState.ToUpper = DataGridView1.Item(0, r).Value.ToString.Trim And cntyEnd = Nothing Then
                Return False
            End If
        Next

        Return True
    End Function


    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only digits and backspace get through; any other key is swallowed, so Val on txtRecords
        ' sees digits only.
        If ("0123456789" & Chr(Keys.Back)).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows a "used" list five values per grid row. Each branch reads one column from a table on
    ''' usedConn, in the table's sort order. Values are buffered in sCol(1) to sCol(5); index 0 is
    ''' not used.
    ''' </summary>
    Private Sub ViewUsedListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim dbSQLstr As String = Nothing
        Dim reader As OleDbDataReader = Nothing
        Dim nCol As Long = 0
        Dim sCol(5) As String
        Dim totRecords As Long = 0
        Dim r As Short = 0

        ' Show used list
        showUsedList = True

        ' Clear columns
        DataGridView1.Columns.Clear()

        DataGridView1.Refresh()

        Try
        ' Each index selects a table, its column and the countUsed key. totRecords is the figure
        ' shown in the status bar, not the number of grid rows.
        If cmbAwards.SelectedIndex = 0 Then
            totRecords = countUsed("BAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM bar_used ORDER BY col_ten_ten"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_TEN_TEN")

                ' When five values are buffered they become one row, and the buffer is emptied so
                ' the check after the loop sees only leftovers.
                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 2 Then
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM cnty_used ORDER BY COL_CNTY"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_CNTY")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
            totRecords = countUsed("COUNTY")
        ElseIf cmbAwards.SelectedIndex = 3 Then
            totRecords = countUsed("COUNTRY")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM country_used ORDER BY col_country"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("col_country")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 4 Then
            totRecords = countUsed("CW")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM cw_used ORDER BY COL_TEN_TEN"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_TEN_TEN")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 5 Then
            totRecords = countUsed("DIGITAL")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM digital_used ORDER BY COL_TEN_TEN"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_TEN_TEN")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 8 Then
            totRecords = countUsed("MOBILE")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM mobile_used ORDER BY COL_TEN_TEN"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_TEN_TEN")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 11 Then
            totRecords = countUsed("WPX")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM wpx_used ORDER BY COL_PFX"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_PFX")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        ElseIf cmbAwards.SelectedIndex = 12 Then
            totRecords = countUsed("VPBAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statement
            dbSQLstr = "SELECT * FROM vp_used ORDER BY COL_TEN_TEN_VP"
            Dim cmd As OleDbCommand = New OleDbCommand(dbSQLstr, usedConn)
            reader = cmd.ExecuteReader()

            Do While reader.Read()
                nCol += 1
                sCol(nCol) = reader("COL_TEN_TEN_VP")

                If nCol >= 5 Then
                    DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
                    nCol = 0

                    ' Erase array
                    For r = 1 To 5
                        sCol(r) = Nothing
                    Next
                End If
            Loop

            reader.Close()
        End If
        Finally
            ' Covers an exception thrown mid-read; the normal path has already closed the reader
            ' inside its branch.
            If reader IsNot Nothing Then reader.Close()
        End Try

        ' Adds the partial last row. With 12 values, two full rows are added in the loop; sCol(1)
        ' and sCol(2) then hold the last two, giving a row with three empty cells. With an exact
        ' multiple of five, or no values at all, sCol(1) is Nothing and no row is added.
        If sCol(1) <> Nothing Then
            DataGridView1.Rows().Add(sCol(1), sCol(2), sCol(3), sCol(4), sCol(5))
        End If

        frmMain.statusRecords.Text = "Displaying " & totRecords & " Records"
    End Sub

    Private Sub frmWAP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set form menubar
        Call setMainMenu("template")

        ' Showing and maximizing first raises Resize, so the controls are laid out before the
        ' award list fills and its selection handler runs.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' Populate Awards
        Populate_Awards()

        frmMain.statusDatabase.Text = statDatabase
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs)
        textPower.Text = Nothing
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' urlToOpen was set by the last award selection; the button is enabled only when that
        ' lookup gave a non-blank value.
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        Dim strBand As String = Nothing

        Call writeDebug("frmWAP : textBand -> Lost Focus", True)
        Call writeDebug("frmWAP : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)

        ' checkBand returns the normalized band, or "ERR" for an invalid entry. In the error case
        ' the typed text stays in the box so the user can correct it.
        strBand = checkBand(textBand.Text)
        If strBand <> "ERR" Then
            textBand.Text = strBand
            Call writeDebug("frmWAP : textBand_LostFocus : Setting textBand value -> " & strBand, True)
        Else
            Call writeDebug("frmWAP : textBand_LostFocus : Invalid Band Entered -> " & textBand.Text, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub
End Class
