' Searches logged contacts for the award chosen in cmbAwards and shows the matches in
' DataGridView1, with filter boxes and buttons laid out across the top of the form. Choosing an
' award rebuilds the grid through configureGrid and looks up a web page for that award in the
' current user's registry. Process rebuilds the grid again and, for the President Award (3 Mode),
' reads the contacts table over odbcConn into one fixed row each for Phone, CW and Data/Digital,
' updating frmMain's status text and progress bar as it goes. A separate handler lists entries
' from the *_used tables over usedConn, five to a row. Option Compare Text makes every = and <>
' string comparison in this file ignore case, so the award-name and mode checks below match
' regardless of case.
Option Compare Text

Public Class frmYb6DxCom

#Region "Methods"
    ''' <summary>
    ''' Setting SelectedIndex to 0 raises cmbAwards_SelectedIndexChanged, so the first award's grid
    ''' layout and URL button are set up without a separate call.
    ''' </summary>
    Private Sub Populate_Awards()
        ToolTip1.SetToolTip(cmbAwards, "Awards preceded with X-- are not yet available")

        cmbAwards.Items.Add("President Award (3 Mode)")
        cmbAwards.Items.Add("Members Award")
        cmbAwards.Items.Add("YB6 Award")

        cmbAwards.SelectedIndex = 0     ' Select initial Award

    End Sub

    ''' <summary>
    ''' The grid is rebuilt before processing so results from an earlier run are wiped. The button
    ''' and list are disabled because processPresident3Mode calls Application.DoEvents, and while
    ''' they are disabled those pumped messages cannot start a second run or switch the award
    ''' mid-run. Finally re-enables both even when processing throws. Only the President Award (3
    ''' Mode) has processing; any other award ends with the freshly configured grid.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ADIFRecords = Nothing

        configureGrid(cmbAwards.SelectedIndex)

        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            If cmbAwards.SelectedItem = "President Award (3 Mode)" Then
                processPresident3Mode()
            End If
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every selection, including the one made in Populate_Awards. The award's display text
    ''' is the value name read under the user's Award Urls key, so each entry's page is stored
    ''' separately. If the read gives back Nothing, Trim throws, and the catch logs it while the
    ''' button stays disabled.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid(cmbAwards.SelectedIndex)
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\General\", cmbAwards.Text, sErr)

        btnAwardUrl.Enabled = False
        Try
            ' Comparing a string with Nothing here compares it with an empty string, so a blank or
            ' whitespace-only value leaves the button disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmTemplate : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the columns also removes every row, so each call starts from an empty grid. The
    ''' layout is chosen from the selected item's text, and only the President award gets columns
    ''' here.
    ''' </summary>
    Private Sub configureGrid(index As Integer)
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        If cmbAwards.SelectedItem = "President Award (3 Mode)" Then
            ' Column 0 holds the fixed row labels; processPresident3Mode writes columns 1 to 5 by
            ' position, so this order must match those indexes.
            DataGridView1.Columns.Add("modetype", "")
            DataGridView1.Columns.Add("mode", "Mode")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("name", "Name")
            DataGridView1.Columns.Add("band", "Band")
            ' Rows 0, 1 and 2 are the Phone, CW and Data/Digital slots that processPresident3Mode
            ' addresses by number.
            DataGridView1.Rows.Add("Phone", "", "", "", "", "")
            DataGridView1.Rows.Add("CW", "", "", "", "", "")
            DataGridView1.Rows.Add("Data/Digital", "", "", "", "", "")
        End If
    End Sub

    ''' <summary>
    ''' Each contact that passes the duplicate check overwrites its mode group's row, so without a
    ''' limit each row ends up holding the last contact of that group in reader order. iFilled
    ''' counts rows that change from empty to filled, so it runs from 0 to 3 and is what the
    ''' optional limit is compared against.
    ''' </summary>
    Private Sub processPresident3Mode()
        Dim stSQL As String = Nothing
        Dim rsRecord As System.Data.Odbc.OdbcDataReader
        ' Used only to scale the progress bar; the total comes from countRecords, not from this
        ' query.
        Dim foundRecords As Long = countRecords(False)
        Dim iRecords As Long = Nothing
        Dim rowCount As Long = 0
        Dim iFilled As Long = 0
        Dim addRecord As Boolean = False

        ' Selects contacts whose field named by yb6dxField is not blank, then appends whatever
        ' conditions AddFilters builds from this form.
        stSQL = "SELECT * FROM contacts WHERE " & yb6dxField & " <> ''"
        stSQL = stSQL & AddFilters(Me)

        Dim odbcComm1 As New Odbc.OdbcCommand(stSQL, odbcConn)
        ' The reader is opened before the Try, so only errors raised while reading reach the
        ' warning box below.
        rsRecord = odbcComm1.ExecuteReader
        Try

            Do While rsRecord.Read
                addRecord = True

                ' A contact is skipped when its trimmed COL_PFX matches a value already in grid
                ' column 1, using the United States folding in SearchExisting.
                If SearchExisting(1, rsRecord("COL_PFX").ToString.Trim) Then
                    addRecord = False
                End If

                If addRecord = True Then
                    ' SSB, AM and FM go to the Phone row, CW to the CW row, and any other mode to
                    ' the Data/Digital row; with text comparison a value of 'ssb' also counts as
                    ' phone.
                    If rsRecord("COL_MODE") = "SSB" Or rsRecord("COL_MODE").ToString = "AM" Or rsRecord("COL_MODE").ToString = "FM" Then
                        ' Counted only when the Mode cell was empty, so a second phone contact
                        ' replaces the first without raising iFilled.
                        If String.IsNullOrEmpty(Convert.ToString(DataGridView1.Item(1, 0).Value)) Then iFilled += 1
                        DataGridView1.Item(1, 0).Value = rsRecord("COL_MODE").ToString
                        DataGridView1.Item(2, 0).Value = rsRecord("COL_QSO_DATE").ToString
                        DataGridView1.Item(3, 0).Value = rsRecord("COL_CALL").ToString
                        DataGridView1.Item(4, 0).Value = rsRecord("COL_NAME").ToString
                        DataGridView1.Item(5, 0).Value = rsRecord("COL_BAND").ToString
                    Else
                        If rsRecord("COL_MODE") = "CW" Then
                            If String.IsNullOrEmpty(Convert.ToString(DataGridView1.Item(1, 1).Value)) Then iFilled += 1
                            DataGridView1.Item(1, 1).Value = rsRecord("COL_MODE").ToString
                            DataGridView1.Item(2, 1).Value = rsRecord("COL_QSO_DATE").ToString
                            DataGridView1.Item(3, 1).Value = rsRecord("COL_CALL").ToString
                            DataGridView1.Item(4, 1).Value = rsRecord("COL_NAME").ToString
                            DataGridView1.Item(5, 1).Value = rsRecord("COL_BAND").ToString
                        Else
                            If String.IsNullOrEmpty(Convert.ToString(DataGridView1.Item(1, 2).Value)) Then iFilled += 1
                            DataGridView1.Item(1, 2).Value = rsRecord("COL_MODE").ToString
                            DataGridView1.Item(2, 2).Value = rsRecord("COL_QSO_DATE").ToString
                            DataGridView1.Item(3, 2).Value = rsRecord("COL_CALL").ToString
                            DataGridView1.Item(4, 2).Value = rsRecord("COL_NAME").ToString
                            DataGridView1.Item(5, 2).Value = rsRecord("COL_BAND").ToString
                        End If
                    End If

                    ' The status text is refreshed after each contact written, and DoEvents lets
                    ' the grid and status bar repaint during a long read.
                    rowCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & rowCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If

                ' Blank text equals Nothing in VB and Val gives 0 for non-numeric text, so either
                ' case means no limit. The three mode rows are already listed, so the limit is
                ' compared with the number of them filled in.
                If txtRecords.Text <> Nothing And Val(txtRecords.Text) > 0 Then
                    ' For example, a limit of 2 stops the loop as soon as any two mode rows hold a
                    ' contact, such as one SSB and one CW, leaving Data/Digital empty. The check
                    ' also runs after skipped records.
                    If iFilled >= Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If

                ' Every record read is counted, skipped or not; with 200 counted records, the 50th
                ' read sets the bar to 50 / 200 * 100 = 25.
                iRecords += 1
                ' Find percentage of counters then assign for the progress bar
                frmMain.statusPBar.Value = iRecords / foundRecords * 100
            Loop

            ' Ensure progress bar completes when finished
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Closing in Finally releases the reader both after a normal end and after a caught
            ' error.
            rsRecord.Close()     ' Release all associated resources
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Lays the filter groups out left to right with 10 pixels between them and fits the grid below
    ''' them to the form. Each clear button is centred on its text box: a 23-pixel button beside a
    ''' 20-pixel box gets Top 20 - (23 - 20) / 2 = 18.5, which VB rounds to the even value 18.
    ''' Nothing is moved while the form is minimized.
    ''' </summary>
    Private Sub frmYb6DxCom_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            DataGridView1.Top = 100
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35

            groupRecords.Top = 5
            groupRecords.Left = 10
            txtRecords.Top = 20
            txtRecords.Left = 10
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
            ' groupOperator follows groupQSL rather than groupPower, so it sits wherever groupQSL
            ' currently is.
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

            ' Centres the process button on the award list, raised 2 more pixels, and puts the URL
            ' button beside it on the same line.
            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5
            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            frmMain.statusPBar.Width = 200
        End If
    End Sub

    ''' <summary>
    ''' A blank box means no limit in processPresident3Mode, so clearing it restores a full run.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs)
        txtRecords.Text = Nothing
    End Sub

    ''' <summary>
    ''' Returns True on the first row whose column col equals strData after trimming and ignoring
    ''' case, and False when no row matches. 'USA' and 'United States' on either side are folded to
    ''' 'United States of America' first, so a value 'usa' matches a cell holding 'United States'.
    ''' </summary>
    Private Function SearchExisting(col As Integer, strData As String) As Boolean
        Dim i As Integer = Nothing
        Dim strFound As String = Nothing

        ' Reassign confirmed award countries to a standard entry
        If UCase(strData).ToString.Trim = "UNITED STATES" Or UCase(strData).ToString.Trim = "USA" Then
            ' Match the standard country name
            strData = "United States of America"
        End If

        For i = 0 To (DataGridView1.Rows.Count - 1)
            ' Each cell is uppercased and trimmed, then folded the same way as strData, so both
            ' spellings of the United States compare equal.
            strFound = UCase(DataGridView1.Item(col, i).Value).ToString.Trim

            If strFound = "USA" Or strFound = "UNITED STATES" Then
                ' Match the standard country name
                strFound = "United States of America"
            End If

            If UCase(strFound).ToString.Trim = UCase(strData).ToString.Trim Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns False when some row other than the last has strState in column 0 and an empty column
    ''' 2, meaning an open slot exists for that state; otherwise returns True. Text comparison
    ''' already ignores case, and an empty column 2 compares equal to Nothing.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean
        Dim i As Integer = Nothing
        Dim existingState As String = Nothing

        For i = 0 To (DataGridView1.Rows.Count - 2)
            existingState = DataGridView1.Item(2, i).Value.ToString.Trim
            If strState.ToUpper = DataGridView1.Item(0, i).Value.ToString.Trim And existingState = Nothing Then
                Return False
            End If
        Next

        Return True
    End Function

#Region "Form Control"

    ''' <summary>
    ''' Only digits and Backspace get through, so a typed limit is a whole number for Val to read;
    ''' setting Handled drops any other key.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only allow numeric input
        If ("0123456789" & ChrW(Keys.Back)).IndexOf(e.KeyChar) = -1 Then
            ' Discard invalid keys
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored used list for the selected award instead of search results and sets the
    ''' shared showUsedList flag. Each branch reads one column from its table over usedConn and
    ''' packs the values five to a grid row. Only indexes 0, 2, 3, 4, 5, 8, 11 and 12 have a branch;
    ''' any other index leaves the grid with no columns and a status count of 0.
    ''' </summary>
    Private Sub ViewUsedListToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim stSQL As String = Nothing
        Dim rsBarUsed As OleDb.OleDbDataReader
        Dim fieldCount As Long = 0
        ' Indexes 1 to 5 hold the pending row, and fieldCount says how many of them are filled;
        ' index 0 is not written.
        Dim fieldData(5) As String
        Dim usedCount As Long = 0
        Dim i As Short = Nothing

        ' Setup for a 'Filtered views, not a report
        showUsedList = True

        DataGridView1.Columns.Clear()   ' Start with a 'clean slate'
        DataGridView1.Refresh()

        If cmbAwards.SelectedIndex = 0 Then
            usedCount = countUsed("BAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM bar_used ORDER BY col_ten_ten"

            ' This branch and the ones after it read through OleDb on usedConn, separate from the
            ' ODBC contacts query in processPresident3Mode.
            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_TEN_TEN")

                ' After the fifth value a row is written and the buffer cleared; for example, 12
                ' values give two full rows, with the last 2 left for the check after the
                ' branches.
                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 2 Then
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM cnty_used ORDER BY COL_CNTY"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_CNTY")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()

            usedCount = countUsed("COUNTY")
        ElseIf cmbAwards.SelectedIndex = 3 Then
            usedCount = countUsed("COUNTRY")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM country_used ORDER BY col_country"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("col_country")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 4 Then
            usedCount = countUsed("CW")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM cw_used ORDER BY COL_TEN_TEN"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_TEN_TEN")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 5 Then
            usedCount = countUsed("DIGITAL")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM digital_used ORDER BY COL_TEN_TEN"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_TEN_TEN")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 8 Then
            usedCount = countUsed("MOBILE")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM mobile_used ORDER BY COL_TEN_TEN"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_TEN_TEN")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 11 Then
            usedCount = countUsed("WPX")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM wpx_used ORDER BY COL_PFX"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_PFX")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        ElseIf cmbAwards.SelectedIndex = 12 Then
            usedCount = countUsed("VPBAR")

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            ' Build SQL statment
            stSQL = "SELECT * FROM vp_used ORDER BY COL_TEN_TEN_VP"

            Dim odbcComm1 As New OleDb.OleDbCommand(stSQL, usedConn)
            rsBarUsed = odbcComm1.ExecuteReader
            Do While rsBarUsed.Read
                fieldCount = fieldCount + 1

                fieldData(fieldCount) = rsBarUsed("COL_TEN_TEN_VP")

                If fieldCount >= 5 Then
                    DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))

                    ' Reset array & counter
                    fieldCount = 0

                    For i = 1 To 5
                        fieldData(i) = Nothing
                    Next
                End If
            Loop
            rsBarUsed.Close()
        End If

        ' Display remining items in the array, if any
        If fieldData(1) <> Nothing Then
            DataGridView1.Rows.Add(fieldData(1), fieldData(2), fieldData(3), fieldData(4), fieldData(5))
        End If

        ' Update the toolstrip
        frmMain.statusRecords.Text = "Displaying " & usedCount & " Records"
    End Sub

    ''' <summary>
    ''' The form is shown, maximized and repainted before Populate_Awards, whose first selection
    ''' builds the grid and the URL button state.
    ''' </summary>
    Private Sub frmYb6DxCom_Load(sender As Object, e As EventArgs) Handles Me.Load
        setMainMenu("template")
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        Populate_Awards()

        frmMain.statusDatabase.Text = statDatabase
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs)
        textPower.Text = Nothing
    End Sub

    ''' <summary>
    ''' urlToOpen comes from the last selection change, which enables this button only when that
    ''' value is not blank.
    ''' </summary>
    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

    ''' <summary>
    ''' checkBand returns either a normalized band or the text ERR. A valid entry is replaced by its
    ''' normalized form, while an invalid one stays in the box and is reported in a message box.
    ''' </summary>
    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        Dim retVal As String = Nothing

        writeDebug("frmTemplate : textBand -> Lost Focus", True)

        writeDebug("frmTemplate : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        retVal = checkBand(textBand.Text)

        If retVal <> "ERR" Then
            textBand.Text = retVal
            writeDebug("frmTemplate : textBand_LostFocus : Setting textBand value -> " & retVal, True)
        Else
            writeDebug("frmTemplate : textBand_LostFocus : Invalid Band Entered -> " & retVal, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

#End Region

#End Region

End Class
