' Builds progress grids for Radio Amateurs of Canada awards from the contacts table, read over the
' shared ODBC connection. On load the award list is filled, and selecting an award makes
' configureGrid lay out that award's columns and fixed rows and look up its web address. Pressing
' Process rebuilds the same grid and then runs the award's method, which reads the matching
' contacts and writes them into the pre-built rows. Canadaward and Provincial Capitals pass each
' kept record's key to addToExport. The grid is the only record of which slots are already filled,
' so every process method depends on configureGrid having run first. Option Compare Text makes
' every = and <> string comparison here ignore case.
Option Compare Text

Imports System.Data.Odbc
Imports Microsoft.Win32

Public Class frmRAC

    ''' <summary>
    ''' Fills the award list in the order the Select Case blocks expect. Setting SelectedIndex to 0
    ''' raises cmbAwards_SelectedIndexChanged, so the first award's grid and web address are set up
    ''' as soon as the list is built.
    ''' </summary>
    Private Sub Populate_Awards()

        cmbAwards.Items.Clear()
        cmbAwards.Items.Add("Canadaward")
        cmbAwards.Items.Add("Provincial Capitals")
        cmbAwards.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Runs the selected award's report. The combo box offers only the two awards added in
    ''' Populate_Awards, and the Seaway Award and Trans Canada cases do nothing.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click

        ADIFRecords = Nothing
        ' The grid is rebuilt before every run because the process methods fill only rows that
        ' configureGrid has just created. Canadaward and Provincial Capitals also skip rows that
        ' already hold data, so stale values would block new matches.
        configureGrid()

        ' Both controls are turned off so the award cannot change during a run, which would
        ' rebuild the grid underneath the process method. The Finally turns them back on even when
        ' a process method throws.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "Canadaward" : processCanadaward()
                Case "Provincial Capitals" : processProvincialCapitals()
                Case "Seaway Award"
                Case "Trans Canada"
                Case "Worked All RAC" : processWARAC()
            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the newly chosen award and reads that award's address from the current
    ''' user's registry. The value name is the combo text, for example "Canadaward".
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged

        configureGrid()

        urlToOpen = ReadRegValue(RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\RAC\", cmbAwards.Text, sErr)
        ' The button starts disabled and is enabled only for a non-blank address. If ReadRegValue
        ' returns Nothing, urlToOpen.Trim throws; the Catch logs the error and the button stays
        ' disabled.
        btnAwardUrl.Enabled = False
        Try
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmRAC : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out the grid for the selected award and sets pageHeader for it. Each branch adds the
    ''' columns and the fixed rows that its process method later fills by position.
    ''' </summary>
    Private Sub configureGrid()

        WindowState = FormWindowState.Maximized

        ' clear the contents of the grid
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        ' The status counter is reset here so it matches the emptied grid until a process method
        ' updates it.
        frmMain.statusRecords.Text = "Displaying 0 Records"


        ' setup the grid for the selected award
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

            Case "Canadaward"

                pageHeader = "RAC - Canadaward"
                DataGridView1.Columns.Add("rec", "Province")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("date", "Date")
                ' processCanadaward and NoOpenRowForState match COL_STATE against column 0 of
                ' these rows, so column 0 must hold the province code.
                addProvinces(DataGridView1)

            Case "Provincial Capitals"

                pageHeader = "RAC - Provincial Capitals"
                DataGridView1.Columns.Add("qth", "Location")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("time", "Time On")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")

                ' processProvincialCapitals writes to these rows by fixed index 0 to 9, so the
                ' order of the rows must not change.
                DataGridView1.Rows.Add("St. John's, NL", "", "", "", "")
                DataGridView1.Rows.Add("Charlottetown, PE", "", "", "", "")
                DataGridView1.Rows.Add("Halifax, NS", "", "", "", "")
                DataGridView1.Rows.Add("Fredericton, NB", "", "", "", "")
                DataGridView1.Rows.Add("Quebec, QC", "", "", "", "")
                DataGridView1.Rows.Add("Toronto, ON", "", "", "", "")
                DataGridView1.Rows.Add("Winnipeg, MB", "", "", "", "")
                DataGridView1.Rows.Add("Regina, SK", "", "", "", "")
                DataGridView1.Rows.Add("Edmonton, AB", "", "", "", "")
                DataGridView1.Rows.Add("Victoria, BC", "", "", "", "")

            ' Rows here are in the order of processWARAC's y values: y = 1 fills row 0 (VO1), and
            ' y = 13 fills row 12 (VY1). Column 0 is the prefix and column 1 is the province, so
            ' the process writes only columns 2 to 5.
            Case "Worked All RAC"

                pageHeader = "RAC - Worked All RAC"
                DataGridView1.Columns.Add("pfx", "Prefix")
                DataGridView1.Columns.Add("qth", "Province")
                DataGridView1.Columns.Add("call", "Callsign")
                DataGridView1.Columns.Add("date", "Date")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")

                DataGridView1.Rows.Add("VO1", "New Foundland", "", "", "", "")
                DataGridView1.Rows.Add("VO2", "Labrador", "", "", "", "")
                DataGridView1.Rows.Add("VE1", "Nova Scotia", "", "", "", "")
                DataGridView1.Rows.Add("VE9", "New Brunswick", "", "", "", "")
                DataGridView1.Rows.Add("VY2", "Prince Edward Is", "", "", "", "")
                DataGridView1.Rows.Add("VA2", "Quebec", "", "", "", "")
                DataGridView1.Rows.Add("VA3", "Ontario", "", "", "", "")
                DataGridView1.Rows.Add("VE4", "Manitoba", "", "", "", "")
                DataGridView1.Rows.Add("VE5", "Saskatchewan", "", "", "", "")
                DataGridView1.Rows.Add("VE6", "Alberta", "", "", "", "")
                DataGridView1.Rows.Add("VE7", "British Columbia", "", "", "", "")
                DataGridView1.Rows.Add("VE8", "N.W. Territories", "", "", "", "")
                DataGridView1.Rows.Add("VY1", "Yukon", "", "", "", "")


            ' Shown for any award with no layout. The grid is left with no columns, so pressing
            ' Process then has nothing to fill.
            Case Else     ' report not built yet
                MessageBox.Show("The selected award is not yet available in Award Tracker", "Award Tracker - Notice", 0, MessageBoxIcon.Information)

        End Select

    End Sub

    ''' <summary>
    ''' Fills one Canadaward row per province from contacts whose COL_STATE matches that row's
    ''' column 0. A record is used only while NoOpenRowForState shows that some row for its state
    ''' still has a blank Band cell.
    ''' </summary>
    Private Sub processCanadaward()

        Dim qry As String = Nothing

        ' totalMatch is the denominator for the progress bar. For example, after 50 of 200 records
        ' are processed, the bar shows (50 / 200) * 100 = 25.
        Dim totalMatch As Long = countRecords(False)
        Dim recordsProcessed As Long = 0
        Dim recordsMatched As Long = 0

        Dim cmd As OdbcCommand
        Dim dr As OdbcDataReader
        Dim foundEntry As Boolean = False

        ' define the sql call 
        qry = Nothing
        cmd = New OdbcCommand(qry, odbcConn)

        ' DXCC entity 1 is Canada in the ADIF numbering. Only contacts with a state and a
        ' COL_QSO_DATE on or after the given bound are read.
        qry = "SELECT * FROM contacts WHERE COL_DXCC = '1' AND COL_STATE <> '' AND COL_QSO_DATE >= 19770701"

        ' Whatever text AddFilters returns for this form is appended straight after the fixed
        ' conditions, so it is part of the same WHERE clause.
        qry = qry & AddFilters(Me)

        cmd = New OdbcCommand(qry, odbcConn)

        ' try to find the record of interest in the database
        dr = cmd.ExecuteReader()

        Try
            ' work down the dr until eof
            Do While (dr.Read())

                foundEntry = False

                ' save the qso date
                Dim theDate As String = dr("COL_QSO_DATE")

                ' check whether the state still needs a contact
                If Not NoOpenRowForState(dr("COL_STATE").ToString) Then
                    foundEntry = True
                End If

                If foundEntry Then

                    Dim x As Integer = 0

                    ' search the grid for a match on the state
                    For x = 0 To DataGridView1.Rows.Count - 2

                        If DataGridView1.Item(0, x).Value.ToString.Trim = dr("COL_STATE").ToString.Trim Then

                            ' The record's key is passed to addToExport before the row is filled,
                            ' so the export holds the same contacts that the grid shows.
                            addToExport(dr("COL_PRIMARY_KEY").ToString)

                            ' populate the appropriate fields 
                            DataGridView1.Item(0, x).Value = dr("COL_STATE").ToString.Trim.ToUpper
                            DataGridView1.Item(1, x).Value = dr("COL_CALL").ToString.Trim.ToUpper
                            DataGridView1.Item(2, x).Value = UCase$(dr("COL_BAND").ToString.Trim).ToUpper
                            DataGridView1.Item(3, x).Value = UCase$(dr("COL_MODE").ToString.Trim).ToUpper
                            DataGridView1.Item(4, x).Value = convertADIFDate(theDate)
                            recordsMatched = recordsMatched + 1

                        End If

                    Next

                    ' update the number of records displayed as a status
                    frmMain.statusRecords.Text = "Displaying " & recordsMatched.ToString.PadLeft(5) & " Records"
                    ' DoEvents lets the status text and progress bar repaint during a long read,
                    ' because the loop runs on the UI thread.
                    Application.DoEvents()

                End If

                ' test for a max limit of records defined
                If txtRecords.Text <> Nothing Then

                    ' Val returns 0 for non-numeric text, so 0 turns the limit off. The limit is
                    ' compared with the number of province rows filled.
                    If Val(txtRecords.Text) > 0 And recordsMatched >= Val(txtRecords.Text) Then
                        Exit Do
                    End If

                End If

                ' update the count of the number of records processed 
                recordsProcessed = recordsProcessed + 1
                ' The value is worked out as a Double and rounded when it is assigned to the
                ' progress bar value.
                frmMain.statusPBar.Value = ((recordsProcessed / totalMatch) * 100)

            Loop

            ' The bar is set to 100 after a full read or an early exit. Errors skip this line and
            ' go to the Catch, which logs the message and shows it.
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmRAC : processCanadaward : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", 0, MessageBoxIcon.Error)
        End Try

        dr.Close()

    End Sub

    ''' <summary>
    ''' Fills the ten capital rows from Canadian contacts whose QTH names a capital and whose state
    ''' code matches it. Each row keeps the first qualifying record that the reader returns, because
    ''' every branch checks that the Date cell is still blank.
    ''' </summary>
    Private Sub processProvincialCapitals()

        Dim qry As String = Nothing
        ' Neither totalMatch nor recordsProcessed affects this report. Progress only jumps to 100
        ' when the read completes.
        Dim totalMatch As Long = countRecords(False)
        Dim recordsProcessed As Long = 0
        Dim cmd As OdbcCommand

        ' define the sql call 
        qry = Nothing
        cmd = New OdbcCommand(qry, odbcConn)

        qry = "SELECT * FROM contacts"
        qry = qry & " WHERE COL_DXCC = '1' AND COL_STATE <> '' AND COL_QSO_DATE >= 19770701"

        qry = qry & AddFilters(Me)

        cmd = New OdbcCommand(qry, odbcConn)

        ' try to find the record of interest in the database
        Dim dr As OdbcDataReader = cmd.ExecuteReader()

        Try
            ' work down the dr until eof
            Do While (dr.Read())

                ' The Try covers each record separately, so a bad record is logged with its key
                ' and the loop goes on to the next one.
                Try

                    Dim theDate As String = dr("COL_QSO_DATE")
                    Dim theTime As String = dr("COL_TIME_ON")

                    ' Contains is case-sensitive, so the QTH is upper-cased first. The leading
                    ' space in " JOHN'S" matches both "ST. JOHN'S" and "ST JOHN'S". The cell test
                    ' is True for the "" that configureGrid put there, because VB treats "" and
                    ' Nothing as equal. The branches are tried in order, and only the first one
                    ' that matches runs.
                    If dr("COL_QTH").ToString.ToUpper.Contains(" JOHN'S") And dr("COL_STATE").ToString.Trim.ToUpper = "NL" And DataGridView1.Item(1, 0).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 0).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 0).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 0).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 0).Value = dr("COL_MODE").ToString.Trim

                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("CHARLOTTETOWN") And dr("COL_STATE").ToString.Trim.ToUpper = "PE" And DataGridView1.Item(1, 1).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 1).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 1).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 1).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 1).Value = dr("COL_MODE").ToString.Trim

                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("HALIFAX") And dr("COL_STATE").ToString.Trim.ToUpper = "NS" And DataGridView1.Item(1, 2).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 2).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 2).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 2).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 2).Value = dr("COL_MODE").ToString.Trim

                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("FREDERICTON") And dr("COL_STATE").ToString.Trim.ToUpper = "NB" And DataGridView1.Item(1, 3).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 3).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 3).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 3).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 3).Value = dr("COL_MODE").ToString.Trim

                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("QUEBEC") And dr("COL_STATE").ToString.Trim.ToUpper = "QC" And DataGridView1.Item(1, 4).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 4).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 4).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 4).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 4).Value = dr("COL_MODE").ToString.Trim

                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("TORONTO") And dr("COL_STATE").ToString.Trim.ToUpper = "ON" And DataGridView1.Item(1, 5).Value = Nothing Then

                        addToExport(dr("COL_PRIMARY_KEY").ToString)

                        DataGridView1.Item(1, 5).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 5).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 5).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 5).Value = dr("COL_MODE").ToString.Trim
                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("WINNIPEG") And dr("COL_STATE").ToString.Trim.ToUpper = "MB" And DataGridView1.Item(1, 6).Value = Nothing Then
                        addToExport(dr("COL_PRIMARY_KEY").ToString)
                        DataGridView1.Item(1, 6).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 6).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 6).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 6).Value = dr("COL_MODE").ToString.Trim
                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("REGINA") And dr("COL_STATE").ToString.Trim.ToUpper = "SK" And DataGridView1.Item(1, 7).Value = Nothing Then
                        addToExport(dr("COL_PRIMARY_KEY").ToString)
                        DataGridView1.Item(1, 7).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 7).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 7).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 7).Value = dr("COL_MODE").ToString.Trim
                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("EDMONTON") And dr("COL_STATE").ToString.Trim.ToUpper = "AB" And DataGridView1.Item(1, 8).Value = Nothing Then
                        addToExport(dr("COL_PRIMARY_KEY").ToString)
                        DataGridView1.Item(1, 8).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 8).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 8).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 8).Value = dr("COL_MODE").ToString.Trim
                    ElseIf dr("COL_QTH").ToString.ToUpper.Contains("VICTORIA") And dr("COL_STATE").ToString.Trim.ToUpper = "BC" And DataGridView1.Item(1, 9).Value = Nothing Then
                        addToExport(dr("COL_PRIMARY_KEY").ToString)
                        DataGridView1.Item(1, 9).Value = convertADIFDate(theDate)
                        DataGridView1.Item(2, 9).Value = convertADIFTime(theTime)
                        DataGridView1.Item(3, 9).Value = dr("COL_BAND").ToString.Trim
                        DataGridView1.Item(4, 9).Value = dr("COL_MODE").ToString.Trim

                    End If
                Catch ex As Exception
                    writeDebug("frmRAC : processProvincialCapitals : Error checking record id" & dr("COL_PRIMARY_KEY").ToString & " -> " & ex.Message, True)
                End Try

            Loop

            ' The Finally closes the reader even when the loop throws. The Catch only logs the
            ' error, with no message box.
            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmRAC : processProvincialCapitals : Error -> " & ex.Message, True)
        Finally
            dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Marks which provinces have been worked through a club callsign, matching the exact COL_CALL
    ''' value against the listed calls. Unlike the other reports, it does not check COL_STATE and it
    ''' overwrites rows. When several records share a call, the row shows the last one read.
    ''' </summary>
    Private Sub processWARAC()

        writeDebug("frmRAC : processWARAC -> Started", True)

        Dim qry As String = Nothing
        Dim totalMatch As Long = countRecords(False)
        Dim recordsProcessed As Long = 0
        Dim cmd As OdbcCommand

        ' define the sql call 
        qry = Nothing
        cmd = New OdbcCommand(qry, odbcConn)

        qry = "SELECT * FROM contacts"
        qry = qry & " WHERE COL_DXCC = '1' AND COL_QSO_DATE >= 19980701"

        qry = qry & AddFilters(Me)

        writeDebug("frmRAC : processWARAC : SQL -> " & qry, True)

        cmd = New OdbcCommand(qry, odbcConn)

        ' try to find the record of interest in the database
        Dim dr As OdbcDataReader = cmd.ExecuteReader()

        ' work down the dr until eof
        Do While (dr.Read())

            Try

                Dim x As Object = dr("COL_CALL").ToString.Trim
                ' 0 means no grid row matched, and nothing is written for the record. A match
                ' gives the 1-based number of its province's row, so row y - 1 is filled.
                Dim y As Int16 = 0 ' points to location in grid to update

                ' The comparison ignores case under Option Compare Text, so "ve3rac" selects the
                ' same row as "VE3RAC". Several provinces accept both a VA and a VE call.
                If x = "VO1RAC" Then
                    y = 1
                ElseIf x = "VO2RAC" Then
                    y = 2
                ElseIf x = "VA1RAC" Or x = "VE1RAC" Then
                    y = 3
                ElseIf x = "VE9RAC" Then
                    y = 4
                ElseIf x = "VY2RAC" Then
                    y = 5
                ElseIf x = "VA2RAC" Or x = "VE2RAC" Then
                    y = 6
                ElseIf x = "VA3RAC" Or x = "VE3RAC" Then
                    y = 7
                ElseIf x = "VE4RAC" Or x = "VA4RAC" Then
                    y = 8
                ElseIf x = "VA5RAC" Or x = "VE5RAC" Then
                    y = 9
                ElseIf x = "VA6RAC" Or x = "VE6RAC" Then
                    y = 10
                ElseIf x = "VA7RAC" Or x = "VE7RAC" Then
                    y = 11
                ElseIf x = "VE8RAC" Then
                    y = 12
                ElseIf x = "VY1RAC" Then
                    y = 13
                End If

                ' populate the grid location
                If y > 0 Then
                    DataGridView1.Item(2, y - 1).Value = dr("COL_CALL").ToString.Trim
                    DataGridView1.Item(3, y - 1).Value = convertADIFDate(dr("COL_QSO_DATE").ToString)
                    DataGridView1.Item(4, y - 1).Value = dr("COL_BAND").ToString.Trim.ToUpper
                    DataGridView1.Item(5, y - 1).Value = dr("COL_MODE").ToString.Trim.ToUpper
                End If

            Catch ex As Exception
                ' A failing record is logged and skipped without stopping the read. This method
                ' does not update the progress bar or the status count.
                writeDebug("frmRAC : processWARAC : Error -> " & ex.Message, True)
            End Try

        Loop

        dr.Close()

    End Sub

    ''' <summary>
    ''' Lays out the grid and the filter groups by hand each time the form changes size. It returns
    ''' early when the form is minimized, where the size-based calculations would give sizes that
    ''' are too small or negative.
    ''' </summary>
    Private Sub frmRAC_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If WindowState = FormWindowState.Minimized Then Return

        'keep the main(grid) control sized to the size of the display form
        DataGridView1.Top = 100
        ' Leaves a 100-pixel strip at the top for the filter groups. The extra pixels subtracted
        ' from the height and width allow for the form's border and title bar.
        DataGridView1.Height = Me.Height - 150
        DataGridView1.Width = Me.Width - 35

        ' adjust the location of the groups of controls 
        ' GROUP BY RECORDS
        groupRecords.Top = 5
        groupRecords.Left = 10
        groupRecords.Width = 120
        groupRecords.Height = 50

        txtRecords.Top = 20
        txtRecords.Left = 10

        ' Centres the button vertically on the text box. For example, a 23-pixel button beside a
        ' 20-pixel box gives 20 - 1.5 = 18.5, which is rounded to even, so Top becomes 18.
        btnAllRecords.Top = (20 - ((btnAllRecords.Height - txtRecords.Height) / 2))
        btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

        ' GROUP BY BAND
        groupBand.Top = 5
        ' Each group is placed 10 pixels to the right of the previous one, so changing one group's
        ' width moves every group after it.
        groupBand.Left = groupRecords.Left + groupRecords.Width + 10
        groupBand.Width = 120
        groupBand.Height = 50

        textBand.Top = 20
        textBand.Left = 10

        btnClearBand.Top = (20 - ((btnClearBand.Height - textBand.Height) / 2))
        btnClearBand.Left = textBand.Left + textBand.Width + 5

        ' GROUP BY MODE
        groupMode.Top = 5
        groupMode.Left = groupBand.Left + groupBand.Width + 10
        groupMode.Width = 120
        groupMode.Height = 50

        textMode.Top = 20
        textMode.Left = 10

        btnClearMode.Top = (20 - ((btnClearMode.Height - textMode.Height) / 2))
        btnClearMode.Left = textMode.Left + textMode.Width + 5

        groupPower.Top = 5
        groupPower.Left = groupMode.Left + groupMode.Width + 10
        groupPower.Width = 150
        groupPower.Height = 90

        textPower.Top = 20
        textPower.Left = 10

        btnClearPower.Top = (20 - ((btnClearPower.Height - textPower.Height) / 2))
        btnClearPower.Left = textPower.Left + textPower.Width + 5

        ' GROUP BY QSL
        groupQSL.Top = 5
        groupQSL.Left = groupPower.Left + groupPower.Width + 10
        groupQSL.Width = 130
        groupQSL.Height = 90

        ' GROUP BY OPERATOR
        groupOperator.Top = 5
        groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

        ' Process Button
        btnProcess.Top = (cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2)) - 2
        btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

        ' Award Website
        btnAwardUrl.Top = btnProcess.Top
        btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

        frmMain.statusPBar.Width = 200

    End Sub

    ''' <summary>
    ''' Clearing the box removes the record limit, because processCanadaward checks the limit only
    ''' when txtRecords is not empty.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        writeDebug("frmRAC : btnAllRecords -> Clicked", True)
        txtRecords.Clear()
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        writeDebug("frmRAC : btnClearMode -> Clicked", True)
        textMode.Clear()
    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        writeDebug("frmRAC : btnClearBand -> Clicked", True)
        textBand.Clear()
    End Sub

    ''' <summary>
    ''' Returns False as soon as a row has column 0 equal to the state and a blank Band cell (column
    ''' 2), and returns True when no such row exists. For example, with "on" it finds an "ON" row
    ''' whose band is "" and returns False.
    ''' </summary>
    Private Function NoOpenRowForState(ByVal strState As String) As Boolean

        Dim curBand As String = Nothing

        ' search the grid for the state and confirm it has not had a band already assigned to it
        For y As Integer = 0 To DataGridView1.Rows.Count - 2

            curBand = DataGridView1.Item(2, y).Value.ToString.Trim

            ' The band test is True for an empty string because VB treats "" and Nothing as equal
            ' in string comparison.
            If strState.ToUpper = DataGridView1.Item(0, y).Value.ToString.Trim And curBand = Nothing Then
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Accepts only the digits and Backspace. For any other key, such as "a", IndexOf returns -1,
    ''' and setting Handled discards the keystroke.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' only allow numerics
        Dim numlist As String = "0123456789" & ControlChars.Back

        If numlist.IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The form is shown and maximized before the lists are filled. Populate_Awards then raises the
    ''' selection event, which sizes the grid to the maximized form.
    ''' </summary>
    Private Sub frmRAC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        writeDebug("frmRac -> Loaded", True)

        ' toggle to current menu items
        setMainMenu("rac")

        Show()
        WindowState = FormWindowState.Maximized
        Refresh()

        ' display the assigned operator entry in the database selector screen
        textOperator.Text = operatorList.Replace("|", vbCrLf)

        Populate_Awards()

        ' set the qsl type options in the options window
        Populate_QSLType(cmbQSLType)

        frmMain.statusDatabase.Text = statDatabase

    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        writeDebug("frmRAC : btnClearPower -> Clicked", True)
        textPower.Clear()
    End Sub

    ''' <summary>
    ''' urlToOpen is the address that was read when the current award was selected. The button is
    ''' enabled only when that address was non-blank.
    ''' </summary>
    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' show the web page selected in the web browser
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus

        writeDebug("frmRAC : textBand -> Lost Focus", True)

        Dim strData As String = Nothing

        writeDebug("frmRAC : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        ' checkBand returns "ERR" for text it rejects. Any other result replaces the box's text as
        ' the normalized band. A rejected entry stays in the box and an error message is shown.
        strData = checkBand(textBand.Text)

        ' confirm the format
        If strData <> "ERR" Then
            textBand.Text = strData
            writeDebug("frmRAC : textBand_LostFocus : Setting textBand value -> " & strData, True)
        Else
            writeDebug("frmRAC : textBand_LostFocus : Invalid Band Entered -> " & textBand.Text, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", 0, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

End Class
