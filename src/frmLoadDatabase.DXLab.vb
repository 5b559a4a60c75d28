Option Compare Text
Imports System.Data.Odbc
Partial Public Class frmLoadDatabase
    Inherits Form

#Region "Database - Sync DXLab Database"

    ''' <summary>
    ''' Copies every row of the QSOs table in a DXLab Access log into the contacts table. It builds
    ''' one literal INSERT per row and runs it on odbcConn, while the source is read through
    ''' tempConn. A missing file returns early and leaves the form open. Otherwise the method ends
    ''' by filling both progress bars and closing the form, whether the loop finished or an error
    ''' stopped it.
    ''' </summary>
    Public Sub syncDXLab()

        writeDebug("frmLoadDatabase : suncDXLab -> Started", True)

        Dim strSQL As String = Nothing
        Dim recordCounter As Integer = 0
        lblLogMessage.Text = "Loading DXLab Database"
        lblLogMessage.Refresh()

        ' The check comes before any connection or progress setup, so on a missing file the only
        ' visible change is the label text set just above.
        If Not IO.File.Exists(dataFile) Then
            writeDebug("frmLoadDatabase : syncDXLab : Check if database file exists -> NO", True)
            Exit Sub
        Else
            writeDebug("frmLoadDatabase : syncDXLab : Check if database file exists -> YES", True)
        End If

        writeDebug("frmLoadDatabase : syncDXLab : Load Database file -> " & dataFile, True)
        ' The connection, the count and the reader below are all outside the Try, so a driver or
        ' open failure here leaves the method without reaching the Finally and without closing the
        ' form.
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        tempConn.Open()
        writeDebug("frmLoadDatabase : syncDXLab : Loaded Database file -> OK", True)

        writeDebug("frmLoadDatabase : syncDXLab : Counting number of records to import", True)
        ' The count sets the maximum of both progress bars and is the divisor for the percentage
        ' shown in the loop.
        Dim numberOfRecords As Integer = countTempRecords("QSOs")

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = numberOfRecords

        frmMain.statusPBar.Minimum = 0
        frmMain.statusPBar.Maximum = numberOfRecords

        writeDebug("frmLoadDatabase : syncDXLab : Number of Records -> " & numberOfRecords.ToString, True)
        ' emptyTempDatabase runs only after the source has been opened and counted, so a failure
        ' in either step leaves the method before it is called.
        emptyTempDatabase()

        writeDebug("frmLoadDatabase : syncDXLab : Executing query -> SELECT * FROM QSOs", True)
        ' Rows are read on tempConn while each INSERT goes to odbcConn, so the open reader never
        ' shares its connection with the inserts.
        Dim cmdC As New OdbcCommand("SELECT * FROM QSOs", tempConn)
        Dim odbcReader1 As OdbcDataReader = cmdC.ExecuteReader

        Try
            While odbcReader1.Read

                ' increment the record count
                recordCounter += 1

                ' The value list built below must follow this column order exactly. A column added
                ' here needs its value inserted at the same position, or every later value shifts
                ' into the wrong column.
                strSQL = "INSERT INTO contacts (COL_BAND,COL_CALL,COL_DXCC,COL_FREQ,COL_MODE,COL_NAME,COL_OPERATOR,COL_QSL_RCVD,COL_QSL_SENT,COL_QSL_VIA,COL_COMMENT,COL_QTH,COL_RST_RCVD,COL_RST_SENT,COL_STATE,COL_QSLSDATE,COL_QSLRDATE,COL_TX_PWR,COL_TIME_ON,COL_TIME_OFF,COL_QSLMSG,COL_CONT,COL_ITUZ,COL_CQZ,COL_IOTA,COL_CNTY,COL_CONTEST_ID,COL_GRIDSQUARE,COL_SRX,COL_STX,COL_ADDRESS,COL_SAT_NAME,COL_SAT_MODE,COL_PFX,COL_BAND_RX,COL_FREQ_RX,COL_PROP_MODE,COL_EQSL_QSL_SENT,COL_EQSL_QSL_RCVD,COL_EQSL_QSLSDATE,COL_EQSL_QSLRDATE,COL_LOTW_QSL_SENT,COL_LOTW_QSL_RCVD,COL_LOTW_QSLSDATE,COL_LOTW_QSLRDATE,COL_ARRL_SECT,COL_STATION_CALLSIGN,COL_OWNER_CALLSIGN,COL_QSO_COMPLETE,COL_DISTANCE,COL_QSO_RANDOM,COL_SRX_STRING,COL_STX_STRING,COL_AGE,COL_EQ_CALL,COL_LAT,COL_LON,COL_RIG,COL_RX_PWR,COL_SIG,COL_SIG_INFO,COL_EMAIL,COL_WEB,COL_SFI,COL_A_INDEX,COL_K_INDEX,COL_QSL_SENT_VIA,COL_QSL_RCVD_VIA,COL_ANT_AZ,COL_ANT_EL,COL_FORCE_INIT,COL_MAX_BURSTS,COL_MS_SHOWER,COL_NR_BURSTS,COL_NR_PINGS,COL_ANT_PATH,COL_USER_DEFINED_0,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_USER_DEFINED_3,COL_USER_DEFINED_4,COL_USER_DEFINED_5,COL_USER_DEFINED_6,COL_USER_DEFINED_7,COL_QSO_DATE,COL_TEN_TEN,COL_COUNTRY"
                strSQL &= ") VALUES ("

                ' Text values pass through fixString and are wrapped in single quotes, while
                ' frequency, QSL dates, power, zones and counters are written unquoted. The
                ' frequency comes from bandToFreq, given both Freq and the Band text, and is then
                ' formatted.
                strSQL &= "'" & _
                        fixString(odbcReader1.Item("Band")) & "','" & _
                        fixString(odbcReader1.Item("Call")) & "','" & _
                        fixString(odbcReader1.Item("DXCCId")) & "'" & _
                        "," & _
                        formatFrequency(bandToFreq(odbcReader1.Item("Freq"), odbcReader1.Item("Band").ToString)) & _
                        ",'" & fixString(odbcReader1.Item("Mode")) & _
                        "','" & fixString(odbcReader1.Item("Name")) & _
                         "','" & fixString(odbcReader1.Item("Operator")) & "'" & _
                        ",'" & fixString(odbcReader1.Item("QSL_Rcvd")) & "','" & _
                        fixString(odbcReader1.Item("QSL_Sent")) & "','" & _
                        fixString(odbcReader1.Item("QSL_Via")) & _
                        "'" & _
                        ",'" & _
                        fixString(odbcReader1.Item("Comment")) & _
                        "','" & fixString(odbcReader1.Item("QTH").ToString) & _
                        "','" & fixString(odbcReader1.Item("RST_Rcvd").ToString) & "'" & _
                        ",'" & fixString(odbcReader1.Item("RST_Sent")) & _
                        "','" & fixString(odbcReader1.Item("State")) & _
                        "'," & convertToAdifDate(odbcReader1.Item("QSLSDATE")) & _
                        "," & convertToAdifDate(odbcReader1.Item("QSLRDATE")) & _
                        "," & fixPower(numbersOnly(odbcReader1.Item("TX_Power"))) & _
                        ",'" & convertToAdifTime(odbcReader1.Item("QSO_Begin")) & "'" & _
                        ",'" & convertToAdifTime(odbcReader1.Item("QSO_End")) & "'" & _
                        ",'" & fixString(odbcReader1.Item("QSLMsg")) & _
                        "','" & fixString(odbcReader1.Item("CONT").ToString()) & "'," & _
                        fixItuZone(odbcReader1.Item("ITUZ")) & "," & _
                        fixCqZone(odbcReader1.Item("CQZ")) & _
                        ",'" & fixString(odbcReader1.Item("IOTA")) & "','" & _
                        fixString(odbcReader1.Item("CNTY")) & _
                        "'" & ",'" & fixString(odbcReader1.Item("CONTEST_ID").ToString) & "','" & fixString(odbcReader1.Item("GRIDSQUARE")) & "'," & _
                        numbersOnly(odbcReader1.Item("SRX")) & "," & _
                        numbersOnly(odbcReader1.Item("STX")) & _
                        ",'" & fixString(odbcReader1.Item("ADDRESS")) & _
                        "','" & fixString(odbcReader1.Item("SAT_NAME").ToString) & "'" & _
                        ",'" & fixString(odbcReader1.Item("SAT_MODE")) & "','" & fixString(odbcReader1.Item("PFX")) & "','" & _
                        fixString(odbcReader1.Item("BAND_RX").ToString) & "'" & _
                        "," & numbersOnly(odbcReader1.Item("FREQ_RX")) & _
                        ",'" & fixString(odbcReader1.Item("PROP_MODE").ToString) & _
                        "','" & fixString(odbcReader1.Item("APP_DXKeeper_EQSL_QSL_SENT")) & "'" & _
                        ",'" & fixString(odbcReader1.Item("APP_DXKeeper_EQSL_QSL_RCVD").ToString) & _
                        "'," & convertToAdifDate(odbcReader1.Item("APP_DXKeeper_EQSL_QSLSDATE")) & "," & _
                        convertToAdifDate(odbcReader1.Item("APP_DXKeeper_EQSL_QSLRDATE")) & _
                        ",'" & fixString(odbcReader1.Item("APP_DXKeeper_LotW_QSL_SENT")) & "'" & _
                        ",'" & fixString(odbcReader1.Item("APP_DXKeeper_LotW_QSL_RCVD").ToString) & "'," & _
                        convertToAdifDate(odbcReader1.Item("APP_DXKeeper_LotW_QSLSDATE")) & "," & _
                        convertToAdifDate(odbcReader1.Item("APP_DXKeeper_LotW_QSLRDATE")) & _
                        ",'" & fixString(odbcReader1.Item("ARRL_SECT")) & _
                        "',"

                ' COL_STATION_CALLSIGN is not copied directly. adifFixStationCallsign receives
                ' both the operator and the station callsign, and its result is the value stored.
                strSQL &= "'" & adifFixStationCallsign(fixString(odbcReader1.Item("OPERATOR").ToString), fixString(odbcReader1.Item("STATION_CALLSIGN"))) & "'"

                ' LAT and LON pass through convertDXLabCoordinate and are stored quoted, while
                ' distance, powers and indices keep only digits via numbersOnly.
                strSQL &= ",'" & _
                        fixString(odbcReader1.Item("OWNER_CALLSIGN").ToString) & _
                        "','" & fixString(odbcReader1.Item("QSO_COMPLETE")) & _
                        "'," & numbersOnly(odbcReader1.Item("DISTANCE")).ToString & _
                        "," & numbersOnly(odbcReader1.Item("QSO_RANDOM")) & _
                        ",'" & fixString(odbcReader1.Item("SRX_STRING")) & _
                        "','" & fixString(odbcReader1.Item("STX_STRING")) & _
                        "'" & "," & numbersOnly(odbcReader1.Item("AGE")) & _
                        ",'" & fixString(odbcReader1.Item("EQ_CALL").ToString) & "','" & convertDXLabCoordinate(odbcReader1.Item("LAT").ToString) & _
                        "'" & ",'" & convertDXLabCoordinate(odbcReader1.Item("LON").ToString) & _
                        "','" & fixString(odbcReader1.Item("RIG").ToString) & _
                        "'," & numbersOnly(odbcReader1.Item("RX_PWR")) & _
                        ",'" & fixString(odbcReader1.Item("SIG").ToString) & _
                        "','" & fixString(odbcReader1.Item("SIG_INFO").ToString) & _
                        "','" & fixString(odbcReader1.Item("EMAIL")) & _
                        "'" & ",'" & fixString(odbcReader1.Item("WEB").ToString) & _
                        "'," & numbersOnly(odbcReader1.Item("SFI")) & _
                        "," & numbersOnly(odbcReader1.Item("A_INDEX")) & _
                        "," & numbersOnly(odbcReader1.Item("K_INDEX")) & _
                        ",'" & fixString(odbcReader1.Item("QSL_SENT_VIA").ToString) & _
                        "','" & fixString(odbcReader1.Item("QSL_RCVD_VIA").ToString) & _
                        "'," & numbersOnly(odbcReader1.Item("ANT_AZ")) & _
                        "," & numbersOnly(odbcReader1.Item("ANT_EL")) & _
                        "," & numbersOnly(odbcReader1.Item("FORCE_INIT")) & _
                        "," & numbersOnly(odbcReader1.Item("MAX_BURSTS")) & _
                        ",'" & fixString(odbcReader1.Item("MS_SHOWER")) & _
                        "'," & numbersOnly(odbcReader1.Item("NR_BURSTS")) & _
                        "," & numbersOnly(odbcReader1.Item("NR_PINGS")) & _
                        ",'" & fixString(odbcReader1.Item("ANT_PATH").ToString) & _
                        "','" & fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_0").ToString) & _
                        "'" & ",'" & fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_1").ToString) & "','" & _
                        fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_2").ToString) & "'" & _
                        ",'" & fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_3").ToString) & "','" & _
                        fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_4").ToString) & "'" & _
                        ",'" & fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_5").ToString) & "','" & _
                        fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_6").ToString) & _
                        "'" & ",'" & fixString(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_7").ToString) & "'"

                ' The QSO date
                strSQL &= "," & convertToAdifDate(odbcReader1.Item("QSO_Begin")) & ","

                ' The 10.10
                If fieldDXLab1010 = "COL_USER_DEFINED_0" Then
                    ' fieldDXLab1010 names which of the eight user-defined columns holds the
                    ' Ten-Ten value. That column is already stored above, and here only its
                    ' trimmed digits are written again as COL_TEN_TEN.
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_0").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_1" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_1").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_2" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_2").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_3" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_3").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_4" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_4").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_5" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_5").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_6" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_6").ToString.Trim)
                ElseIf fieldDXLab1010 = "COL_USER_DEFINED_7" Then
                    strSQL &= numbersOnly(odbcReader1.Item("APP_DXKeeper_USER_DEFINED_7").ToString.Trim)
                Else
                    ' Any other fieldDXLab1010 setting stores 0, so COL_TEN_TEN always receives a
                    ' value and the value count still matches the column list.
                    strSQL &= "0"
                End If

                ' The Country
                strSQL &= ",'" & getCountry(odbcReader1.Item("DXCCId")) & "'"
                ' getCountry looks up the country text from DXCCId, the same source field stored
                ' in COL_DXCC, rather than reading a country column from the row.
                strSQL &= ")"

                ' write an entry into the log file
                writeDebug("frmLoadDatabase : syncDXLab : SQL Query -> " & strSQL, True)
                ' The statement goes to the debug log just above before it runs, so a failed row
                ' can be matched with its exact SQL.
                Dim cmdD As New OdbcCommand(strSQL, odbcConn)

                Try

                    cmdD.ExecuteNonQuery()

                Catch ex As Exception

                    ' A failed insert only shows a warning and the loop moves on, so recordCounter
                    ' counts rows read, not rows stored.
                    writeDebug("frmLoadDatabase : syncDXLab : SQl Error -> " & ex.Message, True)
                    MessageBox.Show("Record number: " & recordCounter.ToString & "   " & ex.Message.ToString,
                                    "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Try

                ' The command is disposed whether or not the insert succeeded, since the inner
                ' Catch does not rethrow.
                cmdD.Dispose()

                ' Show the progress
                ProgressBar1.Value = recordCounter
                ' Value must stay within the bar's range. If more rows are read than were counted,
                ' the value passes Maximum, the setter throws, and the outer Catch ends the
                ' import.
                frmMain.statusPBar.Value = recordCounter
                ' For example, 37 of 150 rows gives 24.67, rounded to 25%.
                lblPercent.Text = Math.Round((recordCounter / numberOfRecords) * 100, 0).ToString & "%"
                frmMain.statusRecords.Text = "Records Loaded : " & recordCounter.ToString
                ' DoEvents lets the form repaint the bars and labels between rows during a long
                ' import.
                Application.DoEvents()

            End While
        Catch ex As System.Exception
            ' Any error not caught per row ends the loop, and rows inserted before it remain in
            ' contacts.
            writeDebug("frmLoadDatabase : syncDXLab : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The source connection is closed on every exit from the loop, normal or after an
            ' error.
            tempConn.Close()
        End Try


        ' The bars are set to full even when the loop stopped on an error, and the form then
        ' closes.
        ProgressBar1.Value = ProgressBar1.Maximum
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"
        Me.Close()

    End Sub

#End Region

End Class
