' Lists contacts that carry a SOTA code in an ODBC-read contacts table, with one grid row per
' distinct code. Picking an award rebuilds the grid columns and looks up that award's URL in the
' registry. The Process button runs the query, narrowed by this form's filter boxes, then fills
' the grid and drives the main form's status text and progress bar. Option Compare Text makes the
' string tests, such as the "SOTA List" cases, ignore case.
Option Compare Text

Imports System.Data.Odbc
Imports System.Data.SQLite

Public Class frmSOTA

    ''' <summary>
    ''' Only the first entry can be processed; the X-- entries fall through to the empty Case Else
    ''' branches. Setting SelectedIndex to 0 raises SelectedIndexChanged, which builds the grid
    ''' columns and loads the award URL.
    ''' </summary>
    Private Sub Populate_Awards()

        ToolTip1.SetToolTip(cmbAwards, "Awards preceded with X-- are not yet available")

        cmbAwards.Items.Add("SOTA List")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")
        cmbAwards.Items.Add("X--")

        cmbAwards.SelectedIndex = 0

    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click

        ADIFRecords = Nothing

        ' Config DataGridView based on Award selected

        configureGrid(cmbAwards.SelectedIndex)

        ' Both controls are disabled because processSOTAList calls Application.DoEvents, which
        ' would otherwise let a second click start another run on top of this one. The Finally
        ' block re-enables them even when the query throws.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

                Case "SOTA List"

                    processSOTAList()

                Case Else

            End Select
        Finally
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged
        configureGrid(cmbAwards.SelectedIndex)
        ' The award's URL is stored under a per-user registry value named after the combo text, so
        ' every X-- entry reads the same value.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\General\", cmbAwards.Text, sErr)
        btnAwardUrl.Enabled = False
        Try
            ' VB compares a string with Nothing as if it were an empty string, so the button is
            ' enabled only for a non-blank URL. If the read returns Nothing, Trim throws, the
            ' error is logged and the button stays disabled.
            If urlToOpen.Trim <> Nothing Then
                btnAwardUrl.Enabled = True
            End If
        Catch ex As Exception
            writeDebug("frmSOTA : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)
        End Try

    End Sub

    ''' <summary>
    ''' The column set follows the combo's current selection. Clearing the columns first means each
    ''' run starts from an empty grid. The column order must match the argument order of Rows.Add in
    ''' processSOTAList.
    ''' </summary>
    Private Sub configureGrid(index As Integer)

        DataGridView1.Columns.Clear()
        DataGridView1.Refresh()

        Select Case cmbAwards.Items(cmbAwards.SelectedIndex)

            Case "SOTA List"

                DataGridView1.Columns.Add("rec", "Rec #")
                DataGridView1.Columns.Add("sota", "SOTA Code")
                DataGridView1.Columns.Add("points", "Points")
                DataGridView1.Columns.Add("call", "Call Sign")
                DataGridView1.Columns.Add("band", "Band")
                DataGridView1.Columns.Add("mode", "Mode")
                DataGridView1.Columns.Add("country", "Country")
                DataGridView1.Columns.Add("date", "Date")

        End Select

    End Sub

    Private Sub processSOTAList()

        Dim strQuery As String = Nothing
        ' This total is the denominator for the progress bar.
        Dim totRecs As Long = countRecords(False)
        Dim counter As Long = 0
        Dim recCounter As Long = 0
        Dim sReader As OdbcDataReader
        Dim foundRec As Boolean = False

        ' Only rows whose SOTA column is non-empty are selected. AddFilters then appends the extra
        ' conditions it builds from this form's controls.
        strQuery = "SELECT * FROM contacts WHERE " & sotaField & " <> ''"

        strQuery &= AddFilters(Me)

        Dim cmdQuery As New OdbcCommand(strQuery, odbcConn)

        ' The query runs outside the Try, so a query error is not caught here and passes up to
        ' btnProcess_Click.
        sReader = cmdQuery.ExecuteReader()

        Try

            Do While sReader.Read()

                ' foundRec starts True for each row and is cleared by either the code check or the
                ' duplicate check.
                foundRec = True

                Dim rQSO_DATE As String = sReader.Item("COL_QSO_DATE")

                If checkSOTACode(sReader.Item(sotaField).ToString.Trim) = False Then
                    foundRec = False
                End If

                ' Column 1 is the SOTA Code column, so the first contact read for a code is shown
                ' and later contacts with that code are skipped.
                If SearchExisting(DataGridView1, 1, sReader.Item(sotaField).ToString.Trim) = True Then
                    foundRec = False
                End If

                If foundRec = True Then

                    Dim getPoints As Short = getSOTAPoints(sReader.Item(sotaField).ToString.Trim)

                    ' The Rec # value is the grid's row count taken before this row is added.
                    DataGridView1.Rows.Add(DataGridView1.Rows.Count,
                                           sReader.Item(sotaField).ToString.Trim,
                                           getPoints.ToString,
                                           sReader.Item("COL_CALL").ToString.Trim.ToUpper,
                                           UCase(sReader.Item("COL_BAND").ToString.Trim).ToUpper,
                                           sReader.Item("COL_MODE").ToString.Trim.ToUpper,
                                           sReader.Item("COL_COUNTRY").ToString.Trim,
                                           convertADIFDate(rQSO_DATE))

                    recCounter = DataGridView1.Rows.Count - 1

                    frmMain.statusRecords.Text = "Displaying " & recCounter.ToString.PadLeft(5) & " Records"

                    Application.DoEvents()

                End If

                ' A positive number in txtRecords caps the list. With 10 entered, the loop stops
                ' once the grid's row count reaches 11.
                If txtRecords.Text <> Nothing And Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                    Exit Do
                End If

                counter += 1
                ' The counter counts every row read, including skipped ones. For example, 25 of
                ' 200 gives 12.5, which VB rounds to 12 when assigning it to the integer Value.
                frmMain.statusPBar.Value = (counter / totRecs) * 100

            Loop

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The reader is closed in the Finally block, so the ODBC connection is freed even
            ' after an error.
            sReader.Close()

        End Try

    End Sub

    Private Sub frmSOTA_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Layout is done in code with fixed offsets, and it is skipped while the form is
        ' minimized.
        If Me.WindowState <> FormWindowState.Minimized Then

            DataGridView1.Top = 100
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35

            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50

            txtRecords.Top = 20
            txtRecords.Left = 10

            ' This centres the button vertically on the text box. A 23-pixel button beside a
            ' 20-pixel box gives 20 - 1.5 = 18.5, which VB rounds to 18.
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

            btnProcess.Top = cmbAwards.Top - ((btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            frmMain.statusPBar.Width = 200

        End If

    End Sub

    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        txtRecords.Text = Nothing
    End Sub

    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only digits and backspace are accepted, so Val in processSOTAList sees a plain number or
        ' an empty box.
        If ("0123456789" & ChrW(Keys.Back)).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If
    End Sub

    Private Sub frmSOTA_Load(sender As Object, e As EventArgs) Handles Me.Load

        setMainMenu("sota")

        ' The form is shown before it is maximized, and Populate_Awards runs last so its selection
        ' event can build the grid.
        Show()

        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' The operator list is stored separated by "|". It is split onto separate lines for the
        ' text box.
        textOperator.Text = operatorList.Replace("|", vbCrLf)

        Populate_Awards()

        frmMain.statusDatabase.Text = statDatabase

    End Sub

    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click

        textPower.Text = Nothing

    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click

        openWebBrowser(urlToOpen)

    End Sub

    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus

        Dim checkedBand As String

        writeDebug("frmSOTA : textBand -> Lost Focus", True)
        writeDebug("frmSOTA : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)
        checkedBand = checkBand(textBand.Text)
        ' checkBand returns the normalized band, or "ERR" when the entry is invalid. An invalid
        ' entry is left in the box as typed and reported.
        If checkedBand <> "ERR" Then
            textBand.Text = checkedBand
            writeDebug("frmSOTA : textBand_LostFocus : Setting textBand value -> " & checkedBand, True)
        Else
            writeDebug("frmSOTA : textBand_LostFocus : Invalid Band Entered -> " & checkedBand, True)
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub
End Class
