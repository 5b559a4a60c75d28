' Drives an IOTA award report form: the award picked in cmbAwards decides which grid columns
' configureGrid builds and which report routine btnProcess_Click runs. The world and continent
' reports query the contacts table over odbcConn and add one row per distinct valid reference, up
' to the txtRecords limit. The claim reports need configureGrid to have preloaded one row per
' island from text files under datapath. They then scan the log and fill the first empty matching
' row, and the World Diploma report also writes per-continent totals. Progress goes to frmMain's
' status bar, with Application.DoEvents keeping the form responsive meanwhile.
Option Compare Text

Imports System.IO

''' <summary>
''' DataGridView1 is the only store of results: every routine reads and writes it by column index,
''' so the column order configureGrid sets for each award has to match the indexes those routines
''' use.
''' </summary>
Public Class frmIOTA

    '********************************************
    ' POPULATE AWARD COMBO BOX
    '********************************************
    Private Sub Populate_Awards()

        ' btnProcess_Click and configureGrid choose their branch by this exact item text, and
        ' cmbAwards_SelectedIndexChanged uses it as a registry value name, so an item renamed here
        ' must be renamed there too; the order only decides which award shows first.
        cmbAwards.Items.Add("IOTA ISLANDS OF THE WORLD")
        cmbAwards.Items.Add("IOTA AFRICA")
        cmbAwards.Items.Add("IOTA ANTARCTICA")
        cmbAwards.Items.Add("IOTA ASIA")
        cmbAwards.Items.Add("IOTA EUROPE")
        cmbAwards.Items.Add("IOTA NORTH AMERICA")
        cmbAwards.Items.Add("IOTA OCEANIA")
        cmbAwards.Items.Add("IOTA SOUTH AMERICA")
        cmbAwards.Items.Add("IOTA ARCTIC ISLES")
        cmbAwards.Items.Add("IOTA BRITISH ISLES")
        cmbAwards.Items.Add("IOTA WEST INDIES")
        cmbAwards.Items.Add("IOTA WORLD DIPLOMA")

        ' Moving the selection from none to index 0 raises SelectedIndexChanged, so this one
        ' assignment runs configureGrid, configureSettings and the URL lookup for the first award
        ' while the form loads.
        cmbAwards.SelectedIndex = 0

    End Sub

    '************************************
    ' RUN SELECTED REPORT
    '************************************
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click

        ' Runs the report for the selected award: it clears the shared export list, rebuilds the
        ' grid, locks the two controls, then calls exactly one process routine chosen by the item
        ' text.
        writeDebug("frmIOTA : btnProcess -> Clicked", True)
        writeDebug("frmIOTA : btnProcess_Click : Award Selected -> " & cmbAwards.Items.Item(cmbAwards.SelectedIndex), True)

        ' ADIFRecords is set to Nothing at the start of every run, before any claim routine calls
        ' addToExport.
        ADIFRecords = Nothing

        writeDebug("frmIOTA : btnProcess_Click : Execute -> configureGrid", True)
        ' Must come before the dispatch: it empties the grid, which the SearchExisting duplicate
        ' test in the continent reports counts on, and for the claim awards it loads the island
        ' rows those routines fill in.
        configureGrid()

        ' The report routines call Application.DoEvents, so clicks are processed mid-run; with
        ' these two disabled, a second click or an award change cannot start another run or call
        ' configureGrid and wipe the grid being filled.
        btnProcess.Enabled = False
        cmbAwards.Enabled = False
        Try
            ' Exit Sub inside the Try still runs the Finally, so the controls come back on every
            ' branch. The first eight branches compare the item as it stands and the last four
            ' lower-case it first; both forms match the upper-case items that Populate_Awards
            ' adds.
            If cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA ISLANDS OF THE WORLD" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAiotw", True)
                processIOTAiotw()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA AFRICA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAAfrica", True)
                processIOTAAfrica()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA ANTARCTICA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAAntartica", True)
                processIOTAAntartica()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA ASIA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAAsia", True)
                processIOTAAsia()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA EUROPE" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAEurope", True)
                processIOTAEurope()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA NORTH AMERICA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTANa", True)
                processIOTANa()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA OCEANIA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAOceania", True)
                processIOTAOceania()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex) = "IOTA SOUTH AMERICA" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTASa", True)
                processIOTASa()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota arctic isles" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAArcticIsle", True)
                processIOTAArcticIsle()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota british isles" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTABritishIsle", True)
                processIOTABritishIsle()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota west indies" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processWestIndies", True)
                processIOTAWestIndies()
                Exit Sub

            ElseIf cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota world diploma" Then

                writeDebug("frmIOTA : btnProcess_Click : Execute -> processIOTAWorldDiploma", True)
                processIOTAWorldDiploma()
                Exit Sub

            End If
        Finally
            ' Runs on normal exit and when a report routine throws; with no Catch here, the
            ' exception still leaves this handler once the controls are re-enabled.
            btnProcess.Enabled = True
            cmbAwards.Enabled = True
        End Try

    End Sub

    '************************************
    ' SELECTED AWARD CHANGED
    '************************************
    Private Sub cmbAwards_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAwards.SelectedIndexChanged

        ' Fires on every selection change, including the first one set by Populate_Awards: it
        ' rebuilds the grid for the new award, resets the filters and looks up the award's web
        ' page.
        writeDebug("frmIOTA : cmbAwards -> Changed", True)

        writeDebug("frmIOTA : cmbAwards_SelectedIndexChanged : Execute -> configureGrid", True)
        configureGrid()

        writeDebug("frmIOTA : cmbAwards_SelectedIndexChanged : Execute -> configureSettings", True)
        ' Filters go back to their defaults on each award change, so band, limit or QSL choices
        ' made for one award do not carry over to the next.
        configureSettings()

        writeDebug("frmIOTA : cmbAwards_SelectedIndexChanged : urlToOpen -> Read award URL from system registry", True)
        ' The combo's display text is the value name read under the current user's award URL key;
        ' the result stays in urlToOpen for btnAwardUrl_Click until the next change.
        urlToOpen = ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Award Urls\IOTA\", cmbAwards.Text, sErr)
        writeDebug("frmIOTA : cmbAwards_SelectedIndexChanged : urlToOpen -> " & urlToOpen, True)
        ' Disabled first so that an award with no URL, or a failed lookup, leaves the button off.
        btnAwardUrl.Enabled = False

        Try

            ' If urlToOpen is Nothing, Trim throws a NullReferenceException; the Catch only logs
            ' it and the button stays disabled.
            If urlToOpen.Trim <> vbNullString Then

                btnAwardUrl.Enabled = True

            End If

        Catch ex As Exception

            writeDebug("frmIOTA : cmbAwards_SelectedIndexChanged : Error -> " & ex.Message, True)

        End Try

    End Sub

    '************************************
    ' POPULATE DATA GRID
    '************************************
    Private Sub configureGrid()

        ' Rebuilds the grid for the selected award. Islands of the World and the fallback at the
        ' end build the same eight empty columns used by the continent reports; the four claim
        ' awards get seven columns plus preloaded island rows read from text files under datapath.
        ' Every branch ends in Exit Sub, so exactly one layout is built.
        writeDebug("frmIOTA : configureGrid -> Started", True)

        ' If the form is not already maximized this raises Resize, and frmIOTA_Resize then sizes
        ' the grid to the new window.
        Me.WindowState = FormWindowState.Maximized

        'Clear out data grid view columns and rows
        DataGridView1.Columns.Clear()
        ' Clearing the columns also drops every row, so the grid starts empty for each award and
        ' each run.
        DataGridView1.Refresh()

        ' In this layout Rec # is index 0 and the reference index 1, the column SearchExisting
        ' checks for duplicates; the Rows.Add calls in the list routines pass their values in this
        ' order.
        If cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota islands of the world" Then

            writeDebug("frmIOTA : configureGrid -> Populate IOTA Islands of the World", True)

            DataGridView1.Columns.Add("rec", "Rec #")
            DataGridView1.Columns.Add("iota", "IOTA")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("timeon", "Time On")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("island", "Island Name")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")

            Exit Sub

        End If

        ' In the claim layout the reference is at index 0 and Date at index 2; the claim routines
        ' treat an empty Date cell as an island not yet claimed, so these indexes must stay fixed.
        If cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota arctic isles" Then

            writeDebug("frmIOTA : configureGrid -> Populate IOTA Artic Isles", True)

            DataGridView1.Columns.Add("iota", "IOTA")
            DataGridView1.Columns.Add("group", "Island Group")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("timeon", "Time On")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")

            ' With no list file the grid keeps its columns but gets no rows, and
            ' processIOTAArcticIsle then has nothing to fill.
            If Not File.Exists(datapath & "\iotaarcticisles.txt") Then

                writeDebug("frmIOTA : configureGrid : Error -> File iotaarcticisles.txt does not exist!", True)
                Exit Sub

            End If

            Try

                Dim strArray As String()
                Dim objReader As New System.IO.StreamReader(datapath & "\iotaarcticisles.txt")

                Do While objReader.Peek <> -1

                    ' Each line is split on commas: field 0 becomes the reference and field 1 the
                    ' island group, and any further fields are ignored. A line with no comma, a
                    ' blank one included, has no field 1, so the exception stops the load there
                    ' while the rows already added stay.
                    strArray = objReader.ReadLine.Split(CChar(","))

                    ' The five empty strings leave Date, Time On, Call Sign, Band and Mode blank;
                    ' the empty Date is what marks the row as unclaimed.
                    DataGridView1.Rows.Add(strArray(0), strArray(1), "", "", "", "", "")

                Loop

            Catch ex As Exception

                ' Only logged: the grid keeps the rows read so far and the report can still run
                ' against them.
                writeDebug("frmIOTA : configureGrid : Error -> " & ex.Message, True)

            End Try

            Exit Sub

        End If

        If cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota british isles" Then

            writeDebug("frmIOTA : configureGrid -> Populate IOTA British Isles", True)

            DataGridView1.Columns.Add("iota", "IOTA")
            DataGridView1.Columns.Add("group", "Island Group")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("timeon", "Time On")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")

            ' Same file-driven load as the Arctic branch, from iotabritishisles.txt; a missing
            ' file again leaves a grid with headers only.
            If Not File.Exists(datapath & "\iotabritishisles.txt") Then

                writeDebug("frmIOTA : configureGrid : Error -> File iotabritishisles.txt does not exist!", True)
                Exit Sub

            End If

            Try

                Dim strArray As String()
                Dim objReader As New System.IO.StreamReader(datapath & "\iotabritishisles.txt")

                Do While objReader.Peek <> -1

                    ' Lines are read as reference then group; text after a second comma is
                    ' dropped.
                    strArray = objReader.ReadLine.Split(CChar(","))

                    DataGridView1.Rows.Add(strArray(0), strArray(1), "", "", "", "", "")

                Loop

            Catch ex As Exception

                writeDebug("frmIOTA : configureGrid : Error -> " & ex.Message, True)

            End Try

            Exit Sub

        End If

        If cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota west indies" Then

            writeDebug("frmIOTA : configureGrid -> Populate IOTA West Indies", True)

            DataGridView1.Columns.Add("iota", "IOTA")
            DataGridView1.Columns.Add("group", "Island Group")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("timeon", "Time On")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")

            ' The West Indies list comes from iotawestindies.txt in the same way, and
            ' processIOTAWestIndies fills its rows.
            If Not File.Exists(datapath & "\iotawestindies.txt") Then

                writeDebug("frmIOTA : configureGrid : Error -> File iotawestindies.txt does not exist!", True)
                Exit Sub

            End If

            Try

                Dim strArray As String()
                Dim objReader As New System.IO.StreamReader(datapath & "\iotawestindies.txt")

                Do While objReader.Peek <> -1

                    strArray = objReader.ReadLine.Split(CChar(","))

                    ' Rows are added in file order, so the claim grid follows the file's order,
                    ' not the log's.
                    DataGridView1.Rows.Add(strArray(0), strArray(1), "", "", "", "", "")

                Loop

            Catch ex As Exception

                writeDebug("frmIOTA : configureGrid : Error -> " & ex.Message, True)

            End Try

            Exit Sub

        End If

        ' The World Diploma grid stacks seven continent blocks, each loaded by addIslands from its
        ' own file.
        If cmbAwards.Items.Item(cmbAwards.SelectedIndex).ToString.ToLower = "iota world diploma" Then

            writeDebug("frmIOTA : configureGrid -> Populate IOTA World Diploma", True)

            DataGridView1.Columns.Add("iota", "IOTA")
            DataGridView1.Columns.Add("group", "Island Group")
            DataGridView1.Columns.Add("date", "Date")
            DataGridView1.Columns.Add("timeon", "Time On")
            DataGridView1.Columns.Add("call", "Call Sign")
            DataGridView1.Columns.Add("band", "Band")
            DataGridView1.Columns.Add("mode", "Mode")

            ' Each block is its island rows, then a marker row whose first cell reads the
            ' continent code plus ' Totals', then an empty row. processIOTAWorldDiploma finds each
            ' marker by its exact text and writes the counts into the row directly below, so
            ' marker and empty row must stay adjacent and the text must match.
            addIslands("iota-af.txt")

            ' The marker row has text in the Date column, so the empty-Date test in
            ' processIOTAWorldDiploma never treats it as an island to claim.
            DataGridView1.Rows.Add("AF Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            ' This empty row receives the island count, worked count and percentage. Its reference
            ' cell is empty while the query requires a non-empty COL_IOTA, so no contact can match
            ' it.
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            ' A spacer between blocks; the SA block below has only the totals row after its
            ' marker.
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-an.txt")

            DataGridView1.Rows.Add("AN Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-as.txt")

            DataGridView1.Rows.Add("AS Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-eu.txt")

            DataGridView1.Rows.Add("EU Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-na.txt")

            DataGridView1.Rows.Add("NA Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-oc.txt")

            DataGridView1.Rows.Add("OC Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            addIslands("iota-sa.txt")

            DataGridView1.Rows.Add("SA Totals", "Islands", "Worked", "Pct Worked", "", "", "")
            DataGridView1.Rows.Add("", "", "", "", "", "", "")

            Exit Sub

        End If

        ' Reached for every award not handled above, which covers the seven continent reports; the
        ' layout matches the Islands of the World one.
        writeDebug("frmIOTA : configureGrid -> Populate Columns", True)

        DataGridView1.Columns.Add("rec", "Rec #")
        DataGridView1.Columns.Add("iota", "IOTA")
        DataGridView1.Columns.Add("date", "Date")
        DataGridView1.Columns.Add("timeon", "Time On")
        DataGridView1.Columns.Add("call", "Call Sign")
        DataGridView1.Columns.Add("island", "Island Name")
        DataGridView1.Columns.Add("band", "Band")
        DataGridView1.Columns.Add("mode", "Mode")

    End Sub

    '************************************
    ' POPULATE SETTINGS
    '************************************
    Private Sub configureSettings()

        ' Defaults applied on every award change: band HF, a limit of 100 rows, QSL received
        ' checked and the second QSL type. Index 1 needs at least two items in cmbQSLType, which
        ' frmIOTA_Load fills before Populate_Awards first raises the change.
        writeDebug("frmIOTA : configureSettings -> Started", True)

        textBand.Text = "HF"
        txtRecords.Text = "100"

        chkQSL_RCVD.Checked = True
        cmbQSLType.SelectedIndex = 1

    End Sub

    '************************************
    ' RUN IOTA ISLANDS OF THE WORLD
    '************************************
    Private Sub processIOTAiotw()

        ' Lists one row per distinct IOTA reference in the log, kept only when checkIOTAId accepts
        ' it and stopped by the txtRecords limit. The seven continent routines below run the same
        ' loop and differ in the reference prefix, the date comparison and whether errors are
        ' logged.
        writeDebug("frmIOTA : processIOTAiotw -> Started", True)

        Dim strSQL As String = vbNullString
        ' Used only to scale the progress bar.
        Dim totalRecords As Long = CLng(countRecords(False))
        Dim qsoCntr As Long = 0         ' QSO Counter
        Dim nRowCounter As Long = 0

        ' FIND ALL RECORDS WITH IOTA DATA
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA <> '' AND COL_QSO_DATE > 19451115"
        ' Any non-empty reference qualifies here; the date test is a strict greater-than, so a
        ' contact dated exactly on the cutoff value is left out, while six of the seven continent
        ' routines use >=. AddFilters(Me) appends further conditions built from this form.
        strSQL = strSQL & AddFilters(Me)
        ' Sorting by reference makes the grid come out in reference order and groups each
        ' reference's contacts, so the first one read for a reference is the one shown; the order
        ' among contacts of one reference is left to the database.
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAiotw : SQL String -> " & strSQL, True)

        ' The reader is opened before the Try, so a failing query is not caught here; it leaves
        ' through btnProcess_Click after the controls are re-enabled.
        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False  ' Has IOTA Id Check been performed

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAiotw : Execute -> checkIOTAId", True)
                ' Only references that checkIOTAId accepts can become rows; the duplicate test
                ' below can turn the flag off but never back on.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                Dim dateUsed As String = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                Dim timeUsed As String = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' Column 1 holds the reference, so SearchExisting rejects one already shown.
                    ' Example: three contacts for one reference produce one row, taken from the
                    ' first of them read.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    ' Rec # is the grid's row count just before the add; Island Name stays empty
                    ' in this report.
                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    ' nRowCounter is the row count after the add minus one. DoEvents repaints the
                    ' status text and grid while the loop is still running.
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' Checked after every record, added or not. Empty text or a value of 0 means
                    ' no limit. Example: with 100 the loop ends once Rows.Count reaches 101.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Dividing two Longs with / gives a Double and CInt rounds halves to even: 37 of
                ' 200 records is 18.5, shown as 18.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            ' Set to 100 on any normal end, including when the row limit ended the loop early.
            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            writeDebug("frmIOTA : processIOTAiotw : Error -> " & ex.Message, True)
            ' This routine logs the error as well as showing it; the continent routines only show
            ' it. Rows added before the error stay in the grid.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The Finally closes the reader whether the loop ends, breaks on the limit or throws.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA AFRICA REPORT
    '************************************
    Private Sub processIOTAAfrica()

        ' Africa report: the same one-row-per-reference listing, limited to references that start
        ' with AF.
        writeDebug("frmIOTA : processIOTAAfrica -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        ' Reused across records; each record overwrites both before they are converted.
        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH AF%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'AF%' AND COL_QSO_DATE > 19451115"
        ' LIKE 'AF%' keeps references beginning with AF. Like the world list this uses a strict >
        ' on the date, so a contact dated exactly on the cutoff is excluded here but included by
        ' the other continents.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAAfrica : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAAfrica : Execute -> checkIOTAId", True)
                ' A reference that passes the AF prefix can still be rejected by checkIOTAId.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' Same duplicate rule: a reference already in column 1 means this contact adds
                    ' no row.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    ' Values follow the eight-column layout built by configureGrid's fallback
                    ' branch.
                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' Example: a limit of 50 stops the loop as soon as Rows.Count exceeds 50,
                    ' tested after each record.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: after 150 of 600 records, 150 / 600 * 100 = 25, so the bar shows 25.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' No writeDebug call here, so the error appears only in the message box.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' Closed on every exit from the Try, as in the other list routines.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA ANTARCTICA REPORT
    '************************************
    Private Sub processIOTAAntartica()

        ' Antarctica report for references starting with AN; unlike Africa its date test is >=, so
        ' a contact dated exactly on the cutoff value is included.
        writeDebug("frmIOTA : processIOTAAntartica -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH AN%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'AN%' AND COL_QSO_DATE >= 19451115"
        ' The continent prefix and date test sit in the WHERE clause; AddFilters(Me) adds the
        ' form's own criteria after them.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAAntartica : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAAntartica : Execute -> checkIOTAId", True)
                ' checkIOTAId decides validity for AN references just as it does for every other
                ' continent.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' SearchExisting scans column 1 of the whole grid, so only the first contact
                    ' read for each AN reference is listed.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    ' Rec # numbers rows by grid position at the time of the add.
                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' The limit counts grid rows, not records read, so skipped duplicates do not
                    ' use it up.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 1 of 3 records is 33.33, which CInt turns into 33.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' A failure reading a row ends the run here; rows already listed stay visible.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The reader is closed even when the message box path is taken.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA ASIA REPORT
    '************************************
    Private Sub processIOTAAsia()

        ' Asia report for references starting with AS, with the inclusive date test.
        writeDebug("frmIOTA : processIOTAAsia -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH AS%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'AS%' AND COL_QSO_DATE >= 19451115"
        ' ORDER BY below keeps each AS reference's contacts together, so the grid comes out sorted
        ' by reference.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAAsia : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAAsia : Execute -> checkIOTAId", True)
                ' The flag now holds checkIOTAId's verdict for this AS reference.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' Duplicates are detected by reference text in column 1, after trimming.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' Example: a limit of 10 stops the loop once the grid holds more than 10 rows.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 2 of 3 records is 66.67, which CInt turns into 67.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' Errors here are shown but not written to the debug log.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The reader closes whether the loop finishes or throws.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA EUROPE REPORT
    '************************************
    Private Sub processIOTAEurope()

        ' Europe report for references starting with EU, with the inclusive date test.
        writeDebug("frmIOTA : processIOTAEurope -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH EU%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'EU%' AND COL_QSO_DATE >= 19451115"
        ' The query returns every EU contact; deduplication happens in the grid, not in SQL.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAEurope : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAEurope : Execute -> checkIOTAId", True)
                ' checkIOTAId's result replaces the True set above for every record.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' The first EU contact read for a reference wins; later ones only advance the
                    ' progress bar.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' With txtRecords empty this block is skipped entirely, so every EU reference
                    ' is listed.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 1 of 8 records is 12.5, which CInt rounds to even, giving 12.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' The message shows the exception text only; the debug log is not updated.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' Closing here releases the reader before the controls are re-enabled in
            ' btnProcess_Click.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA NORTH AMERICA REPORT
    '************************************
    Private Sub processIOTANa()

        ' North America report for references starting with NA, with the inclusive date test.
        writeDebug("frmIOTA : processIOTANa -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH NA%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'NA%' AND COL_QSO_DATE >= 19451115"
        ' AddFilters(Me) narrows the NA query further with this form's criteria.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTANa : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTANa : Execute -> checkIOTAId", True)
                ' Validity of each NA reference comes from checkIOTAId alone, before the duplicate
                ' test.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' SearchExisting turns the flag off for an NA reference already listed.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' Val reads only leading digits, so the limit follows the number at the start
                    ' of txtRecords.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 5 of 8 records is 62.5, which CInt rounds to even, giving 62.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' Shown without logging, like the other continent routines.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The reader is closed in every case.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA OCEANIA REPORT
    '************************************
    Private Sub processIOTAOceania()

        ' Oceania report for references starting with OC, with the inclusive date test.
        writeDebug("frmIOTA : processIOTAOceania -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH OC%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'OC%' AND COL_QSO_DATE >= 19451115"
        ' The OC prefix test is done by the database through LIKE.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTAOceania : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTAOceania : Execute -> checkIOTAId", True)
                ' checkIOTAId filters OC references before any grid lookup.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' Rejected duplicates still advance the progress count below.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' The limit check sits after the add, so the row that passes the limit is the
                    ' last one shown.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 3 of 8 records is 37.5, which CInt rounds to even, giving 38.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' Rows listed before the failure remain in the grid.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' The reader is closed even after an exception.
            odbcReader.Close()

        End Try

    End Sub

    '************************************
    ' RUN IOTA SOUTH AMERICA REPORT
    '************************************
    Private Sub processIOTASa()

        ' South America report for references starting with SA, with the inclusive date test.
        writeDebug("frmIOTA : processIOTASa -> Started", True)

        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        Dim dateUsed As String = vbNullString
        Dim timeUsed As String = vbNullString

        ' FIND ALL RECORDS WITH SA%
        strSQL = "SELECT * FROM contacts WHERE COL_IOTA LIKE 'SA%' AND COL_QSO_DATE >= 19451115"
        ' The SA prefix and date test come first; the form's filters are appended after them.
        strSQL = strSQL & AddFilters(Me)
        strSQL = strSQL & " ORDER BY COL_IOTA"

        writeDebug("frmIOTA : processIOTASa : SQL String -> " & strSQL, True)

        Dim odbcCmd As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader As Odbc.OdbcDataReader = odbcCmd.ExecuteReader()

        Dim isValid As Boolean = False

        Try

            While odbcReader.Read()

                isValid = True

                ' CHECK FOR VALID IOTA ID
                writeDebug("frmIOTA : processIOTASa : Execute -> checkIOTAId", True)
                ' Only SA references that checkIOTAId accepts can reach the grid.
                isValid = checkIOTAId(odbcReader("COL_IOTA").ToString.Trim)

                ' SET DATE
                dateUsed = CStr(odbcReader("COL_QSO_DATE"))

                ' SET TIME ON
                timeUsed = CStr(odbcReader("COL_TIME_ON"))

                ' CHECK FOR DUPLICATE
                If SearchExisting(DataGridView1, 1, odbcReader("COL_IOTA").ToString.Trim) Then
                    ' The duplicate test uses the trimmed reference, matching the trimmed value
                    ' stored in column 1.
                    isValid = False
                End If

                ' ADD TO DATA GRID
                If isValid Then

                    DataGridView1.Rows.Add(
                    DataGridView1.Rows.Count,
                    odbcReader("COL_IOTA").ToString.Trim,
                    convertADIFDate(dateUsed),
                    convertADIFTime(timeUsed),
                    odbcReader("COL_CALL").ToString.Trim.ToUpper,
                    "",
                    UCase(odbcReader("COL_BAND").ToString.Trim).ToUpper,
                    odbcReader("COL_MODE").ToString.Trim.ToUpper)

                    ' UPDATE RECORD COUNT
                    nRowCounter = DataGridView1.Rows.Count - 1
                    frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                    Application.DoEvents()

                End If

                ' BREAK OUT IF RECORDS FIELD CONTAINS A VALUE
                If txtRecords.Text <> vbNullString Then
                    ' An empty limit box lets the loop read every SA record.
                    If Val(txtRecords.Text) > 0 And DataGridView1.Rows.Count > Val(txtRecords.Text) Then
                        Exit While
                    End If
                End If

                ' UPDATE PROGRESS BAR
                qsoCntr += 1
                ' Example: 7 of 8 records is 87.5, which CInt rounds to even, giving 88.
                frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

            End While

            frmMain.statusPBar.Value = 100

        Catch ex As Exception

            ' Error text is shown to the user only.
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally

            ' Closes the reader on all paths.
            odbcReader.Close()

        End Try

    End Sub


    '************************************
    ' RUN IOTA BRITISH ISLANDS (CLAIM)
    '************************************
    Private Sub processIOTABritishIsle()
        ' Claims British Isles islands: it scans the filtered log and, for each contact
        ' checkIOTABritishIsles accepts, fills the first preloaded row with the same reference
        ' whose Date is still empty. It relies on configureGrid having loaded the island list and
        ' does not apply the txtRecords limit.
        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        ' No ORDER BY and no date cutoff: any contact with a call and a reference is read, and the
        ' order the database returns rows in decides which contact claims each island.
        strSQL = "SELECT * FROM contacts WHERE COL_CALL <> '' AND COL_IOTA <> ''"
        strSQL = strSQL & AddFilters(Me)

        writeDebug("frmIOTA : processIOTABritishIsle : Sql String -> " & strSQL, True)

        Dim odbcCmd2 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader2 As Odbc.OdbcDataReader = odbcCmd2.ExecuteReader()

        Dim isValid As Boolean = False

        While odbcReader2.Read()

            isValid = True

            ' SET DATE
            Dim dateUsed As String = CStr(odbcReader2("COL_QSO_DATE"))

            ' SET TIME ON
            Dim timeUsed As String = CStr(odbcReader2("COL_TIME_ON"))

            writeDebug("frmIOTA : processIOTABritishIsle : Execute -> checkIOTABritishIsles", True)
            ' Contacts outside the British Isles set still advance the progress bar but never
            ' reach the grid scan.
            If checkIOTABritishIsles(odbcReader2("COL_IOTA").ToString.Trim) = False Then
                isValid = False
            End If

            writeDebug("frmIOTA : processIOTABritishIsle : Add Record -> " & isValid.ToString, True)

            ' CHECK FOR DUPLICATE
            If isValid = True Then

                Try

                    ' The scan stops one row short of RowCount, leaving out the grid's last row.
                    For i As Integer = 0 To DataGridView1.RowCount - 2

                        ' The list reference is trimmed and then compared without case against the
                        ' trimmed log value, so a reference logged in lower case still matches its
                        ' list entry.
                        Dim iota As String = DataGridView1.Item(0, i).Value.ToString.Trim

                        writeDebug("frmIOTA : processIOTABritishIsle : Check grid to data -> " & iota & "|" & odbcReader2("COL_IOTA").ToString, True)

                        ' Determine if IOTA has been worked on Band, Mode and Date
                        If iota.ToLower = odbcReader2("COL_IOTA").ToString.ToLower.Trim And DataGridView1.Item(2, i).Value.ToString.Trim = vbNullString Then

                            writeDebug("frmIOTA : processIOTABritishIsle : Match? -> YES", True)

                            ' Only the contact that actually fills a row goes to addToExport, so
                            ' the export gets one primary key per claimed island.
                            addToExport(odbcReader2("COL_PRIMARY_KEY").ToString)

                            ' Date, Time On, Call Sign, Band and Mode go into indexes 2 to 6 of
                            ' the claim layout; filling Date is what marks the row as claimed for
                            ' later contacts.
                            DataGridView1.Item(2, i).Value = convertADIFDate(dateUsed)
                            DataGridView1.Item(3, i).Value = convertADIFTime(timeUsed)
                            DataGridView1.Item(4, i).Value = odbcReader2("COL_CALL").ToString.Trim
                            DataGridView1.Item(5, i).Value = odbcReader2("COL_BAND").ToString.Trim
                            DataGridView1.Item(6, i).Value = odbcReader2("COL_MODE").ToString.Trim

                            ' Counts claimed islands, not contacts read.
                            nRowCounter = nRowCounter + 1
                            frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                            Application.DoEvents()

                            ' Exit For limits each contact to one row. If the list holds a
                            ' reference twice, the second row waits for a later contact with the
                            ' same reference.
                            Exit For

                        Else
                            writeDebug("frmIOTA : processIOTABritishIsle : Match? -> NO", True)
                        End If

                    Next

                Catch ex As Exception
                    ' An error abandons the grid scan for this contact only; the While loop moves
                    ' on to the next record.
                    writeDebug("frmIOTA : processIOTABritishIsle : Error -> " & ex.Message, True)
                End Try

            End If

            ' UPDATE PROGRESS BAR
            qsoCntr += 1
            ' Example: the 300th of 1200 records sets the bar to 25.
            frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

        End While

        ' Completion is shown only once every record has been read.
        frmMain.statusPBar.Value = 100
        ' The reader is closed only after the full scan.
        odbcReader2.Close()

        writeDebug("frmIOTA : processIOTABritishIsle -> Complete", True)

    End Sub

    '************************************
    ' RUN IOTA ARCTIC ISLE CLAIM
    '************************************
    Private Sub processIOTAArcticIsle()

        ' Arctic claim: the same fill-the-first-empty-row pattern as the British Isles claim,
        ' using checkIOTAArcticIsles and the rows loaded from iotaarcticisles.txt.
        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        ' Every contact with a call and a reference is read; the Arctic test happens in code, not
        ' in SQL.
        strSQL = "SELECT * FROM contacts WHERE COL_CALL <> '' AND COL_IOTA <> ''"
        strSQL = strSQL & AddFilters(Me)

        writeDebug("frmIOTA : processIOTAArcticIsle : Sql String -> " & strSQL, True)

        Dim odbcCmd2 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader2 As Odbc.OdbcDataReader = odbcCmd2.ExecuteReader()

        Dim isValid As Boolean = False

        While odbcReader2.Read()

            isValid = True

            ' SET DATE
            Dim dateUsed As String = CStr(odbcReader2("COL_QSO_DATE"))

            ' SET TIME ON
            Dim timeUsed As String = CStr(odbcReader2("COL_TIME_ON"))

            writeDebug("frmIOTA : processIOTAArcticIsle : Execute -> checkIOTABritishIsles", True)
            ' Only references checkIOTAArcticIsles accepts go on to the grid scan.
            If checkIOTAArcticIsles(odbcReader2("COL_IOTA").ToString.Trim) = False Then
                isValid = False
            End If

            writeDebug("frmIOTA : processIOTAArcticIsle : Add Record -> " & isValid.ToString, True)

            ' CHECK FOR DUPLICATE
            If isValid = True Then

                Try

                    ' Each accepted contact walks the preloaded rows from the top until one
                    ' matches.
                    For i As Integer = 0 To DataGridView1.RowCount - 2

                        Dim iota As String = DataGridView1.Item(0, i).Value.ToString.Trim

                        writeDebug("frmIOTA : processIOTAArcticIsle : Check grid to data -> " & iota & "|" & odbcReader2("COL_IOTA").ToString, True)

                        ' Determine if IOTA has been worked on Band, Mode and Date
                        If iota.ToLower = odbcReader2("COL_IOTA").ToString.ToLower.Trim And DataGridView1.Item(2, i).Value.ToString.Trim = vbNullString Then

                            writeDebug("frmIOTA : processIOTAArcticIsle : Match? -> YES", True)

                            ' One primary key is exported per Arctic island claimed.
                            addToExport(odbcReader2("COL_PRIMARY_KEY").ToString)

                            ' These writes make the row's Date non-empty, so later contacts for
                            ' the same reference skip it.
                            DataGridView1.Item(2, i).Value = convertADIFDate(dateUsed)
                            DataGridView1.Item(3, i).Value = convertADIFTime(timeUsed)
                            DataGridView1.Item(4, i).Value = odbcReader2("COL_CALL").ToString.Trim
                            DataGridView1.Item(5, i).Value = odbcReader2("COL_BAND").ToString.Trim
                            DataGridView1.Item(6, i).Value = odbcReader2("COL_MODE").ToString.Trim

                            ' Counts filled rows, shown in frmMain's status text.
                            nRowCounter = nRowCounter + 1
                            frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                            Application.DoEvents()

                            ' Stops after the first row filled, so one contact claims at most one
                            ' island.
                            Exit For

                        Else
                            writeDebug("frmIOTA : processIOTAArcticIsle : Match? -> NO", True)
                        End If

                    Next

                Catch ex As Exception
                    ' Logged only; the next record is still processed.
                    writeDebug("frmIOTA : processIOTAArcticIsle : Error -> " & ex.Message, True)
                End Try

            End If

            ' UPDATE PROGRESS BAR
            qsoCntr += 1
            ' Progress counts every record read, matched or not.
            frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

        End While

        frmMain.statusPBar.Value = 100
        ' Reader closed once the scan completes.
        odbcReader2.Close()

        writeDebug("frmIOTA : processIOTAArcticIsle -> Complete", True)

    End Sub

    '************************************
    ' RUN IOTA WEST INDIES
    '************************************
    Private Sub processIOTAWestIndies()

        ' West Indies claim: the same pattern again, with checkIOTAWestIndies and the rows loaded
        ' from iotawestindies.txt.
        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        ' No ordering, so the database's row order decides which contact fills each island.
        strSQL = "SELECT * FROM contacts WHERE COL_CALL <> '' AND COL_IOTA <> ''"
        strSQL = strSQL & AddFilters(Me)

        writeDebug("frmIOTA : processIOTAWestIndies : Sql String -> " & strSQL, True)

        Dim odbcCmd2 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader2 As Odbc.OdbcDataReader = odbcCmd2.ExecuteReader()

        Dim isValid As Boolean = False

        While odbcReader2.Read()

            isValid = True

            ' SET DATE
            Dim dateUsed As String = CStr(odbcReader2("COL_QSO_DATE"))

            ' SET TIME ON
            Dim timeUsed As String = CStr(odbcReader2("COL_TIME_ON"))

            writeDebug("frmIOTA : processIOTAWestIndies : Execute -> checkIOTABritishIsles", True)
            ' Contacts that checkIOTAWestIndies rejects are counted for progress only.
            If checkIOTAWestIndies(odbcReader2("COL_IOTA").ToString.Trim) = False Then
                isValid = False
            End If

            writeDebug("frmIOTA : processIOTAWestIndies : Add Record -> " & isValid.ToString, True)

            ' CHECK FOR DUPLICATE
            If isValid = True Then

                Try

                    ' Scans the preloaded list rows for an unclaimed match.
                    For i As Integer = 0 To DataGridView1.RowCount - 2

                        Dim iota As String = DataGridView1.Item(0, i).Value.ToString.Trim

                        writeDebug("frmIOTA : processIOTAWestIndies : Check grid to data -> " & iota & "|" & odbcReader2("COL_IOTA").ToString, True)

                        ' Determine if IOTA has been worked on Band, Mode and Date
                        If iota.ToLower = odbcReader2("COL_IOTA").ToString.ToLower.Trim And DataGridView1.Item(2, i).Value.ToString.Trim = vbNullString Then

                            writeDebug("frmIOTA : processIOTAWestIndies : Match? -> YES", True)

                            ' The primary key goes to the export only for the claiming contact.
                            addToExport(odbcReader2("COL_PRIMARY_KEY").ToString)

                            ' Writing the date here is what turns the row from unclaimed to
                            ' claimed.
                            DataGridView1.Item(2, i).Value = convertADIFDate(dateUsed)
                            DataGridView1.Item(3, i).Value = convertADIFTime(timeUsed)
                            DataGridView1.Item(4, i).Value = odbcReader2("COL_CALL").ToString.Trim
                            DataGridView1.Item(5, i).Value = odbcReader2("COL_BAND").ToString.Trim
                            DataGridView1.Item(6, i).Value = odbcReader2("COL_MODE").ToString.Trim

                            ' Number of West Indies islands claimed so far.
                            nRowCounter = nRowCounter + 1
                            frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                            Application.DoEvents()

                            ' One contact, one row at most.
                            Exit For

                        Else
                            writeDebug("frmIOTA : processIOTAWestIndies : Match? -> NO", True)
                        End If

                    Next

                Catch ex As Exception
                    ' A failure skips only the rest of this contact's grid scan.
                    writeDebug("frmIOTA : processIOTAWestIndies : Error -> " & ex.Message, True)
                End Try

            End If

            ' UPDATE PROGRESS BAR
            qsoCntr += 1
            ' Scaled by countRecords, as in every report here.
            frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

        End While

        frmMain.statusPBar.Value = 100
        ' Closed after the whole log has been scanned.
        odbcReader2.Close()

        writeDebug("frmIOTA : processIOTAWestIndies -> Complete", True)

    End Sub

    '************************************
    ' RUN IOTA WORLD DIPLOMA (CLAIM)
    '************************************
    Private Sub processIOTAWorldDiploma()

        ' Claims islands across all seven continent lists at once, then fills each block's totals
        ' row. Denominators come from countIslands on the same files addIslands loaded, and
        ' numerators from the rows this scan fills.
        Dim strSQL As String = vbNullString
        Dim totalRecords As Long = countRecords(False)
        Dim qsoCntr As Long = 0
        Dim nRowCounter As Long = 0

        ' Determine Island Count For Each Region
        Dim countAF As Integer = countIslands("iota-af.txt")
        ' countIslands counts non-blank lines while addIslands adds a row per line; the two agree
        ' as long as every line in a file holds a reference and a group.
        Dim countAN As Integer = countIslands("iota-an.txt")
        Dim countAS As Integer = countIslands("iota-as.txt")
        Dim countEU As Integer = countIslands("iota-eu.txt")
        Dim countNA As Integer = countIslands("iota-na.txt")
        Dim countOC As Integer = countIslands("iota-oc.txt")
        Dim countSA As Integer = countIslands("iota-sa.txt")

        ' Determine # Worked Islands For Each Region
        Dim totalAF As Integer = 0     ' Africa
        ' Incremented only when a contact fills an empty row, so each island counts once however
        ' often it was worked.
        Dim totalAN As Integer = 0     ' Antartica
        Dim totalAS As Integer = 0     ' Asia
        Dim totalEU As Integer = 0     ' Europe
        Dim totalNA As Integer = 0     ' North America
        Dim totalOC As Integer = 0     ' Oceania
        Dim totalSA As Integer = 0     ' South America

        ' FIND ALL RECORDS WITH IOTA_ISLAND_ID
        strSQL = "SELECT * FROM contacts WHERE COL_CALL <> '' AND COL_IOTA <> ''"
        ' Unlike the continent reports there is no date cutoff and no ordering; the form's filters
        ' still apply.
        strSQL = strSQL & AddFilters(Me)

        writeDebug("frmIOTA : processIOTAWorldDiploma : Sql String -> " & strSQL, True)

        Dim odbcCmd2 As New Odbc.OdbcCommand(strSQL, odbcConn)
        Dim odbcReader2 As Odbc.OdbcDataReader = odbcCmd2.ExecuteReader()

        Dim isValid As Boolean = False

        ' LOOP THROUGH LOG RECORDS
        While odbcReader2.Read()

            isValid = True

            ' SET DATE
            Dim dateUsed As String = CStr(odbcReader2("COL_QSO_DATE"))

            ' SET TIME ON
            Dim timeUsed As String = CStr(odbcReader2("COL_TIME_ON"))

            writeDebug("frmIOTA : processIOTAWorldDiploma : Execute -> checkIOTAId", True)
            ' A contact can fill a World Diploma row only when checkIOTAId returns True for its
            ' reference.
            If checkIOTAId(odbcReader2("COL_IOTA").ToString.Trim) = False Then
                ' A rejected contact still advances the progress bar.
                isValid = False
            End If

            writeDebug("frmIOTA : processIOTAWorldDiploma : Add Record -> " & isValid.ToString, True)

            ' CHECK FOR DUPLICATE
            If isValid = True Then

                Try

                    ' LOOP THROUGH GRID
                    For i As Integer = 0 To DataGridView1.RowCount - 2

                        ' Marker and empty totals rows are scanned too but never match: marker
                        ' text is not a reference, and the empty rows' references are empty while
                        ' COL_IOTA is not.
                        Dim iota As String = DataGridView1.Item(0, i).Value.ToString.Trim

                        writeDebug("frmIOTA : processIOTAWorldDiploma : Check grid to data -> " & iota & "|" & odbcReader2("COL_IOTA").ToString, True)

                        ' Determine if IOTA has been worked on Band, Mode and Date
                        If iota.ToLower = odbcReader2("COL_IOTA").ToString.ToLower.Trim And DataGridView1.Item(2, i).Value.ToString.Trim = vbNullString Then

                            writeDebug("frmIOTA : processIOTAWorldDiploma : Match? -> YES", True)

                            ' One primary key per claimed island goes to the export.
                            addToExport(odbcReader2("COL_PRIMARY_KEY").ToString)

                            DataGridView1.Item(2, i).Value = convertADIFDate(dateUsed)
                            DataGridView1.Item(3, i).Value = convertADIFTime(timeUsed)
                            DataGridView1.Item(4, i).Value = odbcReader2("COL_CALL").ToString.Trim
                            DataGridView1.Item(5, i).Value = odbcReader2("COL_BAND").ToString.Trim
                            DataGridView1.Item(6, i).Value = odbcReader2("COL_MODE").ToString.Trim

                            ' The continent comes from the first two characters of the list's
                            ' reference, and under Option Compare Text these tests ignore case.
                            ' Example: a filled row whose reference starts with EU raises totalEU
                            ' by one; a prefix outside the seven raises none.
                            nRowCounter = nRowCounter + 1

                            ' Determine Region
                            If iota.Substring(0, 2) = "AF" Then
                                totalAF = totalAF + 1
                            ElseIf iota.Substring(0, 2) = "AN" Then
                                totalAN = totalAN + 1
                            ElseIf iota.Substring(0, 2) = "AS" Then
                                totalAS = totalAS + 1
                            ElseIf iota.Substring(0, 2) = "EU" Then
                                totalEU = totalEU + 1
                            ElseIf iota.Substring(0, 2) = "NA" Then
                                totalNA = totalNA + 1
                            ElseIf iota.Substring(0, 2) = "OC" Then
                                totalOC = totalOC + 1
                            ElseIf iota.Substring(0, 2) = "SA" Then
                                totalSA = totalSA + 1
                            End If

                            ' Update Displayed Record Count
                            frmMain.statusRecords.Text = "Displaying " & nRowCounter.ToString.PadLeft(5) & " Records"
                            Application.DoEvents()

                            ' Ends the scan so this contact claims one island only.
                            Exit For

                        Else
                            writeDebug("frmIOTA : processIOTAWorldDiploma : Match? -> NO", True)
                        End If

                    Next

                Catch ex As Exception
                    writeDebug("frmIOTA : processIOTAWorldDiploma : Error -> " & ex.Message, True)
                End Try

            End If

            ' UPDATE PROGRESS BAR
            qsoCntr += 1
            frmMain.statusPBar.Value = CInt(qsoCntr / totalRecords * 100)

        End While

        ' Totals are written only after the whole log has been read.
        frmMain.statusPBar.Value = 100

        ' Update Totals
        For i As Integer = 0 To DataGridView1.Rows.Count - 2
            ' Walks the rows looking for marker text; when one is found the counts go into row i +
            ' 1, the empty row configureGrid placed under it.
            writeDebug("frmIOTA : processIOTAWorldDiploma : Cell (0," & i.ToString & ") value -> " & DataGridView1.Item(0, i).Value, True)

            ' Example: with 55 lines in the AF file, rows 0 to 54 hold the islands, row 55 is the
            ' AF marker, and row 56 receives 55 islands, the worked count and the percentage.
            If DataGridView1.Item(0, i).Value.ToString = "AF Totals" Then
                DataGridView1.Item(1, i + 1).Value = countAF.ToString
                DataGridView1.Item(2, i + 1).Value = totalAF.ToString
                ' Integer / Integer gives a Double and Math.Floor drops the fraction: 37 of 55 is
                ' 67.27, shown as 67. With a missing file countAF is 0, so the division yields NaN
                ' or Infinity rather than an exception.
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalAF / countAF * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "AN Totals" Then
                DataGridView1.Item(1, i + 1).Value = countAN.ToString
                DataGridView1.Item(2, i + 1).Value = totalAN.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalAN / countAN * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "AS Totals" Then
                DataGridView1.Item(1, i + 1).Value = countAS.ToString
                DataGridView1.Item(2, i + 1).Value = totalAS.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalAS / countAS * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "EU Totals" Then
                DataGridView1.Item(1, i + 1).Value = countEU.ToString
                DataGridView1.Item(2, i + 1).Value = totalEU.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalEU / countEU * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "NA Totals" Then
                DataGridView1.Item(1, i + 1).Value = countNA.ToString
                DataGridView1.Item(2, i + 1).Value = totalNA.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalNA / countNA * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "OC Totals" Then
                DataGridView1.Item(1, i + 1).Value = countOC.ToString
                DataGridView1.Item(2, i + 1).Value = totalOC.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalOC / countOC * 100)
                DataGridView1.Refresh()
            ElseIf DataGridView1.Item(0, i).Value.ToString = "SA Totals" Then
                DataGridView1.Item(1, i + 1).Value = countSA.ToString
                DataGridView1.Item(2, i + 1).Value = totalSA.ToString
                DataGridView1.Item(3, i + 1).Value = Math.Floor(totalSA / countSA * 100)
                DataGridView1.Refresh()
            End If
        Next

        ' The reader stays open until the totals have been written.
        odbcReader2.Close()

        writeDebug("frmIOTA : processIOTAWorldDiploma -> Complete", True)

    End Sub

    ''' <summary>
    ''' Lays out the filter group boxes left to right along the top, each placed from the previous
    ''' one, with the grid below them filling the rest of the form.
    ''' </summary>
    Private Sub frmIOTA_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Layout is left unchanged while the form is minimized.
        If Me.WindowState <> FormWindowState.Minimized Then

            '**********************************
            ' Data Grid
            DataGridView1.Top = 100
            ' The grid starts 100 px down and ends 50 px above the form's bottom: a 900 px form
            ' gives an 800 px grid. The width leaves 35 px.
            DataGridView1.Height = Me.Height - 150
            DataGridView1.Width = Me.Width - 35

            '**********************************
            ' RECORDS GROUP BOX
            groupRecords.Top = 5
            groupRecords.Left = 10
            groupRecords.Width = 120
            groupRecords.Height = 50

            txtRecords.Top = 20
            txtRecords.Left = 10

            ' Centres the button on the text box: a 23 px button beside a 20 px box gives 20 - 1.5
            ' = 18.5, which becomes 18 when the Double is stored in the Integer Top, halves
            ' rounding to even.
            btnAllRecords.Top = 20 - ((btnAllRecords.Height - txtRecords.Height) / 2)
            btnAllRecords.Left = txtRecords.Left + txtRecords.Width + 5

            '**********************************
            ' BAND GROUP BOX
            groupBand.Top = 5
            ' Each group's Left comes from the previous group's Left and Width, so changing one
            ' width shifts every box after it.
            groupBand.Left = groupRecords.Left + groupRecords.Width + 10
            groupBand.Width = 120
            groupBand.Height = 50

            textBand.Top = 20
            textBand.Left = 10

            btnClearBand.Top = 20 - ((btnClearBand.Height - textBand.Height) / 2)
            btnClearBand.Left = textBand.Left + textBand.Width + 5

            '**********************************
            ' MODE GROUP BOX
            groupMode.Top = 5
            groupMode.Left = groupBand.Left + groupBand.Width + 10
            groupMode.Width = 120
            groupMode.Height = 50

            textMode.Top = 20
            textMode.Left = 10

            btnClearMode.Top = 20 - ((btnClearMode.Height - textMode.Height) / 2)
            btnClearMode.Left = textMode.Left + textMode.Width + 5

            '**********************************
            ' POWER GROUP BOX
            groupPower.Top = 5
            groupPower.Left = groupMode.Left + groupMode.Width + 10
            groupPower.Width = 150
            ' Power and QSL boxes are 90 px tall, against 50 px for the others.
            groupPower.Height = 90

            textPower.Top = 20
            textPower.Left = 10

            btnClearPower.Top = 20 - ((btnClearPower.Height - textPower.Height) / 2)
            btnClearPower.Left = textPower.Left + textPower.Width + 5

            '**********************************
            ' QSL GROUP BOX
            groupQSL.Top = 5
            groupQSL.Left = groupPower.Left + groupPower.Width + 10
            groupQSL.Width = 130
            groupQSL.Height = 90

            '**********************************
            ' OPERATOR GROUP BOX
            groupOperator.Top = 5
            ' The operator box keeps its designer size; only its position follows the QSL box.
            groupOperator.Left = groupQSL.Left + groupQSL.Width + 10

            '*************************
            ' PROCESS and URL BUTTON
            btnProcess.Top = (cmbAwards.Top - (btnProcess.Height - cmbAwards.Height) / 2) - 2
            btnProcess.Left = cmbAwards.Left + cmbAwards.Width + 5

            ' The URL button shares btnProcess's Top, which is centred on cmbAwards and raised 2
            ' px: combo Top 60, Height 21 and button Height 23 give 60 - 1 - 2 = 57.
            btnAwardUrl.Top = btnProcess.Top
            btnAwardUrl.Left = btnProcess.Left + btnProcess.Width + 5

            ' Resizing this form also fixes the width of the progress bar on frmMain.
            frmMain.statusPBar.Width = 200

        End If

    End Sub

    ''' <summary>
    ''' An empty limit removes the cap, since the list routines test the limit only when txtRecords
    ''' is non-empty.
    ''' </summary>
    Private Sub btnAllRecords_Click(sender As Object, e As EventArgs) Handles btnAllRecords.Click
        writeDebug("frmIOTA : btnAllRecords -> Clicked", True)
        txtRecords.Text = vbNullString
    End Sub

    ''' <summary>
    ''' Empties the band filter; configureSettings puts HF back at the next award change.
    ''' </summary>
    Private Sub btnClearBand_Click(sender As Object, e As EventArgs) Handles btnClearBand.Click
        writeDebug("frmIOTA : btnClearBand -> Clicked", True)
        textBand.Text = vbNullString
    End Sub

    ''' <summary>
    ''' Any key other than a digit or backspace is marked handled, so the text box drops it. Pasted
    ''' text does not pass through this check; Val in the report loops reads only its leading
    ''' number.
    ''' </summary>
    Private Sub txtRecords_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Allows ONLY numbers and backspace
        If ("0123456789" & ControlChars.Back).IndexOf(e.KeyChar) = -1 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets up the form: menu, window state, operator list, QSL types and finally the award list,
    ''' whose first selection triggers the grid and filter setup.
    ''' </summary>
    Private Sub frmIOTA_Load(sender As Object, e As EventArgs) Handles Me.Load

        writeDebug("frmIOTA -> Loaded", True)

        ' Set Main Menu
        setMainMenu("iota")

        ' Showing, maximizing and repainting first lets the form appear before the slower setup
        ' below.
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' Populate Operator List
        textOperator.Text = operatorList.Replace("|", vbCrLf)

        ' Must run before Populate_Awards: setting the award index raises SelectedIndexChanged,
        ' whose configureSettings selects QSL type index 1, which needs this list filled.
        writeDebug("frmIOTA : Execute -> Populate_QSLType", True)
        Populate_QSLType(cmbQSLType)

        writeDebug("frmIOTA : Execute -> Populate_Awards", True)
        Populate_Awards()

        ' Shows the global database status text on frmMain's status bar.
        frmMain.statusDatabase.Text = statDatabase

    End Sub

    ''' <summary>
    ''' Empties the power filter box.
    ''' </summary>
    Private Sub btnClearPower_Click(sender As Object, e As EventArgs) Handles btnClearPower.Click
        writeDebug("frmIOTA : btnClearPower -> Clicked", True)
        textPower.Text = vbNullString
    End Sub

    ''' <summary>
    ''' Empties the mode filter box.
    ''' </summary>
    Private Sub btnClearMode_Click(sender As Object, e As EventArgs) Handles btnClearMode.Click
        writeDebug("frmIOTA : btnClearMode -> Clicked", True)
        textMode.Text = vbNullString
    End Sub

    ''' <summary>
    ''' Opens the URL read at the last award change; the button is enabled only when that value was
    ''' non-blank.
    ''' </summary>
    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub


    ''' <summary>
    ''' Normalises the band text through checkBand when focus leaves the box; "ERR" is the one
    ''' return value treated as invalid.
    ''' </summary>
    Private Sub textBand_LostFocus(sender As Object, e As EventArgs) Handles textBand.LostFocus

        writeDebug("frmIOTA : textBand -> Lost Focus", True)

        writeDebug("frmIOTA : textBand_LostFocus -> Execute -> checkBand('" & textBand.Text & "')", True)

        Dim bandValue As String = CStr(checkBand(textBand.Text))

        ' If band is valid then set textBand to band value
        If Not bandValue = "ERR" Then

            ' The value returned by checkBand replaces what was typed.
            textBand.Text = bandValue
            writeDebug("frmIOTA : textBand_LostFocus : Setting textBand value -> " & bandValue, True)

        Else

            writeDebug("frmIOTA : textBand_LostFocus : Invalid Band Entered -> " & textBand.Text, True)
            ' On an invalid entry the typed text is left in place and only a message is shown, so
            ' a report can still run with it.
            MessageBox.Show("Invalid band entry '" & textBand.Text & "'", "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    ''' <summary>
    ''' Empties the operator list box.
    ''' </summary>
    Private Sub btnClearOperator_Click(sender As Object, e As EventArgs) Handles btnClearOperator.Click
        textOperator.Clear()
    End Sub

    '************************************
    ' ADD ISLANDS
    '************************************
    Private Sub addIslands(filename As String)

        ' Appends one claim row per line of the named file under datapath, in file order, without
        ' clearing the grid; configureGrid calls it once per continent for the World Diploma
        ' layout.
        writeDebug("frmIOTA : addIslands -> Started", True)
        writeDebug("frmIOTA : addIslands : filename -> " & filename, True)

        If Not File.Exists(datapath & "\" & filename) Then

            writeDebug("frmIOTA : addIslands : Error -> File " & filename & " does not exist!", True)
            Exit Sub

        End If

        Try

            Dim strArray As String()
            Dim objReader As New System.IO.StreamReader(datapath & "\" & filename)

            Do While objReader.Peek <> -1

                ' Split on commas: field 0 is the reference and field 1 the group; a line without
                ' a comma throws on field 1.
                strArray = objReader.ReadLine.Split(CChar(","))

                writeDebug("frmIOTA : addIslands : Adding -> " & strArray(0), True)

                ' The empty Date cell marks the island as unclaimed for processIOTAWorldDiploma.
                DataGridView1.Rows.Add(strArray(0), strArray(1), "", "", "", "", "")

            Loop

        Catch ex As Exception

            ' An error stops the load at that line, so later lines of this file are not added,
            ' while configureGrid goes on to add the marker row and the next continent.
            writeDebug("frmIOTA : addIslands : Error -> " & ex.Message, True)

        End Try

        writeDebug("frmIOTA : addIslands -> Finished", True)

    End Sub

    '************************************
    ' COUNT ISLANDS
    '************************************
    Private Function countIslands(filename As String)

        ' Returns the number of non-blank lines in the named file, 0 when it is missing, or the
        ' count reached so far if reading fails.
        writeDebug("frmIOTA : countIslands -> Started", True)
        writeDebug("frmIOTA : countIslands : filename -> " & filename, True)

        Dim thisCount As Integer = 0

        If Not File.Exists(datapath & "\" & filename) Then

            writeDebug("frmIOTA : countIslands : Error -> File " & filename & " does not exist!", True)
            Return 0

        End If

        Try

            Dim objReader As New System.IO.StreamReader(datapath & "\" & filename)

            Do While objReader.Peek <> -1

                ' Blank or whitespace-only lines are skipped: a file with 55 island lines and one
                ' trailing empty line gives 55.
                If objReader.ReadLine.Trim <> "" Then
                    thisCount = thisCount + 1
                End If

            Loop

        Catch ex As Exception

            writeDebug("frmIOTA : countIslands : Error -> " & ex.Message, True)

        End Try

        writeDebug("frmIOTA : countIslands : thisCount -> " & thisCount.ToString, True)
        writeDebug("frmIOTA : countIslands -> Finished", True)

        ' processIOTAWorldDiploma uses this value as a percentage denominator.
        Return thisCount

    End Function

End Class
