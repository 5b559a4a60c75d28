Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Data.Odbc
Imports System.IO

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports a generic ADIF file into the contacts table, one INSERT per record, with every value
    ''' written straight into the SQL text. It acts only when logProgram is "adif file". A missing
    ''' data file ends it with only a debug entry and the form stays open. Otherwise the form closes
    ''' at the end, after a normal finish or a caught error.
    ''' </summary>
    Public Sub syncADIFFile()
        writeDebug("frmLoadDatabase : syncADIFFile -> Started", True)

        writeDebug("frmLoadDatabase : syncADIFFile : logProgram -> " & logProgram, True)

        ' Option Compare Text makes this comparison case-insensitive, so "ADIF File" also matches.
        If logProgram = "adif file" Then
            lblLogMessage.Text = "Loading ADIF File"
            lblLogMessage.Refresh()

            Dim strLine As String
            Dim intRecordCnt As Integer

            ' This check comes before emptyTempDatabase, so a missing file leaves the temp
            ' database as it was and shows no message.
            If File.Exists(dataFile) = False Then
                writeDebug("frmLoadDatabase : syncADIFFile : Check if database file exists -> NO", True)
                Exit Sub
            End If
            writeDebug("frmLoadDatabase : syncADIFFile : Check if database file exists -> YES", True)

            intRecordCnt = 0
            strLine = Nothing

            writeDebug("frmLoadDatabase : syncADIFFile : Clearing temp database", True)
            Call emptyTempDatabase()
            writeDebug("frmLoadDatabase : syncADIFFile : Temp database cleared", True)

            'Does the database file exist
            If File.Exists(dataFile) = False Then
                ' This message can only appear if the file disappears while emptyTempDatabase
                ' runs, since the earlier check already returned for a missing file.
                MessageBox.Show("Unable to open " & dataFile, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            writeDebug("frmLoadDatabase : syncADIFFile : Opening ADIF File - " & dataFile, True)

            'Open the ADIF File

            Dim FI As System.IO.FileInfo
            FI = My.Computer.FileSystem.GetFileInfo(dataFile)
            writeDebug("frmLoadDatabase: syncADIFFile : File Size -> " & CStr(FI.Length), True)

            ProgressBar1.Minimum = 0
            ' Progress is measured in characters read against the file length, not in records.
            ' Option Strict Off lets the Long length go into the Integer Maximum, and a length
            ' beyond Integer range throws here, outside the Try.
            ProgressBar1.Maximum = FI.Length

            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = FI.Length

            Try
                Dim intFSize As Integer = 0
                ' The reader is opened inside the Try, so an open or read failure goes to the
                ' outer Catch and the form still closes.
                Dim objReader As New StreamReader(dataFile)

                ' Text builds up here across lines, because one record may span several lines and
                ' one line may hold several records.
                Dim allFields As String = Nothing

                Do
                    ' After the last line, ReadLine returns Nothing. The loop can keep running
                    ' past that point to drain records still in the buffer, and each such pass
                    ' appends only a line break.
                    strLine = objReader.ReadLine

                    ' In VB an empty string equals Nothing, so a blank line and end of stream both
                    ' add 2. A 40-character line adds 42, which follows a file with CR/LF line
                    ' endings.
                    If strLine <> Nothing Then
                        intFSize = intFSize + (strLine.Length + 2)
                    Else
                        intFSize = intFSize + 2
                    End If

                    ' The line break that ReadLine drops is put back, because a value's declared
                    ' length may count it.
                    allFields = allFields & strLine & vbCrLf
                    writeDebug("frmLoadDatabase : syncADIFFile : Current Data String -> " & allFields, True)

                    'Start Import
                    If InStr(allFields.ToUpper, "<EOH>", CompareMethod.Text) > 0 Then
                        'We found a valid start to an ADIF file.
                        allFields = allFields.Substring(InStr(allFields.ToUpper, "<EOH>", CompareMethod.Text) + 4)
                        ' The Substring above cuts just after the header marker. InStr is 1-based,
                        ' so for "hdr<EOH>QSO" it returns 4, and Substring(8) keeps "QSO".
                        writeDebug("frmLoadDatabase : syncADIFFile : File Data : " & allFields, True)
                    End If


                    ' Each pass takes at most one record. Any further <EOR> stays buffered, which
                    ' is why the loop condition also checks for one.
                    If InStr(allFields.ToUpper, "<EOR>", CompareMethod.Text) > 0 Then
                        'We found a valid end of record statement.
                        writeDebug("frmLoadDatabase : syncADIFFile : Found <EOR> -> YES", True)
                        intRecordCnt = intRecordCnt + 1
                        ' The record keeps its trailing "<EOR>", because InStr's 1-based position
                        ' plus 4 spans the marker. For "<CALL:2>K1<EOR>x", InStr gives 11,
                        ' Substring(0, 15) ends at the marker, and "x" stays buffered as the start
                        ' of the next record.
                        Dim thisRecord As String = allFields.Substring(0, InStr(allFields.ToUpper, "<EOR>", CompareMethod.Text) + 4)
                        allFields = allFields.Substring(InStr(allFields.ToUpper, "<EOR>", CompareMethod.Text) + 4)
                        writeDebug("frmLoadDatabase : syncADIFFile : This Record Data : " & thisRecord, True)

                        Dim sqlCall As String = Nothing
                        Dim sqlString As String = "INSERT INTO contacts"
                        Dim sqlFields As String = Nothing
                        Dim sqlValues As String = Nothing
                        Dim sqlData(1000) As String
                        Dim sqlPtr As Short = 0
                        Dim found_DXCC As Boolean = False
                        Dim found_DXCCValue As String = Nothing
                        Dim found_Country As Boolean = False
                        Dim found_CountryValue As String = Nothing
                        Dim found_Freq As Boolean = False
                        Dim found_FreqValue As String = Nothing
                        Dim found_Band As Boolean = False
                        Dim found_BandValue As String = Nothing
                        Dim found_Date As String = Nothing
                        Dim found_QSODate As Boolean = False
                        Dim found_StartValue As String = Nothing
                        Dim found_Start As Boolean = False
                        Dim found_EndValue As String = Nothing
                        Dim found_End As Boolean = False
                        Dim thisField As String = Nothing
                        Dim thisFieldValue As String = Nothing
                        Dim thisFieldLen As String = Nothing
                        Dim strLoc As Integer
                        Dim skipField As Boolean
                        ' The loop is entered only because strLoc starts at 1.
                        strLoc = 1

                        ' Each pass takes one <NAME:LEN[:TYPE]>VALUE field from the front of
                        ' thisRecord.
                        While (strLoc > 0)
                            'Loop until we find a <eor>
                            skipField = False
                            thisRecord = Trim(thisRecord)
                            writeDebug("frmLoadDatabase : syncADIFFile : thisRecord -> " & thisRecord, True)
                            ' Parsing stops once only the end marker is left. The form without '<'
                            ' appears because the Substring below removes the '<'.
                            If thisRecord.ToUpper = "<EOR>" Or thisRecord.ToUpper = "EOR>" Then
                                Exit While
                            End If

                            'find the first field identifier
                            strLoc = InStr(thisRecord, "<", CompareMethod.Text)
                            ' Substring on the 1-based InStr result drops everything up to and
                            ' including the '<'.
                            thisRecord = thisRecord.Substring(strLoc)

                            If thisRecord.ToUpper = "<EOR>" Or thisRecord.ToUpper = "EOR>" Then
                                Exit While
                            End If

                            ' The colon's position also gives the name's length. For
                            ' "CALL:4>W1AW", InStr returns 5 and the name is the first 4
                            ' characters.
                            strLoc = InStr(thisRecord, ":", CompareMethod.Text)

                            ' With no colon there is no length, so the rest of this record is
                            ' abandoned. The fields collected so far are still inserted below.
                            If strLoc = 0 Then
                                'We have invalid ADIF, missing the : for field length
                                writeDebug("frmLoadDatabase : syncADIFFile -> Inavlid ADIF record", True)
                                MessageBox.Show("Invalid ADIF Record: " & thisRecord, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit While
                            End If

                            writeDebug("frmLoadDatabase : syncADIFFile : strLoc -> " & strLoc, True)
                            ' For a name that adifValidField rejects, thisRecord is left as it is.
                            ' The next pass then moves to the next '<', so that field's value is
                            ' passed over.
                            If adifValidField(thisRecord.Substring(0, strLoc - 1)) = True Then
                                sqlPtr = sqlPtr + 1
                                'Build field name for sql string
                                thisField = "COL_" + thisRecord.Substring(0, strLoc - 1).ToUpper.Trim
                                thisRecord = thisRecord.Substring(strLoc)

                                'find the end of the field data
                                strLoc = InStr(thisRecord, ">", CompareMethod.Text)
                                thisFieldLen = thisRecord.Substring(0, strLoc)
                                thisRecord = thisRecord.Substring(strLoc)

                                ' Worked example for "5:S>HELLO": '>' is at 4, so the spec is
                                ' "5:S>" and thisRecord becomes "HELLO". The colon at 2 gives the
                                ' length "5". For "5>" there is no colon, strLoc stays 2, and the
                                ' length is again "5".
                                If InStr(thisFieldLen, ":") > 0 Then
                                    strLoc = InStr(thisFieldLen, ":")
                                End If
                                thisFieldLen = thisFieldLen.Substring(0, strLoc - 1)

                                ' Option Strict Off converts the length string to an Integer,
                                ' which sets how many characters form the value. The value is
                                ' trimmed only after it is cut. A non-numeric length, or one that
                                ' runs past the end of the record, throws to the outer Catch and
                                ' ends the whole import.
                                thisFieldValue = thisRecord.Substring(0, thisFieldLen).Trim
                                thisRecord = thisRecord.Substring(thisFieldLen)
                                writeDebug("frmLoadDatabase : syncADIFFile : Field Values -> " & thisField & " | " & thisFieldLen.ToString & " | " & thisFieldValue.ToString, True)

                                ' Substring(4) strips the "COL_" prefix. The call is kept only for
                                ' the error message.
                                If thisField.Substring(4).ToUpper = "CALL" Then
                                    sqlCall = thisFieldValue
                                End If

                                ' Date, times, frequency and band are marked skipField, so they
                                ' are not added here. They are added once, converted or derived,
                                ' after the loop.
                                If thisField.Substring(4).ToUpper = "QSO_DATE" Then
                                    found_Date = thisFieldValue
                                    found_QSODate = True
                                    skipField = True
                                End If

                                If thisField.Substring(4).ToUpper = "TIME_ON" Then
                                    writeDebug("frmLoadDatabase : syncADIFFile : Found TIME_ON", True)
                                    found_StartValue = thisFieldValue
                                    found_Start = True
                                    skipField = True
                                End If

                                If thisField.Substring(4).ToUpper = "TIME_OFF" Then
                                    found_EndValue = thisFieldValue
                                    found_End = True
                                    skipField = True
                                End If

                                If thisField.Substring(4).ToUpper = "DXCC" Then
                                    found_DXCC = True
                                    found_DXCCValue = thisFieldValue
                                End If

                                If thisField.Substring(4).ToUpper = "COUNTRY" Then
                                    found_Country = True
                                    found_CountryValue = thisFieldValue
                                End If

                                If thisField.Substring(4).ToUpper = "FREQ" Then
                                    found_Freq = True
                                    found_FreqValue = thisFieldValue
                                    skipField = True
                                End If

                                If thisField.Substring(4).ToUpper = "BAND" Then
                                    found_Band = True
                                    found_BandValue = CStr(checkBand(thisFieldValue))
                                    skipField = True
                                End If

                                writeDebug("frmLoadDatabase : syncADIFFile : skipField -> " & skipField.ToString, True)

                                If skipField = False Then
                                    ' The type from adifGetFieldType is lower-cased before it is
                                    ' compared, so only these exact lower-case names select a
                                    ' branch.
                                    Dim adifFieldType As String = adifGetFieldType(thisField.Substring(4)).tolower

                                    writeDebug("frmLoadDatabase : syncADIFFile : adifFieldType -> " & adifFieldType, True)

                                    If adifFieldType = "number" Or adifFieldType = "positiveinteger" Or adifFieldType = "integer" Then
                                        ' In VB an empty string equals Nothing, so an empty or
                                        ' blank numeric value is stored as 0.
                                        If thisFieldValue.Trim = Nothing Then
                                            thisFieldValue = "0"
                                        End If

                                        ' Numeric values are written unquoted after numbersOnly.
                                        ' Dates and times are quoted after numbersOnly, and
                                        ' everything else is quoted after fixString. Field and
                                        ' value are appended together, each with a leading comma,
                                        ' so the two lists stay aligned by position.
                                        sqlValues = sqlValues & "," & numbersOnly(thisFieldValue)
                                        sqlFields = sqlFields & "," & thisField

                                    ElseIf adifFieldType = "date" Or adifFieldType = "time" Then
                                        'We have a valid data type here.

                                        sqlValues = sqlValues & "," & "'" & numbersOnly(thisFieldValue) & "'"
                                        sqlFields = sqlFields & "," & thisField


                                    Else
                                        sqlValues = sqlValues & "," & "'" & fixString(thisFieldValue) & "'"
                                        sqlFields = sqlFields & "," & thisField
                                    End If
                                End If
                            Else
                                writeDebug("frmLoadDatabase : syncADIFFile : Invalid or Unknown ADIF field -> " & thisRecord.Substring(0, strLoc - 1), True)

                            End If

                        End While

                        ' When the record has only one of DXCC or COUNTRY, the other is looked up
                        ' from it. When it has both or neither, nothing is added.
                        If found_DXCC = False And found_Country = True Then
                            sqlFields = sqlFields + ",COL_DXCC"
                            sqlValues = sqlValues & "," & "'" & fixString(CStr(getDXCC(found_CountryValue))) & "'"
                        ElseIf found_DXCC = True And found_Country = False Then
                            sqlFields = sqlFields + ",COL_COUNTRY"
                            sqlValues = sqlValues & "," & "'" & fixString(CStr(getCountry(found_DXCCValue))) & "'"
                        End If

                        ' With a frequency but no band, the frequency is stored unquoted from
                        ' formatFrequency, and the band is derived through freqToBand.
                        If found_Band = False And found_Freq = True Then
                            sqlFields = sqlFields + ",COL_FREQ"
                            sqlValues = sqlValues & "," & formatFrequency(found_FreqValue)
                            sqlFields = sqlFields + ",COL_BAND"
                            sqlValues = sqlValues & ",'" & fixString(freqToBand(found_FreqValue)) & "'"

                        ElseIf found_Band = True And found_Freq = False And appBandtoFreq = True Then
                            sqlFields = sqlFields + ",COL_FREQ"
                            sqlValues = sqlValues & "," & formatFrequency(bandToFreq("0", found_BandValue))
                            sqlFields = sqlFields + ",COL_BAND"
                            sqlValues = sqlValues & ",'" & fixString(found_BandValue) & "'"
                        Else
                            ' In every other case, including both present, the raw values that
                            ' exist are stored quoted, and the frequency is not passed through
                            ' formatFrequency.
                            If found_FreqValue <> Nothing Then
                                sqlFields = sqlFields + ",COL_FREQ"
                                sqlValues = sqlValues & ",'" & fixString(found_FreqValue) & "'"
                            End If
                            If found_BandValue <> Nothing Then
                                sqlFields = sqlFields + ",COL_BAND"
                                sqlValues = sqlValues & ",'" & fixString(found_BandValue) & "'"
                            End If
                        End If

                        ' Date and time columns are written only when QSO_DATE was found, so
                        ' TIME_ON or TIME_OFF without a date is dropped. A missing TIME_ON becomes
                        ' '0'.
                        If found_QSODate = True And found_Start = True Then
                            sqlFields = sqlFields + ",COL_QSO_DATE,COL_TIME_ON"
                            sqlValues = sqlValues & ",'" & numbersOnly(found_Date) & "','" & numbersOnly(found_StartValue) & "'"
                        ElseIf found_QSODate = True And found_Start = False Then
                            sqlFields = sqlFields + ",COL_QSO_DATE,COL_TIME_ON"
                            sqlValues = sqlValues & ",'" & numbersOnly(found_Date) & "','0'"
                        End If

                        If found_QSODate = True And found_End = True Then
                            sqlFields = sqlFields + ",COL_TIME_OFF"
                            sqlValues = sqlValues & ",'" & numbersOnly(found_EndValue) & "'"
                        ElseIf found_QSODate = True And found_End = False Then
                            sqlFields = sqlFields + ",COL_TIME_OFF"
                            ' A missing TIME_OFF is written as an unquoted 0, while a missing
                            ' TIME_ON uses the quoted '0'.
                            sqlValues = sqlValues & ",0"
                        End If

                        ' A record left with no fields by the checks above (a first tag with no length) is skipped.
                        If sqlFields = Nothing Then Continue Do
                        ' Every fragment began with a comma, so the first character is dropped.
                        ' For example, ",COL_CALL,COL_MODE" becomes "COL_CALL,COL_MODE".
                        sqlFields = sqlFields.Substring(1)

                        sqlValues = sqlValues.Substring(1)
                        writeDebug("frmLoadDatabase : syncADIFFile : SQL Fields -> " & sqlFields, True)
                        writeDebug("frmLoadDatabase : syncADIFFile : SQL Values -> " & sqlValues, True)

                        sqlString = sqlString & "(" & sqlFields & ")" & " VALUES (" & sqlValues & ")"
                        writeDebug("frmLoadDatabase : syncADIFFile : SQL String -> " & sqlString, True)

                        ' The command runs on the shared odbcConn. It is not opened in this
                        ' method, so it has to be open before syncADIFFile is called.
                        Dim cmd As New OdbcCommand(sqlString, odbcConn)
                        ' If one record fails to insert, a warning is shown and the import
                        ' continues with the next record. intRecordCnt was already incremented, so
                        ' the status count includes failed records.
                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex2 As Exception
                            writeDebug("frmLoadDatabase : syncADIFFile : Error -> Record Number: " & intRecordCnt.ToString & " : " & vbCrLf & ex2.Message, True)
                            MessageBox.Show("Record number: " & intRecordCnt.ToString & vbCrLf & "Call: " & sqlCall & vbCrLf & "Date: " & found_Date & vbCrLf & vbCrLf & ex2.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                        cmd.Dispose()
                        frmMain.statusRecords.Text = "Records Imported: " & intRecordCnt.ToString
                        ' Lets the main form repaint its record counter during a long import.
                        Application.DoEvents()
                    End If

                    'Update other stuff
                    If intFSize < ProgressBar1.Maximum Then
                        ' The guard above is needed because the character estimate can pass the
                        ' file length, for example with LF-only line endings, and setting Value
                        ' above Maximum throws. For example, 512 of 2048 shows 25%.
                        ProgressBar1.Value = intFSize
                        frmMain.statusPBar.Value = intFSize
                        lblPercent.Text = (Math.Round(intFSize / ProgressBar1.Maximum * 100)).ToString & "%"
                    End If
                    Application.DoEvents()


                Loop Until objReader.EndOfStream And InStr(allFields.ToUpper, "<EOR>", CompareMethod.Text) = 0

                ' The loop ends only when the stream is exhausted and no <EOR> remains, so records
                ' still buffered after the last line are inserted first.
                objReader.Close()

            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncADIFFile : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            ' Both bars are filled after a normal finish or a caught error, and then the form
            ' closes.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
            Me.Close()

        End If
    End Sub

End Class
