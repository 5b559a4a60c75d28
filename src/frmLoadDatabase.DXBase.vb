Imports System.IO
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmLoadDatabase
    ''' <summary>
    ''' Reads every row of the [QSO-TAB] table from the Access file at dataFile through tempConn and
    ''' inserts each one into contacts through odbcConn as literal SQL. QSO-NUMBER is written as
    ''' COL_PRIMARY_KEY.
    ''' </summary>
    Sub syncDXBase()
        'loads contacts from "DXBase" database file into the database
        Dim insCount As Integer

        writeDebug("frmLoadDatabase : syncDXBase -> Started", True)
        writeDebug("frmLoadDatabase : syncDXBase : Database file -> " & dataFile, True)

        insCount = 0

        'Update the form
        lblLogMessage.Text = "Loading DXBase Database"

        ' A missing file returns before contacts is emptied, and the form is left open.
        If Not File.Exists(dataFile) Then

            'No Database File
            writeDebug("frmLoadDatabase : syncDXBase : Check if database file exists -> NO", True)

            Exit Sub

        Else
            'Database File exists

            writeDebug("frmLoadDatabase : syncDXBase : Check if database file exists -> YES", True)

        End If

        writeDebug("frmLoadDatabase : syncDXBase : Execute -> emptyTempDatabase", True)
        ' Unlike syncCommCat, contacts is emptied here, before the source connection is opened. If
        ' Open or the count then fails, contacts is already empty.
        emptyTempDatabase()

        writeDebug("frmLoadDatabase : syncDXBase : Load Database file -> " & dataFile, True)
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        tempConn.Open()

        'Get the number of rows in the dataBase
        Dim tempCount As Integer
        writeDebug("frmLoadDatabase : syncDXBase : Execute countTempRecords", True)
        ' The brackets are needed because the table name contains a hyphen. The count sets both
        ' bar maximums and is the divisor for the percent label.
        tempCount = CInt(countTempRecords("[QSO-TAB]"))

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = tempCount
        frmMain.statusPBar.Minimum = 0
        frmMain.statusPBar.Maximum = tempCount

        writeDebug("frmLoadDatabase : syncDXBase : tempCount -> " & tempCount.ToString, True)

        Dim tempReader As Odbc.OdbcDataReader
        Dim tempString As String = "SELECT * FROM [QSO-TAB]"
        Dim tempInsertString as String = Nothing
        Dim tempCommand As New OdbcCommand(tempString, tempConn)
        Dim insCommand As OdbcCommand

        ' The reader is created outside the Try, so an exception here is not caught by this
        ' method's handlers.
        tempReader = tempCommand.ExecuteReader

        Try
            'Loop trough all the records in the read flie
            While tempReader.Read

                'Build the INSERT statement
                tempInsertString = "INSERT INTO contacts (COL_PRIMARY_KEY,COL_QSO_DATE,COL_TIME_ON,COL_CALL,COL_RST_SENT,COL_RST_RCVD,COL_NAME,COL_QTH,COL_COMMENT,COL_CQZ,COL_ITUZ,COL_MODE,COL_FREQ,COL_BAND,COL_PFX,COL_STATE,COL_CNTY,COL_IOTA,COL_GRIDSQUARE,COL_TEN_TEN,COL_QSL_SENT,COL_QSLSDATE,COL_QSL_SENT_VIA,COL_SAT_NAME,COL_OPERATOR,COL_QSLRDATE"

                tempInsertString &= ",COL_TX_PWR,COL_LOTW_QSL_RCVD,COL_TIME_OFF,COL_SAT_MODE"

                tempInsertString &= " ) VALUES ("

                ' The 30 values must follow the 30 listed columns in order. CStr raises an
                ' exception on a DBNull QSO-NUMBER, and the outer Catch then ends the whole load.
                ' QSO-DATE goes in unquoted and QSO-TIME quoted.
                tempInsertString &= numbersOnly(CStr(tempReader("QSO-NUMBER"))) & "," _
                                & numbersOnly(tempReader("QSO-DATE").ToString) & "," _
                                & "'" & numbersOnly(tempReader("QSO-TIME").ToString) & "','" _
                                & fixString(tempReader("QSO-CALL").ToString) & "','" _
                                & fixString(tempReader("QSO-RSTS").ToString) & "','" _
                                & fixString(tempReader("QSO-RSTR").ToString) & "','" _
                                & fixString(tempReader("QSO-NAME").ToString) & "','" _
                                & fixString(tempReader("QSO-QTH").ToString) & "'"

                ' QSO-FREQ feeds both COL_FREQ, unquoted through fixFrequency, and COL_BAND,
                ' quoted through freqToBand.
                tempInsertString &= ",'" _
                                & fixString(tempReader("QSO-NOTE").ToString) & "'," _
                                & numbersOnly(tempReader("QSO-CQ-ZONE").ToString) & "," _
                                & numbersOnly(tempReader("QSO-ITU-ZONE").ToString) & ",'" _
                                & fixString(tempReader("QSO-MODE").ToString) & "'," _
                                & fixFrequency(tempReader("QSO-FREQ").ToString) & ",'" _
                                & freqToBand(tempReader("QSO-FREQ").ToString) & "','" _
                                & fixString(tempReader("QSO-WPX").ToString) & "','" _
                                & fixString(tempReader("QSO-STATE").ToString) & "'"

                ' QSO-QSLS fills COL_QSL_SENT and QSO-QSL-SENT fills COL_QSLSDATE, matching their
                ' positions in the column list.
                tempInsertString &= ",'" _
                                & fixString(tempReader("QSO-COUNTY").ToString) & "','" _
                                & fixString(tempReader("QSO-IOTA").ToString) & "','" _
                                & fixString(tempReader("QSO-GRID").ToString) & "'," _
                                & numbersOnly(tempReader("QSO-TEN-TEN").ToString) & ",'" _
                                & fixString(tempReader("QSO-QSLS").ToString) & "','" _
                                & numbersOnly(tempReader("QSO-QSL-SENT").ToString) & "'," _
                                & "'" & fixString(tempReader("QSO-QSL-VIA").ToString) & "','" _
                                & fixString(tempReader("QSO-SAT").ToString) & "'"


                ' QSO-POWER goes to COL_TX_PWR as quoted text, QSO-LOTWREC to COL_LOTW_QSL_RCVD,
                ' and QSO-ENDTIME to COL_TIME_OFF.
                tempInsertString &= ",'" _
                                & fixString(tempReader("QSO-OPRCALL").ToString) & "','" _
                                & numbersOnly(tempReader("QSO-QSLRDATE").ToString) & "','" _
                                & fixPower(tempReader("QSO-POWER").ToString) & "','" _
                                & fixString(tempReader("QSO-LOTWREC").ToString) & "','" _
                                & numbersOnly(tempReader("QSO-ENDTIME").ToString) & "'," _
                                    & "'" & fixString(tempReader("QSO-SATMODE").ToString) & "'"

                tempInsertString &= ")"

                writeDebug("frmLoadDatabase : syncDXBase : SQL String -> " & tempInsertString, True)

                'Insert The Record

                insCount += 1

                ' insCount was raised before this command, so a warning shows the 1-based row
                ' number and a failed insert still advances both bars.
                insCommand = New OdbcCommand(tempInsertString, odbcConn)

                Try
                    insCommand.ExecuteNonQuery()

                Catch ex As Exception
                    writeDebug("frmLoadDatabase : syncDXBase : Error -> " & ex.Message, True)
                    ' After a failed insert the loop moves on to the next row once the dialog is
                    ' closed.
                    MessageBox.Show("Record number: " & insCount.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

                insCommand.Dispose()

                ProgressBar1.Value = insCount
                frmMain.statusPBar.Value = insCount
                ' For example, 2 of 3 rows gives 66.67, which rounds to "67%".
                lblPercent.Text = (Math.Round((insCount / tempCount) * 100, 0).ToString & "%")
                frmMain.statusRecords.Text = "Records Loaded: " & insCount.ToString
                Application.DoEvents()

            End While

        Catch ex As Exception
            ' Any exception outside the per-row insert stops the loop. The rows already inserted
            ' stay in contacts.
            writeDebug("frmLoadDatabase : syncDXBase : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Update Progress Bar - just in case
        ProgressBar1.Value = ProgressBar1.Maximum
        ' Both bars are forced to their maximum, so they show full even when the loop ended early
        ' on an error.
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"

        ' The reader is closed before its connection, and only then does the form close.
        tempReader.Close()
        tempConn.Close()

        Me.Close()

    End Sub

End Class
