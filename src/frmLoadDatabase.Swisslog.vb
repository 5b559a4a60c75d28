' Imports a Swisslog Access logbook (.mdb) into the program's contacts table and shows progress
' while it runs. syncSwisslog checks the file extension, opens the shared tempConn on dataFile,
' calls emptyTempDatabase and counts LOGBOOK rows to size both progress bars. It then reads a
' joined query and inserts one contacts row per result through odbcConn. The count and lookup
' helpers all run on tempConn, so they only work while syncSwisslog holds it open. Option Compare
' Text makes the file's = and <> string comparisons case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the dataFile path; the resize handler keeps its width equal to the progress bar's.
    ''' </summary>
    Friend WithEvents lblDatabaseSource As Label

    ''' <summary>
    ''' Inserts go through odbcConn, which this method never opens, so it must already be open.
    ''' Paths that reach the end close the form, and the early Exit Sub paths leave it open. A
    ''' failed insert only warns, and the loop moves on to the next row.
    ''' </summary>
    Public Sub syncSwisslog()
        writeDebug($"frmLoadDatabase : syncSwisslog -> Started", True)
        'Log is swisslog  MDB
        If Path.GetExtension(dataFile).ToLower <> ".mdb" Then
            ' The extension check runs before any connection is opened, so a rejected file leaves
            ' the contacts table untouched.
            MessageBox.Show("Invlalid file extension for Swisslog.  FIle type of mdb is required", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Counts only successful inserts; it drives both progress bars, the percentage and the
        ' "Records Loaded" text.
        Dim recordNumber As Integer = 0
        lblLogMessage.Text = $"Loading Swisslog Database"
        ' Refresh repaints the label at once, because the long loop below only yields through
        ' DoEvents.
        lblLogMessage.Refresh()
        'Open the MDB file
        writeDebug($"frmLoadDatabase : syncSwisslog : Load Database file -> {dataFile}", True)
        ' tempConn is a shared field that the count and lookup helpers also use. The file path is
        ' joined into DBQ as it stands.
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        Try
            tempConn.Open()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : syncSwisslog : Error opening database -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Close does nothing on a connection that never opened; it leaves tempConn closed
            ' before leaving.
            tempConn.Close()
            Exit Sub
        End Try
        ' The contacts table is emptied here, after the source file has opened.
        emptyTempDatabase()

        'Setup to count the number of records 
        writeDebug($"frmLoadDatabase : syncSwisslog : Execute countTempRecords", True)
        ' Counts LOGBOOK rows alone, not joined rows. The joins below are INNER JOINs, so the loop
        ' can read fewer rows. For example, 1000 logbook rows with 10 lacking a PQTH match give
        ' 990 reads, and the bar sits at 990 of 1000 until the final fill. On error the count is
        ' 0.
        Dim tempCount As Integer = countTempRecords("LOGBOOK")
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = tempCount
        frmMain.statusPBar.Minimum = 0
        ' Both bars share one range, so the same recordNumber can be written to each.
        frmMain.statusPBar.Maximum = tempCount
        writeDebug($"frmLoadDatabase : syncSwisslog : tempCount -> {tempCount.ToString}", True)

        Dim tempReader As OdbcDataReader
        Dim strSql As String
        Dim sql1 As String

        'Setup a loop to read the records 
        Try
            writeDebug($"frmLoadDatabase : syncSwisslog -> Execute -> emptyTempDatabase", True)
            ' A failure here stops the import before the source query runs.
            emptyTempDatabase()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : syncSwisslog : Error deleting records -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Joins LOGBOOK to MODES, BANDS and PQTH by id, PQTH to DXCC_Tab by abbreviation, and
        ' LOGBOOK to MYQTH by own-QTH id. The Access driver needs the nested parentheses for
        ' several joins. SELECT * returns every column, and the loop reads them by bare name
        ' (MODE, BAND, DXCC_CODE, P_*, MY_*).
        strSql = "SELECT * FROM ((((LOGBOOK AS a INNER JOIN MODES AS m on a.L_MODEID = m.MODEID) INNER JOIN BANDS AS c ON a.L_BANDID = c.BANDID) INNER JOIN PQTH AS p ON a.L_QTHID = p.P_QTHID) INNER JOIN DXCC_Tab AS d ON d.DXCC_ABBR = p.P_DXCC) INNER JOIN MYQTH AS q ON q.MY_QTHID = a.L_MyQTHID"
        sql1 = Nothing
        Dim tempCmd As OdbcCommand = New OdbcCommand(strSql, tempConn)
        writeDebug($"frmLoadDatabase : syncSwisslog : strSql -> {strSql}", True)
        Try
            ' The reader stays open on tempConn for the whole loop, while the inserts run on the
            ' separate odbcConn.
            tempReader = tempCmd.ExecuteReader()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : syncSwisslog : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tempCmd.Dispose()
            tempConn.Close()
            Exit Sub
        End Try
        Try
            ' Each pass builds and runs one INSERT for one joined row, then updates the progress
            ' display. An exception outside the per-insert Try, such as an unknown column name,
            ' ends the loop at the outer Catch, and rows already inserted stay.
            While tempReader.Read
                ' Runs its own query on tempConn for every row, which adds one lookup per contact.
                Dim thisBand As String = getSwisslogBand(tempReader("L_BANDID").ToString)

                ' These 50 columns must stay in the same order as the 50 values appended below. 33
                ' values are bound through ? markers, and 17 dates, times and numbers are spliced
                ' in as literal text.
                sql1 = "INSERT INTO contacts (COL_CALL,COL_QSL_VIA,COL_QSO_DATE,COL_TIME_ON,COL_OPERATOR,COL_RST_SENT,COL_RST_RCVD,COL_QSL_RCVD,COL_QSL_SENT,COL_DISTANCE,COL_ANT_AZ,COL_NOTES,COL_SAT_MODE,COL_SAT_NAME,COL_QSLSDATE,COL_QSLRDATE,COL_LOTW_QSLSDATE,COL_LOTW_QSL_RCVD"
                sql1 += ",COL_LOTW_QSLRDATE,COL_EQSL_QSLSDATE,COL_EQSL_QSL_RCVD,COL_EQSL_QSLRDATE,COL_CLUBLOG_QSO_UPLOAD_DATE,COL_CLUBLOG_QSO_UPLOAD_STATUS,COL_SFI,COL_HRDLOG_QSO_UPLOAD_DATE,COL_HRDLOG_QSO_UPLOAD_STATUS,COL_QRZCOM_QSO_UPLOAD_DATE,COL_QRZCOM_QSO_UPLOAD_STATUS"
                sql1 += ",COL_LOTW_QSL_SENT,COL_EQSL_QSL_SENT,COL_MODE,COL_BAND"
                sql1 += ",COL_MY_NAME,COL_MY_LAT,COL_MY_LON,COL_MY_GRIDSQUARE"
                sql1 += ",COL_STATE,COL_CNTY,COL_CONT,COL_PFX,COL_CQZ,COL_ITUZ,COL_LAT,COL_LON,COL_GRIDSQUARE,COL_DXCC,COL_COUNTRY"
                sql1 += ",COL_FREQ,COL_NAME"
                Dim insValues As New List(Of String)
                sql1 += $")VALUES ("
                ' Each "?" is paired with an insValues.Add on the same line, because ODBC binds
                ' parameters by position. Adding or removing one without the other shifts every
                ' later value into the wrong column.
                sql1 += "?" : insValues.Add(tempReader("L_CALL").ToString)   'strCallsign
                sql1 += ",?" : insValues.Add(tempReader("L_QSL_MGR").ToString)   'strVia
                ' No quotes are added here, unlike the time on the next line, so
                ' convertToAdifDate's result goes into the SQL text exactly as returned.
                sql1 += "," & convertToAdifDate(tempReader("L_DATE").ToString)   'strQsoDate
                sql1 += ",'" & convertToAdifTime(tempReader("L_TIME").ToString) & "'"   'strTimeOn
                sql1 += ",?" : insValues.Add(tempReader("L_OPERATOR").ToString)  'strOperator
                sql1 += ",?" : insValues.Add(tempReader("L_RSTS").ToString)
                sql1 += ",?" : insValues.Add(tempReader("L_RSTR").ToString)   'strRstRcvd
                sql1 += ",?" : insValues.Add(tempReader("L_QSL_RECEIVED").ToString)  'strQslRec
                sql1 += ",?" : insValues.Add(tempReader("L_QSL_SEND").ToString)   'strQslSent
                ' numbersOnly's result is spliced in unquoted as numeric text; the azimuth, SFI
                ' and zone values below are handled the same way.
                sql1 += "," & numbersOnly(tempReader("L_DISTANZ").ToString)   'l_DISTANCE 
                sql1 += "," & numbersOnly(tempReader("L_AZIMUTH").ToString)
                sql1 += ",?" : insValues.Add(tempReader("L_NOTE").ToString)
                sql1 += ",?" : insValues.Add(tempReader("L_SAT_MODE").ToString)
                sql1 += ",?" : insValues.Add(tempReader("L_SAT_NAME").ToString)
                sql1 += "," & convertToAdifDate(tempReader("L_QSL_Send_date").ToString)   'sOfQdate
                sql1 += "," & convertToAdifDate(tempReader("L_QSL_RECEIVED_date").ToString)   'L_QSL_RECEIVED_date
                sql1 += "," & convertToAdifDate(tempReader("L_LOTW_Send_date").ToString)   'L_LOTW_Send_date
                sql1 += ",?" : insValues.Add(tempReader("L_LOTW_RECEIVED").ToString)   'L_LOTW_RECEIVED
                ' Same as the other dates; the interpolation adds nothing to the returned text.
                sql1 += "," & $"{convertToAdifDate(tempReader("L_LOTW_RECEIVED_date").ToString)}"   'L_LOTW_RECEIVED_date
                sql1 += "," & convertToAdifDate(tempReader("L_eQSL_Send_date").ToString)   'eQslSDate
                sql1 += ",?" : insValues.Add(tempReader("L_eQSL_RECEIVED").ToString)   'L_eQSL_RECEIVED
                sql1 += "," & convertToAdifDate(tempReader("L_eQSL_RECEIVED_date").ToString)   'eQslRDate
                sql1 += "," & convertToAdifDate(tempReader("L_CLUBLOG_QSO_UPLOAD_DATE").ToString)  'L_CLUBLOG_QSO_UPLOAD_DATE
                sql1 += ",?" : insValues.Add(tempReader("L_CLUBLOG_QSO_UPLOAD_STATUS").ToString) 'L_CLUBLOG_QSO_UPLOAD_STATUS
                sql1 += "," & numbersOnly(tempReader("L_SFI").ToString) 'L_SFI
                sql1 += "," & convertToAdifDate(tempReader("L_HRDLOG_QSO_UPLOAD_DATE").ToString)    'L_HRDLOG_QSO_UPLOAD_DATE
                sql1 += ",?" : insValues.Add(tempReader("L_HRDLOG_QSO_UPLOAD_STATUS").ToString) 'L_HRDLOG_QSO_UPLOAD_STATUS
                sql1 += "," & convertToAdifDate(tempReader("L_QRZCOM_QSO_UPLOAD_DATE").ToString) 'L_QRZCOM_QSO_UPLOAD_DATE
                sql1 += ",?" : insValues.Add(tempReader("L_QRZCOM_QSO_UPLOAD_STATUS").ToString)  'L_QRZCOM_QSO_UPLOAD_STATUS
                sql1 += ",?" : insValues.Add(tempReader("L_LOTW_SENT").ToString) 'strLotwSent
                sql1 += ",?" : insValues.Add(tempReader("L_eQSL_SENT").ToString) 'eQslSent
                sql1 += ",?" : insValues.Add(tempReader("MODE").ToString) 'L_ModeId
                ' BAND comes from the joined BANDS table and passes through checkBand before
                ' binding.
                sql1 += ",?" : insValues.Add(checkBand(tempReader("BAND").ToString)) 'L_BandId
                sql1 += ",?" : insValues.Add(tempReader("MY_OPERATOR").ToString)
                sql1 += ",?" : insValues.Add(tempReader("MY_LATITUDE").ToString)
                sql1 += ",?" : insValues.Add(tempReader("MY_LONGITUDE").ToString)
                sql1 += ",?" : insValues.Add(tempReader("MY_QTHLOCATOR").ToString)
                sql1 += ",?" : insValues.Add(tempReader("P_REGION").ToString) 'strState
                sql1 += ",?" : insValues.Add(tempReader("P_SUB_REGION").ToString) 'county
                sql1 += ",?" : insValues.Add(tempReader("P_CONTINENT").ToString)
                sql1 += ",?" : insValues.Add(tempReader("P_WPX").ToString) 'prefix
                sql1 += "," & numbersOnly(tempReader("P_WAZ").ToString) 'cqZone 
                sql1 += "," & numbersOnly(tempReader("P_ITU").ToString)
                sql1 += ",?" : insValues.Add(tempReader("P_LATITUDE").ToString) 'latitude
                sql1 += ",?" : insValues.Add(tempReader("P_LONGITUDE").ToString) 'longitude
                sql1 += ",?" : insValues.Add(tempReader("P_QTHLOCATOR").ToString) 'grid locator
                ' DXCC_CODE comes from DXCC_Tab, matched through the PQTH row's P_DXCC
                ' abbreviation; getCountry takes the same code for COL_COUNTRY.
                sql1 += ",?" : insValues.Add(tempReader("DXCC_CODE").ToString) 'dxccPrefix
                sql1 += ",?" : insValues.Add(getCountry(tempReader("DXCC_CODE").ToString))
                ' The frequency is spliced as literal text. L_OPERATOR is bound a second time
                ' here, so COL_OPERATOR and COL_NAME get the same value.
                sql1 += "," & fixFrequency(tempReader("L_QRG").ToString) & ",?" : insValues.Add(tempReader("L_OPERATOR").ToString) 'Freq & Name
                sql1 += ")"

                writeDebug($"frmLoadDatabase : syncSwisslog : SQL String -> {sql1}", True)
                ' The insert runs on odbcConn, the target database, not on the Swisslog tempConn.
                Dim insCommand As OdbcCommand = New OdbcCommand(sql1, odbcConn)
                For i As Integer = 0 To insValues.Count - 1
                    ' The @p names are only labels, since the ODBC provider fills the i-th ? with
                    ' the i-th parameter. DBNull.ToString gives "", so null source columns arrive
                    ' as empty strings; If() turns any Nothing into "" as well.
                    insCommand.Parameters.AddWithValue("@p" & i.ToString, If(insValues(i), ""))
                Next
                Try
                    insCommand.ExecuteNonQuery()
                    recordNumber = recordNumber + 1
                Catch ex As Exception
                    writeDebug($"frmLoadDatabase : syncSwisslog : Error -> {ex.Message}", True)
                    ' recordNumber is the count of rows inserted so far, not the failing row's
                    ' position. If the third row fails after two successes, the message shows
                    ' "Record number: 2".
                    MessageBox.Show($"Record number: {recordNumber.ToString}   {ex.Message.ToString}", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
                insCommand.Dispose()

                ' Because failed rows are not counted, the bar can stay on the same value across
                ' several rows.
                ProgressBar1.Value = recordNumber
                frmMain.statusPBar.Value = recordNumber
                ' Integer / Integer gives a Double here. For example, 37 of 120 is 30.83, which
                ' shows "31%".
                lblPercent.Text = $"{Math.Round((recordNumber / tempCount) * 100, 0).ToString}%"
                frmMain.statusRecords.Text = $"Records Loaded: {recordNumber.ToString}"

                ' The loop runs on the UI thread, so DoEvents lets the form repaint and handle
                ' input between rows.
                Application.DoEvents()
            End While
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : syncSwisslog : Error -> {ex.Message}", True)
            MessageBox.Show($"{ex.Message}", "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Final progress bar value
        ProgressBar1.Value = ProgressBar1.Maximum
        ' The final fill runs both after a normal finish and after the outer Catch, so the bars
        ' always end full.
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"

        'Clean up
        tempReader.Close()
        tempConn.Close()
        ' Closing the form after cleanup returns control to the caller's screen.
        Me.Close()
    End Sub

    Private Sub frmLoadDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeDebug($"frmLoadDatabase : frmLoadDatabase_Load -> Started", True)
        ' Passes this screen's key to setMainMenu.
        setMainMenu("loaddatabase")

        ' The percentage stays blank until the first record is inserted.
        lblPercent.Text = Nothing
        Call populateDbStatus()
        lblDatabaseSource.Text = dataFile 'Insert data file name into screen
        Application.DoEvents()
    End Sub

    Private Sub frmLoadDatabase_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Setting Maximized inside Resize snaps every resize back to maximized. The widths then
        ' follow the form, with a 40-pixel margin.
        Me.WindowState = FormWindowState.Maximized
        ProgressBar1.Width = Me.Width - 40
        lblDatabaseSource.Width = ProgressBar1.Width
    End Sub

    ''' <summary>
    ''' No return type is declared, so it returns Val's Double as Object. "1234" becomes 1234, and
    ''' an error leaves recordCnt at "0", which returns 0. tableName is joined into the SQL, so it
    ''' must be a plain table name. It needs tempConn open.
    ''' </summary>
    Private Function countTempRecords(ByVal tableName As String)

        writeDebug($"frmLoadDatabase : countTempRecords -> Started", True)
        writeDebug($"frmLoadDatabase : countTempRecords : tableName -> {tableName}", True)

        Dim strSql As String = Nothing
        Dim recordCnt As String = "0"

        Try
            strSql = "SELECT COUNT(*) as recCount FROM " & tableName
            writeDebug($"frmLoadDatabase : countTempRecords : strSql -> {strSql}", True)

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            ' COUNT(*) always returns one row, so a single Read is enough.
            temp_reader.Read()

            recordCnt = temp_reader("recCount").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : countTempRecords : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Val(recordCnt)
    End Function

    ''' <summary>
    ''' Same query and fallback to 0 as countTempRecords, also on tempConn, but without the start
    ''' and table-name log lines.
    ''' </summary>
    Private Function countDbfRecords(ByVal tableName As String)
        Dim strSql As String = Nothing
        Dim recordCnt As String = "0"

        Try
            strSql = "SELECT COUNT(*) as recCount FROM " & tableName

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            temp_reader.Read()

            recordCnt = temp_reader("recCount").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : countDbfRecords : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Val(recordCnt)
    End Function

    ''' <summary>
    ''' Same query and fallback to 0 as countTempRecords on tempConn; its log text carries other
    ''' method names.
    ''' </summary>
    Private Function countHRDRecords(ByVal tableName As String)
        writeDebug($"frmLoadDatabase : countTempRecords -> Started", True)
        writeDebug($"frmLoadDatabase : countTempRecords : tableName -> {tableName}", True)

        Dim strSql As String = Nothing
        Dim recordCnt As String = "0"

        Try
            strSql = "SELECT COUNT(*) as recCount FROM " & tableName

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            temp_reader.Read()

            recordCnt = temp_reader("recCount").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : countMySQLRecords : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Val(recordCnt)
    End Function

    ''' <summary>
    ''' Returns the MODES.MODE text for a MODEID. If no row matches, Read returns False and reading
    ''' the column throws. The Catch then shows the error and the function returns Nothing.
    ''' </summary>
    Private Function getSwisslogMode(ByVal modeID As String)
        writeDebug($"frmLoadDatabase : getSwisslogMode -> Started", True)
        Dim strSql As String = Nothing
        Dim thisMode As String = Nothing

        Try
            strSql = "SELECT MODE FROM MODES WHERE MODEID = ?"
            writeDebug($"frmLoadDatabase : getSwisslogMode : strSql -> {strSql}", True)

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            temp_cmd.Parameters.AddWithValue("@modeid", If(modeID, ""))
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            temp_reader.Read()

            thisMode = temp_reader("MODE").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : getSwisslogMode : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return thisMode
    End Function

    ''' <summary>
    ''' Looks up the BANDS row for a BANDID and returns its BAND text upper-cased; for example,
    ''' "20m" becomes "20M". SELECT * fetches the whole row, but only BAND is read.
    ''' </summary>
    Private Function getSwisslogBand(ByVal bandID As String)
        writeDebug($"frmLoadDatabase : getSwisslogBand -> Started", True)
        writeDebug($"frmLoadDatabase : getSwisslogBand : bandID -> {bandID}", True)
        Dim strSql As String = Nothing
        Dim thisBand As String = Nothing

        Try
            strSql = "SELECT * FROM BANDS WHERE BANDID = ?"
            writeDebug($"frmLoadDatabase : getSwisslogBand : strSql -> {strSql}", True)

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            temp_cmd.Parameters.AddWithValue("@bandid", If(bandID, ""))
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            temp_reader.Read()

            thisBand = temp_reader("BAND").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : getSwisslogBand : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        writeDebug($"frmLoadDatabase : getSwisslogBand : thisBand -> {thisBand}", True)
        Return thisBand.ToUpper
    End Function

    ''' <summary>
    ''' Maps a DXCC_Tab abbreviation to its DXCC_CODE, the same link the main query's join uses. If
    ''' no row is found, or on any error, it shows a message and returns Nothing.
    ''' </summary>
    Private Function getSwisslogDXCC(ByVal thisAbbr As String)
        writeDebug($"frmLoadDatabase : getSwisslogDXCC -> Started", True)
        Dim strSql As String = Nothing
        Dim thisDXCC As String = Nothing

        Try
            strSql = "SELECT DXCC_CODE FROM DXCC_Tab WHERE DXCC_ABBR = ?"
            writeDebug($"frmLoadDatabase : getSwisslogDXCC : strSql -> {strSql}", True)

            Dim temp_cmd As New OdbcCommand(strSql, tempConn)
            temp_cmd.Parameters.AddWithValue("@abbr", If(thisAbbr, ""))
            Dim temp_reader As OdbcDataReader
            temp_reader = temp_cmd.ExecuteReader()
            temp_reader.Read()

            thisDXCC = temp_reader("DXCC_CODE").ToString()
            temp_reader.Close()
        Catch ex As Exception
            writeDebug($"frmLoadDatabase : getSwisslogDXCC : Error -> {ex.Message}", True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return thisDXCC
    End Function

    ''' <summary>
    ''' Returns the same four own-QTH column names that the insert column list in syncSwisslog uses,
    ''' in the same order.
    ''' </summary>
    Private Function getSwissLogMyQTHSqlFields()
        writeDebug($"frmLoadDatabase : getSwisslogMyQTHSqlFields -> Started", True)
        Dim thisFields As String = "COL_MY_NAME,COL_MY_LAT,COL_MY_LON,COL_MY_GRIDSQUARE"
        writeDebug($"frmLoadDatabse : getSwisslogMyQTHSqlFields : thisFields -> {thisFields}", True)

        Return thisFields
    End Function


End Class
