' Imports a Logger32 ADIF export into the contacts table through the shared ODBC connection, one
' INSERT per record. The file is read line by line into a buffer: the header up to <EOH> is
' dropped, and each stretch ending in <EOR> is cut off and parsed tag by tag into column names,
' inline numeric values and positional parameters. Date, time, frequency, band, DXCC and country
' values are held back during parsing and added afterwards, so that a missing one of a pair can be
' derived from the other. Progress shows on this form and on frmMain, and the form closes when
' reading ends or an error stops it. Text compare mode makes plain string comparisons here, such
' as the logProgram check and the Select Case on field names, ignore case.
Option Compare Text
Imports System.Collections.Generic
Imports System.Data.Odbc
Imports System.IO
Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    Public Sub syncLogger32()
        writeDebug("frmLoadDatabase : syncLogger32 -> Started", True)
        writeDebug("frmLoadDatabase : syncLogger32 : logProgram -> " & logProgram, True)
        If logProgram = "logger32" Then
            lblLogMessage.Text = "Loading Logger32 ADIF File"
            lblLogMessage.Refresh()
            ' A missing file exits before the temporary database is cleared, and the form stays
            ' open because Me.Close is only reached at the end of the import.
            If Not IO.File.Exists(dataFile) Then
                writeDebug("frmLoadDatabase : syncLogger32 : Check if database file exists -> NO", True)
                Exit Sub
            Else
                writeDebug("frmLoadDatabase : syncLogger32 : Check if database file exists -> YES", True)
            End If
            Dim recordCount As Integer = 0
            Dim adifRecord As String = Nothing
            writeDebug("frmLoadDatabase : syncLogger32 : Clearing temp database", True)
            ' Clearing happens before the second existence check, so a file that vanishes in
            ' between leaves the temporary database empty and shows an error box.
            emptyTempDatabase()
            writeDebug("frmLoadDatabase : syncLogger32 : Temp database cleared", True)
            If Not IO.File.Exists(dataFile) Then
                MessageBox.Show("Unable to open " & dataFile, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            writeDebug("frmLoadDatabase : syncLogger32 : Opening ADIF File - " & dataFile, True)
            Dim infoReader As FileInfo = My.Computer.FileSystem.GetFileInfo(dataFile)
            writeDebug("frmLoadDatabase: syncLogger32 : File Size -> " & infoReader.Length, True)
            ' Both bars are scaled to the file length in bytes, while the loop counts characters
            ' plus two per line. The two agree only for single-byte text with CRLF line endings:
            ' lines "ab" and "c" count 4 + 3 = 7.
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = infoReader.Length
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = infoReader.Length
            Try
                Dim currentTotal As Integer = 0
                Dim objReader As StreamReader
                objReader = New StreamReader(dataFile)
                Dim adifTotalRecord As String = Nothing
                Do
                    adifRecord = objReader.ReadLine()
                    If adifRecord <> Nothing Then
                        ' Two is added for the CRLF that ReadLine strips. An empty line, or the
                        ' Nothing returned after end of file, counts just those two, because
                        ' Nothing and "" compare equal here.
                        currentTotal = currentTotal + adifRecord.Length + 2
                    Else
                        currentTotal = currentTotal + 2
                    End If
                    ' Lines are collected until a full record is in the buffer, because one ADIF
                    ' record may span several lines. The line break that ReadLine drops is put
                    ' back, as a value's declared length counts it.
                    adifTotalRecord = adifTotalRecord & adifRecord & vbCrLf
                    writeDebug("frmLoadDatabase : syncLogger32 : Current Data String -> " & adifTotalRecord, True)
                    ' The header check runs on every pass, and a file with no header is parsed
                    ' from its start. On a match, everything through the tag is dropped: for
                    ' "x<EOH>rest", InStr gives 2 and Substring(6) starts just after ">" at
                    ' "rest".
                    If InStr(adifTotalRecord.ToUpper, "<EOH>", CompareMethod.Text) > 0 Then
                        adifTotalRecord = adifTotalRecord.Substring(InStr(adifTotalRecord.ToUpper, "<EOH>", CompareMethod.Text) + 4)
                        writeDebug("frmLoadDatabase : syncLogger32 : File Data : " & adifTotalRecord, True)
                    End If
                    If InStr(adifTotalRecord.ToUpper, "<EOR>", CompareMethod.Text) > 0 Then
                        recordCount = recordCount + 1
                        ' With p the 1-based position of "<EOR>", Substring(0, p+4) keeps the
                        ' record with its closing tag, and the remainder stays buffered. Only one
                        ' record is parsed per pass, so records still buffered after end of file
                        ' are handled by the extra passes that the Loop Until condition allows.
                        Dim adifRecordData As String = adifTotalRecord.Substring(0, InStr(adifTotalRecord.ToUpper, "<EOR>", CompareMethod.Text) + 4)
                        adifTotalRecord = adifTotalRecord.Substring(InStr(adifTotalRecord.ToUpper, "<EOR>", CompareMethod.Text) + 4)
                        writeDebug("frmLoadDatabase : syncLogger32 : This Record Data : " & adifRecordData, True)
                        Dim appCall As String = Nothing
                        Dim appQSODate As String = Nothing
                        ' Column names and value fragments are built in parallel, each with a
                        ' leading comma. String values become "?" placeholders whose values go
                        ' into adifSQLParams in the same order, because ODBC binds parameters by
                        ' position.
                        Dim adifSQLString As String = "INSERT INTO contacts"
                        Dim adifSQLFields As String = Nothing
                        Dim adifSQLValues As String = Nothing
                        Dim adifSQLParams As New List(Of String)
                        Dim adifRecordArray(1000) As String
                        Dim adifRecordFields As Short = Nothing
                        Dim adifDXCC As Boolean = Nothing
                        Dim adifDXCCValue As String = Nothing
                        Dim adifCountry As Boolean = Nothing
                        Dim adifCountryValue As String = Nothing
                        Dim adifFreq As Boolean = Nothing
                        Dim adifFreqValue As String = Nothing
                        Dim adifBand As Boolean = Nothing
                        Dim adifBandValue As String = Nothing
                        Dim adifQSODate As String = Nothing
                        Dim adifQSODateFound As Boolean = Nothing
                        Dim adifTime_On As String = Nothing
                        Dim adifTimeOnFound As Boolean = Nothing
                        Dim adifTime_Off As String = Nothing
                        Dim adifTimeOffFound As Boolean = Nothing
                        Dim adifFIeldName As String = Nothing
                        Dim adifFieldValue As String = Nothing
                        Dim adifFieldLenght As String = Nothing
                        Dim adifFEoR As Integer = 1
                        Dim adifValueTemp As Short = Nothing
                        Dim skipField As Boolean
                        ' Each pass consumes one tag from the front of adifRecordData. The loop is
                        ' left when only the end-of-record tag remains, or when no colon is left
                        ' in the record.
                        While adifFEoR > 0
                            skipField = Nothing
                            adifRecordData = Trim(adifRecordData)
                            If (adifRecordData.ToUpper = "<EOR>" Or adifRecordData.ToUpper = "EOR>") Then Exit While
                            adifFEoR = InStr(adifRecordData, "<", CompareMethod.Text)
                            ' Substring at the 1-based position of "<" drops everything up to and
                            ' including it. This leaves "EOR>" for the closing tag, which is why
                            ' both spellings are tested.
                            adifRecordData = adifRecordData.Substring(adifFEoR)
                            If (adifRecordData.ToUpper = "<EOR>" Or adifRecordData.ToUpper = "EOR>") Then Exit While
                            ' The colon search covers the whole rest of the record, so zero means
                            ' no colon anywhere after this tag. A warning is then shown and
                            ' parsing of this record stops, but fields already collected are still
                            ' inserted.
                            adifFEoR = InStr(adifRecordData, ":", CompareMethod.Text)
                            If adifFEoR = Nothing Then
                                writeDebug("frmLoadDatabase : syncLogger32 -> Inavlid ADIF record", True)
                                MessageBox.Show("Invalid ADIF Record: " & adifRecordData, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit While
                            End If
                            ' The field name is the text before the colon. Unknown names are only
                            ' logged, and their value text is not consumed, so the next pass
                            ' resumes at the next "<" found after the name.
                            If adifValidField(adifRecordData.Substring(0, adifFEoR - 1)) = True Then
                                adifRecordFields = adifRecordFields + 1
                                adifFIeldName = "COL_" & adifRecordData.Substring(0, adifFEoR - 1).ToUpper
                                adifRecordData = adifRecordData.Substring(adifFEoR)
                                adifFEoR = InStr(adifRecordData, ">", CompareMethod.Text)
                                adifFieldLenght = adifRecordData.Substring(0, adifFEoR)
                                adifRecordData = adifRecordData.Substring(adifFEoR)
                                ' Trace for "CALL:4>W1AW": after the colon the text is "4>W1AW"
                                ' and ">" is at 2, so the length text is "4>". With a type
                                ' indicator, "4:S>", the colon at 2 becomes the cut point instead.
                                ' Either way, Substring(0, cut-1) leaves "4".
                                If InStr(adifFieldLenght, ":", CompareMethod.Text) > 0 Then
                                    adifFEoR = InStr(adifFieldLenght, ":", CompareMethod.Text)
                                End If
                                adifFieldLenght = adifFieldLenght.Substring(0, adifFEoR - 1)
                                ' The length text converts implicitly to a number, and the value
                                ' is taken by that count of characters, so values containing "<"
                                ' or ">" stay intact. A length past the end of the record throws,
                                ' which the outer Try turns into the end of the whole import.
                                adifFieldValue = adifRecordData.Substring(0, adifFieldLenght).Trim
                                adifRecordData = adifRecordData.Substring(adifFieldLenght)
                                writeDebug("frmLoadDatabase : syncLogger32 : Field Values -> " & adifFIeldName & " | " & adifFieldLenght.ToString & " | " & adifFieldValue.ToString, True)
                                ' Matching uses the name without "COL_". Fields that set skipField
                                ' are not written here but after the loop. CALL, DXCC and COUNTRY
                                ' are remembered and still written normally, and the later cases
                                ' only rename the column.
                                Select Case adifFIeldName.Substring(4).ToUpper
                                    Case "CALL"
                                        writeDebug("frmLoadDatabase : syncLogger32 : CALL -> " & adifFieldValue, True)
                                        appCall = adifFieldValue
                                    Case "QSO_DATE"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found QSO_DATE", True)
                                        ' The value is passed through convertADIFDate and then
                                        ' convertToAdifDate, and the result is later put into the
                                        ' SQL text unquoted.
                                        adifQSODate = convertToAdifDate(convertADIFDate(adifFieldValue))
                                        adifQSODateFound = True
                                        skipField = True
                                    Case "TIME_ON"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found TIME_ON", True)
                                        ' Both times go through convertADIFTime and
                                        ' convertToAdifTime, and are later written into the SQL
                                        ' text inside single quotes.
                                        adifTime_On = convertToAdifTime(convertADIFTime(adifFieldValue))
                                        adifTimeOnFound = True
                                        skipField = True
                                    Case "TIME_OFF"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found TIME_OFF", True)
                                        adifTime_Off = convertToAdifTime(convertADIFTime(adifFieldValue))
                                        adifTimeOffFound = True
                                        skipField = True
                                    Case "DXCC"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found DXCC", True)
                                        adifDXCC = True
                                        adifDXCCValue = adifFieldValue
                                    Case "COUNTRY"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found COUNTRY", True)
                                        adifCountry = True
                                        adifCountryValue = adifFieldValue
                                    Case "FREQ"
                                        writeDebug("frmLoadDatabase : syncLogger32 -> Found FREQ", True)
                                        adifFreq = True
                                        adifFreqValue = adifFieldValue
                                        skipField = True
                                    Case "BAND"
                                        adifBand = True
                                        ' The checkBand result is stored. If it comes back empty,
                                        ' the band is left out by the fallback after the loop.
                                        adifBandValue = checkBand(adifFieldValue)
                                        skipField = True
                                    ' The latitude and longitude tag names come from l32Lat and
                                    ' l32Lon and are compared at run time. A setting equal to an
                                    ' earlier case name, such as CALL, is caught by that earlier
                                    ' case instead.
                                    Case l32Lat.ToUpper
                                        adifFIeldName = "COL_LAT"
                                    Case l32Lon.ToUpper
                                        adifFIeldName = "COL_LON"
                                    Case "APP_LOGGER32_USER_1"
                                        adifFIeldName = "COL_USER_DEFINED_0"
                                    Case "APP_LOGGER32_USER_2"
                                        adifFIeldName = "COL_USER_DEFINED_1"
                                    Case "APP_LOGGER32_USER_3"
                                        adifFIeldName = "COL_USER_DEFINED_2"
                                    ' The Logger32 QSO number becomes the row's primary key value.
                                    ' Its type lookup below uses PRIMARY_KEY.
                                    Case "APP_LOGGER32_QSO_NUMBER"
                                        adifFIeldName = "COL_PRIMARY_KEY"
                                End Select
                                writeDebug("frmLoadDatabase : syncLogger32 : skipfield -> " & skipField.ToString, True)
                                If skipField = Nothing Then
                                    writeDebug("frmLoadDatabase : syncLogger32 : adifFeldType -> " & adifGetFieldType(adifFIeldName.Substring(4)), True)
                                    ' The type lookup uses the final column name, so renamed
                                    ' fields are looked up as LAT, LON, USER_DEFINED_0 and so on.
                                    ' Types "n" and "d" are written into the SQL text after
                                    ' numbersOnly, and an empty numeric becomes "0". Every other
                                    ' type is bound as a parameter, where "" & turns Nothing into
                                    ' an empty string.
                                    If adifGetFieldType(adifFIeldName.Substring(4)) = "n" Then
                                        If adifFieldValue.Trim = Nothing Then adifFieldValue = "0"
                                        adifSQLValues = adifSQLValues & "," & numbersOnly(adifFieldValue)
                                        adifSQLFields = adifSQLFields & "," & adifFIeldName
                                    ElseIf adifGetFieldType(adifFIeldName.Substring(4)) = "d" Then
                                        adifSQLValues = adifSQLValues & "," & numbersOnly(adifFieldValue)
                                        adifSQLFields = adifSQLFields & "," & adifFIeldName
                                    Else
                                        adifSQLValues = adifSQLValues & ",?"
                                        adifSQLParams.Add("" & adifFieldValue)
                                        adifSQLFields = adifSQLFields & "," & adifFIeldName
                                    End If
                                Else
                                    writeDebug("frmLoadDatabase : syncLogger32 : skipField != False", True)
                                End If
                            Else
                                writeDebug("frmLoadDatabase : syncLogger32 : Invalid or Unknown ADIF field -> " & adifRecordData.Substring(0, adifFEoR - 1), True)
                            End If
                            writeDebug("frmLoadDatabase : syncLogger32 : Loop End", True)
                        End While
                        ' DXCC and country complete each other. With only a country, the DXCC from
                        ' getDXCC is added. With only a DXCC, the name from getCountry is added.
                        ' With both or neither, nothing more is written.
                        If adifDXCC = Nothing And adifCountry = True Then
                            adifSQLFields = adifSQLFields & ",COL_DXCC"
                            adifSQLValues = adifSQLValues & ",?"
                            adifSQLParams.Add("" & getDXCC(adifCountryValue))
                        ElseIf adifDXCC = True And adifCountry = Nothing Then
                            adifSQLFields = adifSQLFields & ",COL_COUNTRY"
                            adifSQLValues = adifSQLValues & ",?"
                            adifSQLParams.Add("" & getCountry(adifDXCCValue))
                        End If
                        ' With only a frequency, it is written inline through formatFrequency and
                        ' the band is derived by freqToBand. With only a band and appBandtoFreq
                        ' set, the frequency comes from bandToFreq. Otherwise whichever values
                        ' exist are bound unchanged, so when both are present the frequency skips
                        ' formatFrequency.
                        If adifBand = Nothing And adifFreq = True Then
                            adifSQLFields = adifSQLFields & ",COL_FREQ"
                            adifSQLValues = adifSQLValues & "," & formatFrequency(adifFreqValue)
                            adifSQLFields = adifSQLFields & ",COL_BAND"
                            adifSQLValues = adifSQLValues & ",?"
                            adifSQLParams.Add("" & freqToBand(adifFreqValue))
                        ElseIf adifBand = True And adifFreq = Nothing And appBandtoFreq = True Then
                            adifSQLFields = adifSQLFields & ",COL_FREQ"
                            adifSQLValues = adifSQLValues & "," & formatFrequency(bandToFreq("0", adifBandValue))
                            adifSQLFields = adifSQLFields & ",COL_BAND"
                            adifSQLValues = adifSQLValues & ",?"
                            adifSQLParams.Add("" & adifBandValue)
                        Else
                            If adifFreqValue <> Nothing Then
                                adifSQLFields = adifSQLFields & ",COL_FREQ"
                                adifSQLValues = adifSQLValues & ",?"
                                adifSQLParams.Add("" & adifFreqValue)
                            End If
                            If adifBandValue <> Nothing Then
                                adifSQLFields = adifSQLFields & ",COL_BAND"
                                adifSQLValues = adifSQLValues & ",?"
                                adifSQLParams.Add("" & adifBandValue)
                            End If
                        End If
                        ' Date and times are written only when QSO_DATE was found. A missing
                        ' TIME_ON or TIME_OFF becomes 0, and a time without a date is dropped
                        ' entirely.
                        If adifQSODateFound = True And adifTimeOnFound = True Then
                            adifSQLFields = adifSQLFields & ",COL_QSO_DATE,COL_TIME_ON"
                            adifSQLValues = adifSQLValues & "," & adifQSODate & ",'" & adifTime_On & "'"
                        ElseIf adifQSODateFound = True And adifTimeOnFound = Nothing Then
                            adifSQLFields = adifSQLFields & ",COL_QSO_DATE,COL_TIME_ON"
                            adifSQLValues = adifSQLValues & "," & adifQSODate & ",0"
                        End If
                        If adifQSODateFound = True And adifTimeOffFound = True Then
                            adifSQLFields = adifSQLFields & ",COL_TIME_OFF"
                            adifSQLValues = adifSQLValues & ",'" & adifTime_Off & "'"
                        ElseIf adifQSODateFound = True And adifTimeOffFound = Nothing Then
                            adifSQLFields = adifSQLFields & ",COL_TIME_OFF"
                            adifSQLValues = adifSQLValues & ",0"
                        End If
                        ' Every fragment was added with a leading comma, so the first character is
                        ' dropped.
                        ' A record left with no fields by the checks above (a first tag with no length) is skipped.
                        If adifSQLFields = Nothing Then Continue Do
                        adifSQLFields = adifSQLFields.Substring(1)
                        adifSQLValues = adifSQLValues.Substring(1)
                        writeDebug("frmLoadDatabase : syncLogger32 : SQL Fields -> " & adifSQLFields, True)
                        writeDebug("frmLoadDatabase : syncLogger32 : SQL Values -> " & adifSQLValues, True)
                        adifSQLString = adifSQLString & "(" & adifSQLFields & ") VALUES (" & adifSQLValues & ")"
                        If adifValueTemp <> Nothing Then
                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Adding primary key to sql -> " & adifValueTemp, True)
                            adifSQLFields = adifSQLFields & ",COL_PRIMARY_KEY"
                            adifSQLValues = adifSQLValues & "," & adifValueTemp
                        End If
                        writeDebug("frmLoadDatabase : syncLogger32 : SQL String -> " & adifSQLString, True)
                        ' A new command is made per record on the shared odbcConn, and the
                        ' parameters are added in list order to match the "?" placeholders left to
                        ' right.
                        Dim odbcCmd1 As OdbcCommand = New OdbcCommand(adifSQLString, odbcConn)
                        For Each adifParamValue As String In adifSQLParams
                            odbcCmd1.Parameters.AddWithValue("?", adifParamValue)
                        Next
                        ' A failed insert is reported with its record number and call, and the
                        ' import moves on to the next record. recordCount counts records reached,
                        ' not rows inserted.
                        Try
                            odbcCmd1.ExecuteNonQuery()
                        Catch ex As Exception
                            writeDebug("frmLoadDatabase : syncLogger32 : Error -> Record Number: " & recordCount.ToString & " : " & vbCrLf & ex.Message, True)
                            MessageBox.Show("Record number: " & recordCount.ToString & vbCrLf & "Call: " & appCall & vbCrLf & "Date: " & appQSODate & vbCrLf & vbCrLf & ex.Message.ToString, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                        odbcCmd1.Dispose()
                        frmMain.statusRecords.Text = "Records Imported: " & recordCount.ToString
                        ' Yielding here lets the record counter repaint and keeps the window
                        ' responsive during a long import.
                        Application.DoEvents()
                    End If
                    ' The bars are only updated while below Maximum, because the counted
                    ' characters can reach or pass the file length, and setting a ProgressBar
                    ' Value above Maximum throws. For example, 512 of 2048 shows 25%.
                    If currentTotal < ProgressBar1.Maximum Then
                        ProgressBar1.Value = currentTotal
                        frmMain.statusPBar.Value = currentTotal
                        lblPercent.Text = Math.Round((currentTotal / ProgressBar1.Maximum) * 100).ToString & "%"
                    End If

                    Application.DoEvents()
                Loop Until objReader.EndOfStream And InStr(adifTotalRecord.ToUpper, "<EOR>", CompareMethod.Text) = 0

                objReader.Close()
            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncLogger32 : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' The bars are filled and the form closes whether reading finished or stopped on an
            ' error.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum
            Me.Close()
        End If
    End Sub
End Class
