Option Compare Text

Imports System.Data.Odbc
Imports System.IO

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

#Region "Logger32 ADIF Audit File Methods"

    ''' <summary>
    ''' Reads the Logger32 ADIF audit file line by line into a text buffer and cuts each complete
    ''' &lt;EOR&gt;-terminated record out of it. It turns the record's tags into column names and
    ''' SQL literals, then runs one INSERT into contacts per record, or a DELETE by primary key when
    ''' the record carries APP_QSO_DELETED. Progress bars on this form and on frmMain follow the
    ''' characters consumed, and the form closes itself once the file has been processed.
    ''' </summary>
    Public Sub syncLogger32AdifAudit()

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Syncs the downloaded ADIF file from Logger32 with local database
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim audFile As FileInfo
        Dim foundDelete As Boolean
        Dim foundDeletePrimaryKey As Integer
        Dim sqlCmd As OdbcCommand
        Dim sqlFields As String
        Dim sqlString As String
        Dim sqlValues As String
        Dim foundCall As String
        Dim foundQdate As String
        Dim foundFreq As Boolean
        Dim valFreq As String
        Dim foundBand As Boolean
        Dim valBand As String
        Dim foundTimeOn As Boolean
        Dim valTimeOn As String
        Dim foundTimeOff As Boolean
        Dim valTimeOff As String
        Dim foundDXCC As Boolean
        Dim valDXCC As String
        Dim foundCountry As Boolean
        Dim valCountry As String
        Dim foundQsoDate As Boolean
        Dim valQsoDate As String
        Dim adifRecCount As Integer
        Dim j As Integer
        Dim auditLine As String
        Dim adifField As String
        Dim adifValue As String
        Dim adifSize As String
        Dim adifRec As String

        ''''''''''''''''''''''''''''''''''''''
        ' Check Logger32 ADIF Audit file 
        ' This file contains the entries that 
        ' changed from local Logger32 database 
        ' and a now synched with Globe32
        ' If we don't have a synch file exit
        '''''''''''''''''''''''''''''''''''''

        writeDebug("frmLoadDatabase : syncLogger32AdifAudit -> Started", True)
        writeDebug("frmLoadDatabase : syncLogger32AdifAudit : logProgram -> " & logProgram, True)

        ' Local copy of the shared audit path; both existence checks and the reader below use this
        ' copy.
        Dim l32AdifAuditFile As String = l32AuditFile

        writeDebug("frmLoadDatabase : syncLogger32AdifAudit : auditFile -> " & l32AuditFile, True)

        ' Under Option Compare Text this comparison ignores case, so any capitalisation of
        ' logger32 selects this path; for any other log program the method does nothing and does
        ' not close the form.
        If logProgram = "logger32" Then

            lblLogMessage.Text = "Loading Logger32 ADIF Audit File"
            lblLogMessage.Refresh()

            ' A missing audit file is a normal case: the method returns quietly, without closing
            ' the form or touching the progress bars.
            If File.Exists(l32AdifAuditFile) = False Then
                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Check if ADIF Audit file exists -> NO", True)
                Exit Sub
            Else
                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Check if ADIF Audit file exists -> YES", True)
            End If

            adifRecCount = 0
            auditLine = Nothing

            ''''''''''''''''''''''''''''''''''''''''
            'Open the ADIF Audit trail file reset 
            ''''''''''''''''''''''''''''''''''''''''

            If File.Exists(l32AdifAuditFile) = False Then
                ' This branch repeats the check above, so it is reached only if the file is no
                ' longer there at this second test; then an error box is shown instead of a silent
                ' return.
                MessageBox.Show("Unable to open " & l32AdifAuditFile, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Opening ADIF Audit File - " & l32AdifAuditFile, True)
                audFile = My.Computer.FileSystem.GetFileInfo(l32AdifAuditFile)
                writeDebug("frmLoadDatabase: syncLogger32AdifAudit : File Size -> " & audFile.Length, True)
                ProgressBar1.Minimum = 0
                ' The file's byte length is the upper bound for both progress bars; currentOffset
                ' below approximates it by counting characters per line.
                ProgressBar1.Maximum = audFile.Length
                frmMain.statusPBar.Minimum = 0
                frmMain.statusPBar.Maximum = audFile.Length
                Try
                    ' Estimated characters consumed so far, used only to drive the progress bars
                    ' and the percentage label.
                    Dim currentOffset As Integer = 0

                    Dim dataStream As New StreamReader(l32AdifAuditFile)
                    Dim fileData As String = Nothing

                    ' Each pass reads one line and processes at most one record from the buffer; a
                    ' line holding several records leaves the rest buffered, which is why the loop
                    ' keeps running after end of stream while an <EOR> remains.
                    Do
                        auditLine = dataStream.ReadLine

                        ' Nothing compares equal to an empty string, so a blank line and the
                        ' Nothing returned after end of stream both add just 2; other lines count
                        ' their length plus a two-character CRLF, e.g. a 40-character line
                        ' advances the offset by 42.
                        If auditLine <> Nothing Then
                            currentOffset += auditLine.Length + 2
                        Else
                            currentOffset += 2
                        End If

                        ' Concatenating Nothing adds no text, so passes after end of stream only
                        ' append a CRLF to the buffer.
                        fileData &= auditLine & vbCrLf

                        ' Next, everything up to and including <EOH> is dropped; InStr gives a
                        ' 1-based position, so for "x<EOH>" it returns 2 and Substring(6) starts
                        ' just past the '>'. The check runs on every pass, so a header spread over
                        ' several lines is removed once its <EOH> arrives.
                        writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Current Data String -> " & fileData, True)

                        'Check for and remove ADIF header if present
                        If InStr(fileData.ToUpper, "<EOH>") > 0 Then
                            'We found the header - strip it from the file data
                            fileData = fileData.Substring(InStr(fileData.ToUpper, "<EOH>") + 4)
                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : File Data : " & fileData, True)
                        End If

                        If InStr(fileData.ToUpper, "<EOR>") > 0 Then
                            'We got a complete record, add it to the database
                            'Retrieve the audit record from the file.

                            adifRecCount += 1

                            ' The record keeps its <EOR> tag for the parser below; for
                            ' "<CALL:4>K1AB<EOR>" InStr gives 13, the record is the first 17
                            ' characters and the buffer keeps whatever follows.
                            adifRec = fileData.Substring(0, InStr(fileData.ToUpper, "<EOR>") + 4)
                            fileData = fileData.Substring(InStr(fileData.ToUpper, "<EOR>") + 4)
                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : This Record Data : " & adifRec, True)

                            'First let's set the variables
                            foundCall = Nothing
                            foundQdate = Nothing

                            ' The INSERT prefix is built for every record and is later replaced
                            ' whole by a DELETE if the record is marked deleted.
                            sqlString = "INSERT INTO contacts"

                            sqlFields = Nothing
                            sqlValues = Nothing

                            Dim numFields(1000) As String

                            Dim fieldCount As Short = 0

                            ' These flags track fields that get special handling after parsing, so
                            ' they must be cleared before each record.
                            foundDXCC = False
                            valDXCC = Nothing
                            foundCountry = False
                            valCountry = Nothing

                            foundFreq = False
                            valFreq = Nothing
                            foundBand = False
                            valBand = Nothing
                            foundTimeOn = False
                            valTimeOn = Nothing
                            foundTimeOff = False
                            valTimeOff = Nothing
                            foundQsoDate = False
                            valQsoDate = Nothing

                            j = 1 'Strings start at 1, not 0, in VB.NET programming
                            foundDelete = False
                            foundDeletePrimaryKey = 0

                            adifField = Nothing
                            adifValue = Nothing
                            adifSize = Nothing

                            ' j starts at 1 so the Until test lets the loop begin; the record is
                            ' left through the Exit Do checks on the terminator or on a tag
                            ' without a colon.
                            Do Until j <= 0

                                ' Reset for each field: True marks a date, time, frequency or band
                                ' field, which is written after parsing instead of in the generic
                                ' append step.
                                Dim valBandFound As Boolean = False

                                adifRec = Trim(adifRec)

                                ' After the last field's value is consumed, what remains trims to
                                ' "<EOR>", which ends the parse here.
                                If adifRec.ToUpper = "<EOR>" Or adifRec.ToUpper = "EOR>" Then Exit Do

                                ' Drops everything up to and including the next '<', so the string
                                ' starts with the tag name; the terminator then appears as "EOR>",
                                ' hence the second check.
                                j = InStr(adifRec, "<")
                                adifRec = adifRec.Substring(j)

                                If adifRec.ToUpper = "<EOR>" Or adifRec.ToUpper = "EOR>" Then Exit Do

                                ' The first colon separates the tag name from its length, e.g.
                                ' "CALL:4>K1AB" gives j = 5 and the name "CALL"; a tag with no
                                ' colon cannot be parsed and stops this record with a warning.
                                j = InStr(adifRec, ":")

                                If j = 0 Then
                                    writeDebug("frmLoadDatabase : syncLogger32AdifAudit -> Inavlid ADIF record", True)
                                    MessageBox.Show("Invalid ADIF Record: " & adifRec, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Do
                                End If

                                'Check if we are processing an APP_QSO_DELETED field - if true we will delete this QSO

                                If adifRec.Substring(0, j - 1).ToUpper = "APP_QSO_DELETED" Then
                                    ' The deleted flag is set independently of adifValidField, so
                                    ' it takes effect even when that tag is not accepted as a
                                    ' column.
                                    writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Found APP_QSO_DELETED -> YES", True)
                                    foundDelete = True
                                End If

                                ' Only tags accepted by adifValidField become columns, prefixed
                                ' COL_; others are logged, and because adifRec is not advanced in
                                ' that case, the next pass resumes at the following '<'.
                                If adifValidField(adifRec.Substring(0, j - 1)) = True Then
                                    fieldCount += 1
                                    adifField = "COL_" & adifRec.Substring(0, j - 1).ToUpper
                                    adifRec = adifRec.Substring(j)

                                    j = InStr(adifRec, ">")
                                    adifSize = adifRec.Substring(0, j)
                                    adifRec = adifRec.Substring(j)

                                    ' The size part may carry a type indicator: for "4:S>" the
                                    ' colon at 2 sets j = 2 and Substring(0, 1) gives "4"; for
                                    ' "4>" j stays 2 from the '>' search and gives the same "4".
                                    If InStr(adifSize, ":") > 0 Then j = InStr(adifSize, ":")

                                    adifSize = adifSize.Substring(0, j - 1)
                                    ' The length counts characters from the start of the value,
                                    ' and adifRec advances past exactly that many; CInt throws on
                                    ' a non-numeric length, which reaches the outer Catch and
                                    ' stops the whole import.
                                    adifValue = adifRec.Substring(0, CInt(adifSize)).Trim
                                    adifRec = adifRec.Substring(CInt(adifSize))
                                    writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Field Values -> " & adifField & " | " & adifSize.ToString & " | " & adifValue.ToString, True)

                                    ' The call is kept only for the error message; the field
                                    ' itself is still written through the generic step.
                                    If adifField.Substring(4).ToUpper = "CALL" Then
                                        foundCall = adifValue
                                    End If
                                    If adifField.Substring(4).ToUpper = "QSO_DATE" Then
                                        ' Date and time values are normalised through the convert
                                        ' pair when read; setting valBandFound keeps them out of
                                        ' the generic step.
                                        valQsoDate = convertToAdifDate(convertADIFDate(adifValue))
                                        foundQsoDate = True
                                        valBandFound = True
                                    End If
                                    If adifField.Substring(4).ToUpper = "TIME_ON" Then
                                        writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Found TIME_ON", True)
                                        valTimeOn = convertToAdifTime(convertADIFTime(adifValue))
                                        foundTimeOn = True
                                        valBandFound = True
                                    End If
                                    If adifField.Substring(4).ToUpper = "TIME_OFF" Then
                                        valTimeOff = convertToAdifTime(convertADIFTime(adifValue))
                                        foundTimeOff = True
                                        valBandFound = True
                                    End If
                                    If adifField.Substring(4).ToUpper = "DXCC" Then
                                        foundDXCC = True
                                        valDXCC = adifValue
                                    End If
                                    If adifField.Substring(4).ToUpper = "COUNTRY" Then
                                        foundCountry = True
                                        valCountry = adifValue
                                    End If
                                    If adifField.Substring(4).ToUpper = "FREQ" Then
                                        foundFreq = True
                                        valFreq = adifValue
                                        valBandFound = True
                                    End If
                                    If adifField.Substring(4).ToUpper = "BAND" Then
                                        foundBand = True
                                        ' The band is stored as checkBand returns it, both here
                                        ' and in every branch that writes COL_BAND below.
                                        valBand = checkBand(adifValue)
                                        valBandFound = True
                                    End If

                                    ' Configured l32Lat and l32Lon tag names map to COL_LAT and
                                    ' COL_LON; the Logger32 user fields and QSO number are
                                    ' likewise renamed to fixed columns below.
                                    If adifField.Substring(4).ToUpper = l32Lat.ToUpper Then
                                        adifField = "COL_LAT"
                                    End If
                                    If adifField.Substring(4).ToUpper = l32Lon.ToUpper Then
                                        adifField = "COL_LON"
                                    End If
                                    If adifField.Substring(4).ToUpper = "APP_LOGGER32_USER_1" Then
                                        adifField = "COL_USER_DEFINED_0"
                                    End If
                                    If adifField.Substring(4).ToUpper = "APP_LOGGER32_USER_2" Then
                                        adifField = "COL_USER_DEFINED_1"
                                    End If
                                    If adifField.Substring(4).ToUpper = "APP_LOGGER32_USER_3" Then
                                        adifField = "COL_USER_DEFINED_2"
                                    End If
                                    If adifField.Substring(4).ToUpper = "APP_LOGGER32_QSO_NUMBER" Then
                                        adifField = "COL_PRIMARY_KEY"
                                        ' Val reads the leading number of the value and gives 0
                                        ' when there is none, e.g. "125" gives 125; this key
                                        ' drives the DELETE, while for an insert the value is
                                        ' still written as COL_PRIMARY_KEY.
                                        foundDeletePrimaryKey = CInt(Val(adifValue.Trim))
                                    End If

                                    If valBandFound = False Then

                                        ' The type lookup uses the column name without COL_, after
                                        ' any renaming. Type "n" goes unquoted through numbersOnly
                                        ' with an empty value turned into "0", "d" also goes
                                        ' unquoted through numbersOnly, and anything else is
                                        ' quoted via fixString.
                                        If adifGetFieldType(adifField.Substring(4)) = "n" Then
                                            If adifValue.Trim = Nothing Then adifValue = "0"
                                            sqlValues &= "," & numbersOnly(adifValue)
                                            sqlFields &= "," & adifField
                                        ElseIf adifGetFieldType(adifField.Substring(4)) = "d" Then
                                            sqlValues &= "," & numbersOnly(adifValue)
                                            sqlFields &= "," & adifField
                                        Else
                                            sqlValues &= ",'" & fixString(adifValue) & "'"
                                            sqlFields &= "," & adifField
                                        End If

                                    End If
                                Else
                                    writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Invalid or Unknown ADIF field -> " & adifRec.Substring(0, j - 1), True)
                                End If
                            Loop
                            '-----------------------------------------------------
                            'We should have the minimal fields to log a QSO,
                            'build the SQL strings to insert the QSO into the log
                            '-----------------------------------------------------

                            'We need to add the DXCC code if not in in the audit record
                            'as Globe32 does not look at the DXCC code for rules
                            'We will use Globe32's DXCC to calculate the Country if the
                            'ADIF country was not included in the audit record

                            'If we didn't get a DXCC code and got a country name then we need to find the DXCC code

                            If foundDXCC = False And foundCountry = True Then
                                'We get a DXCC code and add it as COL_DXCC
                                sqlFields &= ",COL_DXCC"
                                ' When both DXCC and country are present, or neither, no extra
                                ' column is added; those present were already written by the
                                ' generic step.
                                sqlValues &= ",'" & getDXCC(valCountry) & "'"
                            ElseIf foundDXCC = True And foundCountry = False Then
                                'We got a DXCC and need the Country Name
                                sqlFields &= ",COL_COUNTRY"
                                sqlValues &= ",'" & fixString(getCountry(valDXCC)) & "'"
                            End If

                            'Now we need to check for a frequency

                            If foundBand = False And foundFreq = True Then
                                'We got a Freq but no Band so get the Band from the Freq
                                sqlFields &= ",COL_FREQ"
                                ' With a frequency and no band, the band comes from freqToBand and
                                ' the frequency is written unquoted through formatFrequency.
                                sqlValues &= "," & formatFrequency(valFreq)
                                sqlFields &= ",COL_BAND"
                                sqlValues &= ",'" & freqToBand(valFreq) & "'"
                            ElseIf foundBand = True And foundFreq = False And appBandtoFreq = True Then
                                'We did not get a Freq but got a Band and the program is configured for Band to Freq conversion
                                sqlFields &= ",COL_FREQ"
                                ' A band-only record when appBandtoFreq is off falls through to
                                ' the Else below, which writes the band alone.
                                sqlValues &= "," & formatFrequency(bandToFreq("0", valBand))
                                sqlFields &= ",COL_BAND"
                                sqlValues &= ",'" & fixString(valBand) & "'"
                            Else
                                'Use the Freq/Band we got
                                If valFreq <> Nothing Then
                                    sqlFields &= ",COL_FREQ"
                                    ' In this branch the raw frequency is written quoted, unlike
                                    ' the formatted unquoted value above.
                                    sqlValues &= ",'" & fixString(valFreq) & "'"
                                End If
                                If valBand <> Nothing Then
                                    sqlFields &= ",COL_BAND"
                                    sqlValues &= ",'" & fixString(valBand) & "'"
                                End If
                            End If

                            'The date and times were put in ADIF format when read
                            If foundQsoDate = True And foundTimeOn = True Then
                                ' Date and time columns are written only when QSO_DATE was found:
                                ' the date goes unquoted and the time quoted, a missing TIME_ON is
                                ' stored as 0, and times seen without a date are dropped.
                                sqlFields &= ",COL_QSO_DATE,COL_TIME_ON"
                                sqlValues &= "," & valQsoDate & ",'" & valTimeOn & "'"
                            ElseIf foundQsoDate = True And foundTimeOn = False Then
                                sqlFields &= ",COL_QSO_DATE,COL_TIME_ON"
                                sqlValues &= "," & valQsoDate & ",0"
                            End If

                            If foundQsoDate = True And foundTimeOff = True Then
                                ' TIME_OFF follows the same rule, stored as 0 when missing.
                                sqlFields &= ",COL_TIME_OFF"
                                sqlValues &= ",'" & valTimeOff & "'"
                            ElseIf foundQsoDate = True And foundTimeOff = False Then
                                sqlFields &= ",COL_TIME_OFF"
                                sqlValues &= ",0"
                            End If

                            'Strip-off those lead commas
                            ' A record left with no fields by the checks above (a first tag with no length) is skipped.
                            If sqlFields = Nothing Then Continue Do
                            ' Each part begins with a comma, so dropping the first character
                            ' yields the lists, e.g. ",COL_CALL,COL_BAND" becomes
                            ' "COL_CALL,COL_BAND".
                            sqlFields = sqlFields.Substring(1)
                            sqlValues = sqlValues.Substring(1)

                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : SQL Fields -> " & sqlFields, True)
                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : SQL Values -> " & sqlValues, True)

                            ' Columns and values stay in step because each column was appended
                            ' together with its value.
                            sqlString += "(" & sqlFields & ") VALUES (" & sqlValues & ")"

                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit -> Checking if we delete this record", True)

                            'Need to test if we need to delete the QSO
                            If foundDelete = True Then
                                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Delete this record? -> YES", True)
                                ' A deleted record replaces the whole INSERT with a DELETE keyed
                                ' on the QSO number read earlier, so its other fields are not
                                ' used; without that tag the key is 0.
                                sqlString = "DELETE FROM contacts WHERE COL_PRIMARY_KEY = " & foundDeletePrimaryKey
                            Else
                                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Delete this record? -> NO", True)
                            End If

                            writeDebug("frmLoadDatabase : syncLogger32AdifAudit : SQL String -> " & sqlString, True)

                            ' Uses the shared odbcConn, which must already be open; this method
                            ' neither opens nor closes it.
                            sqlCmd = New OdbcCommand(sqlString, odbcConn)
                            ' A failed statement is reported per record with its number and call,
                            ' and processing goes on with the next record.
                            Try
                                writeDebug("frmLoadDatabase : syncLogger32AdifAudit -> Execute Query", True)
                                sqlCmd.ExecuteNonQuery()
                            Catch ex As Exception

                                writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Error -> Record Number: " & adifRecCount.ToString & " : " & vbCrLf & ex.Message, True)
                                MessageBox.Show("Record number: " & adifRecCount.ToString() & vbCrLf & "Call: " & foundCall &
                                                vbCrLf & "Date: " & foundQdate & vbCrLf & vbCrLf & ex.Message.ToString(), "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                            ' Disposed after each record whether or not the statement succeeded.
                            sqlCmd.Dispose()

                            'Update the screen
                            frmMain.statusRecords.Text = "Records Imported: " & adifRecCount.ToString
                            ' DoEvents lets the records-imported count repaint while the import
                            ' runs.
                            Application.DoEvents()
                        End If

                        ' Setting Value above Maximum throws, and the estimate can pass the file
                        ' length through extra CRLFs counted after end of stream, so updates stop
                        ' at the maximum; e.g. offset 500 of 2000 shows 25%. A record skipped by
                        ' Continue Do bypasses this update for that pass.
                        If currentOffset < ProgressBar1.Maximum Then
                            ProgressBar1.Value = currentOffset
                            frmMain.statusPBar.Value = currentOffset
                            lblPercent.Text = Math.Round((CDbl(currentOffset) / CDbl(ProgressBar1.Maximum) * 100)).ToString & "%"
                        End If

                        Application.DoEvents()

                    Loop Until dataStream.EndOfStream And InStr(fileData.ToUpper, "<EOR>", CompareMethod.Text) = 0

                    dataStream.Close()

                Catch ex As Exception
                    ' Any exception from reading or parsing, such as a non-numeric field length,
                    ' ends the rest of the import here with a single warning.
                    writeDebug("frmLoadDatabase : syncLogger32AdifAudit : Error -> " & ex.Message, True)
                    MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Try

            End If
            ' Both bars are set to full and the form closes whether the import finished or stopped
            ' in the Catch above.
            ProgressBar1.Value = ProgressBar1.Maximum
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum

            Me.Close()

        End If

    End Sub

#End Region

End Class
