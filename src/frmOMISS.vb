Option Compare Text
Imports System.Data.Odbc

''' <summary>
''' The OMISS awards. A contact counts when the member-number column chosen in Configure
''' (omissField) holds a value; the WAS band awards take their bands from omissWAS5Band,
''' omissWAS6Band and omissWAS7Band.
''' </summary>
Public Class frmOMISS

    ''' <summary>
    ''' Showing and maximizing the form first lets it paint before the award list is filled and the
    ''' first grid is built.
    ''' </summary>
    Private Sub frmOMISS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeDebug("frmOMISS : frmOMISS_Load -> Started", True)
        setMainMenu("omiss")
        Me.Show()
        WindowState = FormWindowState.Maximized
        Me.Refresh()
        ' operatorList is kept with "|" between operators, so "A|B" shows here as two lines.
        textOperator.Text = operatorList.Replace("|", vbCrLf)
        Populate_QSLType(cmbQSLType)
        Populate_Awards()
        frmMain.statusDatabase.Text = statDatabase
    End Sub

    Private Sub Populate_Awards()
        writeDebug("frmOMISS : Populate_Awards -> Started", True)
        ' These texts must match the Case labels in btnProcess_Click, configureGrid and
        ' wasBandList; Option Compare Text makes the match ignore case but not spelling.
        cmbAwards.Items.Add("OMISS Members")
        cmbAwards.Items.Add("Worked All States")
        cmbAwards.Items.Add("WAS 5 Band")
        cmbAwards.Items.Add("WAS 6 Band")
        cmbAwards.Items.Add("WAS 7 Band")
        ' Moving from no selection to index 0 raises SelectedIndexChanged, which builds the grid
        ' for the first award. configureGrid and btnProcess_Click index Items by SelectedIndex, so
        ' a selection must exist before they run.
        cmbAwards.SelectedIndex = 0
    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        writeDebug("frmOMISS : btnProcess_Click -> Started", True)
        ' Every award reads the member-number column, so nothing runs until it is set.
        If omissField = Nothing Then
            ' Comparing a String to Nothing with = is also true for "", so an empty setting stops
            ' here as well as an unset one.
            MessageBox.Show("You must set the OMISS Field in the Configuration", "Award Tracker - Notice", MessageBoxButtons.OK)
            ' Rather than processing, the MDI area switches to Configure so the field can be set.
            hideAllForms()
            frmConfigure.MdiParent = frmMain
            frmConfigure.Show()
            Exit Sub
        End If

        ' The export list and the grid both start empty on each run, so results from the previous
        ' award are not carried into this one.
        ADIFRecords = Nothing
        configureGrid()

        ' Disabled while processing because processMembers calls Application.DoEvents, which would
        ' otherwise let a second click or an award change start mid-run. Finally re-enables both
        ' even when a routine throws.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
                Case "OMISS Members"
                    processMembers()
                    ADIFTitle = "OMISS - Members"
                Case "Worked All States"
                    processWAS()
                    ADIFTitle = "OMISS - Worked All States"
                Case "WAS 5 Band", "WAS 6 Band", "WAS 7 Band"
                    processWASBands()
                    ' cmbAwards.Text is the selected item, so "WAS 6 Band" gives "OMISS - WAS 6
                    ' Band".
                    ADIFTitle = "OMISS - " & cmbAwards.Text
            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Every award change rebuilds the grid and re-reads that award's URL from the registry value
    ''' named after the award.
    ''' </summary>
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid()
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\OMISS\", cmbAwards.Text, sErr)
        btnAwardUrl.Enabled = False
        Try
            ' The button is enabled only for a nonblank URL. Should the read return Nothing, Trim
            ' throws and the Catch leaves the button disabled.
            If urlToOpen.Trim <> Nothing Then btnAwardUrl.Enabled = True
        Catch ex As Exception
            writeDebug("frmOMISS : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try
    End Sub

    Private Sub configureGrid()
        writeDebug("frmOMISS : configureGrid -> Started", True)
        ' A grid with no columns holds no rows, so this also empties the previous results.
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        frmMain.statusRecords.Text = "Displaying 0 Records"

        ' Column order is relied on elsewhere: processMembers adds rows in this order and checks
        ' column 1 for the member number, and processWAS writes columns 1 to 4 by index.
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "OMISS Members"
                pageHeader = "OMISS - Members"
                DataGridView1.Columns.Add("rec", "Record")
                DataGridView1.Columns.Add("member", "OMISS #")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "State/Country")
                DataGridView1.Columns.Add("date", "Date")
            Case "Worked All States"
                pageHeader = "OMISS - Worked All States"
                DataGridView1.Columns.Add("state", "State")
                DataGridView1.Columns.Add("member", "OMISS #")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("date", "Date")
                ' processWAS and processWASBands read rows 0 to 49 and match column 0 against
                ' COL_STATE, so each of the first 50 rows needs a state in column 0.
                addStates(DataGridView1, Nothing)
            Case "WAS 5 Band", "WAS 6 Band", "WAS 7 Band"
                pageHeader = "OMISS - " & cmbAwards.Text
                DataGridView1.Columns.Add("state", "State")
                ' Each band of the list becomes a column headed by its band name, e.g. "20" gives
                ' "20M".
                For Each band As String In wasBandList().Split("|"c)
                    ' processWASBands matches this header against COL_BAND, so a contact counts
                    ' for band "20" only when its band reads "20M" (or "20m", as case is ignored).
                    DataGridView1.Columns.Add("band" & band, band & "M")
                Next
                addStates(DataGridView1, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Any selection other than the 5 and 6 band awards gets the 7 band list; configureGrid calls
    ''' this only for the WAS band awards.
    ''' </summary>
    Private Function wasBandList() As String
        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)
            Case "WAS 5 Band" : Return omissWAS5Band
            Case "WAS 6 Band" : Return omissWAS6Band
        End Select
        Return omissWAS7Band
    End Function

    Private Sub processMembers()
        writeDebug("frmOMISS : processMembers -> Started", True)
        ' The total is the denominator for the progress bar below.
        Dim recordCount As Long = countRecords(False)
        Dim recordSearched As Long = 0
        Dim recordFound As Long = 0

        ' Rows with a blank member number are excluded, and ABS sorts the numbers numerically, so
        ' 9 comes before 10. The text from AddFilters(Me) joins the WHERE clause before ORDER BY.
        Dim strSql As String = "SELECT * FROM contacts WHERE " & omissField & " <> ''" & AddFilters(Me) & " ORDER BY ABS(" & omissField & ")"
        writeDebug("frmOMISS : processMembers : strSql -> " & strSql, True)
        Dim sqlReader As OdbcDataReader = New OdbcCommand(strSql, odbcConn).ExecuteReader()
        Try
            While sqlReader.Read()
                ' Each member number is listed once, with the first contact read for it.
                If Not SearchExisting(DataGridView1, 1, sqlReader(omissField).ToString.Trim) Then
                    addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                    ' The State/Country cell takes COL_STATE when it is nonblank and COL_COUNTRY
                    ' otherwise.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count, sqlReader(omissField).ToString.Trim, sqlReader("COL_CALL").ToString.Trim,
                                           sqlReader("COL_BAND").ToString.Trim, sqlReader("COL_MODE").ToString.Trim,
                                           If(sqlReader("COL_STATE").ToString.Trim <> Nothing, sqlReader("COL_STATE").ToString.Trim, sqlReader("COL_COUNTRY").ToString.Trim),
                                           convertADIFDate(sqlReader("COL_QSO_DATE").ToString))
                    ' recordFound equals the Record number just given to the new row.
                    recordFound = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
                    ' Lets the grid and status bar repaint while the reader is still open; the
                    ' buttons are already disabled by the caller.
                    Application.DoEvents()
                End If
                ' Val of an empty or zero limit is 0, so every row is read. The check runs after
                ' each contact, whether or not it added a row.
                If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then Exit While
                recordSearched += 1
                ' The Double result is rounded when stored, e.g. 25 of 200 read gives 12.5, stored
                ' as 12.
                frmMain.statusPBar.Value = (recordSearched / recordCount) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmOMISS : processMembers : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        addSummary(DataGridView1, txtRecords.Text, recordFound.ToString)
    End Sub

    ''' <summary>
    ''' Reads the contacts with a member number from the US entities (291, 6 and 110).
    ''' </summary>
    Private Function readMemberStates() As OdbcDataReader
        Dim strSql As String = "SELECT * FROM contacts WHERE " & omissField & " <> '' AND COL_STATE <> ''" &
                               " AND (COL_DXCC = ? OR COL_DXCC = ? OR COL_DXCC = ?)" & AddFilters(Me)
        writeDebug("frmOMISS : readMemberStates : strSql -> " & strSql, True)
        Dim cmd As New OdbcCommand(strSql, odbcConn)
        ' ODBC binds the ? markers by position in the order the parameters are added; the names
        ' serve only as labels.
        cmd.Parameters.AddWithValue("@usa", "291")
        cmd.Parameters.AddWithValue("@alaska", "6")
        cmd.Parameters.AddWithValue("@hawaii", "110")
        ' The reader is returned open, and each caller closes it in its Finally block.
        Return cmd.ExecuteReader()
    End Function

    Private Sub processWAS()
        writeDebug("frmOMISS : processWAS -> Started", True)
        Dim recordFound As Long = 0
        ' No ORDER BY is used, so which contact fills a state depends on the order the database
        ' returns them.
        Dim sqlReader As OdbcDataReader = readMemberStates()
        Try
            While sqlReader.Read()
                For i As Integer = 0 To 49
                    ' The first contact read for each state fills its row.
                    If DataGridView1(0, i).Value.ToString = sqlReader("COL_STATE").ToString.Trim And DataGridView1(2, i).Value = Nothing Then
                        addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                        DataGridView1(1, i).Value = sqlReader(omissField).ToString.Trim
                        DataGridView1(2, i).Value = sqlReader("COL_CALL").ToString.Trim
                        DataGridView1(3, i).Value = sqlReader("COL_BAND").ToString.Trim
                        DataGridView1(4, i).Value = convertADIFDate(sqlReader("COL_QSO_DATE").ToString)
                        recordFound += 1
                    End If
                Next
            End While
        Catch ex As Exception
            writeDebug("frmOMISS : processWAS : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
        ' The summary measures the states filled against the 50 states.
        addSummary(DataGridView1, "50", recordFound.ToString)
    End Sub

    Private Sub processWASBands()
        writeDebug("frmOMISS : processWASBands -> Started", True)
        Dim recordFound As Long = 0
        Dim sqlReader As OdbcDataReader = readMemberStates()
        Try
            While sqlReader.Read()
                For i As Integer = 0 To 49
                    ' Only the row whose state matches is then checked against every band column.
                    If DataGridView1(0, i).Value.ToString = sqlReader("COL_STATE").ToString.Trim Then
                        For c As Integer = 1 To DataGridView1.ColumnCount - 1
                            ' The first contact read for each state and band fills its cell.
                            If DataGridView1.Columns(c).HeaderText = sqlReader("COL_BAND").ToString.Trim And DataGridView1(c, i).Value = Nothing Then
                                addToExport(sqlReader("COL_PRIMARY_KEY").ToString)
                                DataGridView1(c, i).Value = sqlReader("COL_CALL").ToString.Trim
                                recordFound += 1
                            End If
                        Next
                    End If
                Next
            End While
        Catch ex As Exception
            writeDebug("frmOMISS : processWASBands : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error")
        Finally
            sqlReader.Close()
        End Try
        frmMain.statusRecords.Text = "Displaying " & recordFound.ToString.PadLeft(5) & " Records"
        ' The possible total is 50 states times the band columns, e.g. 5 bands give 6 columns and
        ' 250.
        addSummary(DataGridView1, (50 * (DataGridView1.ColumnCount - 1)).ToString, recordFound.ToString)
    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        ' An empty limit makes Val return 0 in processMembers, which removes the record limit.
        txtRecords.Clear()
    End Sub

    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        textBand.Clear()
    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        textMode.Clear()
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        textPower.Clear()
    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        ' checkBand returns "ERR" for text it rejects; on that result the entry is left as typed
        ' and only a message is shown.
        Dim checkedBand As String = checkBand(textBand.Text)
        If checkedBand <> "ERR" Then
            textBand.Text = checkedBand
        Else
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
