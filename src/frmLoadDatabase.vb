' Copies every contact row from a Ham Radio Deluxe ODBC database into the program's own contacts
' table by rebuilding each row as an SQL INSERT string. The method opens a source connection from
' the DSN settings chosen by useDatabase and counts the source rows to size two progress bars. It
' then empties the target through emptyTempDatabase and reads the source in primary-key order on
' tempConn, while each insert runs on the separate odbcConn. Each field is routed through a helper
' suited to its target column, and nulls in several columns get literal defaults. Progress on this
' form and on frmMain is updated after every row, and the form closes itself once the read loop
' ends. Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Data.Odbc

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    Public Sub syncHamRadioDeluxe()
        ' The useDatabase index selects one entry from the parallel dbDSN, dbUID and dbPass
        ' arrays, so all three must hold matching settings at that index.
        Dim i As Integer = useDatabase

        lblLogMessage.Text = "Loading Ham Radio Deluxe Database"
        ' Refresh repaints the label now, before the long run of work that follows keeps the form
        ' from repainting on its own.
        lblLogMessage.Refresh()

        ' Under Option Compare Text, a logProgram value in any letter case matches here. Any other
        ' program leaves the method having changed only the label.
        If logProgram = "ham radio deluxe" Then
            Dim strDsn As String
            Dim contactData As String = Nothing
            Dim table(1000) As String
            Dim rowCount As Integer

            Dim sqlCmd As OdbcCommand
            Dim sqlReader As OdbcDataReader
            Dim sql As String
            Dim newSql As String
            Dim x As Integer

            ' The credentials are put straight into the ODBC connection string, for example
            ' "DSN=name;UID=user;PWD=pass;".
            strDsn = "DSN=" & dbDSN(i) & ";UID=" & dbUID(i) & ";PWD=" & dbPass(i) & ";"

            ' If the source cannot be opened, the error is logged and shown, and the method
            ' returns before any progress bar or target data has been touched.
            Try
                tempConn = New OdbcConnection(strDsn)
                tempConn.Open()
            Catch ex As Exception
                writeDebug(ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try


            ' The row count sets the Maximum of both progress bars and is the divisor for the
            ' percentage label below, so it must match the number of rows the reader returns.
            rowCount = CInt(countHRDRecords("table_hrd_contacts_v01"))

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = rowCount

            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = rowCount

            ' Reading in primary-key order means x, the running record number shown in error
            ' dialogs, matches a row's position in that order.
            sql = "SELECT * FROM table_hrd_contacts_v01 ORDER BY COL_PRIMARY_KEY"
            newSql = Nothing

            x = 0

            writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Execute -> emptyTempDatabase", True)

            ' The target is emptied before any row is read, so a failed import leaves it partly
            ' filled rather than holding the previous data. If emptying fails, nothing is
            ' inserted.
            If emptyTempDatabase() = False Then
                writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Execute -> emptyTempDatabase = FALSE", True)
                MessageBox.Show("Unable to empty the database!", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The reader keeps tempConn busy until it is closed, which is why the inserts are sent
            ' through odbcConn instead.
            sqlCmd = New OdbcCommand(sql, tempConn)
            sqlReader = sqlCmd.ExecuteReader()
            Try
                Do While sqlReader.Read()

                    ' The call sign and time-on form a label used only in per-row error dialogs.
                    ' Single quotes are doubled, so a call such as O'X becomes O''X.
                    contactData = sqlReader("COL_CALL").ToString.Trim.Replace("'", "''") & " - " & sqlReader("COL_TIME_ON")

                    ' The column order here must match the order in which values are appended
                    ' below, one value per column. The list is left open so the next line can
                    ' close it and start the VALUES clause.
                    newSql = "INSERT INTO contacts (COL_ADDRESS,COL_AGE,COL_A_INDEX,COL_ANT_AZ,COL_ANT_EL,COL_ANT_PATH,COL_ARRL_SECT,COL_BAND,COL_BAND_RX,COL_CALL,COL_CHECK,COL_CLASS,COL_CNTY,COL_COMMENT,COL_CONT,COL_CONTACTED_OP,COL_CONTEST_ID,COL_COUNTRY,COL_CQZ,COL_DISTANCE,COL_DXCC,COL_EMAIL,COL_EQ_CALL,COL_EQSL_QSLRDATE,COL_EQSL_QSLSDATE,COL_EQSL_QSL_RCVD,COL_EQSL_QSL_SENT,COL_EQSL_STATUS,COL_FORCE_INIT,COL_FREQ,COL_FREQ_RX,COL_GRIDSQUARE,COL_HEADING,COL_IOTA,COL_ITUZ,COL_K_INDEX,COL_LAT,COL_LON,COL_LOTW_QSLRDATE,COL_LOTW_QSLSDATE,COL_LOTW_QSL_RCVD,COL_LOTW_QSL_SENT,COL_LOTW_STATUS,COL_MAX_BURSTS,COL_MODE,COL_MS_SHOWER,COL_MY_CITY,COL_MY_CNTY,COL_MY_COUNTRY,COL_MY_CQ_ZONE,COL_MY_GRIDSQUARE,COL_MY_IOTA,COL_MY_ITU_ZONE,COL_MY_LAT,COL_MY_LON,COL_MY_NAME,COL_MY_POSTAL_CODE,COL_MY_RIG,COL_MY_SIG,COL_MY_SIG_INFO,COL_MY_STATE,COL_MY_STREET,COL_NAME,COL_NOTES,COL_NR_BURSTS,COL_NR_PINGS,COL_OPERATOR,COL_OWNER_CALLSIGN,COL_PFX,COL_PRECEDENCE,COL_PROP_MODE,COL_PUBLIC_KEY,COL_QSLMSG,COL_QSLRDATE,COL_QSLSDATE,COL_QSL_RCVD,COL_QSL_RCVD_VIA,COL_QSL_SENT,COL_QSL_SENT_VIA,COL_QSL_VIA,COL_QSO_COMPLETE,COL_QSO_RANDOM,COL_QTH,COL_RIG,COL_RST_RCVD,COL_RST_SENT,COL_RX_PWR,COL_SAT_MODE,COL_SAT_NAME,COL_SFI,COL_SIG,COL_SIG_INFO,COL_SRX,COL_SRX_STRING,COL_STATE,COL_STATION_CALLSIGN,COL_STX,COL_STX_STRING,COL_SWL,COL_TEN_TEN,COL_TIME_OFF,COL_TIME_ON,COL_TX_PWR,COL_WEB,COL_USER_DEFINED_0,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_USER_DEFINED_3,COL_USER_DEFINED_4,COL_USER_DEFINED_5,COL_USER_DEFINED_6,COL_USER_DEFINED_7,COL_USER_DEFINED_8,COL_USER_DEFINED_9,COL_QSO_DATE,COL_QSO_DATE_OFF,COL_SUBMODE"

                    newSql = newSql + ") VALUES ("

                    ' Text columns are wrapped in single quotes after fixString. Numeric columns
                    ' go through numbersOnly and are appended unquoted.
                    newSql = newSql & ("'" & fixString(sqlReader("COL_ADDRESS").ToString()) & "'," &
                                    numbersOnly(sqlReader("COL_AGE")) & "," &
                                    numbersOnly(sqlReader("COL_A_INDEX")) & "," &
                                    numbersOnly(sqlReader("COL_ANT_AZ")) & "," &
                                    numbersOnly(sqlReader("COL_ANT_EL")) & "," &
                                    "'" & fixString(sqlReader("COL_ANT_PATH").ToString()) & "','" &
                                    fixString(sqlReader("COL_ARRL_SECT").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_BAND").ToString()) & "','" &
                                    fixString(sqlReader("COL_BAND_RX").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_CALL").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_CHECK").ToString()) & "','" &
                                    fixString(sqlReader("COL_CLASS").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_CNTY").ToString()) & "','" &
                                    fixString(sqlReader("COL_COMMENT").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_CONT").ToString()) & "','" &
                                    fixString(sqlReader("COL_CONTACTED_OP").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_CONTEST_ID").ToString()) & "','" &
                                    fixString(sqlReader("COL_COUNTRY").ToString()) & "',")

                    newSql = newSql & (fixCqZone(sqlReader("COL_CQZ")) & "," &
                                        numbersOnly(sqlReader("COL_DISTANCE")) & "," &
                                    "'" & fixString(sqlReader("COL_DXCC").ToString()) & "','" &
                                    fixString(sqlReader("COL_EMAIL").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_EQ_CALL").ToString()) & "',")


                    ' A null date column is written as the bare number 0. Otherwise the
                    ' convertToAdifDate result is appended unquoted. The same pattern repeats for
                    ' the eQSL, LoTW and paper QSL dates.
                    If IsDBNull(sqlReader("COL_EQSL_QSLRDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_EQSL_QSLRDATE")) & ",")
                    End If

                    If IsDBNull(sqlReader("COL_EQSL_QSLSDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_EQSL_QSLSDATE")) & ",")
                    End If

                    newSql = newSql & ("'" & fixString(sqlReader("COL_EQSL_QSL_RCVD").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_EQSL_QSL_SENT").ToString()) & "','" &
                                    fixString(sqlReader("COL_EQSL_STATUS").ToString()) & "',")
                    ' A null COL_FORCE_INIT becomes 0. Any other value goes through numbersOnly
                    ' like the other numeric columns.
                    If IsDBNull(sqlReader("COL_FORCE_INIT")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (numbersOnly(sqlReader("COL_FORCE_INIT")) & ",")
                    End If

                    ' Val yields 0 for text that does not start with a number. Dividing by a
                    ' million turns, for example, 14074000 into 14.074 before bandToFreq receives
                    ' it together with the band text.
                    Dim myFreq As Double = Val(sqlReader("COL_FREQ"))
                    If myFreq = 0 Then myFreq = 0
                    myFreq = myFreq / 1000 / 1000

                    ' Formatting Val results with InvariantCulture keeps a period as the decimal
                    ' mark whatever the user's locale, so a value such as 2.5 cannot become "2,5"
                    ' and split into two SQL values. A null field gives an empty string, which Val
                    ' turns into 0.
                    newSql = newSql & (bandToFreq(myFreq.ToString, sqlReader("COL_BAND").ToString) & "," &
                                        fixFrequency(sqlReader("COL_FREQ_RX")) & ",'" &
                                        fixString(sqlReader("COL_GRIDSQUARE").ToString()) & "'," &
                                        numbersOnly(sqlReader("COL_HEADING")) & ",'" &
                                        fixString(sqlReader("COL_IOTA").ToString()) & "'," &
                                        fixItuZone(sqlReader("COL_ITUZ")) & "," &
                                        Val(sqlReader("COL_K_INDEX").ToString()).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",")

                    ' Latitude and longitude are written as quoted text, so a null one becomes the
                    ' string '0' rather than a bare number.
                    If IsDBNull(sqlReader("COL_LAT")) Then
                        newSql = newSql + "'0',"
                    Else
                        newSql = newSql & ("'" & fixString(sqlReader("COL_LAT").ToString()) & "',")
                    End If

                    If IsDBNull(sqlReader("COL_LON")) Then
                        newSql = newSql + "'0',"
                    Else
                        newSql = newSql & ("'" & fixString(sqlReader("COL_LON")) & "',")
                    End If


                    If IsDBNull(sqlReader("COL_LOTW_QSLRDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_LOTW_QSLRDATE")) & ",")
                    End If

                    If IsDBNull(sqlReader("COL_LOTW_QSLSDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_LOTW_QSLSDATE")) & ",")
                    End If


                    ' COL_MAX_BURSTS uses the same Val and InvariantCulture formatting as the K
                    ' index, while the zone column goes through numbersOnly.
                    newSql = newSql & ("'" & fixString(sqlReader("COL_LOTW_QSL_RCVD").ToString()) & "','" &
                                    fixString(sqlReader("COL_LOTW_QSL_SENT").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_LOTW_STATUS").ToString()) & "'," &
                                    Val(sqlReader("COL_MAX_BURSTS").ToString()).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
                                    "'" & fixString(sqlReader("COL_MODE").ToString()) & "','" &
                                    fixString(sqlReader("COL_MS_SHOWER").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_MY_CITY").ToString()) & "','" &
                                    fixString(sqlReader("COL_MY_CNTY").ToString()) & "'," &
                                    "'" & fixString(sqlReader("COL_MY_COUNTRY").ToString()) & "'," &
                                    numbersOnly(sqlReader("COL_MY_CQ_ZONE")) & "," &
                                    "'" & fixString(sqlReader("COL_MY_GRIDSQUARE").ToString()) & "','" &
                                    fixString(sqlReader("COL_MY_IOTA").ToString()) & "',")

                    newSql = newSql & (numbersOnly(sqlReader("COL_MY_ITU_ZONE")) & ",'" &
                                        fixString(sqlReader("COL_MY_LAT")) & "','" &
                                        fixString(sqlReader("COL_MY_LON")) & "','" &
                                        fixString(sqlReader("COL_MY_NAME").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_MY_POSTAL_CODE").ToString()) & "','" &
                                        fixString(sqlReader("COL_MY_RIG").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_MY_SIG").ToString()) & "','" &
                                        fixString(sqlReader("COL_MY_SIG_INFO").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_MY_STATE").ToString()) & "','" &
                                        fixString(sqlReader("COL_MY_STREET").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_NAME").ToString()) & "','" &
                                        fixString(sqlReader("COL_NOTES").ToString()) & "',")

                    ' The burst and ping counts are numeric and unquoted. The remaining fields in
                    ' this block are quoted text.
                    newSql = newSql & (numbersOnly(sqlReader("COL_NR_BURSTS")) & "," &
                                        numbersOnly(sqlReader("COL_NR_PINGS")) & "," &
                                        "'" & fixString(sqlReader("COL_OPERATOR").ToString()) & "','" &
                                        fixString(sqlReader("COL_OWNER_CALLSIGN").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_PFX").ToString()) & "','" &
                                        fixString(sqlReader("COL_PRECEDENCE").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_PROP_MODE").ToString()) & "','" &
                                        fixString(sqlReader("COL_PUBLIC_KEY").ToString()) & "'," &
                                        "'" & fixString(sqlReader("COL_QSLMSG").ToString()) & "',")

                    If IsDBNull(sqlReader("COL_QSLRDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_QSLRDATE")) & ",")
                    End If

                    If IsDBNull(sqlReader("COL_QSLSDATE")) Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & (convertToAdifDate(sqlReader("COL_QSLSDATE")) & ",")
                    End If


                    ' COL_QSL_RCVD is appended on its own, but it still takes the next place in
                    ' the column list, ahead of COL_QSL_RCVD_VIA.
                    newSql = newSql & ("'" & fixString(sqlReader("COL_QSL_RCVD").ToString()) & "',")

                    newSql = newSql & ("'" & fixString(sqlReader("COL_QSL_RCVD_VIA").ToString()) & "','" &
                                       fixString(sqlReader("COL_QSL_SENT").ToString()) & "'," &
                                       "'" & fixString(sqlReader("COL_QSL_SENT_VIA").ToString()) & "','" &
                                       fixString(sqlReader("COL_QSL_VIA").ToString()) & "'," &
                                       "'" & fixString(sqlReader("COL_QSO_COMPLETE").ToString()) & "','" &
                                       fixString(sqlReader("COL_QSO_RANDOM").ToString()) & "'," &
                                       "'" & fixString(sqlReader("COL_QTH").ToString()) & "','" &
                                       fixString(sqlReader("COL_RIG").ToString()) & "'," &
                                       "'" & fixString(sqlReader("COL_RST_RCVD").ToString()) & "','" &
                                       fixString(sqlReader("COL_RST_SENT").ToString()) & "',")
                    ' RX power, SFI and SRX each go through Val with invariant formatting, so an
                    ' empty or null field is written as 0.
                    newSql = newSql & (Val(sqlReader("COL_RX_PWR").ToString()).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" &
                                       fixString(sqlReader("COL_SAT_MODE").ToString()) & "'," &
                                       "'" & fixString(sqlReader("COL_SAT_NAME").ToString()) & "'," &
                                       Val(sqlReader("COL_SFI").ToString()).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
                                       "'" & fixString(sqlReader("COL_SIG").ToString()) & "','" &
                                       fixString(sqlReader("COL_SIG_INFO").ToString()) & "'," &
                                       Val(sqlReader("COL_SRX").ToString()).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'" &
                                       fixString(sqlReader("COL_SRX_STRING").ToString()) & "',")

                    newSql = newSql & ("'" & fixString(sqlReader("COL_STATE").ToString) & "',")

                    ' The station callsign value comes from adifFixStationCallsign, which receives
                    ' both the raw operator text and the fixString-ed station callsign.
                    newSql = newSql & ("'" & adifFixStationCallsign(sqlReader("COL_OPERATOR").ToString(), fixString(sqlReader("COL_STATION_CALLSIGN").ToString)) & "',")

                    newSql = newSql & (numbersOnly(sqlReader("COL_STX").ToString) & ",'" &
                                       fixString(sqlReader("COL_STX_STRING").ToString) & "'," &
                                       numbersOnly(sqlReader("COL_SWL").ToString) & "," &
                                       numbersOnly(sqlReader("COL_TEN_TEN").ToString) & ",")

                    ' COL_TIME_OFF falls back to COL_TIME_ON when it is null, and becomes 0 only
                    ' when both are null. For example, a row with only a start time gets that
                    ' start time as its end time.
                    If IsDBNull(sqlReader("COL_TIME_OFF")) = True Then
                        If IsDBNull(sqlReader("COL_TIME_ON")) = True Then
                            newSql = newSql + "0,"
                        Else
                            newSql = newSql & ("'" & convertToAdifTime(sqlReader("COL_TIME_ON")) & "',")
                        End If
                    Else
                        newSql = newSql & ("'" & convertToAdifTime(sqlReader("COL_TIME_OFF")) & "',")
                    End If


                    'COL_TIME_ON is null
                    If IsDBNull(sqlReader("COL_TIME_ON")) = True Then
                        newSql = newSql + "0,"
                    Else
                        newSql = newSql & ("'" & convertToAdifTime(sqlReader("COL_TIME_ON")) & "',")
                    End If

                    ' TX power is parsed with Val, passed through fixPower, and written unquoted
                    ' via CStr.
                    newSql = newSql & (CStr(fixPower(Val(sqlReader("COL_TX_PWR").ToString))) & ",'" &
                                       fixString(sqlReader("COL_WEB").ToString) & "'," &
                                       "'" & fixString(sqlReader("COL_USER_DEFINED_0").ToString) & "','" &
                                       fixString(sqlReader("COL_USER_DEFINED_1").ToString) & "'," &
                                       "'" & fixString(sqlReader("COL_USER_DEFINED_2").ToString) & "','" &
                                       fixString(sqlReader("COL_USER_DEFINED_3").ToString) & "'," &
                                       "'" & fixString(sqlReader("COL_USER_DEFINED_4").ToString) & "','" &
                                       fixString(sqlReader("COL_USER_DEFINED_5").ToString) & "'," &
                                       "'" & fixString(sqlReader("COL_USER_DEFINED_6").ToString) & "','" &
                                       fixString(sqlReader("COL_USER_DEFINED_7").ToString) & "'," &
                                       "'" & fixString(sqlReader("COL_USER_DEFINED_8").ToString) & "','" &
                                       fixString(sqlReader("COL_USER_DEFINED_9").ToString) & "'")

                    ' COL_QSO_DATE and COL_QSO_DATE_OFF take the date part from the time-on and
                    ' time-off columns, converted from their string forms. There is no null check
                    ' or quoting here, unlike the time columns above.
                    newSql = newSql & ("," & convertToAdifDate(sqlReader("COL_TIME_ON").ToString))
                    newSql = newSql & ("," & convertToAdifDate(sqlReader("COL_TIME_OFF").ToString))

                    ' COL_SUBMODE is filled from COL_MODE through adifConvertSubmodeToMode, and
                    ' the closing parenthesis ends the VALUES list.
                    newSql = newSql & (",'" & adifConvertSubmodeToMode(sqlReader("COL_MODE").ToString()) & "'") &
                                       ")"

                    ' Every generated statement is written to the debug log, so a long import
                    ' produces one log line per row.
                    writeDebug("frmLoadDatabase : syncHamRadioDeluxe : newSql -> " + newSql, True)

                    ' x is incremented before the insert runs, so a failing insert is reported
                    ' with its one-based position in the read order.
                    x = x + 1

                    Dim cmd As OdbcCommand = New OdbcCommand(newSql, odbcConn)

                    Try
                        ' A failed insert is logged and shown in a dialog, then the loop continues
                        ' with the next row. Each failing row therefore raises its own dialog,
                        ' which must be dismissed before the import goes on.
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Error -> " + ex.Message, True)
                        writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Error : SQL String -> " + newSql, True)
                        MessageBox.Show("Record number: " + x.ToString + " : " + contactData + vbNewLine + ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try

                    ' Each command is disposed on every iteration, whether or not its insert
                    ' succeeded.
                    cmd.Dispose()

                    frmMain.statusRecords.Text = "Records Loaded: " + x.ToString

                    ' Setting a Value above Maximum throws, so if the reader returns more rows
                    ' than rowCount, the outer handler catches the exception and the loop stops.
                    ProgressBar1.Value = x
                    frmMain.statusPBar.Value = x

                    ' The percentage uses floating-point division and the "#" format rounds to a
                    ' whole number. For example, x = 25 and rowCount = 200 gives 12.5, which is
                    ' shown as "13%".
                    lblPercent.Text = ((x / rowCount) * 100).ToString("#") + "%"
                    ' DoEvents lets the form repaint and handle input between rows. Without it,
                    ' the progress bars and labels would not update until the loop finished.
                    Application.DoEvents()

                Loop

            Catch ex As Exception
                ' Any exception raised outside the per-row insert handler, such as one while
                ' building a statement or reading a column, ends the whole loop. Rows after that
                ' point are not imported.
                writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Error -> " + ex.Message, True)
                writeDebug("frmLoadDatabase : syncHamRadioDeluxe : Error : SQL String -> " + newSql, True)

                MessageBox.Show("Record number " + x.ToString + " contains errors" + vbNewLine + ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' Both bars are shown as full however the loop ended, including after an error that
            ' stopped it.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum

            lblPercent.Text = "100%"

            ' The reader is closed before its connection, and the form then closes itself. The
            ' target connection odbcConn is left open.
            sqlReader.Close()
            tempConn.Close()
            Me.Close()
        End If

    End Sub

End Class
