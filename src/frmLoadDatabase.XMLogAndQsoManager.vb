Option Compare Text

Imports System.Data.Odbc
Imports System.IO
Imports Award_Tracker.modADIF
Imports Award_Tracker.modMain

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ' XMLog
    Sub syncXMLog()
        '
        ' This subroutine will handle the Importing of QSO data from XMLog
        '

        'Begin Message
        writeDebug("frmLoadDatabase : syncXMLog -> Started", True)

        'Set File name
        writeDebug("frmLoadDatabase : syncXMLog : Database file -> " & dataFile, True)

        ' sqlBuilder is declared at method scope so that the row-level Catch further down can
        ' still log the partly built statement for the row that failed.
        Dim sqlBuilder As String = Nothing
        ' recCounter counts every MLog row read, including rows whose insert failed. It drives
        ' both progress bars, the percent label and the record number shown in warnings.
        Dim recCounter As Integer = 0

        'Validate the file before we attempt to open it
        writeDebug("frmLoadDatabase : syncXMLog : Check for XMLog data file", True)
        ' When the file is missing, the form closes and the sub returns before tempConn is opened,
        ' so the contacts data is left untouched.
        If Not File.Exists(dataFile) Then
            writeDebug("frmLoadDatabase : syncXMLog : Check for XMLog data file : File doe not exist " & dataFile, True)
            MessageBox.Show("Unable to open XMLog data file -> " & dataFile, "Award Tracker - Error")

            'Close Form
            Me.Close()

            Exit Sub
        End If
        writeDebug("frmLoadDatabase : syncXMLog : Check for XMLog data file : SUCCESS", True)

        'Update message
        lblLogMessage.Text = "Loading XMLog Database"
        lblLogMessage.Refresh()

        'Load XMLog database
        writeDebug("frmLoadDatabase : syncXMLog : Load Database file -> " & dataFile, True)

        ' tempConn is the shared connection that countTempRecords and the MLog reader use. The
        ' inserts go through odbcConn instead. Open sits outside the Try, so a failure to open
        ' leaves the sub without the warning box and without the Finally.
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        tempConn.Open()

        writeDebug("frmLoadDatabase : syncXMLog : Loaded Database file -> OK", True)

        Try
            writeDebug("frmLoadDatabase : syncXMLog -> Counting number of records to import", True)
            ' The count has to be taken before the reader loop, because it becomes the Maximum of
            ' both bars and the divisor of the percent figure.
            Dim tempCount As Integer = CInt(countTempRecords("MLog"))

            'Setup Progress barr
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = tempCount

            'Setup status bar progress
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = tempCount

            writeDebug("frmLoadDatabase : syncXMLog : Number of Records -> " & tempCount.ToString, True)

            'Empty the contents of the Contacts table
            emptyTempDatabase()

            writeDebug("frmLoadDatabase : syncXMLog : Executing query -> SELECT * FROM MLog", True)

            'Query MLog table
            Dim mlCmd As OdbcCommand = New OdbcCommand("SELECT * FROM MLog", tempConn)
            ' The reader stays open on tempConn for the whole loop while each insert runs on
            ' odbcConn. Two connections let rows be read and written at the same time.
            Dim mlReader As OdbcDataReader = mlCmd.ExecuteReader

            ' Each MLog row becomes exactly one INSERT into contacts.
            While mlReader.Read = True
                'Increment the record counter
                recCounter += 1

                ' This per-row Try lets a failure in building or reporting one row show a warning
                ' and move on to the next row, instead of ending the import.
                Try
                    ' Values bound through ? placeholders are added here in the same order the
                    ' placeholders appear in the text, because ODBC binds by position. This
                    ' statement has eight: QSO date, QSL sent, QSL received, LOTW sent, LOTW
                    ' received, eQSL sent, eQSL received and frequency.
                    Dim sqlParams As New System.Collections.Generic.List(Of Object)
                    'Create Query
                    sqlBuilder = "INSERT INTO contacts (COL_QSO_DATE,COL_TIME_ON,COL_CALL,COL_RST_SENT,COL_RST_RCVD,COL_MODE,COL_TX_PWR,COL_QTH,COL_PFX,COL_COUNTRY,COL_QSL_VIA,COL_QSLSDATE,COL_QSLRDATE,COL_NAME,COL_NOTES,COL_GRIDSQUARE,COL_IOTA,COL_CNTY,COL_STATE,COL_TIME_OFF,COL_SAT_NAME,COL_SAT_MODE,COL_LOTW_QSLSDATE,COL_LOTW_QSLRDATE,COL_EQSL_QSLSDATE,COL_EQSL_QSLRDATE,COL_FREQ,COL_QSL_RCVD,COL_QSL_SENT,COL_BAND"
                    'Values
                    sqlBuilder = sqlBuilder & ") VALUES ("
                    ' The thirty columns listed above are filled position by position by the
                    ' values that follow. Adding or moving a column means changing the value
                    ' sequence at the same place.
                    sqlBuilder = sqlBuilder & "?," 'Date Data comes in as yyyy-mm-dd hh:mm:ss
                    ' The QSO date is bound as a parameter rather than placed in the text, so it
                    ' needs no quote escaping.
                    sqlParams.Add(convertToAdifDate(convertADIFDate(mlReader.Item("Date").ToString)))
                    sqlBuilder = sqlBuilder & "'" & convertToAdifTime(fixTime(mlReader.Item("Time").ToString)) & "','" 'Time
                    ' Text placed straight into the statement has each single quote doubled, so
                    ' O'Neil becomes 'O''NEIL' here after upper-casing. Call, reports and mode are
                    ' also trimmed and upper-cased.
                    sqlBuilder = sqlBuilder & mlReader.Item("Call").ToString.Trim.ToUpper.Replace("'", "''") & "','"  'Call
                    sqlBuilder = sqlBuilder & mlReader.Item("RSTOut").ToString.Trim.ToUpper.Replace("'", "''") & "'" 'Report Sent
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("RSTIn").ToString.Trim.ToUpper.Replace("'", "''") & "','" 'Report Received
                    sqlBuilder = sqlBuilder & mlReader.Item("Mode").ToString.Trim.ToUpper.Replace("'", "''") & "'" 'QSO Mode
                    ' Power is placed without quotes, so fixPower's result goes into the statement
                    ' as a bare numeric token.
                    sqlBuilder = sqlBuilder & "," & fixPower(mlReader.Item("Power").ToString.Trim) 'QSO Power
                    sqlBuilder = sqlBuilder & ",'" & fixString(mlReader.Item("QTH").ToString.Trim) & "'" 'QTH
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("Prefix").ToString.Trim.ToUpper.Replace("'", "''") & "','" 'Prefix
                    sqlBuilder = sqlBuilder & fixString(mlReader.Item("Country").ToString.Trim) & "'" 'Country
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("QSLVia").ToString.Trim.Replace("'", "''") & "'," 'via
                    sqlBuilder = sqlBuilder & "?"
                    ' The QSL sent and received dates pass only through convertADIFDate, while the
                    ' QSO date also goes through convertToAdifDate.
                    sqlParams.Add(convertADIFDate(mlReader.Item("QSLSent").ToString))
                    sqlBuilder = sqlBuilder & ",?,'" 'QSL Rcvd Date
                    sqlParams.Add(convertADIFDate(mlReader.Item("QSLRcvd").ToString))
                    sqlBuilder = sqlBuilder & fixString(mlReader.Item("Name").ToString.Trim) & "'" 'Name
                    sqlBuilder = sqlBuilder & ",'" & fixString(mlReader.Item("Notes").ToString.Trim) & "','" 'Notes
                    sqlBuilder = sqlBuilder & mlReader.Item("Grid").ToString.Trim.Replace("'", "''") & "'" 'Grid
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("IOTA").ToString.Trim.Replace("'", "''") & "','" 'IOTA
                    sqlBuilder = sqlBuilder & mlReader.Item("County").ToString.Trim.Replace("'", "''") & "'" 'County
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("State").ToString.Trim.Replace("'", "''") & "'" 'State

                    sqlBuilder = sqlBuilder & ",'" & convertToAdifTime(fixTime(mlReader.Item("TimeOff").ToString)) & "','" 'Time Off
                    sqlBuilder = sqlBuilder & mlReader.Item("SatelliteName").ToString.Trim.Replace("'", "''") & "'" 'Sat Name
                    ' SatelliteMode is the one text column here that is not trimmed before
                    ' escaping.
                    sqlBuilder = sqlBuilder & ",'" & mlReader.Item("SatelliteMode").ToString.Replace("'", "''") & "'" 'Sat Mode

                    sqlBuilder = sqlBuilder & ",?" 'LOTW Sent Date
                    ' A midnight time of " 00:00" is appended to each LOTW and eQSL date before
                    ' convertToAdifDate. This gives these dates the same date-plus-time shape that
                    ' the QSO date receives.
                    sqlParams.Add(convertToAdifDate(convertADIFDate(mlReader.Item("LOTWSent").ToString.Trim) & " 00:00"))
                    sqlBuilder = sqlBuilder & ",?" 'LOTW Rcvd Date
                    sqlParams.Add(convertToAdifDate(convertADIFDate(mlReader.Item("LOTWRCVD").ToString) & " 00:00"))
                    sqlBuilder = sqlBuilder & ",?," 'eQSL Sent Date
                    sqlParams.Add(convertToAdifDate(convertADIFDate(mlReader.Item("eQSLSent").ToString.Trim) & " 00:00"))
                    sqlBuilder = sqlBuilder & "?," 'eQSL Rcvd Date
                    sqlParams.Add(convertToAdifDate(convertADIFDate(mlReader.Item("eQSLRcvd").ToString) & " 00:00"))
                    sqlBuilder = sqlBuilder & "?"   'Frequency
                    ' Frequency is bound as the raw reader value, keeping its database type. The
                    ' same raw value also feeds freqToBand for COL_BAND.
                    sqlParams.Add(mlReader.Item("Frequency"))
                    ' Val reads only the leading number of the text. A value such as "2021-03-05"
                    ' gives 2021, which is greater than 0, so 'Y' is written. Empty or non-numeric
                    ' text gives 0, so 'N' is written. The received flag is written first because
                    ' COL_QSL_RCVD comes before COL_QSL_SENT in the column list.
                    If Val(mlReader.Item("QSLRcvd").ToString) > 0 Then
                        sqlBuilder = sqlBuilder & ",'Y'"
                    Else
                        sqlBuilder = sqlBuilder & ",'N'"
                    End If

                    If Val(mlReader.Item("QSLSent").ToString) > 0 Then
                        sqlBuilder = sqlBuilder & ",'Y'"
                    Else
                        sqlBuilder = sqlBuilder & ",'N'"
                    End If

                    writeDebug("frmLoadDatabase : syncXMLog : Execute -> freqToBand", True)
                    sqlBuilder = sqlBuilder & ",'" & freqToBand(mlReader.Item("Frequency")) & "'"

                    sqlBuilder = sqlBuilder & ")"

                    writeDebug("frmLoadDatabase : syncXMLog : SQL Query -> " & sqlBuilder, True)
                    ' The insert targets the program's own database through odbcConn, not the
                    ' XMLog file being read.
                    Dim insCMD As OdbcCommand = New OdbcCommand(sqlBuilder, odbcConn)
                    ' The "?" names are ignored by ODBC. Only the order of addition matters.
                    For Each sqlParam As Object In sqlParams
                        insCMD.Parameters.AddWithValue("?", sqlParam)
                    Next
                    ' An insert error is reported with its 1-based record number and does not stop
                    ' the loop. The command is disposed in either case.
                    Try
                        insCMD.ExecuteNonQuery()
                    Catch ex As Exception
                        writeDebug("frmLoadDatabase : syncXMLog : SQl Error -> " & ex.Message, True)
                        MessageBox.Show("Record number: " & recCounter.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                    insCMD.Dispose()

                    writeDebug("frmLoadDatabase : syncXMLog -> Updating Progress Bar", True)
                    ' Setting a ProgressBar Value above its Maximum throws. If more rows are read
                    ' than were counted, that exception lands in the row's Catch after the insert
                    ' has already run.
                    ProgressBar1.Value = recCounter

                    'Update status bar
                    frmMain.statusPBar.Value = recCounter

                    writeDebug("frmLoadDatabase : syncXMLog -> Updating percent indicator", True)
                    ' The / operator divides as Double. For example, 37 of 150 gives 24.67, which
                    ' rounds to "25%".
                    lblPercent.Text = Math.Round(((recCounter / tempCount) * 100), 0).ToString & "%"

                    writeDebug("frmLoadDatabase : syncXMLog -> Updating status bar for record count", True)
                    frmMain.statusRecords.Text = "Records Loaded : " & recCounter.ToString

                    ' DoEvents lets both forms repaint and respond between rows of a long import.
                    Application.DoEvents()
                Catch ex As Exception
                    writeDebug("frmLoadDatabase : syncXMLog : Error -> " & ex.Message, True)
                    writeDebug("frmLoadDatabase : --------> SQL to this point -> " & sqlBuilder, True)
                    MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
            End While
        Catch ex As Exception
            ' This Catch covers the count, the emptying and the MLog query. Any error here ends
            ' the whole import after one warning.
            writeDebug("frmLoadDatabase : syncXMLog : Unable to read database -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' tempConn is closed whether the loop finished or failed.
            tempConn.Close()
        End Try
        ' The bars and label are forced to full even when rows failed or the loop stopped early,
        ' and the form then closes.
        ProgressBar1.Value = ProgressBar1.Maximum
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"

        'Close Form
        Me.Close()
    End Sub
    ''' <summary>
    ''' Imports the t_QSO table through the same two-connection pattern as syncXMLog. It also clears
    ''' contacts on odbcConn before reading and aborts the whole import if that delete fails. Unlike
    ''' syncXMLog, it has no row-level guard around building the statement.
    ''' </summary>
    Sub syncQsoManager()
        '
        ' This subroutine will handle the Importing of QSO data from QSO Manager
        '

        'Begin Message
        writeDebug("frmLoadDatabase : syncQSOManager -> Started", True)

        writeDebug("frmLoadDatabase : syncQSOManager : Database file -> " & dataFile, True)

        ' recCounter is only incremented once a row's statement is fully built, so it numbers the
        ' inserts attempted.
        Dim recCounter As Integer = 0

        'Update message
        lblLogMessage.Text = "Loading QSO Manager Database"

        'Validate the file before we attempt to open it
        If Not File.Exists(dataFile) Then
            ' The missing-file branch closes the form and relies on the Else to skip everything
            ' else, rather than exiting early.
            writeDebug("frmLoadDatabase : syncQSOManager : Check if database file exists -> NO", True)
            MessageBox.Show("Unable to open QSO Manager data file -> " & dataFile, "Award Tracker - Error")

            'Close Form
            Me.Close()

        Else
            writeDebug("frmLoadDatabase : syncQSOManager : Check if database file exists -> YES", True)

            'Empty temp Database
            emptyTempDatabase()

            'Load QSO Manager database
            writeDebug("frmLoadDatabase : syncQSOManager : Load Database file -> " & dataFile, True)
            ' The connection opens outside any Try, so a failure here propagates out of the sub.
            tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
            tempConn.Open()

            'Count the number of records to import
            writeDebug("frmLoadDatabase : syncQSOManager : Execute countTempRecords", True)
            ' The count sets the bar maximums and the percent divisor, as in syncXMLog.
            Dim tempCount As Integer = CInt(countTempRecords("t_QSO"))

            'Setup Progress Bar
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = tempCount

            'Setup status bar progress
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = tempCount

            writeDebug("frmLoadDatabase : syncQSOManager : tempCount -> " & tempCount.ToString, True)

            'delete existing data
            Try

                writeDebug("frmLoadDatabase : syncQSOManager -> delete all existing contacts from temp database", True)

                ' If this delete on odbcConn fails, tempConn is closed and the form closes before
                ' any t_QSO row is read.
                Dim sql As Object = "DELETE * FROM contacts"
                Dim trunc As OdbcCommand = New OdbcCommand(sql, odbcConn)

                trunc.ExecuteNonQuery()
                trunc.Dispose()
            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncQSOManager : Error deleting records -> " & ex.Message, True)

                MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                tempConn.Close()

                'Close Form
                Me.Close()
                Exit Sub
            End Try
            'Query t_QSO table
            Dim tqSQL As String = "SELECT * FROM t_QSO"
            Dim sqlBuilder As String = Nothing
            Dim tqCMD As OdbcCommand = New OdbcCommand(tqSQL, tempConn)
            ' The reader is created before the Try, so it exists for the Close that follows the
            ' loop.
            Dim tqReader As OdbcDataReader = tqCMD.ExecuteReader

            Try
                ' Only insert errors are handled per row. An exception while building any row's
                ' statement jumps to the outer Catch and skips all remaining rows.
                While tqReader.Read = True
                    Dim sqlParams As New System.Collections.Generic.List(Of Object)
                    'Create Query
                    sqlBuilder = "INSERT INTO contacts (COL_PRIMARY_KEY, COL_WPX,COL_CALL,COL_NAME,COL_USER_DEFINED_0,COL_ADDRESS,COL_QTH,COL_STATE,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_WEB,COL_BAND,COL_MODE,COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF,COL_RST_SENT,COL_RST_RCVD,COL_QSL_SENT,COL_QSL_RCVD,COL_COMMENT,COL_USER_DEFINED_3,COL_USER_DEFINED_4,COL_CQZ,COL_ITUZ"

                    'Values
                    sqlBuilder = sqlBuilder & " ) VALUES ("

                    ' ID_QSO is placed unquoted through numbersOnly, so the source row id becomes
                    ' COL_PRIMARY_KEY.
                    sqlBuilder = sqlBuilder & numbersOnly(tqReader.Item("ID_QSO")) & ",'" & fixString(tqReader.Item("WPX")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("Call")) & "','" & fixString(tqReader.Item("Nomen")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("QSLManager")) & "','" & fixString(tqReader.Item("Address")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("City")) & "','" & fixString(tqReader.Item("State")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("ZIP_Code")) & "','" & fixString(tqReader.Item("Phone")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("InternetAddress")) & "','" & fixString(tqReader.Item("Band")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("Mode")) & "',?"
                    ' The QSO date, time on and time off are bound in the same order as the three
                    ' ? placeholders.
                    sqlParams.Add(convertToAdifDate(tqReader.Item("Date_QSO")))
                    sqlBuilder = sqlBuilder & ",?,?"
                    sqlParams.Add(convertToAdifTime(tqReader.Item("Time_On")))
                    sqlParams.Add(convertToAdifTime(tqReader.Item("Time_Off")))
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("RST_Sent")) & "','" & fixString(tqReader.Item("RST_Rcvd")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("QSL_Sent")) & "','" & fixString(tqReader.Item("QSL_Rcvd")) & "'"
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("Commento")) & "','" & fixString(tqReader.Item("QSLPrinted")) & "'"
                    ' The CQ and ITU zones go in unquoted as numbers, after numbersOnly.
                    sqlBuilder = sqlBuilder & ",'" & fixString(tqReader.Item("QSLSelected")) & "'," & numbersOnly(tqReader.Item("CQ_Zone"))
                    sqlBuilder = sqlBuilder & "," & numbersOnly(tqReader.Item("ITU_Zone"))

                    sqlBuilder = sqlBuilder & ")"

                    writeDebug("frmLoadDatabase : syncQsoManager : SQL String -> " & sqlBuilder, True)
                    ' recCounter is incremented before the insert, so the first row's warning
                    ' reads "Record number: 1".
                    recCounter = recCounter + 1

                    Dim insCMD As OdbcCommand = New OdbcCommand(sqlBuilder, odbcConn)
                    For Each sqlParam As Object In sqlParams
                        insCMD.Parameters.AddWithValue("?", sqlParam)
                    Next
                    Try
                        insCMD.ExecuteNonQuery()
                    Catch ex As Exception
                        writeDebug("frmLoadDatabase : syncQsoManager : Error -> " & ex.Message, True)
                        MessageBox.Show("Record number: " & recCounter.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                    insCMD.Dispose()

                    'Update Progress bar
                    ProgressBar1.Value = recCounter

                    'Update status bar progress
                    frmMain.statusPBar.Value = recCounter

                    ' For example, 10 of 40 rows gives 25, shown as "25%".
                    lblPercent.Text = Math.Round(((recCounter / tempCount) * 100), 0).ToString & "%"
                    frmMain.statusRecords.Text = "Records Loaded: " & recCounter.ToString

                    Application.DoEvents()
                End While

            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncQsoManager : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' The bars and label are forced to full regardless of how many rows were inserted.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
            lblPercent.Text = "100%"

            ' The reader is closed before its connection, and then the form closes.
            tqReader.Close()
            tempConn.Close()

            'Close Form
            Me.Close()

        End If
    End Sub
End Class
