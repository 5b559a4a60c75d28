Option Compare Text

Imports System.Collections.Generic
Imports System.Data.Odbc
Imports System.IO

Partial Public Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    Public Sub syncNetLoggerFile()
        ' Loop through all records

        writeDebug("frmLoadDatabase : syncNetLoggerFile -> Started", True)
        writeDebug("frmLoadDatabase : syncNetLoggerFile : logProgram -> " & logProgram, True)

        ' The import runs only when logProgram names this format; under Option Compare Text the
        ' comparison ignores case, so "NetLogger" also matches. Every other value leaves the sub
        ' at once and the form stays open.
        If logProgram = "netlogger" Then
            lblLogMessage.Text = "Loading NetLogger ADIF File"
            lblLogMessage.Refresh()

            ' A missing file ends the sub quietly, before the temp database is touched and without
            ' closing the form.
            If Not File.Exists(dataFile) = True Then
                writeDebug("frmLoadDatabase : syncNetLoggerFile : Check if database file exists -> NO", True)
                Exit Sub
            Else
                writeDebug("frmLoadDatabase : syncNetLoggerFile : Check if database file exists -> YES", True)
            End If

            Dim recordCount As Integer = 0 ' Incremental counter for records added to database

            writeDebug("frmLoadDatabase : syncNetLoggerFile : Clearing temp database", True)
            ' The temp database is emptied before any record is read, so it ends up holding only
            ' this file's contacts.
            emptyTempDatabase()
            writeDebug("frmLoadDatabase : syncNetLoggerFile : Temp database cleared", True)

            ' This second check comes after the clear, so a file that disappears in between is
            ' reported to the user instead of being skipped quietly.
            If Not File.Exists(dataFile) = True Then
                MessageBox.Show("Unable to open " & dataFile, "Award Tracker - Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Exit Sub
            End If

            writeDebug("frmLoadDatabase : syncNetLoggerFile : Opening ADIF File - " & dataFile, True)
            ' This gets the filesize
            Dim fsize As FileInfo
            fsize = My.Computer.FileSystem.GetFileInfo(dataFile)
            writeDebug("frmLoadDatabase: syncNetLoggerFile : File Size -> " & CStr(fsize.Length), True)

            ' fsize.Length is a Long and is narrowed to Integer when set as Maximum. A file over
            ' Integer.MaxValue bytes throws here, before the Try, so the error reaches the caller.
            ProgressBar1.Minimum = 0
            ' This value is generally the filesize
            ProgressBar1.Maximum = fsize.Length

            'Set up progress bar on main Info Panel
            frmMain.statusPBar.Minimum = 0
            frmMain.statusPBar.Maximum = fsize.Length

            Try
                ' Read the ADIF and build an update string
                Dim pbarIndex As Integer = 0
                Dim sr As New StreamReader(dataFile)
                Dim recordSTR As String
                Dim bigSTR As String = Nothing

                Do
                    recordSTR = sr.ReadLine() ' Get record

                    ' Each line counts its length plus two bytes for a CR/LF pair. After the
                    ' stream ends, ReadLine returns Nothing and only the two bytes are added.
                    If recordSTR Is Nothing = False Then pbarIndex += recordSTR.Length + 2 'Compensation for end of line characters
                    If recordSTR Is Nothing Then pbarIndex += 2

                    ' Lines are rejoined with the break ReadLine dropped, because a value's
                    ' declared length counts it. A record spread over several lines thus becomes
                    ' one string, and text after the last <EOR> carries over to the next pass.
                    bigSTR &= recordSTR & vbCrLf
                    writeDebug("frmLoadDatabase : syncNetLoggerFile : Current Data String -> " & bigSTR, True)

                    If InStr(bigSTR.ToUpper(), "<EOH>", CompareMethod.Text) > 0 Then
                        ' InStr is 1-based, so InStr + 4 used as a 0-based start skips the five
                        ' characters of "<EOH>". For example, "<EOH>" found at 10 gives
                        ' Substring(14), which drops the header and the tag.
                        bigSTR = bigSTR.Substring(InStr(bigSTR.ToUpper(), "<EOH>", CompareMethod.Text) + 4)
                        writeDebug("frmLoadDatabase : syncNetLoggerFile : File Data : " & bigSTR, True)
                    End If

                    ' At most one record is taken per pass. Further complete records already in
                    ' bigSTR wait for later passes of the outer loop.
                    If InStr(bigSTR.ToUpper(), "<EOR>", CompareMethod.Text) > 0 Then
                        writeDebug("frmLoadDatabase : syncNetLoggerFile : Found <EOR> -> YES", True)
                        recordCount += 1
                        ' A length of InStr + 4 keeps the closing ">", so thisRecord always ends
                        ' in "<EOR>", and that ending is what stops the field loop.
                        Dim thisRecord As String = bigSTR.Substring(0, InStr(bigSTR.ToUpper(), "<EOR>",
                                                                             CompareMethod.Text) + 4)
                        ' bigSTR keeps only what follows this record's <EOR>, which may be the
                        ' start of the next record.
                        bigSTR = bigSTR.Substring(InStr(bigSTR.ToUpper(), "<EOR>", CompareMethod.Text) + 4)
                        writeDebug("frmLoadDatabase : syncNetLoggerFile : This Record Data : " & thisRecord, True)

                        Dim thisRecordCall As String = Nothing ' Need this to show in case of an error

                        Dim sqlCmd As String =
                                "INSERT INTO contacts" ' The start of the command to insert a record
                        Dim sqlFields As String = Nothing
                        Dim sqlValues As String = Nothing
                        Dim sqlParams As New List(Of String)

                        Dim record(1000) As String ' Array to store each record
                        Dim fieldCount As Short = 0
                        Dim foundDXCC As Boolean = False
                        Dim dxccValue As String = Nothing
                        Dim foundCountry As Boolean = False
                        Dim countryValue As String = Nothing
                        Dim foundFrequency As Boolean = False
                        Dim frequencyValue As String = Nothing
                        Dim foundBand As Boolean = False
                        Dim bandValue As String = Nothing
                        ' foundDate holds the QSO_DATE text, while dateValue is the Boolean that
                        ' records the field was seen. The later date and time blocks test
                        ' dateValue and insert foundDate.
                        Dim foundDate As String = Nothing
                        Dim dateValue As Boolean = False
                        Dim foundTimeOn As Boolean = False
                        Dim timeOnValue As String = Nothing
                        Dim foundTimeOff As Boolean = False
                        Dim timeOffValue As String = Nothing
                        Dim adifField As String = Nothing
                        Dim adifFieldLen As String = Nothing
                        Dim adifFieldValue As String = Nothing
                        Dim strLoc As Integer = 1

                        ' Each pass trims the remainder, cuts up to the next "<", and reads one
                        ' "NAME:LENGTH[:TYPE]>VALUE" field. It then moves thisRecord past that
                        ' value, so the record string shrinks field by field.
                        Do While strLoc > 0 ' Begin processing this record to build update to database
                            Dim skipField As Boolean = False
                            thisRecord = Trim(thisRecord)
                            writeDebug("frmLoadDatabase : syncNetLoggerFile : thisRecord -> " & thisRecord, True)

                            If thisRecord.ToUpper() = "<EOR>" Or thisRecord.ToUpper() = "EOR>" Then Exit Do

                            strLoc = InStr(thisRecord, "<", CompareMethod.Text)
                            ' InStr is 1-based, so Substring(strLoc) also drops the "<" itself.
                            thisRecord = thisRecord.Substring(strLoc) ' Cut at start of field definition

                            If thisRecord.ToUpper() = "<EOR>" Or thisRecord.ToUpper() = "EOR>" Then Exit Do

                            strLoc = InStr(thisRecord, ":", CompareMethod.Text)

                            ' A tag with no colon has no length to read. The warning abandons only
                            ' the rest of this record's fields, and fields already gathered are
                            ' still inserted below.
                            If strLoc = 0 Then
                                writeDebug("frmLoadDatabase : syncNetLoggerFile -> Inavlid ADIF record", True)
                                MessageBox.Show("Invalid ADIF Record: " & thisRecord, "Award Tracker - Warning",
                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Do
                            Else
                                ' Found a field...but is it a valid field?
                                writeDebug("frmLoadDatabase : syncNetLoggerFile : strLoc -> " & strLoc, True)
                                ' For a name adifValidField rejects, thisRecord is not moved past
                                ' the value. The next pass resumes from here at the next "<".
                                If adifValidField(thisRecord.Substring(0, strLoc - 1)) = True Then
                                    ' Valid ADIF field...so grab it!
                                    fieldCount += 1
                                    ' The name is uppercased, trimmed and given the "COL_" prefix
                                    ' to form the column name. The checks below strip the prefix
                                    ' again with Substring(4).
                                    adifField = "COL_" & thisRecord.Substring(0, strLoc - 1).ToUpper.Trim()
                                    thisRecord = thisRecord.Substring(strLoc)
                                    strLoc = InStr(thisRecord, ">", CompareMethod.Text)
                                    ' The length part runs up to ">" and may carry a type. In "5>"
                                    ' strLoc is the position of ">", and in "5:D>" it is moved
                                    ' back to the colon, so both give "5".
                                    adifFieldLen = thisRecord.Substring(0, strLoc)
                                    thisRecord = thisRecord.Substring(strLoc)

                                    If InStr(adifFieldLen, ":", CompareMethod.Text) > 0 Then
                                        strLoc = InStr(adifFieldLen, ":", CompareMethod.Text)
                                    End If

                                    adifFieldLen = adifFieldLen.Substring(0, strLoc - 1)
                                    ' adifFieldLen is a string here and is converted implicitly to
                                    ' the character count. The value is cut to that many
                                    ' characters, then trimmed.
                                    adifFieldValue = thisRecord.Substring(0, adifFieldLen).Trim()
                                    ' The remainder is moved past the declared length, so the next
                                    ' "<" found is the next field's tag.
                                    thisRecord = thisRecord.Substring(adifFieldLen)

                                    writeDebug(
                                        "frmLoadDatabase : syncNetLoggerFile : Field Values -> " & adifField & " | " &
                                        adifFieldLen.ToString & " | " & adifFieldValue.ToString, True)

                                    ' Format field for database
                                    ' Also get their types from modADIF.adifGetFieldType

                                    ' ### Process ADIF fields here ###
                                    If adifField.Substring(4).ToUpper() = "CALL" Then
                                        thisRecordCall = adifFieldValue
                                    End If

                                    ' Date, both times, frequency and band set skipField. The
                                    ' generic branch below then skips them, and each is added once
                                    ' after the loop, after any derivation.
                                    If adifField.Substring(4).ToUpper() = "QSO_DATE" Then
                                        foundDate = adifFieldValue
                                        dateValue = True
                                        skipField = True
                                    End If

                                    If adifField.Substring(4).ToUpper() = "TIME_ON" Then
                                        writeDebug("frmLoadDatabase : syncNetLoggerFile : Found TIME_ON", True)
                                        timeOnValue = adifFieldValue
                                        foundTimeOn = True
                                        skipField = True
                                    End If

                                    If adifField.Substring(4).ToUpper() = "TIME_OFF" Then
                                        timeOffValue = adifFieldValue
                                        foundTimeOff = True
                                        skipField = True
                                    End If

                                    ' DXCC and COUNTRY do not set skipField. They are inserted by
                                    ' the generic branch and also remembered, so the missing
                                    ' partner can be derived after the loop.
                                    If adifField.Substring(4).ToUpper() = "DXCC" Then
                                        foundDXCC = True
                                        dxccValue = adifFieldValue
                                    End If

                                    If adifField.Substring(4).ToUpper() = "COUNTRY" Then
                                        foundCountry = True
                                        countryValue = adifFieldValue
                                    End If

                                    If adifField.Substring(4).ToUpper() = "FREQ" Then
                                        foundFrequency = True
                                        frequencyValue = adifFieldValue
                                        skipField = True
                                    End If

                                    If adifField.Substring(4).ToUpper() = "BAND" Then
                                        foundBand = True
                                        ' The band is normalized by checkBand before it is stored
                                        ' or used to derive a frequency.
                                        bandValue = checkBand(adifFieldValue)
                                        skipField = True
                                    End If

                                    writeDebug("frmLoadDatabase : syncNetLoggerFile : skipField -> " & skipField.ToString, True)
                                    If skipField = False Then
                                        ' The type is lowercased before it is compared, so the
                                        ' branches below match regardless of the case
                                        ' adifGetFieldType returns.
                                        Dim adifType = adifGetFieldType(adifField.Substring(4)).ToString.ToLower
                                        writeDebug("frmLoadDatabase : syncNetLoggerFile : adifFieldType -> " & adifType, True)

                                        If adifType = "number" Or adifType = "positiveinteger" Or adifType = "integer" Then ' number or integer

                                            ' A blank numeric field is stored as 0. Left empty, it
                                            ' would put nothing between two commas in the VALUES
                                            ' list.
                                            If adifFieldValue.Trim = Nothing Then adifFieldValue = "0"

                                            ' Numeric values go into the SQL text unquoted,
                                            ' reduced to digits by numbersOnly, rather than as
                                            ' parameters.
                                            sqlValues &= "," & numbersOnly(adifFieldValue)
                                            sqlFields &= "," & adifField
                                        ElseIf adifType = "date" Or adifType = "time" Then ' date
                                            ' Dates and times are kept to digits and quoted, so,
                                            ' for example, a time such as "12:34" becomes '1234'.
                                            sqlValues &= ",'" & numbersOnly(adifFieldValue) & "'"
                                            sqlFields &= "," & adifField
                                        Else ' string or other text format
                                            ' Lets see if we have a match for user defined field and 
                                            ' substitute match to that field
                                            If adifField.Substring(4).ToLower() = "app_netlogger_club" Then ' User Defined 0 = Club Award
                                                ' Three NetLogger app fields are redirected to
                                                ' user-defined columns 0, 1 and 2. Every other text
                                                ' field keeps its own COL_ name. All text values
                                                ' pass through fixString before being quoted.
                                                sqlValues &= ",'" & fixString(adifFieldValue) & "'"
                                                sqlFields &= ",COL_USER_DEFINED_0"
                                            ElseIf adifField.Substring(4).ToLower() = "app_netlogger_clubmemberid" Then ' User Defined 1 = Club Member ID

                                                sqlValues &= ",'" & fixString(adifFieldValue) & "'"
                                                sqlFields &= ",COL_USER_DEFINED_1"
                                            ElseIf adifField.Substring(4).ToLower() = "app_netlogger_net" Then ' User Defined 2 = Net Award 
                                                sqlValues &= ",'" & fixString(adifFieldValue) & "'"
                                                sqlFields &= ",COL_USER_DEFINED_2"
                                            Else ' None of the above

                                                sqlValues &= ",'" & fixString(adifFieldValue) & "'"
                                                sqlFields &= "," & adifField
                                            End If
                                        End If
                                    End If
                                Else
                                    writeDebug("frmLoadDatabase : syncNetLoggerFile : Invalid or Unknown ADIF field -> " &
                                               thisRecord.Substring(0, strLoc - 1), True)
                                End If
                            End If
                        Loop ' Done processing this record

                        ' Handle DXCC/Country
                        If foundDXCC = False And foundCountry = True Then
                            sqlFields &= ",COL_DXCC"
                            sqlValues &= ",'" & getDXCC(countryValue) & "'"
                        ElseIf foundDXCC = True And foundCountry = False Then
                            sqlFields &= ",COL_COUNTRY"
                            sqlValues &= ",'" & fixString(getCountry(dxccValue)) & "'"
                        End If

                        ' Handle Frequency/Band
                        If foundBand = False And foundFrequency = True Then
                            ' A frequency with no band is inserted formatted, and its band is
                            ' derived from it with freqToBand.
                            sqlFields &= ",COL_FREQ"
                            sqlValues &= "," & formatFrequency(frequencyValue)
                            sqlFields &= ",COL_BAND"
                            sqlValues &= ",'" & freqToBand(frequencyValue) & "'"
                        ElseIf foundBand = True And foundFrequency = False And appBandtoFreq = True Then
                            ' A band with no frequency gets a frequency from bandToFreq only when
                            ' appBandtoFreq is set. Otherwise the Else branch stores the band
                            ' alone.
                            sqlFields &= ",COL_FREQ"
                            sqlValues &= "," & formatFrequency(bandToFreq("0", bandValue))
                            sqlFields &= ",COL_BAND"
                            ' The values list mixes inline literals with "?" placeholders. ODBC
                            ' binds placeholders by position, so each sqlParams.Add must follow
                            ' its "?" in the same order.
                            sqlValues &= ",?"
                            sqlParams.Add(bandValue)
                        Else
                            ' This branch also covers a file that has both frequency and band;
                            ' both are then stored as read, as parameters.
                            If frequencyValue <> Nothing Then
                                sqlFields &= ",COL_FREQ"
                                sqlValues &= ",?"
                                sqlParams.Add(frequencyValue)
                            End If

                            If bandValue <> Nothing Then
                                sqlFields &= ",COL_BAND"
                                sqlValues &= ",?"
                                sqlParams.Add(bandValue)
                            End If
                        End If

                        ' Handle Date/Time Values
                        If dateValue = True And foundTimeOn = True Then
                            sqlFields &= ",COL_QSO_DATE,COL_TIME_ON"
                            sqlValues &= ",?,?"
                            sqlParams.Add(foundDate)
                            sqlParams.Add(timeOnValue)
                        ElseIf dateValue = True And foundTimeOn = False Then
                            sqlFields &= ",COL_QSO_DATE,COL_TIME_ON"
                            sqlValues &= ",?,'0'"
                            sqlParams.Add(foundDate)
                        End If

                        ' Handle Date/TimeOff Value
                        If dateValue = True And foundTimeOff = True Then
                            sqlFields &= ",COL_TIME_OFF"
                            ' TIME_OFF is reduced to digits and quoted inline. A date with no
                            ' TIME_OFF gets an unquoted 0.
                            sqlValues &= ",'" & numbersOnly(timeOffValue) & "'"
                        ElseIf dateValue = True And foundTimeOff = False Then
                            sqlFields &= ",COL_TIME_OFF"
                            sqlValues &= ",0"
                        End If

                        ' A record left with no fields by the checks above (a first tag with no length) is skipped.
                        If sqlFields = Nothing Then Continue Do
                        ' Every field and value entry was built with a leading comma, and these
                        ' two lines drop the first one.
                        sqlFields = sqlFields.Substring(1)
                        sqlValues = sqlValues.Substring(1)

                        writeDebug("frmLoadDatabase : syncNetLoggerFile : SQL Fields -> " & sqlFields, True)
                        writeDebug("frmLoadDatabase : syncNetLoggerFile : SQL Values -> " & sqlValues, True)

                        sqlCmd &= "(" & sqlFields & ") VALUES (" & sqlValues & ")" ' Complete the command
                        writeDebug("frmLoadDatabase : syncNetLoggerFile : SQL String -> " & sqlCmd, True)

                        Dim addRecord As New OdbcCommand(sqlCmd, odbcConn)
                        ' Only the placeholder values are bound here. Everything else is already
                        ' part of sqlCmd's text.
                        For Each paramValue As String In sqlParams
                            addRecord.Parameters.AddWithValue("?", paramValue)
                        Next

                        ' A failed insert is reported with its record number, call and date, and
                        ' the import goes on with the next record.
                        Try
                            addRecord.ExecuteNonQuery()
                        Catch ex As Exception
                            writeDebug("frmLoadDatabase : syncNetLoggerFile : Error -> Record Number: " &
                                       recordCount.ToString() & " : " & vbNewLine & ex.Message, True)
                            MessageBox.Show(
                                "Record number: " & recordCount.ToString & vbNewLine & "Call: " & thisRecordCall &
                                vbNewLine & "Date: " & foundDate & vbNewLine & vbNewLine & ex.Message.ToString(),
                                "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                        addRecord.Dispose()

                        frmMain.statusRecords.Text = "Records Imported: " & recordCount.ToString
                        ' DoEvents lets the form repaint and respond while this loop runs on the
                        ' UI thread.
                        Application.DoEvents() ' Easy on the pedal...
                    End If

                    ' The estimate can overrun the file size, for example with LF-only line
                    ' endings or the extra two bytes per pass after the end. Setting Value above
                    ' Maximum would throw, so updates stop at that point.
                    If pbarIndex < ProgressBar1.Maximum Then
                        ProgressBar1.Value = pbarIndex

                        'Update progress bar on main Info Panel
                        frmMain.statusPBar.Value = pbarIndex
                        lblPercent.Text =
                            Math.Round((pbarIndex / ProgressBar1.Maximum) * 100.0).ToString() & "%"
                    End If

                    Application.DoEvents() ' Easy on the pedal...
                Loop Until sr.EndOfStream And InStr(bigSTR.ToUpper(), "<EOR>", CompareMethod.Text) = 0 ' Next record
                sr.Close()
            Catch ex As Exception
                writeDebug("frmLoadDatabase : syncNetLoggerFile : Error -> " & ex.Message, True)
                MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

            ' The estimate can stop short of the exact total, so both bars are set full here
            ' before the form closes, also after an error.
            ProgressBar1.Value = ProgressBar1.Maximum

            'Update progress bar on main Info Panel
            frmMain.statusPBar.Value = frmMain.statusPBar.Maximum

            Me.Close()
        End If
    End Sub
End Class
