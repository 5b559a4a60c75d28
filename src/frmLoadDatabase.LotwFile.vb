' Imports an ADIF file into the contacts table over the form's ODBC connection, one parameterised
' INSERT per record. Lines are read one at a time into a buffer; the header is cut off at <EOH>,
' and on each pass at most one record, ending at <EOR>, is cut out and split into its
' length-prefixed tags. Fields go into COL_-prefixed columns, except date, time, frequency and
' band, which are held back and written after the tag loop with filled-in defaults. The method
' depends on shared form state (logProgram, dataFile, odbcConn, appBandtoFreq) and on helper
' routines for field checks and conversions. Byte-based progress is shown on this form and on
' frmMain, and the form closes when the import ends.
Option Compare Text

Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

#Region "LOTW" 'These subroutines control loading of the ARRLLOTW database

    ''' <summary>
    ''' Runs the whole import only when logProgram selects the ADIF/LoTW source; any other value
    ''' leaves the form open and does nothing.
    ''' </summary>
    Public Sub syncLOTWFile()
        writeDebug("frmLoadDatabase : syncLOTWFile -> Started", True)
        writeDebug("frmLoadDatabase : syncLOTWFile : logProgram -> " & logProgram, True)

        ' Under Option Compare Text this comparison ignores case, so "ADIF - LOTW" also matches.
        If logProgram = "adif - lotw" Then
            lblLogMessage.Text = "Loading ADIF - LOTW File"
            lblLogMessage.Refresh()

            If System.IO.File.Exists(dataFile) = False Then
                writeDebug("frmLoadDatabase : syncLOTWFile : Check if database file exists -> NO", True)
                Exit Sub
            End If
            writeDebug("frmLoadDatabase : syncLOTWFile : Check if database file exists -> YES", True)

            Dim recCount As Integer = 0
            Dim tmpFileRecord As String = Nothing

            'Empty the temp database if any data there
            writeDebug("frmLoadDatabase : syncLOTWFile : Clearing temp database", True)
            ' Clearing runs before the file is opened, so the temp database is emptied even if the
            ' later open or read fails.
            emptyTempDatabase()
            writeDebug("frmLoadDatabase : syncLOTWFile : Temp database cleared", True)

            If System.IO.File.Exists(dataFile) = False Then
                MessageBox.Show("Unable to open " & dataFile, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            writeDebug("frmLoadDatabase : syncLOTWFile : Opening ADIF File - " & dataFile, True)

            Dim adiFile As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(dataFile)
            writeDebug("frmLoadDatabase: syncLOTWFile : File Size -> " & adiFile.Length, True)

            ProgressBar1.Minimum = 0
            ' The progress maximum is the file size in bytes, and the bars are later driven by an
            ' estimated count of bytes read rather than by records.
            ProgressBar1.Maximum = CInt(adiFile.Length)
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = CInt(adiFile.Length)
            Try
                Dim totalData As Integer = 0
                ' The reader is closed after the loop only on the normal path; an exception jumps
                ' to the outer Catch.
                Dim sr As New StreamReader(dataFile)
                Dim strData As String = Nothing
                Do
                    ' Once the end of the file is reached, ReadLine returns Nothing, which appends
                    ' only a line break, so the loop can keep draining records already in the
                    ' buffer.
                    tmpFileRecord = sr.ReadLine()

                    If tmpFileRecord <> Nothing Then
                        ' Progress is estimated as line length plus two bytes for a CR/LF pair.
                        totalData += tmpFileRecord.Length + 2
                    Else
                        totalData += 2
                    End If

                    ' Lines are joined with the line break that ReadLine drops put back, as a
                    ' value's declared length counts it, so a record split across lines becomes
                    ' one string. Text after the last <EOR> carries over to the next pass.
                    strData = strData & tmpFileRecord & vbCrLf
                    writeDebug("frmLoadDatabase : syncLOTWFile : Current Data String -> " & strData, True)
                    ' The header and everything before it are dropped once, so tags in the header
                    ' never reach the record parser.
                    If InStr(strData.ToUpper, "<EOH>") > 0 Then

                        ' InStr is 1-based, so adding 4 to the position of "<" gives the
                        ' zero-based index just past ">"; for "<EOH>" at position 10, the text
                        ' resumes at index 14.
                        strData = strData.Substring(InStr(strData.ToUpper, "<EOH>") + 4)
                        writeDebug("frmLoadDatabase : syncLOTWFile : File Data : " & strData, True)
                    End If

                    ' Only the first <EOR> in the buffer is handled per pass; further records wait
                    ' for later passes, which the loop's exit test guarantees.
                    If InStr(strData.ToUpper, "<EOR>") > 0 Then

                        writeDebug("frmLoadDatabase : syncLOTWFile : Found <EOR> -> YES", True)
                        recCount += 1
                        ' The cut keeps the closing "<EOR>" at the end of thisRecord, which is how
                        ' the tag loop below knows to stop.
                        Dim thisRecord As String = strData.Substring(0, (InStr(strData.ToUpper, "<EOR>") + 4))
                        strData = strData.Substring(InStr(strData.ToUpper, "<EOR>") + 4)
                        writeDebug("frmLoadDatabase : syncLOTWFile : This Record Data : " & thisRecord, True)

                        Dim tmpcall As String = Nothing
                        Dim tmpDate As String = Nothing
                        Dim strSql As String = "INSERT INTO contacts"
                        Dim fldList As String = Nothing
                        Dim valList As String = Nothing
                        Dim prmList As New List(Of Object)
                        Dim tempFields(1000) As String
                        Dim fldCount As Short = 0

                        Dim foundDXCC As Boolean = False
                        Dim strDXCC As String = Nothing
                        Dim foundCountry As Boolean = False
                        Dim strCntry As String = Nothing
                        Dim foundFreq As Boolean = False
                        Dim strFreq As String = Nothing
                        Dim foundBand As Boolean = False
                        Dim strBand As String = Nothing
                        Dim tmpQSODate As String = Nothing
                        Dim foundQsoDate As Boolean = False
                        Dim tmpQSOTime As String = Nothing
                        Dim foundTimeOn As Boolean = False
                        Dim tmpQSOTimeOff As String = Nothing
                        Dim foundTimeOff As Boolean = False
                        Dim tmpField As String = Nothing
                        Dim tmpValue As String = Nothing
                        Dim tmpLength As String = Nothing

                        ' strLoc starts positive only to enter the loop; the loop normally ends
                        ' through one of the Exit Do lines.
                        Dim strLoc As Integer = 1

                        Do While strLoc > 0
                            Dim validAppBand As Boolean = False
                            thisRecord = Trim(thisRecord) 'Eat any leading spaces
                            writeDebug("frmLoadDatabase : syncLOTWFile : thisRecord -> " & thisRecord, True)
                            ' The "EOR>" form is checked as well because stripping a leading "<"
                            ' can leave that text.
                            If thisRecord.ToUpper = "<EOR>" Or thisRecord.ToUpper = "EOR>" Then Exit Do
                            ' Any text before the next "<" is discarded here, and this is also how
                            ' the value text of a skipped unknown field is passed over.
                            strLoc = InStr(thisRecord, "<", CompareMethod.Text) 'Locate the next field
                            thisRecord = thisRecord.Substring(strLoc) 'Strip off the lead "<"
                            If thisRecord.ToUpper = "<EOR>" Or thisRecord.ToUpper = "EOR>" Then Exit Do
                            ' A tag with no ":" has no length, so the rest of the record is
                            ' abandoned after the warning.
                            strLoc = InStr(thisRecord, ":", CompareMethod.Text)

                            If strLoc = 0 Then
                                writeDebug("frmLoadDatabase : syncLOTWFile -> Inavlid ADIF record", True)
                                MessageBox.Show("Invalid ADIF Record: " & thisRecord, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Do
                            End If

                            writeDebug("frmLoadDatabase : syncLOTWFile : strLoc -> " & strLoc, True)
                            Dim tmpField1 As String = thisRecord.Substring(0, strLoc - 1).ToUpper
                            ' Unknown field names are logged and skipped, and the counts and
                            ' column lists are not touched.
                            If adifValidField(tmpField1) = True Then
                                fldCount += 1
                                tmpField = "COL_" & tmpField1

                                thisRecord = thisRecord.Substring(strLoc)
                                ' Example "CALL:4>W1AW ...": after the name, thisRecord is "4>W1AW
                                ' ...", ">" is at 2, tmpLength becomes "4>", and the value text
                                ' starts at "W1AW".
                                strLoc = InStr(thisRecord, ">")

                                tmpLength = thisRecord.Substring(0, strLoc)
                                thisRecord = thisRecord.Substring(strLoc)

                                ' A typed tag such as "8:D>" has a second ":" before ">", and the
                                ' length must end there instead, so "8:D>" yields "8".
                                If InStr(tmpLength, ":") > 0 Then
                                    strLoc = InStr(tmpLength, ":")
                                End If

                                tmpLength = tmpLength.Substring(0, strLoc - 1)
                                ' The length string is converted implicitly to an integer; the
                                ' value is read by that count, not up to the next "<", so values
                                ' may contain "<" or line breaks.
                                tmpValue = thisRecord.Substring(0, (tmpLength)).Trim
                                thisRecord = thisRecord.Substring(tmpLength)

                                writeDebug("frmLoadDatabase : syncLOTWFile : Field Values -> " & tmpField & " | " & tmpLength.ToString & " | " & tmpValue.ToString, True)

                                If tmpField.Substring(4).ToUpper = "CALL" Then tmpcall = tmpValue
                                ' Date, time, frequency and band set validAppBand so that they
                                ' skip the generic column write below and are added once after the
                                ' loop.
                                If tmpField.Substring(4).ToUpper = "QSO_DATE" Then tmpQSODate = tmpValue : foundQsoDate = True : validAppBand = True
                                If tmpField.Substring(4).ToUpper = "TIME_ON" Then
                                    writeDebug("frmLoadDatabase : syncLOTWFile : Found TIME_ON", True)
                                    tmpQSOTime = tmpValue : foundTimeOn = True : validAppBand = True
                                End If
                                If tmpField.Substring(4).ToUpper = "TIME_OFF" Then tmpQSOTimeOff = tmpValue : foundTimeOff = True : validAppBand = True
                                If tmpField.Substring(4).ToUpper = "DXCC" Then foundDXCC = True : strDXCC = tmpValue
                                If tmpField.Substring(4).ToUpper = "COUNTRY" Then foundCountry = True : strCntry = tmpValue
                                If tmpField.Substring(4).ToUpper = "FREQ" Then foundFreq = True : strFreq = tmpValue : validAppBand = True
                                If tmpField.Substring(4).ToUpper = "BAND" Then foundBand = True : strBand = checkBand(tmpValue) : validAppBand = True

                                'Adjust for this stupid Field
                                If tmpField.Substring(4) = "APP_LOTW_2XQSL" Then
                                    ' With Option Compare Text the name test above ignores case;
                                    ' the APP_LOTW_2XQSL flag is stored as a received LoTW QSL of
                                    ' "Y".
                                    tmpField = "COL_LOTW_QSL_RCVD"
                                    tmpValue = "Y"
                                End If

                                If validAppBand = False Then
                                    If adifGetFieldType(tmpField.Substring(4)) = "n" Then

                                        ' A blank numeric field is sent as "0" before numbersOnly
                                        ' filters it.
                                        If tmpValue.Trim = Nothing Then tmpValue = "0"

                                        valList = valList & ",?"
                                        prmList.Add(numbersOnly(tmpValue))
                                        fldList = fldList & "," & tmpField
                                    Else
                                        ' Date-typed and all other non-numeric fields are passed
                                        ' through as the raw trimmed string.
                                        If adifGetFieldType(tmpField.Substring(4)) = "d" Then
                                            valList = valList & ",?"
                                            prmList.Add(tmpValue)
                                            fldList = fldList & "," & tmpField
                                        Else
                                            valList = valList & ",?"
                                            prmList.Add(tmpValue)
                                            fldList = fldList & "," & tmpField
                                        End If
                                    End If

                                End If
                            Else
                                writeDebug("frmLoadDatabase : syncLOTWFile : Invalid or Unknown ADIF field -> " & thisRecord.Substring(0, strLoc - 1), True)
                            End If
                        Loop 'Get the next field

                        ' When only one of DXCC or country was present, the other is looked up
                        ' from it; when both or neither were present, nothing is added here.
                        If foundDXCC = False And foundCountry = True Then
                            fldList = fldList & ",COL_DXCC"
                            valList = valList & ",?"
                            prmList.Add(getDXCC(strCntry))
                        ElseIf foundDXCC = True And foundCountry = False Then
                            fldList = fldList & ",COL_COUNTRY"
                            valList = valList & ",?"
                            prmList.Add(CType(getCountry(strDXCC), String))
                        End If

                        ' Frequency alone gives a formatted frequency plus a band derived from it,
                        ' and band alone gives a frequency only when appBandtoFreq is set;
                        ' otherwise, whichever values exist are written unchanged.
                        If foundBand = False And foundFreq = True Then
                            fldList = fldList & ",COL_FREQ"
                            valList = valList & ",?"
                            prmList.Add(formatFrequency(strFreq))
                            fldList = fldList & ",COL_BAND"
                            valList = valList & ",?"
                            prmList.Add(freqToBand(strFreq))

                        ElseIf foundBand = True And foundFreq = False And appBandtoFreq = True Then
                            fldList = fldList & ",COL_FREQ"
                            valList = valList & ",?"
                            prmList.Add(formatFrequency(bandToFreq("0", strBand)))
                            fldList = fldList & ",COL_BAND"
                            valList = valList & ",?"
                            prmList.Add(strBand)

                        Else
                            ' In VB an empty string equals Nothing, so a present but empty
                            ' frequency or band is not written.
                            If strFreq <> Nothing Then
                                fldList = fldList & ",COL_FREQ"
                                valList = valList & ",?"
                                prmList.Add(strFreq)
                            End If

                            If strBand <> Nothing Then
                                fldList = fldList & ",COL_BAND"
                                valList = valList & ",?"
                                prmList.Add(strBand)
                            End If
                        End If

                        ' Times are written only together with a date; a record with TIME_ON or
                        ' TIME_OFF but no QSO_DATE loses them.
                        If foundQsoDate = True And foundTimeOn = True Then
                            fldList = fldList & ",COL_QSO_DATE,COL_TIME_ON"
                            valList = valList & ",?,?"
                            prmList.Add(tmpQSODate)
                            prmList.Add(tmpQSOTime)
                        ElseIf foundQsoDate = True And foundTimeOn = False Then
                            fldList = fldList & ",COL_QSO_DATE,COL_TIME_ON"
                            valList = valList & ",?,?"
                            prmList.Add(tmpQSODate)
                            prmList.Add("0")
                        End If

                        ' A missing TIME_OFF is stored as the number 0, while a missing TIME_ON
                        ' above uses the string "0".
                        If foundQsoDate = True And foundTimeOff = True Then
                            fldList = fldList & ",COL_TIME_OFF"
                            valList = valList & ",?"
                            prmList.Add(tmpQSOTimeOff)
                        ElseIf foundQsoDate = True And foundTimeOff = False Then
                            fldList = fldList & ",COL_TIME_OFF"
                            valList = valList & ",?"
                            prmList.Add(0)
                        End If

                        ' Every list entry is built with a leading comma, and this drops the first
                        ' one.
                        ' A record left with no fields by the checks above (a first tag with no length) is skipped.
                        If fldList = Nothing Then Continue Do
                        fldList = fldList.Substring(1)
                        valList = valList.Substring(1)
                        writeDebug("frmLoadDatabase : syncLOTWFile : SQL Fields -> " & fldList, True)
                        writeDebug("frmLoadDatabase : syncLOTWFile : SQL Values -> " & String.Join(",", prmList), True)

                        ' Column names are concatenated into the statement, and values go only
                        ' through "?" markers.
                        strSql = strSql & "(" & fldList & ")" & " VALUES " & "(" & valList & ")"

                        writeDebug("frmLoadDatabase : syncLOTWFile : SQL String -> " & strSql, True)

                        ' ODBC parameters bind by position, so prmList must keep the same order as
                        ' fldList, as each branch above keeps by adding a column and its value
                        ' together.
                        Dim odbcCmd As New System.Data.Odbc.OdbcCommand(strSql, odbcConn)
                        For Each prmValue As Object In prmList
                            ' Nothing values are sent as empty strings.
                            odbcCmd.Parameters.AddWithValue("?", If(prmValue, CObj(String.Empty)))
                        Next
                        Try
                            ' A failed insert is reported, and the import moves on to the next
                            ' record instead of stopping.
                            odbcCmd.ExecuteNonQuery()
                        Catch ex As Exception
                            writeDebug("frmLoadDatabase : syncLOTWFile : Error -> Record Number: " & recCount.ToString & " : " & vbNewLine & ex.Message, True)
                            MessageBox.Show("Record number: " & recCount.ToString & vbNewLine & "Call: " & tmpcall & vbNewLine & "Date: " & tmpDate & vbNewLine & vbNewLine & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                        Call odbcCmd.Dispose()
                        ' DoEvents keeps the form and the status bar responsive during long
                        ' imports.
                        frmMain.statusRecords.Text = "Records Imported: " & recCount.ToString
                        Application.DoEvents()
                    End If

                    'This section updates a progress bar to show how many percent of the file has been processed.
                    If totalData < ProgressBar1.Maximum Then
                        ' The estimate can exceed the file size, for example with single-byte line
                        ' ends or passes after the end of the file, so values at or above the
                        ' maximum are skipped.
                        ProgressBar1.Value = totalData
                        frmMain.statusPBar.Value = totalData
                        lblPercent.Text = Math.Round((totalData / ProgressBar1.Maximum) * 100).ToString & "%"
                    End If
                    Application.DoEvents()
                Loop Until sr.EndOfStream And InStr(strData.ToUpper, "<EOR>") = 0
                sr.Close()

            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncLOTWFile : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' Both bars are set full and the form closes whether the read ended normally or by
            ' exception.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
            Me.Close()
        End If

    End Sub
#End Region
End Class
