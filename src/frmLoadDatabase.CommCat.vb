Option Compare Text

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.IO


Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads every row of the MainLog table from the Access file at dataFile over the ODBC
    ''' connection in tempConn and inserts each one into contacts through odbcConn, with the values
    ''' written straight into the SQL text. Unlike syncCQLog, it checks that the file exists and
    ''' runs whatever logProgram holds.
    ''' </summary>
    Public Sub syncCommCat()

        writeDebug("frmLoadDatabase : syncCommCat -> Started", True)
        writeDebug("frmLoadDatabase : syncCommCat : Database file -> " & dataFile, True)


        Dim sSql As String = Nothing
        Dim nCount As Integer = 0
        lblLogMessage.Text = "Loading CommCat Database"
        lblLogMessage.Refresh()

        ' A missing file returns here, before the temp database is emptied, and the form is left
        ' open.
        If File.Exists(dataFile) = False Then
            writeDebug("frmLoadDatabase : syncCommCat : Check if database file exists -> NO", True)
            Exit Sub
        Else
            writeDebug("frmLoadDatabase : syncCommCat : Check if database file exists -> YES", True)
        End If


        writeDebug("syncCommCat: Load Database file -> " & dataFile, True)

        ' The connection is opened before countTempRecords runs and before the reader is created;
        ' the Finally block below is what closes it.
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        tempConn.Open()

        writeDebug("syncCommCat: Loaded Database file -> OK", True)

        writeDebug("syncCommCat: Counting number of records to import", True)
        ' recTotal sets the bar maximum and is also the divisor for the percent label inside the
        ' loop.
        Dim recTotal As Integer = Me.countTempRecords("MainLog")
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = recTotal

        writeDebug("syncCommCat: Number of Records -> " & recTotal.ToString(), True)


        'Remove all records from temp databse
        Call emptyTempDatabase()

        ' The temp database is emptied only after the file check, the connection and the count, so
        ' a missing file leaves contacts as it was.
        writeDebug("syncCommCat: Executing query -> SELECT * FROM MainLog", True)
        Dim tempCmd As New OdbcCommand("SELECT * FROM MainLog", tempConn)
        Dim tempRDR As OdbcDataReader = tempCmd.ExecuteReader
        Try
            While tempRDR.Read
                ' nCount goes up before the insert, so it is the 1-based source row number shown
                ' in a warning, and a row whose insert fails still moves the bar.
                nCount += 1
                'Insert the datbase into the sqlite file
                sSql = "INSERT INTO contacts (COL_CALL,COL_FREQ,COL_FREQ_RX,COL_MODE,COL_RST_SENT,COL_NAME,COL_EMAIL"
                sSql &= ",COL_WEB,COL_AGE,COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF,COL_QTH,COL_STATE,COL_CNTY,COL_COUNTRY,COL_CONT"
                sSql &= ",COL_QSLMSG,COL_DXCC,COL_IOTA,COL_GRIDSQUARE,COL_CQZ,COL_ITUZ,COL_PFX,COL_TEN_TEN"
                sSql &= ",COL_CONTEST_ID,COL_RX_PWR,COL_TX_PWR,COL_HEADING,COL_COMMENT,COL_BAND,COL_PROP_MODE"
                sSql &= ",COL_SAT_NAME,COL_SAT_MODE,COL_ADDRESS"
                sSql &= ",COL_QSL_RCVD,COL_QSL_SENT,COL_LOTW_QSL_RCVD, COL_LOTW_QSL_SENT"
                sSql &= ",COL_EQSL_QSL_RCVD,COL_EQSL_QSL_SENT"
                sSql &= ") VALUES ("
                ' The 41 columns listed above and the 41 values appended below must stay in the
                ' same order. Text values are quoted after fixString, while frequencies, age,
                ' zones, ten-ten, power and heading go in unquoted.
                sSql &= "'" & fixString(tempRDR("Call").ToString) & "',"
                sSql &= "" & fixFrequency(tempRDR("Tx_Frequency").ToString) & ","
                sSql &= "" & fixFrequency(tempRDR("Rx_Frequency").ToString) & ",'"
                sSql &= fixString(tempRDR("Mode").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("His_RST").ToString) & "','"
                sSql &= fixString(tempRDR("His_Name").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("His_Email").ToString) & "','"
                sSql &= fixString(tempRDR("His_URL").ToString) & "'"

                ' Val turns empty or non-numeric age text into 0, so COL_AGE always gets a number.
                sSql &= "," & Val(tempRDR("His_Age").ToString) & ",'"
                ' Time_Start feeds both COL_QSO_DATE and COL_TIME_ON, in that order to match the
                ' column list.
                sSql &= convertToAdifDate(tempRDR("Time_Start").ToString) & "','"
                sSql &= convertToAdifTime(tempRDR("Time_Start").ToString) & "'"

                ' A DBNull Time_End converts to an empty string. In that case COL_TIME_OFF takes
                ' the start time, so the off time equals the on time.
                If tempRDR("Time_End").ToString = vbNullString Then
                    sSql &= ",'" & convertToAdifTime(tempRDR("Time_Start").ToString) & "'"
                Else
                    sSql &= ",'" & convertToAdifTime(tempRDR("Time_End").ToString) & "'"
                End If

                sSql &= ",'" & fixString(tempRDR("QTH").ToString) & "','"
                sSql &= fixString(tempRDR("State").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("County").ToString) & "','"
                sSql &= fixString(tempRDR("Country").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("Continent").ToString) & "','"
                sSql &= fixString(tempRDR("QSL_Note").ToString) & "'"

                sSql &= ",'" & numbersOnly(tempRDR("DXCC").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("IOTA").ToString) & "','"
                sSql &= fixString(tempRDR("Gridsquare").ToString) & "'"

                sSql &= "," & fixCqZone(tempRDR("CQZone").ToString) & ","
                sSql &= "" & fixItuZone(tempRDR("ITUZone").ToString) & ""

                sSql &= ",'" & fixString(tempRDR("WPX_Prefix").ToString) & "',"
                sSql &= "" & fixTenTen(tempRDR("ten_ten").ToString) & ""
                sSql &= ",'" & fixString(tempRDR("Contest_ID").ToString) & "',"
                ' His_Power lands in COL_RX_PWR and TX_Power in COL_TX_PWR, matching their
                ' positions in the column list.
                sSql &= "" & fixPower(tempRDR("His_Power").ToString) & ""

                sSql &= "," & fixPower(tempRDR("TX_Power").ToString) & ","
                sSql &= "" & numbersOnly(tempRDR("Beam_Heading").ToString) & ""

                sSql &= ",'" & fixString(tempRDR("Comment").ToString) & "','"
                sSql &= fixString(tempRDR("Band").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("Propagation_Mode").ToString) & "','"
                sSql &= fixString(tempRDR("Sat_Name").ToString) & "'"

                sSql &= ",'" & fixString(tempRDR("Sat_Mode").ToString) & "','"
                sSql &= fixString(tempRDR("QSL_Address").ToString) & "'"


                ' Only a value of "y" in any case writes 'Y'. Anything else, including empty,
                ' writes 'N'.
                If tempRDR("QSL_Received").ToString.ToLower = "y" Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                If tempRDR("QSL_Sent").ToString.ToLower = "y" Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                ' The via fields are matched by substring. For example, "Bureau/LoTW" sets the
                ' LoTW received flag to 'Y' and the eQSL received flag to 'N', while "LoTW eQSL"
                ' sets both to 'Y'.
                If tempRDR("QSL_Received_Via").ToString.ToLower.Contains("lotw") Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                If tempRDR("QSL_Sent_Via").ToString.ToLower.Contains("lotw") Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                If tempRDR("QSL_Received_Via").ToString.ToLower.Contains("eqsl") Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                If tempRDR("QSL_Sent_Via").ToString.ToLower.Contains("eqsl") Then
                    sSql &= ",'Y'"
                Else
                    sSql &= ",'N'"
                End If

                sSql &= ")"

                writeDebug("syncCommCat: SQL Query -> " & sSql, True)
                ' Each row runs on its own command against odbcConn. A failed insert shows a
                ' warning, and the loop carries on with the next row once the dialog is closed.
                Dim sqliteCommand As New OdbcCommand(sSql, odbcConn)
                Try
                    sqliteCommand.ExecuteNonQuery()
                Catch ex As Exception
                    writeDebug("syncCommCat: SQL Error -> " & ex.Message, True)
                    MessageBox.Show("Record number: " & nCount.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

                sqliteCommand.Dispose()

                ProgressBar1.Value = nCount
                ' Math.Round rounds halves to even. For example, 1 of 8 rows gives 12.5, shown as
                ' "12%", and 3 of 8 gives 37.5, shown as "38%".
                lblPercent.Text = Math.Round((nCount / recTotal) * 100, 0).ToString() & "%"
                frmMain.statusRecords.Text = "Records Loaded : " & nCount.ToString
                Application.DoEvents()
            End While

        Catch ex As Exception
            ' An exception outside the per-row insert, such as a missing source column, ends the
            ' whole loop. The rows inserted so far stay, and Finally still closes tempConn.
            writeDebug("syncCommCat: Error -> " & ex.Message & " | " & sSql, True)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            'close the connection
            tempConn.Close()
        End Try

        ' The label is set to 100% even when the loop stopped early on an error.
        lblPercent.Text = "100%"
        Me.Close()

    End Sub


End Class
