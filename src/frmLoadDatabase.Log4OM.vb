Imports System.Data.SQLite
Imports System.Net.Security
Imports System.IO.File
Imports System.IO
Imports System.Data.Odbc

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every row of the Log table in a Log4OM SQLite file into contacts, in QsoId order. It
    ''' builds one literal INSERT per row and runs it on the ODBC connection odbcConn. A missing
    ''' file returns early with the form open. Otherwise the bars are filled and the form closes,
    ''' including after a caught error.
    ''' </summary>
    Public Sub syncLog4om()

        writeDebug($"frmLoadDatabase : syncLog4om -> Started", True)
        writeDebug($"frmLoadDatabase : syncLog4om : Database file -> {dataFile}", True)

        Dim sql As String = Nothing
        Dim record As Integer = 0
        Dim max As Integer = 0

        lblLogMessage.Text = "Loading Log4om Database"
        lblLogMessage.Refresh()

        'Check if database exists
        If Not File.Exists(dataFile) Then
            writeDebug($"frmLoadDatabase : syncLog4om : Check if database file exists -> NO", True)
            ' Returning here skips the clearing step and the progress setup, and leaves the form
            ' open.
            Return
        Else
            writeDebug($"frmLoadDatabase : syncLog4om : Check if database file exists -> YES", True)
        End If

        ' Here emptyTempDatabase runs before the SQLite file is opened or counted, so it is called
        ' even when those later steps fail.
        emptyTempDatabase()

        Dim Condb As New SQLiteConnection()
        ' sdr is declared outside the Try so the Finally can close whichever reader is open when
        ' an error occurs.
        Dim sdr As SQLiteDataReader = Nothing

        Try

            writeDebug("LoadDatabase: syncLog4om - Connecting to SQLite database", True)
            Condb.ConnectionString = "Data Source=" & dataFile & ";"

            Condb.Open()

            'Count number of records (For number of iterations and status)
            writeDebug("LoadDatabase: syncLog4om - Counting number of records using 'SELECT COUNT(*) AS recCnt FROM Log'", True)
            Dim cmdb As SQLiteCommand = Condb.CreateCommand
            cmdb.CommandText = "SELECT COUNT(*) AS recCnt FROM Log"

            sdr = cmdb.ExecuteReader()

            sdr.Read()
            ' The count sets both bar maxima and is the divisor for the percentage. The Object
            ' returned by Item is converted to Integer implicitly.
            max = sdr.Item("recCnt")
            ' The first reader is closed before sdr is reassigned to the second query, since the
            ' Finally closes only the last one.
            sdr.Close()

            cmdb.Dispose()

            writeDebug("LoadDatabase: syncLog4om - Number of records is " & max.ToString, True)
            writeDebug("LoadDatabase: syncLog4om - Loading records from source database using SELECT * FROM Log ORDER BY QsoId", True)

            cmdb = Condb.CreateCommand
            ' Ordering by QsoId gives a stable sequence, so the record number shown on an error is
            ' paired with that row's key.
            cmdb.CommandText = "SELECT * FROM Log ORDER BY QsoId"

            sdr = cmdb.ExecuteReader

            ' ProgressBar1 starts at 1 because record is incremented before Value is set, so the
            ' first row already sets 1. The status bar starts at 0.
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = max

            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = max

            Do While sdr.Read()

                record = record + 1

                ' The columns are listed in pieces, and the values appended below follow this
                ' order one by one. A column added here needs its value at the matching position.
                sql = "INSERT INTO contacts (COL_ADDRESS,COL_AGE,COL_A_INDEX,COL_ANT_AZ,COL_ANT_EL,COL_BAND,COL_COMMENT,COL_CONT,COL_CONTACTED_OP,COL_CONTEST_ID,COL_COUNTRY,COL_CQZ,COL_DISTANCE,COL_DXCC,COL_EQ_CALL"
                sql = sql & ",COL_EMAIL,COL_EQSL_QSLRDATE,COL_EQSL_QSLSDATE,COL_EQSL_QSL_RCVD,COL_FORCE_INIT,COL_FREQ,COL_FREQ_RX,COL_GRIDSQUARE,COL_IOTA,COL_IOTA_ISLAND_ID,COL_ITUZ,COL_K_INDEX,COL_LAT"
                sql = sql & ",COL_LON,COL_MAX_BURSTS,COL_MS_SHOWER,COL_MODE,COL_MY_CITY,COL_MY_CNTY,COL_MY_COUNTRY,COL_MY_CQ_ZONE,COL_MY_GRIDSQUARE,COL_MY_IOTA,COL_MY_IOTA_ISLAND_ID,COL_MY_ITU_ZONE,COL_MY_NAME"
                sql = sql & ",COL_MY_POSTAL_CODE,COL_MY_RIG,COL_MY_SIG,COL_MY_SIG_INFO,COL_MY_STATE,COL_MY_STREET,COL_NAME,COL_NOTES,COL_NR_BURSTS,COL_NR_PINGS,COL_PFX,COL_OPERATOR,COL_OWNER_CALLSIGN"
                sql = sql & ",COL_PRECEDENCE,COL_PROP_MODE,COL_PUBLIC_KEY,COL_QSLMSG,COL_QSLRDATE,COL_QSLSDATE,COL_QSL_RCVD,COL_QSL_RCVD_VIA,COL_QSL_SENT,COL_QSL_SENT_VIA,COL_QSL_VIA,COL_QSO_COMPLETE"
                sql = sql & ",COL_QSO_DATE,COL_QSO_DATE_OFF,COL_QSO_RANDOM,COL_QTH,COL_RIG,COL_SFI,COL_RST_RCVD,COL_RST_SENT,COL_SAT_MODE,COL_SAT_NAME,COL_SIG,COL_SIG_INFO,COL_SRX,COL_SRX_STRING"
                sql = sql & ",COL_STATE,COL_STATION_CALLSIGN,COL_STX,COL_STX_STRING,COL_SWL,COL_TIME_OFF,COL_TIME_ON,COL_CNTY,COL_ANT_PATH,COL_ARRL_SECT,COL_CHECK,COL_CLASS,COL_TEN_TEN,COL_FISTS,COL_FISTS_CC"
                sql = sql & ",COL_MY_FISTS,COL_CALL,COL_LOTW_QSL_RCVD,COL_LOTW_QSL_SENT,COL_LOTW_QSLRDATE,COL_LOTW_QSLSDATE"
                sql = sql & " ) VALUES ( "

                ' Text fields go through fixString inside single quotes, while numeric fields keep
                ' only digits via numbersOnly and are written unquoted.
                sql = sql & "'" & fixString(sdr.Item("Address")) & "',"
                sql = sql & numbersOnly(sdr.Item("Age"))

                sql = sql & "," & numbersOnly(sdr.Item("AIndex"))
                sql = sql & "," & numbersOnly(sdr.Item("AntAz"))
                sql = sql & "," & numbersOnly(sdr.Item("AntEl"))
                sql = sql & ",'" & fixString(sdr.Item("Band")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("Comment")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Cont")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("ContactedOp")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("ContestID")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("Country")) & "',"
                sql = sql & numbersOnly(sdr.Item("Cqz"))
                sql = sql & "," & numbersOnly(sdr.Item("Distance"))
                sql = sql & ",'" & fixString(sdr.Item("Dxcc")) & "'"


                sql = sql & ",'" & fixString(sdr.Item("Eqcall")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Email")) & "'"
                ' The eQSL, paper QSL and LotW dates keep only digits but stay quoted, unlike
                ' QsoDate and QsoDateOff further down, which are unquoted.
                sql = sql & ",'" & numbersOnly(sdr.Item("EqslQslRDate")) & "'"
                sql = sql & ",'" & numbersOnly(sdr.Item("EqslQslSDate")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("EqslQslRcvd")) & "',"
                sql = sql & numbersOnly(sdr.Item("ForceInit"))
                ' Transmit and receive frequencies both pass through fixFrequency and are written
                ' unquoted.
                sql = sql & "," & fixFrequency(sdr.Item("Freq"))
                sql = sql & "," & fixFrequency(sdr.Item("FreqRX"))


                sql = sql & ",'" & fixString(sdr.Item("Gridsquare")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Iota")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("IotaIslandId")) & "',"
                sql = sql & numbersOnly(sdr.Item("Ituz"))

                sql = sql & "," & numbersOnly(sdr.Item("Kindex"))
                ' Latitude and longitude keep only digits here and are stored unquoted.
                sql = sql & "," & numbersOnly(sdr.Item("Lat"))
                sql = sql & "," & numbersOnly(sdr.Item("Lon"))
                sql = sql & "," & numbersOnly(sdr.Item("MaxBursts"))

                sql = sql & ",'" & fixString(sdr.Item("MsShower")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Mode")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MyCity")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MyCnty")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("MyCountry")) & "',"
                sql = sql & numbersOnly(sdr.Item("MyCQZone"))
                sql = sql & ",'" & fixString(sdr.Item("MyGridSquare")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Myiota")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("MyIotaIslandId")) & "',"
                sql = sql & numbersOnly(sdr.Item("MyItuZone"))
                sql = sql & ",'" & fixString(sdr.Item("MyName")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MyPostalCode")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("MyRig")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MySig")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MySigInfo")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MyState")) & "'"


                sql = sql & ",'" & fixString(sdr.Item("MyStreet")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Name")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Notes")) & "',"
                sql = sql & numbersOnly(sdr.Item("NrBursts"))
                sql = sql & "," & numbersOnly(sdr.Item("NrPings"))
                sql = sql & ",'" & fixString(sdr.Item("Pfx")) & "'"
                ' The source column TheOperator supplies COL_OPERATOR, and TheClass below supplies
                ' COL_CLASS.
                sql = sql & ",'" & fixString(sdr.Item("TheOperator")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("OwnerCallsign")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("Precedence")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("PropMode")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("PublicKey")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QslMsg")) & "'"

                sql = sql & ",'" & numbersOnly(sdr.Item("QslRDate")) & "'"
                sql = sql & ",'" & numbersOnly(sdr.Item("QslSDate")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QslRcvd")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QslRcvdVia")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("QslSent")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QslSentVia")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QslVia")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("QsoComplete")) & "'"

                sql = sql & "," & numbersOnly(sdr.Item("QsoDate"))
                sql = sql & "," & numbersOnly(sdr.Item("QsoDateOff"))
                sql = sql & ",'" & fixString(sdr.Item("QsoRandom")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Qth")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("Rig")) & "'"
                sql = sql & "," & numbersOnly(sdr.Item("Sfi"))
                sql = sql & ",'" & fixString(sdr.Item("RstRcvd")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("RstSent")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("SatMode")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("SatName")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Sig")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("SigInfo")) & "'"

                sql = sql & "," & numbersOnly(sdr.Item("Srx"))
                sql = sql & ",'" & fixString(sdr.Item("SrxString")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("State")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("StationCallsign")) & "'"

                sql = sql & "," & numbersOnly(sdr.Item("Stx"))
                sql = sql & ",'" & fixString(sdr.Item("StxString")) & "'"
                ' The Swl value closes its quote and opens the next one, so the TimeOff result
                ' lands inside quotes. TIME_OFF precedes TIME_ON in both the column and value
                ' lists.
                sql = sql & ",'" & fixString(sdr.Item("Swl")) & "','"
                sql = sql & convertToAdifTime(sdr.Item("TimeOff")) & "'"

                sql = sql & ",'" & convertToAdifTime(sdr.Item("TimeOn")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("Cnty")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("AntPath")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("ArrlSect")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("ArrlCheck")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("TheClass")) & "',"

                ' TenTen is written unquoted as a number, between the quoted class text and the
                ' FISTS text.
                sql = sql & numbersOnly(sdr.Item("TenTen"))
                sql = sql & ",'" & fixString(sdr.Item("Fists")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("FistsCc")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("MyFists")) & "'"

                ' COL_CALL sits near the end of the column list, so its value is appended here
                ' rather than first.
                sql = sql & ",'" & fixString(sdr.Item("Call")) & "'"

                sql = sql & ",'" & fixString(sdr.Item("LotwQslRcvd")) & "'"
                sql = sql & ",'" & fixString(sdr.Item("LotwQslSent")) & "'"
                sql = sql & ",'" & numbersOnly(sdr.Item("LotwQslRDate")) & "'"
                sql = sql & ",'" & numbersOnly(sdr.Item("LotwQslSDate")) & "'"

                ' The closing parenthesis completes the VALUES list, and the statement is logged
                ' before it runs.
                sql = sql & ")"

                writeDebug($"frmLoadDatabase : syncLog4om : newSql -> {sql}", True)
                Dim objInsert As New OdbcCommand(sql, odbcConn)

                Try
                    objInsert.ExecuteNonQuery()

                Catch ex As Exception

                    writeDebug($"frmLoadDatabase : syncLog4om : Error -> {ex.Message}", True)
                    ' A failed insert shows the record number and its QsoId, and the loop carries
                    ' on with the next row.
                    MessageBox.Show("Record number: " & record.ToString & " Key: " & sdr.Item("QsoId").ToString & vbCrLf & ex.Message.ToString, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End Try

                ' The command is disposed after either outcome, since the Catch does not rethrow.
                objInsert.Dispose()

                frmMain.statusRecords.Text = "Records Loaded: " & record.ToString
                ' If more rows are read than were counted, Value passes Maximum, the setter
                ' throws, and the outer Catch ends the import.
                ProgressBar1.Value = record

                frmMain.statusPBar.Value = record

                ' For example, 37 of 150 rows gives 24.67, shown as 25% by the "0" format.
                lblPercent.Text = ((record / max) * 100).ToString("0") & "%"
                ' DoEvents lets the bars and labels repaint between rows.
                Application.DoEvents()

            Loop

            ' The command is disposed here only when the loop ends normally.
            cmdb.Dispose()

        Catch ex As Exception

            ' The log entry includes the last SQL built, which points to the row being processed
            ' when the error occurred. Rows inserted before it remain.
            writeDebug("LoadDatabase: syncLog4om : Error ->  " & ex.Message & " :: SQL -> " & sql, True)
            MessageBox.Show("Record Number: " & record.ToString & vbCrLf & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' sdr is Nothing when the failure came before the first query ran.
            If sdr IsNot Nothing Then sdr.Close()
            Condb.Close()

        End Try

        ' After success or a caught error, the bars are set to full and the form closes.
        ProgressBar1.Value = ProgressBar1.Maximum

        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum

        lblPercent.Text = "100%"

        Me.Close()


    End Sub

End Class
