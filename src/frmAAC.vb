Option Compare Text

Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Tab
Imports System.IO

Public Class frmAAC

    Private Sub Populate_Awards()

        ToolTip1.SetToolTip(cmbAwards,
                            "Awards preceded with X-- are not yet available")
        cmbAwards.Items.Add("All Band All Mode")
        cmbAwards.Items.Add("All Band CW")
        cmbAwards.Items.Add("All Band Digital")
        cmbAwards.Items.Add("All Band Phone")

        cmbAwards.Items.Add("10 Meter All Mode")
        cmbAwards.Items.Add("10 Meter CW")
        cmbAwards.Items.Add("10 Meter Digital")
        cmbAwards.Items.Add("10 Meter Phone")

        cmbAwards.Items.Add("15 Meter All Mode")
        cmbAwards.Items.Add("15 Meter CW")
        cmbAwards.Items.Add("15 Meter Digital")
        cmbAwards.Items.Add("15 Meter Phone")

        cmbAwards.Items.Add("20 Meter All Mode")
        cmbAwards.Items.Add("20 Meter CW")
        cmbAwards.Items.Add("20 Meter Digital")
        cmbAwards.Items.Add("20 Meter Phone")

        cmbAwards.Items.Add("40 Meter All Mode")
        cmbAwards.Items.Add("40 Meter CW")
        cmbAwards.Items.Add("40 Meter Digital")
        cmbAwards.Items.Add("40 Meter Phone")

        cmbAwards.Items.Add("80 Meter All Mode")
        cmbAwards.Items.Add("80 Meter CW")
        cmbAwards.Items.Add("80 Meter Digital")
        cmbAwards.Items.Add("80 Meter Phone")

        cmbAwards.Items.Add("160 Meter All Mode")
        cmbAwards.Items.Add("160 Meter CW")
        cmbAwards.Items.Add("160 Meter Digital")
        cmbAwards.Items.Add("160 Meter Phone")

        ' Setting the index raises SelectedIndexChanged, which builds the grid and loads the URL
        ' for the first award.
        cmbAwards.SelectedIndex = 0

    End Sub

    Private Sub btnProcess_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProcess.Click

        ADIFRecords = Nothing
        ' configureGrid rebuilds the columns and country rows, clearing earlier results, and
        ' resets band and mode from the selected award. Any edit to those boxes is replaced before
        ' the query runs.
        configureGrid(cmbAwards.SelectedIndex)

        ' The AAC menu is disabled for the run because Application.DoEvents in the loop lets menu
        ' clicks through while the reader is open and the grid is half filled.
        frmMain.AACToolStripMenuItem.Enabled = False
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            processAACConference()
        Finally
            frmMain.AACToolStripMenuItem.Enabled = True
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged

        configureGrid(cmbAwards.SelectedIndex)

        ' The registry value name is the award's display text, so renaming an entry in
        ' Populate_Awards breaks its URL lookup.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser,
                       "SOFTWARE\TELRENO\Award Tracker\Award Urls\AAC\",
                       cmbAwards.Text, sErr)

        btnAwardUrl.Enabled = False
        Try
            ' Comparing a String to Nothing treats Nothing as an empty string, so a blank or
            ' all-space value leaves the button disabled. If ReadRegValue returns Nothing, Trim
            ' throws; the Catch logs it and the button also stays disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmAAC : cmbAwards_SelectedIndexChanged : Error -> " &
                                   ex.Message, True)
        End Try

    End Sub

    Private Sub configureGrid(index As Integer)
        '
        'Configures the datagridview with the proper column headers
        'based on the Award chosen from the dropdown
        '
        ' The datagridview would look like this based on the columns
        ' added below. I've included specifics for the Asian-African 
        ' Conference in the comments in the code below.
        '
        '   ' Call         Date        Time  Band  Mode
        '   ' ========     ==========  ====  ====  ====
        '

        showUsedList = False
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        DataGridView1.Columns.Add("country", "Country")  'custom for country grids
        DataGridView1.Columns.Add("prefix", "Prefix")    'custom for country grids
        DataGridView1.Columns.Add("call", "Call Sign")
        DataGridView1.Columns.Add("date", "Date")
        DataGridView1.Columns.Add("time", "Time On")
        DataGridView1.Columns.Add("band", "Band")
        DataGridView1.Columns.Add("mode", "Mode")

        ' Rows are added only after all seven columns exist. Each row supplies five values, so the
        ' band and mode cells start without a value.
        addAACCountries()  ' add Asian-African countries to the grid for this award

        '
        ' The Band and Mode for the specific award are automatically selected and
        ' entered below. The remaining available Bands to filter on are:
        '
        '      Meters = 160,80, 40, 20, 15, 10  
        '       Modes = CW, Digital, Phone
        '
        textBand.Text = Nothing  'we're defaulting the band and mode for this award
        textMode.Text = Nothing

        ' Option Compare Text makes these cases ignore letter case, but each label must still
        ' match the text added in Populate_Awards. An item with no matching case leaves both boxes
        ' empty.
        Select Case cmbAwards.Items.Item(cmbAwards.SelectedIndex)

            Case "All Band All Mode"
                textBand.Text = "HF"
                Return

            Case "All Band CW"
                textBand.Text = "HF"
                textMode.Text = "CW"
                Return

            Case "All Band Digital"
                textBand.Text = "HF"
                textMode.Text = "DIGITAL"
                Return

            Case "All Band Phone"
                textBand.Text = "HF"
                textMode.Text = "PHONE"
                Return

            Case "10 Meter All Mode"
                textBand.Text = "10M"
                Return

            Case "10 Meter CW"
                textBand.Text = "10M"
                textMode.Text = "CW"
                Return

            Case "10 Meter Digital"
                textBand.Text = "10M"
                textMode.Text = "DIGITAL"
                Return

            Case "10 Meter Phone"
                textBand.Text = "10M"
                textMode.Text = "PHONE"
                Return

            Case "15 Meter All Mode"
                textBand.Text = "15M"
                Return

            Case "15 Meter CW"
                textBand.Text = "15M"
                textMode.Text = "CW"
                Return

            Case "15 Meter Digital"
                textBand.Text = "15M"
                textMode.Text = "DIGITAL"
                Return

            Case "15 Meter Phone"
                textBand.Text = "15M"
                textMode.Text = "PHONE"
                Return

            Case "20 Meter All Mode"
                textBand.Text = "20M"
                Return

            Case "20 Meter CW"
                textBand.Text = "20M"
                textMode.Text = "CW"
                Return

            Case "20 Meter Digital"
                textBand.Text = "20M"
                textMode.Text = "DIGITAL"
                Return

            Case "20 Meter Phone"
                textBand.Text = "20M"
                textMode.Text = "PHONE"
                Return

            Case "40 Meter All Mode"
                textBand.Text = "40M"
                Return

            Case "40 Meter CW"
                textBand.Text = "40M"
                textMode.Text = "CW"
                Return

            Case "40 Meter Digital"
                textBand.Text = "40M"
                textMode.Text = "DIGITAL"
                Return

            Case "40 Meter Phone"
                textBand.Text = "40M"
                textMode.Text = "PHONE"
                Return

            Case "80 Meter All Mode"
                textBand.Text = "80M"
                Return

            Case "80 Meter CW"
                textBand.Text = "80M"
                textMode.Text = "CW"
                Return

            Case "80 Meter Digital"
                textBand.Text = "80M"
                textMode.Text = "DIGITAL"
                Return

            Case "80 Meter Phone"
                textBand.Text = "80M"
                textMode.Text = "PHONE"
                Return

            Case "160 Meter All Mode"
                textBand.Text = "160M"
                Return

            Case "160 Meter CW"
                textBand.Text = "160M"
                textMode.Text = "CW"
                Return

            Case "160 Meter Digital"
                textBand.Text = "160M"
                textMode.Text = "DIGITAL"
                Return

            Case "160 Meter Phone"
                textBand.Text = "160M"
                textMode.Text = "PHONE"
                Return

        End Select

    End Sub

    ''' <summary>
    ''' Rows with no qualifying contact keep empty call, date, time, band and mode cells.
    ''' </summary>
    Private Sub processAACConference()

        '
        ' Inputs:  None
        '                          
        ' Outputs: None
        '
        ' Returns: All properly qualified QSLs to the datagridview
        '
        Dim strSql As String = Nothing
        Dim lNumRecords As Long = countRecords(False)  ' number of records in the contacts database
        Dim lRecordCtr As Long = 0  ' number of records processed from the contacts database
        Dim lNumAdded As Long = 0  ' number of records added to the awards datagridview
        Dim bResult As Boolean = False
        Dim dr As OdbcDataReader

        ' COL_QSO_DATE is compared as an eight-digit YYYYMMDD number, so the cutoff must keep that
        ' form. The strict greater-than leaves out contacts logged on the cutoff day itself.
        strSql = "SELECT * FROM contacts WHERE COL_QSO_DATE > 19550418"

        ' AddFilters receives this form after configureGrid has set band and mode, and its text
        ' follows the date condition.
        strSql = strSql & AddFilters(Me)

        Dim cmd As New OdbcCommand(strSql, odbcConn)

        '
        ' Read the contacts.db database and prepare for updating the display
        '
        dr = cmd.ExecuteReader

        Try

            Dim process As Boolean = False

            Do While dr.Read = True

                ' see if we want to process this callsign based on used record
                process = False

                ' With the ignore option checked every contact is considered. Otherwise a contact
                ' whose call is already in the AAC used list is skipped before any country
                ' matching.
                If frmMain.AACIgnoreUsedListToolStripMenuItem.Checked = True Then
                    process = True  ' user wants to ignore the used record
                ElseIf frmMain.AACIgnoreUsedListToolStripMenuItem.Checked = False And
                    SearchUsed("AAC",
                               dr("col_call").ToString.Trim,
                               Nothing) = False Then
                    process = True
                Else
                    process = False
                End If
                If process = True Then

                    ' The grid's last row is the empty new-row entry, so the loop stops one short
                    ' of it. With ten countries RowCount is 11 and rowIndex runs 0 to 9.
                    For rowIndex = 0 To DataGridView1.RowCount - 2
                        'the column headers are BEFORE the data entry, so when the enumerator
                        ' starts at 0, we've already offset the Headers, Call Sign, DXCC, Grid
                        ' Sq, QSL Rcvd, etc.

                        If dr.Item("COL_COUNTRY").ToString.ToUpper = DataGridView1.Item(0, rowIndex).Value.ToString.ToUpper And
                            DataGridView1.Item(2, rowIndex).Value = "" Then  ' only add the record if it doesn't have a call sign
                            DataGridView1.Item(2, rowIndex).Value = dr.Item("COL_CALL").ToString
                            DataGridView1.Item(3, rowIndex).Value = convertADIFDate(dr.Item("COL_QSO_DATE"))
                            DataGridView1.Item(4, rowIndex).Value = convertADIFTime(dr.Item("COL_TIME_ON"))
                            DataGridView1.Item(5, rowIndex).Value = dr.Item("COL_BAND").ToString
                            DataGridView1.Item(6, rowIndex).Value = dr.Item("COL_MODE").ToString
                            lNumAdded += 1
                        End If
                    Next

                    frmMain.statusRecords.Text = "Displaying " & lNumAdded.ToString.PadLeft(5) & " Records"
                    ' Lets the grid and status text repaint between contacts during a long read.
                    Application.DoEvents() ' display each contract as we find it

                End If
                '
                ' limit the number of contacts on the screen
                '
                If txtRecords.Text <> Nothing Then
                    ' Val gives 0 for text that is not a number, and a value of 0 turns the limit
                    ' off.
                    If Val(txtRecords.Text) > 0 And lNumAdded >= Val(txtRecords.Text) Then Exit Do
                End If
                lRecordCtr += 1
                ' Progress is the share of records read so far, for example 250 of 1000 gives 25.
                ' lNumRecords comes from countRecords, separately from this query, so the two
                ' counts can differ and the bar can end below 100 inside the loop.
                frmMain.statusPBar.Value = (lRecordCtr / lNumRecords) * 100

            Loop

            ' Forced to 100 because the loop's own figure rests on two separately obtained counts.
            frmMain.statusPBar.Value = 100
            Exit Sub


        Catch ex As Exception

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' This Finally also runs after the Exit Sub above, so the reader is closed on both the
            ' normal path and the error path.
            dr.Close()

        End Try

        Exit Sub
        ' ==========================================================================

    End Sub

    Private Sub frmAAC_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        ' Size-based layout is skipped while minimized, when Me.Height no longer matches the
        ' visible area and Height - 150 could go negative.
        If WindowState = FormWindowState.Minimized Then Exit Sub

        DataGridView1.Top = 100
        DataGridView1.Height = Me.Height - 150
        DataGridView1.Width = Me.Width - 35

        groupRecords.Top = 5
        groupRecords.Left = 10

        txtRecords.Top = 20
        txtRecords.Left = 10

        ' Centres the button on the text box. A 26-pixel button beside a 20-pixel box gets Top 20
        ' - 3 = 17. The Double result is rounded on assignment, so a difference of 5 gives 2.5,
        ' which rounds to 2.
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
        ' groupOperator is placed after groupQSL, whose position is left as set in the designer.
        groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

        btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
        btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

        btnAwardUrl.Top = btnProcess.Top
        btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

        frmMain.statusPBar.Width = 200

    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        txtRecords.Text = Nothing
    End Sub

    Private Sub txtRecords_KeyPress(sender As Object,
                                    e As KeyPressEventArgs)
        If ("0123456789" & vbBack).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ViewUsedListToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Dim strSql As String = Nothing
        Dim dr As OleDbDataReader
        Dim lRecNum As Long = 0
        Dim aUsedList(5) As String
        Dim lNumRecords As Long = 0
        Dim iCtr As Short = 0

        showUsedList = True  ' set the flag to display the used list 

        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        If cmbAwards.SelectedIndex = 0 Then   ' BARTG

            lNumRecords = countUsed("BAR")  ' count the numbers of records for this award

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM bar_used ORDER BY col_ten_ten"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdBar As New OleDbCommand(strSql, usedConn)
            dr = cmdBar.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_TEN_TEN")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing

                    Next
                End If
            Loop
            ' add the remaining elements
            dr.Close()


        ElseIf cmbAwards.SelectedIndex = 2 Then  ' US Counties

            ' Add the appropriate columns depending on Award type
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM cnty_used ORDER BY COL_CNTY"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdCnty As New OleDbCommand(strSql, usedConn)
            dr = cmdCnty.ExecuteReader

            Do While dr.Read = True

                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_CNTY")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing
                    Next
                End If
            Loop
            dr.Close()
            lNumRecords = countUsed("COUNTY")  ' count the numbers of records for this award
            ' --------------------------------------------------------------------
        ElseIf cmbAwards.SelectedIndex = 3 Then  ' Countries

            ' Add the appropriate columns depending on Award type
            lNumRecords = countUsed("COUNTRY")  ' count the numbers of records for this award
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM country_used ORDER BY col_country"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdCountry As New OleDbCommand(strSql, usedConn)
            dr = cmdCountry.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("col_country")

                If lRecNum >= 5 Then

                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing

                    Next
                End If
            Loop
            dr.Close()
            ' --------------------------------------------------------------------
        ElseIf cmbAwards.SelectedIndex = 4 Then  ' CWTG

            lNumRecords = countUsed("CW")  ' count the numbers of records for this award

            ' Add the appropriate columns depending on Award type
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM cw_used ORDER BY COL_TEN_TEN"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdCW As New OleDbCommand(strSql, usedConn)
            dr = cmdCW.ExecuteReader

            Do While dr.Read = True

                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_TEN_TEN")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing
                    Next
                End If
            Loop
            dr.Close()
            ' --------------------------------------------------------------------
        ElseIf cmbAwards.SelectedIndex = 5 Then  ' DIGITAL

            lNumRecords = countUsed("DIGITAL")  ' count the numbers of records for this award

            ' Add the appropriate columns depending on Award type
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM digital_used ORDER BY COL_TEN_TEN"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdDigital As New OleDbCommand(strSql, usedConn)
            dr = cmdDigital.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_TEN_TEN")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing

                    Next
                End If
            Loop
            dr.Close()
        ElseIf cmbAwards.SelectedIndex = 8 Then  ' DMVTG

            lNumRecords = countUsed("MOBILE")  ' count the numbers of records for this award
            ' Add the appropriate columns depending on Award type
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM mobile_used ORDER BY COL_TEN_TEN"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdMobile As New OleDbCommand(strSql, usedConn)
            dr = cmdMobile.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_TEN_TEN")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing

                    Next
                End If
            Loop
            dr.Close()
        ElseIf cmbAwards.SelectedIndex = 11 Then  ' WPX

            lNumRecords = countUsed("WPX")  ' count the numbers of records for this award
            ' Add the appropriate columns depending on Award type
            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM wpx_used ORDER BY COL_PFX"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdWpx As New OleDbCommand(strSql, usedConn)
            dr = cmdWpx.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_PFX")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing

                    Next
                End If
            Loop
            dr.Close()
        ElseIf cmbAwards.SelectedIndex = 12 Then  ' VPBAR

            lNumRecords = countUsed("VPBAR")  ' count the numbers of records for this award

            DataGridView1.Columns.Add("col1", "")
            DataGridView1.Columns.Add("col2", "")
            DataGridView1.Columns.Add("col3", "")
            DataGridView1.Columns.Add("col4", "")
            DataGridView1.Columns.Add("col5", "")

            strSql = "SELECT * FROM vp_used ORDER BY COL_TEN_TEN_VP"

            ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
            Dim cmdBar As New OleDbCommand(strSql, usedConn)
            dr = cmdBar.ExecuteReader

            Do While dr.Read = True
                lRecNum += 1
                aUsedList(lRecNum) = dr("COL_TEN_TEN_VP")

                If lRecNum >= 5 Then
                    ' add the row to the datagridview from the array and
                    ' reset for the next 5 entries
                    DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                           aUsedList(3), aUsedList(4),
                                           aUsedList(5))
                    lRecNum = 0

                    For iCtr = 1 To 5
                        aUsedList(iCtr) = Nothing
                    Next
                End If
            Loop
            dr.Close()
        End If
        ' add any remaining entries
        If aUsedList(1) <> Nothing Then

            DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                   aUsedList(3), aUsedList(4),
                                   aUsedList(5))
        End If

        frmMain.statusRecords.Text = "Displaying " & lNumRecords & " Records"

    End Sub

    Private Sub frmAAC_Load(sender As Object, e As EventArgs) Handles Me.Load

        setMainMenu("aac")

        ' The form is shown and maximized before the combo box is filled, so the first grid build
        ' from Populate_Awards happens at full size.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        disableUsedLists()

        Populate_Awards() ' populate the combo box

        ' Band, mode and the other groups stay disabled because configureGrid sets band and mode
        ' from the selected award.
        groupRecords.Enabled = False  ' disable the class selection groupbox
        groupBand.Enabled = False  ' disable the band groupbox
        groupMode.Enabled = False
        groupPower.Enabled = False
        groupQSL.Enabled = False

        frmMain.statusDatabase.Text = statDatabase

        frmMain.UsedListsToolStripMenuItem.Enabled = True
        frmMain.AACToolStripMenuItem.Enabled = True

        frmMain.AACAddToUsedToolStripMenuItem.Enabled = True
        frmMain.AACViewUsedListToolStripMenuItem.Enabled = True
        frmMain.AACIgnoreUsedListToolStripMenuItem.Enabled = True
        frmMain.AACIgnoreUsedListToolStripMenuItem.Checked = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker", "AAC Ignore Used", sErr) = "True"

    End Sub

    Private Sub btnClearPower_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearPower.Click
        textPower.Text = Nothing  ' clear the power textbox
    End Sub

    Private Sub btnAwardUrl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus

        writeDebug("frmAAC : textBand -> Lost Focus", True)
        writeDebug("frmAAC : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)

        ' checkBand returns "ERR" for text it rejects. On "ERR" the box keeps what was typed;
        ' otherwise the returned value replaces it.
        Dim result As String = checkBand(textBand.Text)

        If result = "ERR" Then
            writeDebug("frmAAC : textBand_LostFocus : Invalid Band Entered -> " & result,
                                   True)

            MessageBox.Show("Invalid band entry '" & textBand.Text & "'",
                            "Award Tracker Error",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)

        Else
            textBand.Text = result
            writeDebug("frmAAC : textBand_LostFocus : Setting textBand value -> " & result,
                                   True)
        End If

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

    Private Sub addAACCountries()
        '
        'Reads the countries for the Asian-African Conference and
        'Prepares the Datagridview for later processing
        '
        Dim lRowIdx As Integer = 0

        writeDebug("frmAAC : addAACCOuntries -> Started", True)

        ' With no list file the grid keeps its headers but has no country rows, so processing
        ' fills nothing.
        If File.Exists(datapath & "\aac-list.txt") = False Then
            writeDebug("frmAAC : addAACCountries : aac-list.txt exists? -> NO", True)
            Exit Sub  ' no file available. Perhaps it hasn't been downloaded yet
        Else
            writeDebug("frmAAC : addAACCountries : aac-list.txt exists? -> YES",
                       True)
        End If

        Dim tr As StreamReader = Nothing
        Try
            ' A line with fewer than three fields throws here; the Catch logs it and the lines
            ' after it are not added.
            tr = New StreamReader(datapath & "\aac-list.txt")
            Do While tr.Peek <> -1

                ' format looks like: 1072,ANGOLA,1072
                Dim aryCommaDelimitedText() As String = tr.ReadLine.ToString.Split(","c)

                ' Only the second and third comma fields are used. For "1072,ANGOLA,1072" the row
                ' gets Country "ANGOLA" and Prefix "1072". The country text must match
                ' COL_COUNTRY, ignoring case, for a contact to land on that row.
                DataGridView1.Rows.Add(aryCommaDelimitedText(1),   ' country
                                       aryCommaDelimitedText(2),   ' DXCC array
                                       "",
                                       "",
                                       "")
                ' Row headers show a one-based running number, so row index 0 is labelled 1.
                DataGridView1.Rows(lRowIdx).HeaderCell.Value = (1 + lRowIdx).ToString
                lRowIdx += 1


            Loop

            tr.Close()

        Catch ex As Exception
            writeDebug("modMain : addAACCountries : Error -> " & ex.Message,
                       True)
        Finally
            If tr IsNot Nothing Then tr.Close()
        End Try

    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        textBand.Text = Nothing
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        textMode.Text = Nothing
    End Sub

    ''' <summary>
    ''' Stores every call sign in column 2 of the grid in aac_used, skipping rows whose call cell is
    ''' empty.
    ''' </summary>
    Sub addToUsed()

        Dim usedEnum As Integer
        Dim sMsg As String = Nothing
        Dim cmd As OleDbCommand

        Me.Cursor = Cursors.WaitCursor

        frmMain.statusPBar.Value = 0

        ' As in the processing loop, this stops before the empty new-row entry at the end of the
        ' grid.
        For usedEnum = 0 To DataGridView1.Rows.Count - 2

            ' The divisor is the last data row index. With ten rows (Count 11), usedEnum 9 gives 9
            ' / 9 * 100 = 100. With a single data row the divisor would be zero, so the bar is set
            ' straight to 100.
            If DataGridView1.Rows.Count - 2 > 0 Then
                frmMain.statusPBar.Value = (usedEnum / (DataGridView1.Rows.Count - 2)) * 100
            Else
                frmMain.statusPBar.Value = 100
            End If

            ' is there an award specific check for the datagrid entry
            ' before it's added to the used table? might not. The
            ' user could manually enter data in the grid. We are 
            ' assuming the user doesn't know what they are doing :-P

            If DataGridView1.Item(2, usedEnum).Value.ToString <> "" Then

                ' No lookup is made against aac_used first, so running this twice sends the same
                ' calls again.
                sMsg = "INSERT INTO aac_used (col_call) VALUES (?)"

                cmd = New OleDbCommand(sMsg, usedConn)
                ' OLE DB binds ? placeholders by position, so the parameter name has no effect,
                ' and the call text goes in as a value, not as SQL text.
                cmd.Parameters.AddWithValue("?", DataGridView1.Item(2, usedEnum).Value.ToString)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            End If

        Next

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Replaces the award columns with aac_used shown five calls per row in call-sign order.
    ''' Process must be run again to get the country grid back.
    ''' </summary>
    Sub ViewUsedList()
        '
        '
        Dim strSql As String = Nothing
        Dim dr As OleDbDataReader
        Dim lRecNum As Long = 0
        Dim lNumRecords As Long = countRecords(False)
        ' Slots 1 to 5 hold one row; slot 0 of the array stays unused.
        Dim aUsedList(5) As String
        Dim iCtr As Short = 0

        modMain.showUsedList = True  ' set the flag to display the used list 

        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        lNumRecords = countUsed("AAC")  ' count the numbers of records for this award

        DataGridView1.Columns.Add("col1", "")
        DataGridView1.Columns.Add("col2", "")
        DataGridView1.Columns.Add("col3", "")
        DataGridView1.Columns.Add("col4", "")
        DataGridView1.Columns.Add("col5", "")


        strSql = "SELECT * FROM aac_used ORDER BY col_call"

        ' note: pre-Awards db isn't read with ODBC (problems). We use OLE DB
        Dim cmdAac As New OleDbCommand(strSql, usedConn)
        dr = cmdAac.ExecuteReader

        Do While dr.Read = True
            lRecNum += 1
            aUsedList(lRecNum) = dr("col_call").ToString

            ' After the fifth call the row is written and the slots are cleared. For example, 12
            ' calls give two full rows and a third row holding two.
            If lRecNum >= 5 Then
                ' add the row to the datagridview from the array and
                ' reset for the next 5 entries
                DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                       aUsedList(3), aUsedList(4),
                                       aUsedList(5))
                lRecNum = 0

                For iCtr = 1 To 5
                    aUsedList(iCtr) = Nothing

                Next
            End If
        Loop
        dr.Close()
        ' add the remaining elements
        If aUsedList(1) <> Nothing Then
            DataGridView1.Rows.Add(aUsedList(1), aUsedList(2),
                                   aUsedList(3), aUsedList(4),
                                   aUsedList(5))
        End If

        frmMain.statusRecords.Text = "Displaying " & lNumRecords & " Records"
        ' ==========================================================================

    End Sub


End Class
