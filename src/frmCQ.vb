' Lets the user pick one of four CQ awards and lists, from the ODBC contacts table, the contacts
' that count toward it. Loading the form fills the QSL-type and award lists. Setting the first
' award fires cmbAwards_SelectedIndexChanged, which builds the grid columns, resets the QSL
' settings and looks up the award's web address. btnProcess_Click sends control to one routine per
' award. Each routine runs a query built from AddFilters(Me), keeps the first contact per country,
' field, county or zone, and updates the shared frmMain status bar and progress bar as it goes.
' Option Compare Text makes every = and <> on strings here case-insensitive.
Option Compare Text

Public Class frmCQ
    Private Sub Populate_Awards()

        cmbAwards.Items.Add("CQ DX Award")

        cmbAwards.Items.Add("CQ DX Field Award")
        cmbAwards.Items.Add("USA-CA Award")
        cmbAwards.Items.Add("WAZ")

        ' Setting the index fires cmbAwards_SelectedIndexChanged, so the grid and settings are
        ' ready before the first Process click. These four texts must match the ones tested in
        ' btnProcess_Click, configureSettings and the lower-cased cases in configureGrid.
        cmbAwards.SelectedIndex = 0

    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click

        ' Clears the shared ADIFRecords before a new run.
        ADIFRecords = Nothing

        ' Rebuilding the columns gives each run an empty grid, or for WAZ the 40 blank zone rows,
        ' so results never pile up across runs.
        configureGrid()

        ' The process routines call Application.DoEvents, which would otherwise let a second click
        ' or an award change start over a run still in progress.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' The item is an Object, so this is a late-bound string compare, and under Option
            ' Compare Text it ignores case.
            If cmbAwards.Items(cmbAwards.SelectedIndex) = "CQ DX Award" Then
                processCQDX()
            ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "CQ DX Field Award" Then
                processCQDXField()
            ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "USA-CA Award" Then
                processUSACA()
            ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "WAZ" Then
                processCQWAZ()
            End If
        Finally
            ' These run in Finally, so the controls come back even when a routine throws.
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged

        configureGrid()
        configureSettings()

        ' The registry value is named after the award's display text, so each award can have its
        ' own address under the same CQ key.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\CQ\", cmbAwards.Text, sErr)

        btnAwardUrl.Enabled = False

        Try
            ' A string compared with Nothing is compared with "", so any non-blank address enables
            ' the button. If ReadRegValue returns Nothing, .Trim throws, the Catch logs it and the
            ' button stays disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmCQ : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub
    Private Sub configureGrid()

        Me.WindowState = FormWindowState.Maximized

        ' Each award needs its own column set. The process routines read fixed column indexes from
        ' this layout: column 2 for country and field, column 1 for county, and column 0 for the
        ' WAZ zone number.
        Me.DataGridView1.Columns.Clear()

        DataGridView1.Refresh()

        Select Case cmbAwards.Items(cmbAwards.SelectedIndex).ToString.ToLower
            Case "cq dx award"

                ' pageHeader is a shared value that holds the title of the award now shown.
                pageHeader = "CQ - CQ DX Award"

                Me.DataGridView1.Columns.Add("rec", "Rec #")
                Me.DataGridView1.Columns.Add("call", "Call Sign")
                Me.DataGridView1.Columns.Add("country", "Country")
                Me.DataGridView1.Columns.Add("band", "Band")
                Me.DataGridView1.Columns.Add("mode", "Mode")

            Case "cq dx field award"

                pageHeader = "CQ - CQ DX Field Award"

                Me.DataGridView1.Columns.Add("rec", "Rec #")
                Me.DataGridView1.Columns.Add("call", "Call Sign")
                Me.DataGridView1.Columns.Add("grid", "Grid")
                Me.DataGridView1.Columns.Add("band", "Band")
                Me.DataGridView1.Columns.Add("mode", "Mode")

            Case "usa-ca award"

                pageHeader = "CQ - USA-CA Award"

                Me.DataGridView1.Columns.Add("rec", "Rec #")
                Me.DataGridView1.Columns.Add("county", "ST, County")
                Me.DataGridView1.Columns.Add("call", "Call Sign")
                Me.DataGridView1.Columns.Add("date", "Date")
                Me.DataGridView1.Columns.Add("band", "Band")
                Me.DataGridView1.Columns.Add("mode", "Mode")

            Case "waz"
                pageHeader = "CQ - WAZ"

                Me.DataGridView1.Columns.Add("rec", "Zone No.")
                Me.DataGridView1.Columns.Add("call", "Call Sign")
                Me.DataGridView1.Columns.Add("date", "Date")
                Me.DataGridView1.Columns.Add("time", "Time")
                Me.DataGridView1.Columns.Add("band", "Band")
                Me.DataGridView1.Columns.Add("mode", "Mode")

                'Preload up to 40 Zones

                For index As Integer = 1 To 40
                    ' Column 0 holds the zone number as text ("1" to "40"). processCQWAZ matches
                    ' it against COL_CQZ and fills the other cells of the row in place.
                    Me.DataGridView1.Rows.Add(index.ToString, "", "", "", "", "")
                Next

        End Select

    End Sub
    Private Sub configureSettings()

        Me.chkQSL_RCVD.Checked = True
        ' Index 5 needs cmbQSLType to hold at least six items. frmCQ_Load therefore calls
        ' Populate_QSLType before Populate_Awards, whose SelectedIndex = 0 leads here.
        Me.cmbQSLType.SelectedIndex = 5

        If cmbAwards.Items(cmbAwards.SelectedIndex) = "CQ DX Award" Then
        ElseIf cmbAwards.Items(cmbAwards.SelectedIndex) = "CQ DX Field Award" Then
        End If
    End Sub
    Private Sub processCQDX()

        Dim strSql As String = Nothing

        ' Total number of contacts, used only as the divisor for the progress bar.
        Dim recordCount As Long = countRecords(False)

        Dim pValue As Long = 0

        Dim recAdded As Long = 0

        Dim dbDataReader As Odbc.OdbcDataReader

        Dim QSORecord As Boolean = False

        strSql = "SELECT * FROM contacts WHERE COL_COUNTRY <> ''"

        ' The user's band, mode, power, QSL and operator filters are added after the base
        ' condition and before ORDER BY, so each must start with its own connector.
        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_COUNTRY"

        Dim cmd As New Odbc.OdbcCommand(strSql, odbcConn)

        dbDataReader = cmd.ExecuteReader()

        Try

            While dbDataReader.Read

                QSORecord = True

                ' Column 2 holds the country. Any contact whose country is already listed is
                ' skipped, so only the first contact per country in ORDER BY COL_COUNTRY order is
                ' kept.
                If SearchExisting(DataGridView1, 2, dbDataReader("COL_COUNTRY").ToString.Trim) = True Then
                    'Record exist... don't add
                    QSORecord = False
                End If

                If QSORecord Then

                    ' Rec # is the row count before the add. recAdded below takes Rows.Count - 1
                    ' as the number of listed countries.
                    Me.DataGridView1.Rows.Add(Me.DataGridView1.Rows.Count, dbDataReader("COL_CALL").ToString.Trim.ToUpper, dbDataReader("COL_COUNTRY").ToString.Trim, UCase(dbDataReader("COL_BAND").ToString.Trim).ToUpper, dbDataReader("COL_MODE").ToString.Trim.ToUpper)

                    recAdded = (Me.DataGridView1.Rows.Count - 1)

                    frmMain.statusRecords.Text = "Displaying " & recAdded.ToString.PadLeft(5) & " Records"

                    System.Windows.Forms.Application.DoEvents()

                End If

                If txtRecords.Text <> Nothing Then
                    ' The limit is tested on every row read, kept or skipped. For example, with
                    ' "10" in txtRecords the loop stops as soon as Rows.Count goes above 10.
                    If Val(txtRecords.Text) > 0 And Me.DataGridView1.Rows.Count > (Val(txtRecords.Text)) Then
                        Exit While
                    End If
                End If

                pValue += 1

                ' pValue counts every row read, including skipped duplicates, so the bar tracks
                ' how far through the query the run has got rather than how many rows were added.
                frmMain.statusPBar.Value = ((pValue) / recordCount) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmCQ : processCQDX : Error -> " & ex.Message, True)

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            ' The reader is closed whether the loop ends normally, stops at the limit or fails.
            dbDataReader.Close()
        End Try

        Call addSummary(DataGridView1, txtRecords.Text, recAdded.ToString)

    End Sub
    Private Sub processCQDXField()

        Dim strSql As String = Nothing

        Dim recordCount As Long = countRecords(False)

        Dim pValue As Long = 0

        Dim recAdded As Long = 0

        Dim dbDataReader As Odbc.OdbcDataReader

        Dim QSORecord As Boolean = False

        strSql = "SELECT * FROM contacts WHERE COL_GRIDSQUARE <> ''"

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_GRIDSQUARE"

        Dim cmd As New Odbc.OdbcCommand(strSql, odbcConn)

        dbDataReader = cmd.ExecuteReader()

        Try

            While dbDataReader.Read

                QSORecord = True

                ' Only the first two characters of the grid square, the field, are compared. For
                ' example, "FN31pr" becomes "FN". Each COL_GRIDSQUARE must have at least two
                ' characters, or Substring throws and the Catch ends the run with a warning.
                If SearchExisting(DataGridView1, 2, dbDataReader("COL_GRIDSQUARE").ToString.Trim.Substring(0, 2)) = True Then
                    'Record exist... don't add
                    QSORecord = False
                End If

                If QSORecord Then

                    Me.DataGridView1.Rows.Add(Me.DataGridView1.Rows.Count, dbDataReader("COL_CALL").ToString.Trim.ToUpper, dbDataReader("COL_GRIDSQUARE").ToString.Trim.Substring(0, 2), UCase(dbDataReader("COL_BAND").ToString.Trim).ToUpper, dbDataReader("COL_MODE").ToString.Trim.ToUpper)

                    recAdded = (Me.DataGridView1.Rows.Count - 1)

                    frmMain.statusRecords.Text = "Displaying " & recAdded.ToString.PadLeft(5) & " Records"

                    System.Windows.Forms.Application.DoEvents()

                End If

                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 And Me.DataGridView1.Rows.Count > (Val(txtRecords.Text)) Then
                        Exit While
                    End If
                End If

                pValue += 1

                frmMain.statusPBar.Value = ((pValue) / recordCount) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmCQ : processCQDX : Error -> " & ex.Message, True)

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            dbDataReader.Close()
        End Try

        Call addSummary(DataGridView1, txtRecords.Text, recAdded.ToString)

    End Sub
    Private Sub processUSACA()

        writeDebug("frmCQ : processUSAC -> Started", True)

        Dim strSql As String = Nothing

        Dim recordCount As Long = countRecords(False)

        Dim pValue As Long = 0

        Dim recAdded As Long = 0

        Dim county As String = Nothing

        Dim dbDataReader As Odbc.OdbcDataReader

        Dim QSORecord As Boolean = False

        ' Only contacts with both a state and a county are read, restricted to these three
        ' COL_DXCC values. Sorting by state and then county keeps the first contact for each
        ' county.
        strSql = "SELECT * FROM contacts WHERE COL_STATE <> '' AND COL_CNTY <> '' AND (COL_DXCC = '6' OR COL_DXCC = '110' OR COL_DXCC = '291')"

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_STATE, COL_CNTY"

        writeDebug("frmCQ : processUSACA : strSql -> " & strSql, True)

        Dim cmd As New Odbc.OdbcCommand(strSql, odbcConn)

        dbDataReader = cmd.ExecuteReader()

        Try

            While dbDataReader.Read

                QSORecord = True

                ' checkCounty decides whether the state and county pair is accepted. Rejected
                ' pairs are skipped before the duplicate check.
                If checkCounty(dbDataReader("COL_STATE").ToString.Trim, dbDataReader("COL_CNTY").ToString.Trim) = False Then 'If county is not valid skip
                    writeDebug("frmCQ : processUSACA : Record exist? -> True, Do not add.", True)
                    QSORecord = False
                End If

                ' The grid key looks like "MA, Middlesex": the state in upper case, then the
                ' county as stored. SearchExisting compares it with column 1.
                county = dbDataReader("COL_STATE").ToString.Trim.ToUpper & ", " & dbDataReader("COL_CNTY").ToString.Trim

                If (QSORecord = True) And SearchExisting(DataGridView1, 1, county) = True Then
                    'Record exist... don't add
                    QSORecord = False
                End If

                If QSORecord Then

                    ' Unlike the other routines, pValue counts only added rows here. It is used
                    ' both as the Rec # and as the progress numerator.
                    pValue += 1

                    Me.DataGridView1.Rows.Add(pValue.ToString, county, UCase(dbDataReader("COL_CALL").ToString.Trim).ToUpper, convertADIFDate(dbDataReader("COL_QSO_DATE").ToString), dbDataReader("COL_BAND").ToString.Trim.ToUpper, dbDataReader("COL_MODE").ToString.Trim)

                    recAdded = (Me.DataGridView1.Rows.Count - 1)

                    frmMain.statusRecords.Text = "Displaying " & recAdded.ToString.PadLeft(5) & " Records"

                    System.Windows.Forms.Application.DoEvents()

                End If

                If txtRecords.Text <> Nothing Then
                    If Val(txtRecords.Text) > 0 And Me.DataGridView1.Rows.Count > (Val(txtRecords.Text)) Then
                        Exit While
                    End If
                End If

                frmMain.statusPBar.Value = ((pValue) / recordCount) * 100

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmCQ : Error -> " & ex.Message, True)

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            dbDataReader.Close()
        End Try

    End Sub
    Private Sub processCQWAZ()

        writeDebug("frmCQ : processCQWAZ -> Started", True)

        Dim strSql As String = Nothing

        Dim recordCount As Long = countRecords(False)

        Dim pValue As Long = 0

        Dim recAdded As Long = 0

        ' Sorting by zone means the first contact read for each zone fills that zone's preloaded
        ' row.
        strSql = "SELECT * FROM contacts WHERE COL_CQZ > 0"

        strSql = strSql & AddFilters(Me)

        strSql = strSql & " ORDER BY COL_CQZ"

        writeDebug("frmCQ : processCQWAZ : strSql -> " & strSql, True)

        Dim cmd As New Odbc.OdbcCommand(strSql, odbcConn)

        Dim dbDataReader As Odbc.OdbcDataReader = cmd.ExecuteReader()

        Try

            While dbDataReader.Read

                writeDebug("frmCQ : processCQWAZ : Grid Row Count -> " & DataGridView1.RowCount.ToString, True)

                ' Every contact is checked against the zone rows. A row is filled only when its
                ' zone text equals COL_CQZ as text and its call cell is still empty. Later
                ' contacts for a zone that is already filled change nothing.
                For row As Integer = 0 To DataGridView1.RowCount - 2

                    writeDebug("frmCQ : processCQWAZ : DataGridView1.Item(0," & row.ToString & ").value -> " & DataGridView1.Item(0, row).Value.ToString.Trim, True)

                    writeDebug("frmCQ : processCQWAZ : COL_CQZ -> " & dbDataReader("COL_CQZ").ToString, True)

                    If (DataGridView1.Item(0, row).Value.ToString.Trim = dbDataReader("COL_CQZ").ToString) And (DataGridView1.Item(1, row).Value.ToString.Trim = Nothing) Then

                        DataGridView1.Item(1, row).Value = dbDataReader("COL_CALL").ToString.Trim
                        DataGridView1.Item(2, row).Value = convertADIFDate(dbDataReader("COL_QSO_DATE").ToString)
                        DataGridView1.Item(3, row).Value = convertADIFTime(dbDataReader("COL_TIME_ON").ToString)
                        DataGridView1.Item(4, row).Value = dbDataReader("COL_BAND").ToString.Trim
                        DataGridView1.Item(5, row).Value = dbDataReader("COL_MODE").ToString.Trim

                        ' The grid always holds its preloaded rows, so this routine counts filled
                        ' zones itself rather than using Rows.Count.
                        recAdded += 1
                        frmMain.statusRecords.Text = "Displaying " & recAdded.ToString.PadLeft(5) & " Records"
                        System.Windows.Forms.Application.DoEvents()

                        If txtRecords.Text <> Nothing Then
                            ' Here the limit means filled zones. For example, "5" stops after the
                            ' fifth zone is filled. Exit While leaves both the For and the While
                            ' loops.
                            If Val(txtRecords.Text) > 0 And recAdded >= (Val(txtRecords.Text)) Then
                                Exit While
                            End If
                        End If

                        pValue += 1
                        ' pValue counts filled zones only, so the bar may end well below the total
                        ' before the final set to 100.
                        frmMain.statusPBar.Value = ((pValue) / recordCount) * 100

                    End If

                Next

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception
            writeDebug("frmCQ : processCQWAZ : Error -> " & ex.Message, True)

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            dbDataReader.Close()
        End Try

        Call addSummary(DataGridView1, txtRecords.Text, recAdded.ToString)
        writeDebug("frmCQ : processCQWAZ -> Completed", True)

    End Sub

    Private Sub frmCQ_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus

        Me.WindowState = FormWindowState.Maximized

    End Sub
    Private Sub frmCQ_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' While minimized, Me.Height - 150 would not give a usable grid height, so no layout is
        ' done.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        DataGridView1.Top = 100
        DataGridView1.Height = Me.Height - 150
        DataGridView1.Width = Me.Width - 35

        groupRecords.Top = 5
        groupRecords.Left = 10
        groupRecords.Width = 120
        groupRecords.Height = 50

        txtRecords.Top = 20
        txtRecords.Left = 10

        ' Centres the button on the text box's row. For example, a 23-pixel button beside a
        ' 20-pixel box gives 20 - 1.5 = 18.5, which assigning to the Integer Top rounds to 18.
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

        ' Puts the Process button just right of the award list, centred on it and raised by 2
        ' pixels. The URL button takes the same Top to its right.
        btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
        btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

        btnAwardUrl.Top = btnProcess.Top
        btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

        frmMain.statusPBar.Width = 200

    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click

        ' An empty txtRecords turns off the row limit, because every process routine tests
        ' txtRecords.Text <> Nothing before applying Val.
        txtRecords.Clear()

    End Sub

    ''' <summary>
    ''' Returns False as soon as a row's column 0 matches the upper-cased state while its column 2
    ''' is empty. Otherwise it returns True. Option Compare Text makes the match case-insensitive in
    ''' any case.
    ''' </summary>
    Private Function NoOpenRowForState(strState As String) As Boolean

        'Search for Existing record...

        Dim cellValue2 As String = Nothing

        ' The scan stops at Rows.Count - 2, which leaves out the last row of the grid.
        For index As Integer = 0 To DataGridView1.Rows.Count - 2

            cellValue2 = DataGridView1.Item(2, index).Value.ToString.Trim

            If strState.ToUpper = DataGridView1.Item(0, index).Value.ToString.Trim And cellValue2 = Nothing Then

                Return False
            End If
        Next

        Return True

    End Function

    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRecords.KeyPress

        ' Only digits and backspace (vbBack) are accepted, so Val reads a plain count.
        If InStr("0123456789" & vbBack, e.KeyChar) = 0 Then e.Handled = True

    End Sub

    Private Sub frmCQ_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Tells the main menu that the CQ form is the active one.
        Call setMainMenu("cq")

        Me.Show()

        Me.WindowState = FormWindowState.Maximized

        Me.Refresh()

        ' operatorList holds operators separated by "|"; each goes on its own line of the operator
        ' box.
        textOperator.Text = operatorList.Replace("|", Environment.NewLine)

        ' Must run before Populate_Awards: selecting the first award calls configureSettings,
        ' which sets cmbQSLType.SelectedIndex to 5.
        Call Populate_QSLType(cmbQSLType)

        Populate_Awards()

        frmMain.statusDatabase.Text = statDatabase

    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click

        Me.textPower.Clear()

    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click

        ' urlToOpen was read from the registry when the award was selected. The button is enabled
        ' only when that value was non-blank.
        openWebBrowser(urlToOpen)

    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus

        writeDebug("frmCQ : textBand -> Lost Focus", True)

        writeDebug("frmCQ : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)

        ' checkBand returns the band text to put back in the box, or "ERR" when the entry is
        ' rejected.
        Dim sValue As String = checkBand(textBand.Text)

        If sValue <> "ERR" Then
            textBand.Text = sValue
            writeDebug("frmCQ : textBand_LostFocus : Setting textBand value -> " & sValue, True)

        Else
            writeDebug("frmCQ : textBand_LostFocus : Invalid Band Entered -> " & sValue, True)

            ' On a rejected entry the text is left as typed and the user is told. Focus is not
            ' sent back to the box.
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click

        Me.textMode.Clear()

    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click

        textOperator.Clear()

    End Sub

End Class
