' Copies every row of a CQLog cq_log table, read through the Visual FoxPro OLE DB provider, into
' the contacts table on modMain's shared ODBC connection. A count query first sizes this form's
' progress bar and the main form's status bar. A reader then walks the source rows, turns each one
' into a positional parameter list, and inserts the rows one at a time. Option Compare Text makes
' string comparisons such as the logProgram check case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Collections.Generic


Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises a source cell for insertion: Nothing or DBNull gives an empty string, and
    ''' anything else gives its trimmed text, so " W1AW " becomes "W1AW".
    ''' </summary>
    Private Shared Function columnText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then
            Return ""
        End If
        Return Trim(value.ToString)
    End Function

    ''' <summary>
    ''' Does nothing unless logProgram equals "cqlog" in any letter case. When building or inserting
    ''' a row fails, the error is logged and the loop moves on to the next row. The form closes
    ''' itself once the reader is exhausted.
    ''' </summary>
    Public Sub syncCQLog()

        If logProgram = "cqlog" Then

            Dim lngRecCount As Integer = 0
            Dim lngSourceRecCount As Integer = 0

            ' cqlogPath is spliced directly into the connection string, which opens the source
            ' exclusively with the machine collating sequence.
            Dim strCQLogFile As String = "Provider=VFPOLEDB;Data Source=" & cqlogPath & ";Exclusive=Yes;Collating Sequence=machine"

            lblLogMessage.Text = "Loading CQLog Database"
            lblLogMessage.Refresh()

            ' Runs before any source access, so it happens even if the CQLog file later fails to
            ' open.
            Call modMain.emptyTempDatabase()

            Try

                writeDebug("frmLoadDatabase : syncCQLog : Load Database file -> " & dataFile, True)

                Dim oledbConn As New OleDbConnection(strCQLogFile)

                oledbConn.Open()

                writeDebug("frmLoadDatabase : syncCQLog : Count the number of source records", True)

                ' The count only sizes the progress bars. If the connection or query fails, the
                ' error is logged and lngSourceRecCount stays 0.
                Dim sSQLCount As String = "SELECT COUNT(*) as recCount FROM cq_log"
                Dim commandCount As OleDbCommand = New OleDbCommand(sSQLCount, oledbConn)
                Dim countReader As OleDbDataReader

                countReader = commandCount.ExecuteReader
                countReader.Read()

                lngSourceRecCount = Val(countReader!recCount)

                countReader.Close()

                ' This counting connection is closed before the reading connection below opens its
                ' own.
                oledbConn.Close()

            Catch ex As Exception

                writeDebug("frmLoadDatabase : syncCQLog : Error -> " & ex.Message, True)

            End Try

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = lngSourceRecCount

            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = lngSourceRecCount

            ' ***********************************************************************************************************
            ' Load records from CQLog database
            ' ***********************************************************************************************************

            Dim sSQLSelect As String = "SELECT * FROM cq_log"
            Dim sSQLInsert As String = Nothing
            Dim insertValues As New List(Of Object)

            Dim conOLEDB As OleDbConnection

            Dim readerOLEDB As OleDbDataReader
            Dim commandOLEDB As OleDbCommand
            Dim commandODBC As OdbcCommand


            ' Unlike the count, opening and reading are not wrapped in a Try, so a failure here
            ' leaves the method through an exception.
            conOLEDB = New OleDbConnection(strCQLogFile)
            conOLEDB.Open()

            commandOLEDB = New OleDbCommand(sSQLSelect, conOLEDB)
            readerOLEDB = commandOLEDB.ExecuteReader

            While readerOLEDB.Read

                Try

                    ' The list is reused for every row and cleared first, so parameters from the
                    ' previous row never carry over.
                    insertValues.Clear()

                    sSQLInsert = "INSERT INTO contacts ("

                    sSQLInsert = sSQLInsert & "COL_TIME_ON, COL_QSO_DATE," &
                                    "COL_TIME_OFF," &
                                    "COL_CALL," &
                                    "COL_NAME," &
                                    "COL_QTH," &
                                    "COL_MODE," &
                                    "COL_BAND," &
                                    "COL_FREQ," &
                                    "COL_RST_SENT," &
                                    "COL_RST_RCVD," &
                                    "COL_QSL_SENT," &
                                    "COL_QSLSDATE," &
                                    "COL_QSL_SENT_VIA," &
                                    "COL_QSL_RCVD," &
                                    "COL_QSLRDATE," &
                                    "COL_QSL_RCVD_VIA," &
                                    "COL_EQSL_QSL_SENT," &
                                    "COL_EQSL_QSL_RCVD," &
                                    "COL_LOTW_QSL_SENT," &
                                    "COL_LOTW_QSL_RCVD," &
                                    "COL_DXCC," &
                                    "COL_CQZ," &
                                    "COL_ITUZ," &
                                    "COL_IOTA," &
                                    "COL_GRIDSQUARE," &
                                    "COL_COMMENT," &
                                    "COL_OPERATOR," &
                                    "COL_STATION_CALLSIGN"

                    sSQLInsert = sSQLInsert & ",COL_OWNER_CALLSIGN"

                    sSQLInsert = sSQLInsert & ") VALUES ("

                    ' Thirty placeholders match the 29 listed columns plus COL_OWNER_CALLSIGN. The
                    ' driver binds "?" by position, so the Add calls below must stay in exactly
                    ' this column order.
                    sSQLInsert = sSQLInsert & "?,?,?,?,?,?,?,?,?,?," &
                                        "?,?,?,?,?,?,?,?,?,?," &
                                        "?,?,?,?,?,?,?,?,?,?"

                    ' DATE_TIME supplies both COL_TIME_ON and COL_QSO_DATE, split apart by the two
                    ' converters.
                    insertValues.Add(convertToAdifTime(readerOLEDB.Item("DATE_TIME")))
                    insertValues.Add(convertToAdifDate(readerOLEDB.Item("DATE_TIME")))
                    insertValues.Add(convertToAdifTime(readerOLEDB.Item("TIME_OFF")))
                    insertValues.Add(columnText(readerOLEDB.Item("CALLSIGN")))
                    insertValues.Add(columnText(readerOLEDB.Item("CNAME")))
                    insertValues.Add(columnText(readerOLEDB.Item("QTH")))
                    insertValues.Add(columnText(readerOLEDB.Item("MODE")))
                    insertValues.Add(columnText(readerOLEDB.Item("BAND")))

                    insertValues.Add(fixFrequency(readerOLEDB.Item("FREQUENCY")))
                    insertValues.Add(columnText(readerOLEDB.Item("RST_SENT")))
                    insertValues.Add(columnText(readerOLEDB.Item("RST_RCVD")))
                    insertValues.Add(columnText(readerOLEDB.Item("QSL_SENT")))
                    insertValues.Add(convertToAdifDate(readerOLEDB.Item("QSLSDATE")))
                    insertValues.Add(columnText(readerOLEDB.Item("QSLSENTVIA")))
                    insertValues.Add(columnText(readerOLEDB.Item("QSL_RCVD")))
                    insertValues.Add(convertToAdifDate(readerOLEDB.Item("QSLRDATE")))

                    insertValues.Add(columnText(readerOLEDB.Item("QSLRCVDVIA")))
                    insertValues.Add(columnText(readerOLEDB.Item("EQSL_SENT")))
                    insertValues.Add(columnText(readerOLEDB.Item("EQSL_RCVD")))
                    insertValues.Add(columnText(readerOLEDB.Item("LOTW_SENT")))
                    insertValues.Add(columnText(readerOLEDB.Item("LOTW_RCVD")))
                    insertValues.Add(columnText(readerOLEDB.Item("DXCC")))
                    ' Zone values go through numbersOnly rather than columnText.
                    insertValues.Add(numbersOnly(readerOLEDB.Item("CQZONE")))
                    insertValues.Add(numbersOnly(readerOLEDB.Item("ITUZONE")))

                    insertValues.Add(columnText(readerOLEDB.Item("IOTA")))
                    insertValues.Add(columnText(readerOLEDB.Item("GRIDSQUARE")))
                    insertValues.Add(columnText(readerOLEDB.Item("NOTES")))
                    ' OPERATOR fills COL_OPERATOR and COL_STATION_CALLSIGN, and after passing
                    ' through adifFixOwnerCallsign it also fills COL_OWNER_CALLSIGN.
                    insertValues.Add(columnText(readerOLEDB.Item("OPERATOR")))
                    insertValues.Add(columnText(readerOLEDB.Item("OPERATOR")))

                    insertValues.Add(adifFixOwnerCallsign("", columnText(readerOLEDB.Item("OPERATOR").ToString), ""))

                    ' The closing parenthesis is appended only after the values are gathered, so
                    ' the SQL text is complete only from here on.
                    sSQLInsert = sSQLInsert & ")"

                    writeDebug("frmLoadDatabase : syncCQLog : SQL String -> " & sSQLInsert, True)

                    ' lngRecCount counts rows whose values were built without an exception. It is
                    ' the number shown on both bars, in the status text and in the warning.
                    lngRecCount = lngRecCount + 1

                Catch ex As Exception

                    writeDebug("frmLoadDatabase : syncCQLog : Error -> " & ex.Message, True)

                End Try

                ' Each row gets a fresh command on the shared modMain.odbcConn, which this method
                ' neither opens nor closes. The command is disposed after its insert.
                commandODBC = New OdbcCommand(sSQLInsert, modMain.odbcConn)

                For Each insertValue As Object In insertValues
                    ' The "?" names carry no meaning to ODBC; only the order of the AddWithValue
                    ' calls matters.
                    commandODBC.Parameters.AddWithValue("?", insertValue)
                Next

                Try

                    commandODBC.ExecuteNonQuery()

                Catch ex As Exception

                    writeDebug("frmLoadDatabase : syncCQLog : Error -> " & ex.Message, True)
                    ' A failed insert shows one warning for that row but does not stop the load.
                    ' For example, if the third built row fails, the message reads "Record number:
                    ' 3".
                    MessageBox.Show("Record number: " & lngRecCount.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Try

                commandODBC.Dispose()

                ProgressBar1.Value = lngRecCount

                frmMain.statusPBar.Value = lngRecCount
                frmMain.statusRecords.Text = "Records Loaded: " & lngRecCount.ToString

                ' Lets the form repaint the progress bars and status text, and process input,
                ' during the long loop.
                Application.DoEvents()

            End While

            conOLEDB.Close()
            ' Closes this load form once every source row has been processed.
            Me.Close()

        End If

    End Sub

End Class
