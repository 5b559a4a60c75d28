' Builds a table of worked contacts by US county from the contacts table over the shared ODBC
' connection. It shows either the counties of one chosen state, or one row for each distinct state
' and county across all matching contacts. Choosing a list entry rebuilds the grid columns, lists
' that entry's counties as rows and looks up an award link in the registry. Process then runs
' processCounties, which fills the listed rows in place, or processAllCountiesWorked, which
' appends a row for each new county. Both add the filter clause modMain.AddFilters builds from
' this form, can stop at the record limit, and update the main form's progress bar and status
' text. Option Compare Text makes every string = and <> in this class case-insensitive.
Option Compare Text
Imports System.Data.Odbc
Imports System.Drawing.Printing
Public Class frmCountyHunter
    ''' <summary>
    ''' The position of each entry matters: the selected index is passed to configureGrid, and the
    ''' last entry is the all-states choice that btnProcess_Click looks for by its text.
    ''' </summary>
    Private Sub Populate_Awards()
        ToolTip1.SetToolTip(cmbAwards, "Select State to check counties")
        With cmbAwards
            .Items.Add("Alabama")
            .Items.Add("Alaska")
            .Items.Add("Arizona")
            .Items.Add("Arkansas")
            .Items.Add("California")
            .Items.Add("Colorado")
            .Items.Add("Connecticut")
            .Items.Add("Deleware")
            .Items.Add("Florida")
            .Items.Add("Georgia")
            .Items.Add("Hawaii")
            .Items.Add("Idaho")
            .Items.Add("Illinois")
            .Items.Add("Indiana")
            .Items.Add("Iowa")
            .Items.Add("Kansas")
            .Items.Add("Kentucky")
            .Items.Add("Louisiana")
            .Items.Add("Maine")
            .Items.Add("Maryland")
            .Items.Add("Massachusetts")
            .Items.Add("Michigan")
            .Items.Add("Minnesota")
            .Items.Add("Mississippi")
            .Items.Add("Missouri")
            .Items.Add("Montana")
            .Items.Add("Nebraska")
            .Items.Add("Nevada")
            .Items.Add("New Hampshire")
            .Items.Add("New Jersey")
            .Items.Add("New Mexico")
            .Items.Add("New York")
            .Items.Add("North Carolina")
            .Items.Add("North Dakota")
            .Items.Add("Ohio")
            .Items.Add("Oklahoma")
            .Items.Add("Oregon")
            .Items.Add("Pennsylvania")
            .Items.Add("Rhode Island")
            .Items.Add("South Carolina")
            .Items.Add("South Dakota")
            .Items.Add("Tennessee")
            .Items.Add("Texas")
            .Items.Add("Utah")
            .Items.Add("Vermont")
            .Items.Add("Virginia")
            .Items.Add("Washington")
            .Items.Add("West Virginia")
            .Items.Add("Wisconsin")
            .Items.Add("Wyoming")
            .Items.Add("All US Counties Worked")
            ' Changing the index from -1 to 0 raises cmbAwards_SelectedIndexChanged, so the grid
            ' is built for the first entry before the user selects anything.
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ADIFRecords = Nothing
        ' The grid is rebuilt before each run, so a second click starts from a fresh layout.
        configureGrid(cmbAwards.SelectedIndex)
        DataGridView1.Refresh()
        ' Both controls are disabled while the reader loops call Application.DoEvents, so a second
        ' click or a change of list entry cannot start mid-run. The Finally block turns them back
        ' on even when a run throws.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            'If the selected combo box value is "AllUSCounties" then process all US counties
            If cmbAwards.Items(cmbAwards.SelectedIndex).ToString.ToLower = "all us counties worked" Then
                processAllCountiesWorked()
            Else
                ' addCounties must run first, because processCounties only fills rows whose first
                ' cell already matches a contact's "ST, County" key.
                addCounties(DataGridView1, stateAbbr(cmbAwards.Items(cmbAwards.SelectedIndex).ToString.ToLower))
                DataGridView1.Refresh()
                processCounties(stateAbbr(cmbAwards.Items(cmbAwards.SelectedIndex).ToString.ToLower))
            End If
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try
    End Sub
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid(cmbAwards.SelectedIndex)
        addCounties(DataGridView1, stateAbbr(cmbAwards.Text))
        'Update the url to open for the award
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\General\", cmbAwards.Text, sErr)
        btnAwardUrl.Enabled = False
        Try
            writeDebug("frmCountyHunter : cmbAwards_SelectedIndexChanged : cmbAwards Value -> " & cmbAwards.Text, True)
            ' In Visual Basic, comparing a string with Nothing treats Nothing as an empty string,
            ' so this is a not-blank test. If urlToOpen is Nothing, .Trim throws and the Catch
            ' logs the error. The button is disabled before the Try, so it stays disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmCountyHunter : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Both branches add the same five columns in the same order. The reader loops write to these
    ''' cells by position: 0 is the county key, 1 the call, 2 the date, 3 the band and 4 the mode.
    ''' </summary>
    Private Sub configureGrid(index As Integer)
        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()
        If cmbAwards.Items(cmbAwards.SelectedIndex).ToString.ToLower = "all us counties" Then
            DataGridView1.Columns.Add("county", "ST, County")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")
        Else
            DataGridView1.Columns.Add("county", "ST, County")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")
        End If
    End Sub
    ''' <summary>
    ''' Keeps only the first contact the query returns for each state and county pair. The ORDER BY
    ''' groups the pairs, and SearchExisting skips pairs that are already shown.
    ''' </summary>
    Private Sub processAllCountiesWorked()
        Dim strSql As String = Nothing

        Dim iTotalRecords As Long = countRecords(False)
        Dim iPercent As Long = 0
        Dim iCount As Long = 0
        Dim theState As String = Nothing
        Dim objReader As OdbcDataReader
        Dim addRecord As Boolean = False
        ' Build the SQL
        strSql = "SELECT * FROM contacts WHERE COL_STATE <> '' AND COL_CNTY <> ''"
        strSql &= " AND ((COL_DXCC = '291') OR (COL_DXCC = '6') OR (COL_DXCC = '110'))"
        'Add qso filters
        strSql &= modMain.AddFilters(Me)

        strSql &= " ORDER BY COL_STATE, COL_CNTY"
        ' Load the Grid with QSO's
        writeDebug("frmCountyHunter : processAllCounties : strSql -> " & strSql, True)

        Dim Cmd As New OdbcCommand(strSql, odbcConn)
        objReader = Cmd.ExecuteReader()
        Try
            While objReader.Read
                addRecord = True
                ' checkCounty decides whether the county belongs to the state. Rows it rejects are
                ' still counted for the progress bar and the limit check.
                If checkCounty(objReader("COL_STATE").ToString.Trim, objReader("COL_CNTY").ToString.Trim) = False Then
                    'County not found in the state, so don't add it
                    addRecord = False
                End If
                'Now let's add this state/county if it isn't already in the Grid
                theState = objReader("COL_STATE").ToString.Trim.ToUpper & ", " & objReader("COL_CNTY").ToString.Trim
                If addRecord = True And SearchExisting(0, theState) = True Then
                    'record already present, so don't add it
                    addRecord = False
                End If
                'Add the record to the grid if appropriate
                writeDebug("frmCountyHunter : processAllCounties : addRecord -> " & addRecord.ToString, True)
                If addRecord = True Then
                    ' The key is "ST, County", with the state upper-cased and the county as
                    ' stored, so it matches the format addCounties and processCounties use in
                    ' column 0.
                    DataGridView1.Rows.Add(theState, UCase(objReader("COL_CALL").ToString.Trim).ToUpper, _
                                         convertADIFDate(objReader("COL_QSO_DATE").ToString), _
                                         objReader("COL_BAND").ToString.Trim.ToUpper, _
                                         objReader("COL_MODE").ToString.Trim)
                    ' One is subtracted from the row count, in line with processCounties, which
                    ' treats the grid's last row as the blank entry row.
                    iCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & iCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If
                'Bail out if we have displayed the number of records that we wanted to see
                If txtRecords.Text <> Nothing Then
                    ' Rows.Count includes that last row, so a limit of 10 stops once 10 counties
                    ' are shown, when Rows.Count reaches 11. An empty box skips the test, because
                    ' empty text equals Nothing.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If

                End If
                iPercent = iPercent + 1
                ' The bar shows records read against countRecords(False). For example, 50 of 200
                ' gives 25.
                frmMain.statusPBar.Value = (iPercent / iTotalRecords) * 100
            End While
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            objReader.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Unlike processAllCountiesWorked, this overwrites a county's cells for each matching contact.
    ''' The last contact returned for a county is the one left shown. Counties that addCounties did
    ''' not list are ignored.
    ''' </summary>
    Private Sub processCounties(theState As String)
        ' Build the SQL
        writeDebug("frmCountyHunter : processCounties -> Started", True)
        writeDebug("frmCountyHunter : processCounties : theState -> " & theState, True)
        Dim strSql As String = Nothing
        Dim iTotalRecords As Long = countRecords(False)
        Dim iPercent As Long = 0
        Dim iCount As Long = 0
        Dim theState_St As String = Nothing
        Dim iFilled As Long = 0
        Dim objReader As OdbcDataReader
        Dim addRecord As Boolean = False
        ' Build the SQL

        strSql = "SELECT * FROM contacts WHERE COL_STATE = ? AND COL_CNTY <> ''"

        'Add qso filters
        strSql &= modMain.AddFilters(Me)

        strSql &= " ORDER BY COL_STATE, COL_CNTY"
        ' Load the Grid with QSO's
        writeDebug("frmCountyHunter : processCounties : strSql -> " & strSql, True)

        Dim Cmd As New OdbcCommand(strSql, odbcConn)
        ' ODBC binds ? placeholders by position, not by name, so "@state" only labels the value.
        ' It must stay the first parameter added.
        Cmd.Parameters.AddWithValue("@state", theState)
        objReader = Cmd.ExecuteReader()
        Try
            Do While objReader.Read
                addRecord = True
                'Add the record to the grid if appropriate
                theState_St = objReader("COL_STATE").ToString.Trim.ToUpper & ", " & objReader("COL_CNTY").ToString.Trim
                writeDebug("frmCountyHunter : processCounties : addRecord -> " & addRecord.ToString, True)
                If addRecord = True Then
                    ' The loop stops at RowCount - 2 and so skips the last row. Under Option
                    ' Compare Text, the key match ignores case.
                    For i As Int16 = 0 To DataGridView1.RowCount - 2
                        If DataGridView1(0, i).Value.ToString.Trim = theState_St Then
                            ' iFilled counts only the first contact written into each row, so
                            ' repeat contacts for one county do not bring the limit closer.
                            If String.IsNullOrEmpty(Convert.ToString(DataGridView1(1, i).Value)) Then iFilled += 1
                            DataGridView1(1, i).Value = objReader("COL_CALL").ToString.Trim
                            DataGridView1(2, i).Value = convertADIFDate(objReader("COL_QSO_DATE").ToString)
                            DataGridView1(3, i).Value = objReader("COL_BAND").ToString.Trim
                            DataGridView1(4, i).Value = objReader("COL_MODE").ToString.Trim
                        End If
                    Next
                    iCount = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & iCount.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()
                End If
                'Bail out if we have displayed the number of records that we wanted to see
                If txtRecords.Text <> Nothing Then
                    ' Rows.Count already holds every county row from addCounties, so the limit
                    ' is compared with the number of counties filled in, not with the number
                    ' listed.
                    If Val(txtRecords.Text) > 0 And iFilled >= Val(txtRecords.Text) Then
                        Exit Do
                    End If
                End If
                iPercent = iPercent + 1
                frmMain.statusPBar.Value = (iPercent / iTotalRecords) * 100
            Loop
            frmMain.statusPBar.Value = 100
        Catch ex As Exception
            writeDebug("frmCountyHunter : processCounties : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            objReader.Close()
        End Try

    End Sub
    Private Sub frmCountyHunter_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' A minimized form has no usable size, so the layout is only set when the form is normal
        ' or maximized.
        If Not Me.WindowState = FormWindowState.Minimized Then
            'Maximized or normal
            'Top Groupboxes
            DataGridView1.Top = 100
            ' The grid starts below the filter groups and keeps a 150-pixel margin in height and a
            ' 35-pixel margin in width from the form size.
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35
            ' shift records so half the controls are not covered
            'Records
            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50
            txtRecords.Top = 20
            txtRecords.Left = 10
            ' Centres the button on the text box. With a 23-pixel button and a 20-pixel box, the
            ' result is 20 - 1.5 = 18.5, which is stored as 18.
            btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5
            'Band
            groupBand.Top = 5
            ' The groups are placed left to right with 10-pixel gaps: Records at 10, Band at 140,
            ' Mode at 270, Power at 400, QSL at 560 and Operator at 700.
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10
            groupBand.Width = 120
            groupBand.Height = 50
            textBand.Top = 20
            textBand.Left = 10
            btnClearBand.Top = 20 - ((btnClearBand.Height - textBand.Height) / 2)
            btnClearBand.Left = textBand.Left + textBand.Width + 5
            'Mode
            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10
            groupMode.Width = 120
            groupMode.Height = 50
            textMode.Top = 20
            textMode.Left = 10
            btnClearMode.Top = 20 - ((btnClearMode.Height - textMode.Height) / 2)
            btnClearMode.Left = textMode.Left + textMode.Width + 5
            'Power
            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10
            groupPower.Width = 150
            groupPower.Height = 90
            textPower.Top = 20
            textPower.Left = 10
            btnClearPower.Top = 20 - ((btnClearPower.Height - textPower.Height) / 2)
            btnClearPower.Left = textPower.Left + textPower.Width + 5
            'QSL
            groupQSL.Top = 5
            groupQSL.Left = groupPower.Left + groupPower.Width + 10
            groupQSL.Width = 130
            groupQSL.Height = 90
            'Operator
            groupOperator.Top = 5
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10
            'Button
            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5
            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5
            'Set progressbar width
            frmMain.statusPBar.Width = 200
        End If
    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        ' An empty box removes the record limit, because both reader loops skip the limit test
        ' when the text equals Nothing.
        txtRecords.Text = Nothing
    End Sub

    ''' <summary>
    ''' Scans every row in the grid, so the time for each call grows with the number of rows already
    ''' shown. "USA" and "UNITED STATES" are treated as one value in both the search text and the
    ''' cells, and the match ignores case and surrounding spaces.
    ''' </summary>
    Private Function SearchExisting(ByVal col As Integer, ByVal strData As String) As Boolean
        Dim value As String = Nothing
        If UCase(strData).ToString.Trim = "UNITED STATES" Or UCase(strData).ToString.Trim = "USA" Then
            strData = "United States of America"
        End If
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            value = UCase(DataGridView1.Item(col, i).Value).ToString.Trim
            If value = "USA" Or value = "UNITED STATES" Then
                value = "United States of America"
            End If
            If UCase(value).ToString.Trim = UCase(strData).ToString.Trim Then
                'record found
                Return True
            End If
        Next
        'record not found
        Return False
    End Function

    ''' <summary>
    ''' Drops any key other than a digit or backspace by marking it handled. This keeps the text Val
    ''' can read as the record limit.
    ''' </summary>
    Private Sub txtRecords_KeyPress(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Allow only valid numbers in the string
        If ("0123456789" & vbBack).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub
    Private Sub frmCountyHunter_Load(sender As Object, e As EventArgs) Handles Me.Load
        'High light main menu
        modMain.setMainMenu("frmCountyHunter")
        ' The form is shown and maximized before the lists are filled. Resize therefore lays out
        ' the controls first, and the first selection change then works on a visible grid.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()
        Populate_Awards()
        Populate_QSLType(cmbQSLType)
        frmMain.statusDatabase.Text = statDatabase
    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        textPower.Text = Nothing
    End Sub


    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        ' Opens the link read for the list entry that was last selected.
        openWebBrowser(urlToOpen)
    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus
        'If focus lost, verify the value entered is valid, if not give error message
        Dim valBand As String = Nothing
        writeDebug("frmCountyHunter : textBand -> Lost Focus", True)
        writeDebug("frmCountyHunter : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        ' checkBand returns the band in its normal form, or "ERR". On "ERR" the typed text is left
        ' unchanged, the error is shown and the focus is not moved back.
        valBand = checkBand(textBand.Text)
        If valBand <> "ERR" Then
            'Valid band entered
            textBand.Text = valBand
            writeDebug("frmCountyHunter : textBand_LostFocus : Setting textBand value -> " & valBand, True)
        Else
            writeDebug("frmCountyHunter : textBand_LostFocus : Invalid Band Entered -> " & valBand, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub
End Class
