Option Compare Text

Imports System.Data.Odbc
Imports System.IO

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies each row of tblContacts from the ACLog Access file in dataFile into the contacts
    ''' table through odbcConn. Each row becomes one INSERT built as literal SQL. Rows with a blank
    ''' call are skipped, progress is shown on this form and on frmMain, and the form closes at the
    ''' end. The source is read through tempConn, which is closed on every way out except the
    ''' warning for a wrong file extension.
    ''' </summary>
    Public Sub syncACLog4()

        writeDebug("frmLoadDatabase : syncACLog4 -> Started", True)

        ' The check runs before any connection is opened, so a file of another type changes
        ' nothing.
        If Not Path.GetExtension(dataFile).ToLower = ".mdb" Then
            MessageBox.Show("Invlalid file extension for ACLog.  FIle type of mdb is required", "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim SQLString As String
        Dim tempSQLString As String

        Dim sqliteInsert As OdbcCommand

        Dim tempCount As Integer = 0
        Dim tempCommand As OdbcCommand

        lblLogMessage.Text = "Loading ACLog Database"
        lblLogMessage.Refresh()

        Dim tempReader As OdbcDataReader

        emptyTempDatabase()

        writeDebug("frmLoadDatabase : syncACLog4 : Load Database file -> " & dataFile, True)
        ' The Access ODBC driver opens the file named in dataFile, and this connection is used
        ' only for reading.
        tempConn = New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & dataFile & ";")
        tempConn.Open()

        writeDebug("frmLoadDatabase : syncACLog4 : Execute countTempRecords", True)
        Dim tempRecordCount As Integer
        Try
            ' The row count sets the maximum of both progress bars and is the divisor of the
            ' percentage at 464. A failure here closes the source and passes the exception on to
            ' the caller.
            tempRecordCount = countTempRecords("tblContacts")
        Catch
            tempConn.Close()
            Throw
        End Try

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = tempRecordCount
        frmMain.statusPBar.Minimum = 0
        frmMain.statusPBar.Maximum = tempRecordCount

        writeDebug("frmLoadDatabase : syncACLog4 : tempCount -> " & tempRecordCount.ToString, True)

        ' If clearing fails, the source connection is closed and the form shuts before anything is
        ' read.
        Try
            writeDebug("frmLoadDatabase : syncACLog4 -> Execute -> emptyTempDatabase", True)
            emptyTempDatabase()

        Catch ex As Exception
            writeDebug("frmLoadDatabase : syncACLog4 : Error deleting records -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            tempConn.Close()
            Close()
            Exit Sub
        End Try

        tempSQLString = "SELECT * FROM tblContacts"
        SQLString = Nothing
        tempCommand = New OdbcCommand(tempSQLString, tempConn)
        Try
            ' A failed query closes the source and passes the exception on, as the count does.
            tempReader = tempCommand.ExecuteReader()
        Catch
            tempConn.Close()
            Throw
        End Try

        Try
            While tempReader.Read

                ' The per-row defaults are "N" for every confirmation flag and Nothing for notes
                ' and qth, so a setting that doesn't apply leaves them empty in the insert.
                Dim notes As String = Nothing
                Dim qth As String = Nothing
                Dim qslConRcvd As String = "N"
                Dim qslConSent As String = "N"
                Dim lotwConRcvd As String = "N"
                Dim lotwConSent As String = "N"
                Dim eqslConRcvd As String = "N"
                Dim eqslConSent As String = "N"

                ' Comparing a string with Nothing by = treats Nothing as "", so this test means
                ' the comment is not blank. When aclogComentAddress is set, each "-" in the
                ' comment starts a new address line. For example, "J Smith-1 Main St" becomes "J
                ' Smith", a newline, "1 Main St" and a newline.
                If aclogComentAddress = True And Not tempReader("fldComments").ToString.Trim = Nothing Then
                    notes = tempReader("fldComments").ToString
                    If tempReader("fldComments").ToString.Contains("-") Then
                        Dim sa() As String = tempReader("fldComments").ToString.Split("-")
                        notes = Nothing
                        For Each s As String In sa
                            notes = notes & s & vbNewLine
                        Next
                    End If
                    ' Every comma is doubled, so "a,b" becomes "a,,b", before fixString is applied
                    ' at 445.
                    notes = notes.Replace(",", ",,")

                End If

                ' aclogQTHField chooses where QTH comes from. With COL_COMMENT, InStr's 1-based
                ' position makes Substring start just after the first dash, so "J Smith-Boston"
                ' gives "Boston", and a comment with no dash is used whole. COL_USER_DEFINED_0 to
                ' 7 take fldOther1 to 8. Any other setting, or a blank comment, leaves qth
                ' Nothing.
                If aclogQTHField = "COL_COMMENT" And Not tempReader("fldComments").ToString.Trim = Nothing Then
                    If tempReader("fldComments").ToString.Contains("-") Then
                        qth = tempReader("fldComments").ToString.Substring(InStr(tempReader("fldComments").ToString, "-"))
                    Else
                        qth = tempReader("fldComments").ToString
                    End If
                ElseIf aclogQTHField = "COL_USER_DEFINED_0" Then
                    qth = tempReader("fldOther1").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_1" Then
                    qth = tempReader("fldOther2").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_2" Then
                    qth = tempReader("fldOther3").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_3" Then
                    qth = tempReader("fldOther4").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_4" Then
                    qth = tempReader("fldOther5").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_5" Then
                    qth = tempReader("fldOther6").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_6" Then
                    qth = tempReader("fldOther7").ToString
                ElseIf aclogQTHField = "COL_USER_DEFINED_7" Then
                    qth = tempReader("fldOther8").ToString
                Else
                    qth = Nothing
                End If

                ' The R and S fields hold letters, and String.Contains is case-sensitive whatever
                ' Option Compare says. C sets paper QSL, E sets eQSL and L sets LoTW, so "CL" in
                ' fldQSLConfByR marks paper and LoTW received and leaves eQSL "N".
                If tempReader("fldQSLConfByR").ToString.Contains("C") Then
                    qslConRcvd = "Y"
                End If
                If tempReader("fldQSLConfByR").ToString.Contains("E") Then
                    eqslConRcvd = "Y"
                End If
                If tempReader("fldQSLConfByR").ToString.Contains("L") Then
                    lotwConRcvd = "Y"
                End If
                If tempReader("fldQSLConfByS").ToString.Contains("C") Then
                    qslConSent = "Y"
                End If
                If tempReader("fldQSLConfByS").ToString.Contains("E") Then
                    eqslConSent = "Y"
                End If
                If tempReader("fldQSLConfByS").ToString.Contains("L") Then
                    lotwConSent = "Y"
                End If

                ' The 49 columns listed here must match, one for one and in order, the 49 values
                ' appended below. Source fields ending in R fill the contacted station's column
                ' and those ending in S fill the COL_MY_ column.
                SQLString = "INSERT INTO contacts (COL_AGE,COL_BAND,COL_CALL,COL_CHECK,COL_COMMENT,COL_CLASS,COL_CONTEST_ID"
                SQLString = SQLString & ",COL_CONT,COL_DXCC,COL_COUNTRY,COL_CNTY,COL_MY_CNTY,COL_CQZ,COL_FISTS,COL_FREQ,COL_GRIDSQUARE"
                SQLString = SQLString & ",COL_MY_GRIDSQUARE,COL_IOTA,COL_ITUZ,COL_MODE,COL_NAME,COL_MY_NAME"
                SQLString = SQLString & ",COL_USER_DEFINED_0,COL_USER_DEFINED_1,COL_USER_DEFINED_2,COL_USER_DEFINED_3,COL_USER_DEFINED_4"
                SQLString = SQLString & ",COL_USER_DEFINED_5,COL_USER_DEFINED_6,COL_USER_DEFINED_7"
                SQLString = SQLString & ",COL_TX_PWR,COL_PRECEDENCE,COL_PFX,COL_PROP_MODE,COL_SAT_NAME,COL_STATE,COL_TEN_TEN"
                SQLString = SQLString & ",COL_QSO_DATE,COL_TIME_ON,COL_TIME_OFF"
                SQLString = SQLString & ",COL_ADDRESS,COL_QTH"
                SQLString = SQLString & ",COL_QSL_RCVD,COL_QSL_SENT,COL_LOTW_QSL_RCVD,COL_LOTW_QSL_SENT,COL_EQSL_QSL_RCVD,COL_EQSL_QSL_SENT"
                SQLString = SQLString & ",COL_OWNER_CALLSIGN"
                ' Text values are quoted and passed through fixString. Age, frequency, power and
                ' ten-ten are written without quotes, so checkNumber, bandToFreq, fixPower and
                ' fixTenTen must return text that is valid as a SQL number.
                SQLString = SQLString & ")VALUES (" & checkNumber(tempReader("fldAge").ToString().Trim()) & ",'" & checkBand(tempReader("fldBand").ToString().Trim()) & "','" & fixString(tempReader("fldCall").ToString().Trim()) & "','" & fixString(tempReader("fldCheck").ToString().Trim()) & "','" & fixString(tempReader("fldComments").ToString().Trim()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldClass").ToString()) & "','" & fixString(tempReader("fldContestID").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldContinent").ToString()) & "','" & fixString(tempReader("fldCountryDXCC").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldCountryWorked").ToString()) & "','" & fixString(tempReader("fldCountyR").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldCountyS").ToString()) & "','" & fixCqZone(tempReader("fldCQZone").ToString()) & "'"
                SQLString = SQLString & ",'" & numbersOnly(tempReader("fldFists").ToString()) & "'," & bandToFreq(fixFrequency(tempReader("fldFrequency").ToString()), tempReader("fldBand").ToString())
                SQLString = SQLString & ",'" & fixString(tempReader("fldGridR").ToString()) & "','" & fixString(tempReader("fldGridS").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldIOTA").ToString()) & "','" & fixItuZone(tempReader("fldITUZone").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldMode").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldNameR").ToString()) & "','" & fixString(tempReader("fldNameS").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldOther1").ToString()) & "','" & fixString(tempReader("fldOther2").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldOther3").ToString()) & "','" & fixString(tempReader("fldOther4").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldOther5").ToString()) & "','" & fixString(tempReader("fldOther6").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldOther7").ToString()) & "','" & fixString(tempReader("fldOther8").ToString()) & "'"
                SQLString = SQLString & "," & fixPower(tempReader("fldPower").ToString()) & ",'" & fixString(tempReader("fldPrecedence").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldPrefix").ToString()) & "','" & fixString(tempReader("fldPropMode").ToString()) & "'"
                SQLString = SQLString & ",'" & fixString(tempReader("fldSatName").ToString()) & "','" & fixString(tempReader("fldState").ToString()) & "'"
                SQLString = SQLString & "," & fixTenTen(tempReader("fldTenTen").ToString())
                SQLString = SQLString & ",'" & convertToAdifDate(tempReader("fldDateStr").ToString()) & "'"
                SQLString = SQLString & ",'" & convertToAdifTime(tempReader("fldTimeOnStr").ToString()) & "'"
                SQLString = SQLString & ",'" & convertToAdifTime(tempReader("fldTimeOffStr").ToString()) & "'"
                ' notes goes to COL_ADDRESS and qth to COL_QTH, while COL_COMMENT above still gets
                ' the whole comment.
                SQLString = SQLString & ",'" & fixString(notes) & "','" & fixString(qth) & "'"
                SQLString = SQLString & ",'" & qslConRcvd & "','" & qslConSent & "','" & lotwConRcvd & "','" & lotwConSent & "'"
                SQLString = SQLString & ",'" & eqslConRcvd & "','" & eqslConSent & "'"
                SQLString = SQLString & ",'" & adifFixOwnerCallsign("", tempReader("fldCall").ToString, "") & "'"
                SQLString = SQLString & ")"
                writeDebug("frmLoadDatabase : syncACLog4 : SQL String -> " & SQLString, True)
                ' The insert goes to odbcConn, the target, while tempReader still holds tempConn
                ' open for the source.
                sqliteInsert = New OdbcCommand(SQLString, odbcConn)
                Try
                    ' A DBNull call already gives "" from ToString, so the first test catches it
                    ' as well. tempCount counts only successful inserts. A failed insert shows a
                    ' warning and the loop goes on, and the record number in that warning is the
                    ' number of rows inserted so far, not the row's position in the source.
                    If Not tempReader("fldCall").ToString.Trim = Nothing And Not IsDBNull(tempReader("fldCall")) Then
                        sqliteInsert.ExecuteNonQuery()
                        tempCount += 1
                        ProgressBar1.Value = tempCount
                        frmMain.statusPBar.Value = tempCount
                    End If
                Catch ex As Exception
                    writeDebug("frmLoadDatabase : syncACLog4 : Error -> " & ex.Message, True)
                    MessageBox.Show("Record number: " & tempCount.ToString & "   " & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try
                sqliteInsert.Dispose()
                ' For example, 250 inserted of 1000 gives "25%". Skipped or failed rows keep the
                ' figure below 100 until 476 sets it.
                lblPercent.Text = Math.Round(tempCount / tempRecordCount * 100, 0).ToString & "%"
                frmMain.statusRecords.Text = "Records Loaded: " & tempCount.ToString
                ' DoEvents lets the form repaint and handle input between rows, because the loop
                ' runs on the UI thread.
                Application.DoEvents()

            End While
        Catch ex As Exception
            writeDebug("frmLoadDatabase : syncACLog4 : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The bars are filled to their maximum even when rows were skipped, so they end full.
        ProgressBar1.Value = ProgressBar1.Maximum
        frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
        lblPercent.Text = "100%"

        ' The reader is closed before its connection, and both stay open through any read error,
        ' which the catch above only reports.
        tempReader.Close()
        tempConn.Close()

        Close()

    End Sub

End Class
