' Keeps ADIF lookup tables in module-level arrays and provides functions that validate values
' against them, convert dates and times between ADIF's compact digits and dashed or
' colon-separated text, and fill in missing callsigns. The loader functions read pipe-separated
' text files under datapath into fixed-size arrays, starting at index 0. Lookups that read those
' arrays find nothing until their loader has run. adifValidField and the phone and CW checks use
' lists written into the code instead of the loaded arrays. Option Compare Text makes every = and
' Like between strings in this module ignore case, so "logger32" also matches "Logger32".
Option Compare Text
Module modADIF

    ''' <summary>
    ''' Arrays declared here with (N) hold N+1 slots, indices 0 to N. Slots a loader never reaches
    ''' stay Nothing, which is why the lookups below skip Nothing entries or rely on VB treating
    ''' Nothing as equal to "".
    ''' </summary>
    Friend adifDigitalModes(200) As String
    ''' <summary>
    ''' Fixed list read by adifIsPhoneMode. It is not loaded from a file.
    ''' </summary>
    Friend adifPhoneModes As String() = {"SSB", "USB", "LSB", "AM", "FM"}
    ''' <summary>
    ''' Single-entry list read by adifIsCWMode, so "CW" is the only mode it accepts.
    ''' </summary>
    Friend adifCWModes As String() = {"CW"}
    ''' <summary>
    ''' Filled by adifLoadCONT from the first column of each line. With 11 slots, a twelfth line
    ''' raises an index exception, and adifLoadCONT does not catch it.
    ''' </summary>
    Friend adifCONT(10) As String
    ''' <summary>
    ''' adifField, adifFieldType and adifFieldFixedWidth are parallel arrays. Entry x of each
    ''' describes the same field, as read from one line of adif-fields.txt.
    ''' </summary>
    Friend adifField(200) As String
    Friend adifFieldType(200) As String
    ''' <summary>
    ''' Holds the fourth column of adif-fields.txt, converted implicitly to Short when it is loaded.
    ''' </summary>
    Friend adifFieldFixedWidth(200) As Short
    ''' <summary>
    ''' Filled by adifLoadANT_PATH and checked by adifIsValidAnt_Path.
    ''' </summary>
    Friend adifANT_PATH(10) As String
    ''' <summary>
    ''' Filled by adifLoadBAND and checked by adifIsValidBand. It has 51 slots.
    ''' </summary>
    Friend adifBAND(50) As String
    ''' <summary>
    ''' Filled by adifLoadMODE, one trimmed line per slot, and checked by adifIsValidMode.
    ''' </summary>
    Friend adifMode(100) As String
    ''' <summary>
    ''' Submode names from the first column of adif-enum-submode.txt. Each slot pairs with the same
    ''' index in adifSubModeMode.
    ''' </summary>
    Friend adifSubMode(100) As String
    ''' <summary>
    ''' Parent mode for each submode, kept at the same index as adifSubMode.
    ''' adifConvertSubmodeToMode is the only function that reads it.
    ''' </summary>
    Private adifSubModeMode(100) As String

    ''' <summary>
    ''' Checks a name against a fixed set of standard field names written into the code, not against
    ''' the loaded adifField table. It also accepts a few application-specific names when logProgram
    ''' holds the matching program name. The function has no As clause, so it returns a boxed
    ''' Boolean.
    ''' </summary>
    Public Function adifValidField(ByVal fieldName As String)
        writeDebug("modADIF : adifValidField -> Started", True)
        writeDebug("modADIF : adifValidField : fieldName -> " & fieldName, True)
        Dim isField As Boolean = False
        ' VB's Trim function returns "" for Nothing, so a Nothing name simply falls through every
        ' branch and returns False.
        fieldName = Trim(fieldName)

        ' Every matching branch sets the same True, so the order of the chain does not change the
        ' result. It only affects how many comparisons run before a match.
        If fieldName.ToLower = "address" Then
            isField = True
        ElseIf fieldName.ToLower = "age" Then
            isField = True
        ElseIf fieldName.ToLower = "a_index" Then
            isField = True
        ElseIf fieldName.ToLower = "ant_az" Then
            isField = True
        ElseIf fieldName.ToLower = "ant_el" Then
            isField = True
        ElseIf fieldName.ToLower = "ant_path" Then
            isField = True
        ElseIf fieldName.ToLower = "arrl_sect" Then
            isField = True
        ElseIf fieldName.ToLower = "band" Then
            isField = True
        ElseIf fieldName.ToLower = "band_rx" Then
            isField = True
        ElseIf fieldName.ToLower = "biography" Then
            isField = True
        ElseIf fieldName.ToLower = "call" Then
            isField = True
        ElseIf fieldName.ToLower = "check" Then
            isField = True
        ElseIf fieldName.ToLower = "class" Then
            isField = True
        ElseIf fieldName.ToLower = "cnty" Then
            isField = True
        ElseIf fieldName.ToLower = "comment" Then
            isField = True
        ElseIf fieldName.ToLower = "cont" Then
            isField = True
        ElseIf fieldName.ToLower = "contacted_op" Then
            isField = True
        ElseIf fieldName.ToLower = "contest_id" Then
            isField = True
        ElseIf fieldName.ToLower = "country" Then
            isField = True
        ElseIf fieldName.ToLower = "cqz" Then
            isField = True
        ElseIf fieldName.ToLower = "distance" Then
            isField = True
        ElseIf fieldName.ToLower = "dxcc" Then
            isField = True
        ElseIf fieldName.ToLower = "email" Then
            isField = True
        ElseIf fieldName.ToLower = "eq_call" Then
            isField = True
        ElseIf fieldName.ToLower = "eqsl_qslrdate" Then
            isField = True
        ElseIf fieldName.ToLower = "eqsl_qslsdate" Then
            isField = True
        ElseIf fieldName.ToLower = "eqsl_qsl_rcvd" Then
            isField = True
        ElseIf fieldName.ToLower = "eqsl_qsl_sent" Then
            isField = True
        ElseIf fieldName.ToLower = "eqsl_status" Then
            isField = True
        ElseIf fieldName.ToLower = "freq" Then
            isField = True
        ElseIf fieldName.ToLower = "freq_rx" Then
            isField = True
        ElseIf fieldName.ToLower = "fists" Then
            isField = True
        ElseIf fieldName.ToLower = "fists_cc" Then
            isField = True
        ElseIf fieldName.ToLower = "gridsquare" Then
            isField = True
        ElseIf fieldName.ToLower = "heading" Then
            isField = True
        ElseIf fieldName.ToLower = "iota" Then
            isField = True
        ElseIf fieldName.ToLower = "ituz" Then
            isField = True
        ElseIf fieldName.ToLower = "k_index" Then
            isField = True
        ElseIf fieldName.ToLower = "lat" Then
            isField = True
        ElseIf fieldName.ToLower = "lon" Then
            isField = True
        ElseIf fieldName.ToLower = "lotw_qslrdate" Then
            isField = True
        ElseIf fieldName.ToLower = "lotw_qslsdate" Then
            isField = True
        ElseIf fieldName.ToLower = "lotw_qsl_rcvd" Then
            isField = True
        ElseIf fieldName.ToLower = "lotw_qsl_sent" Then
            isField = True
        ElseIf fieldName.ToLower = "lotw_status" Then
            isField = True
        ElseIf fieldName.ToLower = "max_bursts" Then
            isField = True
        ElseIf fieldName.ToLower = "mode" Then
            isField = True
        ElseIf fieldName.ToLower = "ms_shower" Then
            isField = True
        ElseIf fieldName.ToLower = "my_city" Then
            isField = True
        ElseIf fieldName.ToLower = "my_cnty" Then
            isField = True
        ElseIf fieldName.ToLower = "my_country" Then
            isField = True
        ElseIf fieldName.ToLower = "my_cq_zone" Then
            isField = True
        ElseIf fieldName.ToLower = "my_fists" Then
            isField = True
        ElseIf fieldName.ToLower = "my_gridsquare" Then
            isField = True
        ElseIf fieldName.ToLower = "my_iota" Then
            isField = True
        ElseIf fieldName.ToLower = "my_itu_zone" Then
            isField = True
        ElseIf fieldName.ToLower = "my_lat" Then
            isField = True
        ElseIf fieldName.ToLower = "my_lon" Then
            isField = True
        ElseIf fieldName.ToLower = "my_name" Then
            isField = True
        ElseIf fieldName.ToLower = "my_postal_code" Then
            isField = True
        ElseIf fieldName.ToLower = "my_rig" Then
            isField = True
        ElseIf fieldName.ToLower = "my_sig" Then
            isField = True
        ElseIf fieldName.ToLower = "my_sig_info" Then
            isField = True
        ElseIf fieldName.ToLower = "my_state" Then
            isField = True
        ElseIf fieldName.ToLower = "my_street" Then
            isField = True
        ElseIf fieldName.ToLower = "name" Then
            isField = True
        ElseIf fieldName.ToLower = "notes" Then
            isField = True
        ElseIf fieldName.ToLower = "nr_bursts" Then
            isField = True
        ElseIf fieldName.ToLower = "nr_pings" Then
            isField = True
        ElseIf fieldName.ToLower = "operator" Then
            isField = True
        ElseIf fieldName.ToLower = "owner_callsign" Then
            isField = True
        ElseIf fieldName.ToLower = "pfx" Then
            isField = True
        ElseIf fieldName.ToLower = "precedence" Then
            isField = True
        ElseIf fieldName.ToLower = "prop_mode" Then
            isField = True
        ElseIf fieldName.ToLower = "public_key" Then
            isField = True
        ElseIf fieldName.ToLower = "qslmsg" Then
            isField = True
        ElseIf fieldName.ToLower = "qslrdate" Then
            isField = True
        ElseIf fieldName.ToLower = "qslsdate" Then
            isField = True
        ElseIf fieldName.ToLower = "qsl_rcvd" Then
            isField = True
        ElseIf fieldName.ToLower = "qsl_rcvd_via" Then
            isField = True
        ElseIf fieldName.ToLower = "qsl_sent" Then
            isField = True
        ElseIf fieldName.ToLower = "qsl_sent_via" Then
            isField = True
        ElseIf fieldName.ToLower = "qsl_via" Then
            isField = True
        ElseIf fieldName.ToLower = "qso_complete" Then
            isField = True
        ElseIf fieldName.ToLower = "qso_date" Then
            isField = True
        ElseIf fieldName.ToLower = "qso_random" Then
            isField = True
        ElseIf fieldName.ToLower = "qth" Then
            isField = True
        ElseIf fieldName.ToLower = "rig" Then
            isField = True
        ElseIf fieldName.ToLower = "rst_rcvd" Then
            isField = True
        ElseIf fieldName.ToLower = "rst_sent" Then
            isField = True
        ElseIf fieldName.ToLower = "rx_power" Then
            isField = True
        ElseIf fieldName.ToLower = "sat_mode" Then
            isField = True
        ElseIf fieldName.ToLower = "sat_name" Then
            isField = True
        ElseIf fieldName.ToLower = "sfi" Then
            isField = True
        ElseIf fieldName.ToLower = "sig" Then
            isField = True
        ElseIf fieldName.ToLower = "sig_info" Then
            isField = True
        ElseIf fieldName.ToLower = "skcc" Then
            isField = True
        ElseIf fieldName.ToLower = "srx" Then
            isField = True
        ElseIf fieldName.ToLower = "srx_string" Then
            isField = True
        ElseIf fieldName.ToLower = "state" Then
            isField = True
        ElseIf fieldName.ToLower = "station_callsign" Then
            isField = True
        ElseIf fieldName.ToLower = "stx" Then
            isField = True
        ElseIf fieldName.ToLower = "stx_string" Then
            isField = True
        ElseIf fieldName.ToLower = "swl" Then
            isField = True
        ElseIf fieldName.ToLower = "ten_ten" Then
            isField = True
        ElseIf fieldName.ToLower = "time_off" Then
            isField = True
        ElseIf fieldName.ToLower = "time_on" Then
            isField = True
        ElseIf fieldName.ToLower = "tx_pwr" Then
            isField = True
        ElseIf fieldName.ToLower = "web" Then
            isField = True
        ElseIf fieldName.ToLower = "credit_granted" Then
            isField = True
        ElseIf fieldName.ToLower = "credit_submitted" Then
            isField = True
        ElseIf logProgram = "logger32" And fieldName.ToUpper = "APP_LOGGER32_QSO_NUMBER" Then
            isField = True
        ElseIf logProgram = "logger32" And (fieldName Like "APP_LOGGER32_USER_[123]" Or fieldName = l32Lat Or fieldName = l32Lon) Then
            isField = True
        ElseIf logProgram = "adif - lotw" And fieldName.ToUpper = "APP_LOTW_2XQSL" Then
            isField = True
        ElseIf logProgram = "netlogger" And fieldName.ToLower = "app_netlogger_clubmemberid" Then
            isField = True
        ElseIf logProgram = "netlogger" And fieldName.ToLower = "app_netlogger_club" Then
            isField = True
        ElseIf logProgram = "netlogger" And fieldName.ToLower = "app_netlogger_net" Then
            isField = True
        End If
        writeDebug("modADIF : adifValidField : isField -> " & isField.ToString, True)
        Return isField
    End Function

    ''' <summary>
    ''' Turns an ADIF compact date into dashed form. For example, "12345678" becomes "1234-56-78".
    ''' </summary>
    Public Function convertADIFDate(ByVal theDate As String)

        ' .Trim is a method call, so a Nothing argument throws here, before the Nothing test below
        ' is reached.
        theDate = theDate.Trim
        writeDebug("modADIF : convertADIFDate : Date String -> " & theDate, True)

        ' For strings, VB treats "" as equal to Nothing, so an empty or blank input returns the
        ' fixed default. A value Val reads as negative, such as "-1", returns the same default.
        If theDate = Nothing Or Val(theDate) < 0 Then
            Return "1900-01-01"
        Else

            Try
                ' The input needs at least 6 characters. For example, "123456" gives "1234-56-". A
                ' shorter input makes Substring throw; the exception is logged, and the trimmed
                ' input is returned unchanged.
                theDate = theDate.Substring(0, 4) & "-" & theDate.Substring(4, 2) & "-" & theDate.Substring(6)
            Catch ex As Exception
                writeDebug("modADIF : convertADIFDate : Error -> " & ex.Message, True)
            End Try
            writeDebug("modADIF : convertADIFDate : New Date String -> " & theDate, True)

            Return theDate

        End If

    End Function
    ''' <summary>
    ''' Turns an ADIF compact time into colon form, choosing the layout by length. "1234" becomes
    ''' "12:34", and "123456" becomes "12:34:56".
    ''' </summary>
    Public Function convertADIFTime(ByVal theTime As String)

        theTime = theTime.Trim
        writeDebug("modADIF : convertADIFTime : Time String -> " & theTime, True)

        ' A value Val reads as negative returns Nothing, not a time string.
        If Val(theTime) < 0 Then
            Return Nothing
        Else

            ' A 4-character input gets no seconds part, so callers can receive either HH:MM or
            ' HH:MM:SS.
            If theTime.Length = 4 Then
                theTime = theTime.Substring(0, 2) & ":" & theTime.Substring(2)
            ElseIf theTime.Length = 6 Then
                theTime = theTime.Substring(0, 2) & ":" & theTime.Substring(2, 2) & ":" & theTime.Substring(4)
            Else
                ' Any other length, including an empty string, becomes midnight instead of raising
                ' an error.
                theTime = "00:00:00"
            End If
            Return theTime

        End If

    End Function
    ''' <summary>
    ''' Builds an 8-digit YYYYMMDD string from a date text that Date.Parse can read, after
    ''' fixDateTime has processed it. An empty or Nothing input returns "0" instead of a date.
    ''' </summary>
    Public Function convertToAdifDate(ByVal thedate As String)
        writeDebug("modADIF : convertToAdifDate -> Started", True)
        writeDebug("modADIF : convertToAdifDate : thedate -> " & thedate, True)
        If thedate = Nothing Then
            Return "0"
        End If
        thedate = fixDateTime(thedate)
        ' Date.Parse uses the current culture. Text it cannot read raises a FormatException that
        ' is not caught here.
        Dim d = Date.Parse(thedate)
        ' DatePart returns an Integer. Assigning it to the string gives the year without padding.
        Dim outDate As String = DatePart("yyyy", d)
        ' Month and day get a leading zero below 10 so the result always has two digits each. For
        ' example, year 1234, month 5, day 6 gives "12340506".
        If DatePart("m", d) < 10 Then
            outDate = outDate & "0" & DatePart("m", d)
        Else
            outDate = outDate & DatePart("m", d)
        End If
        If DatePart(DateInterval.Day, d) < 10 Then
            outDate = outDate & "0" & DatePart("d", d)
        Else
            outDate = outDate & DatePart("d", d)
        End If
        writeDebug("modADIF : convertToAdifDate : outDate -> " & outDate, True)
        Return outDate

    End Function
    ''' <summary>
    ''' Builds a 6-digit HHMMSS string from a time text that Date.Parse can read, after fixDateTime
    ''' has processed it. An empty or Nothing input returns "0".
    ''' </summary>
    Public Function convertToAdifTime(ByVal theTime As String)

        writeDebug("modADIF : convertToAdifTime -> Started", True)
        writeDebug("modADIF : convertToAdifTime : theTime -> " & theTime, True)
        If theTime = Nothing Then
            writeDebug("modADIF : convertToAdifTime : theTime is Nothing -> Return 0", True)
            Return "0"
        End If
        theTime = fixDateTime(theTime)
        ' As in convertToAdifDate, text that cannot be parsed raises an uncaught FormatException.
        Dim d = Date.Parse(theTime)
        Dim outTime As String

        'Hour
        If DatePart("h", d) < 10 Then
            ' Each part is padded to two digits. For example, 7:05:09 becomes "070509". The "h"
            ' part runs 0 to 23, so there is no AM/PM.
            outTime = "0" & DatePart("h", d)
        Else
            outTime = DatePart("h", d)
        End If

        'Minute
        If DatePart("n", d) < 10 Then
            outTime = outTime & "0" & DatePart("n", d)
        Else
            outTime = outTime & DatePart("n", d)
        End If
        'Second
        If DatePart("s", d) < 10 Then
            outTime = outTime & "0" & DatePart("s", d)
        Else
            outTime = outTime & DatePart("s", d)
        End If
        writeDebug("modADIF : convertToAdifTime : outTime -> " & outTime, True)
        Return outTime

    End Function


    ''' <summary>
    ''' Linear search of the loaded adifMode table. Before adifLoadMODE has run, every slot is
    ''' Nothing and the result is False.
    ''' </summary>
    Public Function adifIsValidMode(ByVal thisMode As String)

        For Each mode In adifMode
            If mode IsNot Nothing AndAlso mode.ToUpper = thisMode.ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Checks against awdtrkDigitalModes, not adifDigitalModes. Any exception during the scan, such
    ''' as one from a Nothing entry, shows a message box and then falls through to False.
    ''' </summary>
    Public Function adifIsDigitalMode(ByVal thisMode As String) As Boolean
        writeDebug("modADIF : adifIsDigitalMode -> Started", True)
        writeDebug("modADIF : adifIsDigitalMode : thisMode -> " & thisMode.ToUpper, True)
        Try

            For Each mode In awdtrkDigitalModes
                writeDebug("modADIF : adifIsDigitalMode : value -> " & mode.ToUpper, True)
                If mode.ToUpper = thisMode.ToUpper Then
                    writeDebug("modADIF : adifIsDigitalMode : Mode is Digital? -> YES", True)
                    Return True
                Else
                    writeDebug("modADIF : adifIsDigitalMode : " & mode.ToUpper & " = " & thisMode.ToUpper & "? -> NO", True)
                End If
            Next

            writeDebug("modADIF : adifIsDigitalMode -> End Loop", True)

        Catch ex As Exception
            MsgBox(ex.Message, , "Award Tracker Error")
            writeDebug("modADIF : adifIsDigitalMode : Error -> " & ex.Message, True)
        End Try
        writeDebug("modADIF : adifIsDigitalMode : Mode is Digital? -> NO", True)
        Return False
    End Function
    ''' <summary>
    ''' Compares against the five fixed phone modes. An exception in the loop is only logged, and
    ''' the function then returns False.
    ''' </summary>
    Public Function adifIsPhoneMode(ByVal thisMode As String)

        writeDebug("modADIF : adifIsPhoneMode -> Started", True)
        writeDebug("modADIF : adifIsPhoneMode : thisMode -> " & thisMode, True)
        Try

            For Each mode In adifPhoneModes
                writeDebug("modADIF : adifIsPhoneMode : value -> " & mode.ToUpper, True)
                If mode.ToUpper = thisMode.ToUpper Then
                    writeDebug("modADIF : adifIsPhoneMode : Mode is Phone? -> YES", True)
                    Return True
                End If
            Next

        Catch ex As Exception
            writeDebug("modADIF : adifIsPhoneMode : Error -> " & ex.Message, True)
        End Try
        writeDebug("modADIF : adifIsPhoneMode : Mode is Phone? -> NO", True)
        Return False

    End Function
    ''' <summary>
    ''' Has no Try block, unlike the phone and digital checks. A Nothing thisMode throws out of this
    ''' function on the first comparison.
    ''' </summary>
    Public Function adifIsCWMode(ByVal thisMode As String)

        writeDebug("modADIF : adifIsCWMode -> Started", True)
        writeDebug("modADIF : adifIsCWMode : thisMode -> " & thisMode, True)

        For Each mode In adifCWModes
            If mode.ToUpper = thisMode.ToUpper Then
                writeDebug("modADIF : adifIsCWMode : Mode is CW? -> YES", True)
                Return True
            Else
                writeDebug("modADIF : adifIsCWMode : " & thisMode.ToUpper & " = " & mode.ToUpper & " -> NO", True)
            End If
        Next
        writeDebug("modADIF : adifIsCWMode : Mode is CW? -> NO", True)
        Return False

    End Function
    ''' <summary>
    ''' Unlike adifValidField, this checks the loaded adif-fields.txt table. It returns False for
    ''' every name until adifLoadFields has filled adifField.
    ''' </summary>
    Public Function adifIsValidField(ByVal thisField As String)

        writeDebug("modADIF : adifIsValidField -> Started", True)
        For Each adif In adifField
            If adif IsNot Nothing AndAlso adif.ToUpper = thisField.ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Searches the loaded continent list, skipping unfilled slots, and ignores case.
    ''' </summary>
    Public Function adifIsValidCont(ByVal thisCONT As String)

        writeDebug("modADIF : adifIsValidCont -> Started", True)
        For Each cont In adifCONT
            If cont IsNot Nothing AndAlso cont.ToUpper = thisCONT.ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Searches the loaded antenna-path list, skipping unfilled slots, and ignores case.
    ''' </summary>
    Public Function adifIsValidAnt_Path(ByVal thisPath As String)

        writeDebug("modADIF : adifIsValidAnt_Path -> Started", True)
        For Each path In adifANT_PATH
            If path IsNot Nothing AndAlso path.ToUpper = thisPath.ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function
    ''' <summary>
    ''' Searches the loaded band list, skipping unfilled slots, and ignores case.
    ''' </summary>
    Public Function adifIsValidBand(ByVal thisBand As String)

        writeDebug("modADIF : adifIsValidBand -> Started", True)
        For Each band In adifBAND
            If band IsNot Nothing AndAlso band.ToUpper = thisBand.ToUpper Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Fills the three parallel field arrays from adif-fields.txt. It returns True in every case,
    ''' including a missing file, so the return value says nothing about success.
    ''' </summary>
    Public Function adifLoadFields()
        writeDebug("modADIF : adifLoadFields -> Started", True)
        Dim thisLine As String = Nothing
        Dim x As Integer = 0
        Try
            writeDebug("modADIF : adifLoadFields : field list path -> " & datapath & "adif-fields.txt", True)
            ' If the file is missing, the arrays keep whatever they already held.
            If IO.File.Exists(datapath & "\adif-fields.txt") = False Then
                Return True
            End If
            Using fileReader As New IO.StreamReader(datapath & "adif-fields.txt")
            While fileReader.Peek <> -1
                thisLine = fileReader.ReadLine
                writeDebug("modADIF : adifLoadFields : thisLine -> " & thisLine, True)
                ' Each line needs at least four pipe-separated columns. Column 0 is the name,
                ' column 1 is the type, and column 3 is the fixed width; column 2 is not read.
                Dim adif_fields() As String = thisLine.Split("|")
                writeDebug("modADIF : adifLoadFields : current field -> " & adif_fields(0), True)
                writeDebug("modADIF : adifLoadFields : current field type -> " & adif_fields(1), True)
                writeDebug("modADIF : adifLoadFields : current field fixed width -> " & adif_fields(3), True)
                adifField(x) = adif_fields(0)
                adifFieldType(x) = adif_fields(1)
                ' Column 3 is converted implicitly to Short. Text that is not a number, a line
                ' with fewer than four columns, or a 202nd line each raises an exception. The
                ' Catch below then ends loading with the earlier entries kept.
                adifFieldFixedWidth(x) = adif_fields(3)
                x += 1
            End While
            End Using
        Catch ex As Exception
            writeDebug("modADIF : adifLoadFields : Error -> " & ex.Message, True)
        End Try
        writeDebug("modADIF : adifLoadFields -> Complete", True)
        Return True

    End Function

    ''' <summary>
    ''' Fills adifMode with one trimmed line per entry. Lines past the 101st raise an index
    ''' exception, which is logged, and loading stops.
    ''' </summary>
    Public Function adifLoadMODE()
        writeDebug("modMain : adifLoadMODE -> Started", True)
        Dim thisLine As String = Nothing
        Dim mode As Integer = 0
        Try
            If IO.File.Exists(datapath & "\adif-enum-modes.txt") = False Then
                Return True
            End If
            Using fileReader As New IO.StreamReader(datapath & "\adif-enum-modes.txt")
            While fileReader.Peek <> -1
                thisLine = fileReader.ReadLine
                writeDebug("modMain : adifLoadMODE : thisLine -> " & thisLine, True)
                adifMode(mode) = thisLine.Trim
                mode += 1
            End While
            End Using
        Catch ex As Exception
            writeDebug("modMain : adifLoadMODE : Error -> " & ex.Message, True)
        End Try
        writeDebug("modMain : adifLoadMODE -> Complete", True)
        Return True

    End Function
    ''' <summary>
    ''' Fills adifSubMode and adifSubModeMode from two pipe-separated columns, writing both at the
    ''' same index so they stay paired.
    ''' </summary>
    Public Function adifLoadSUBMODE()
        writeDebug("modMain : adifLoadSUBMODE -> Started", True)
        Dim thisLine As String = Nothing
        Dim submode As Integer = 0
        Try
            If IO.File.Exists(datapath & "\adif-enum-submode.txt") = False Then
                writeDebug("modADIF : adifLoadSUBMODE : Error -> " & datapath & "\adif-enum-submode.txt does not exist!", True)
                Return True
            End If
            writeDebug("modADIF : adifLoadSUBMODE -> Loading adif-enum-submode.txt", True)
            Using fileReader As New IO.StreamReader(datapath & "\adif-enum-submode.txt")
            writeDebug("modADIF : adifLoadSUBMODE -> Loaded adif-enum-submode.txt", True)
            While fileReader.Peek <> -1
                thisLine = fileReader.ReadLine
                writeDebug("modMain : adifLoadSUBMODE : thisLine -> " & thisLine, True)
                ' A line without a "|" has no column 1. The resulting index exception is caught
                ' below and stops loading.
                Dim SubMODE_Member() As String = thisLine.Split("|")
                writeDebug("modMain : adifLoadSUBMODE : current submode -> " & SubMODE_Member(0), True)
                writeDebug("modMain : adifLoadSUBMODE : current mode -> " & SubMODE_Member(1), True)
                adifSubMode(submode) = SubMODE_Member(0)
                adifSubModeMode(submode) = SubMODE_Member(1)
                submode += 1
            End While
            End Using
        Catch ex As Exception
            writeDebug("modMain : adifLoadSUBMODE : Error -> " & ex.Message, True)
        End Try
        writeDebug("modMain : adifLoadSUBMODE -> Complete", True)
        Return True
    End Function
    ''' <summary>
    ''' Only the first pipe-separated column is kept; a line without "|" is kept whole. There is no
    ''' Try here, so read errors or more than 11 lines propagate to the caller.
    ''' </summary>
    Public Function adifLoadCONT()
        writeDebug("modMain : adifLoadCONT -> Started", True)
        Dim thisLine As String = Nothing
        Dim cont As Integer = 0
        If IO.File.Exists(datapath & "\adif-enum-cont.txt") = False Then
            Return True
        End If
        Using fileReader As New IO.StreamReader(datapath & "\adif-enum-cont.txt")
        While fileReader.Peek <> -1
            thisLine = fileReader.ReadLine
            writeDebug("modMain : adifLoadCONT : thisLine -> " & thisLine, True)
            Dim CONTmember As String() = thisLine.Split("|")
            writeDebug("modMain : adifLoadCONT : current value -> " & CONTmember(0), True)
            adifCONT(cont) = CONTmember(0)
            cont += 1
        End While
        End Using
        writeDebug("modMain : adifLoadCONT -> Complete", True)
        Return True
    End Function
    ''' <summary>
    ''' Keeps only the first pipe-separated column per line. Without a Try, more than 11 lines or a
    ''' read error propagates to the caller.
    ''' </summary>
    Public Function adifLoadANT_PATH()
        writeDebug("modMain : adifLoadANT_PATH -> Started", True)
        Dim thisLine As String = Nothing
        Dim ant_path As Integer = 0
        If IO.File.Exists(datapath & "\adif-enum-ant_path.txt") = False Then
            Return True
        End If
        Using fileReader As New IO.StreamReader(datapath & "\adif-enum-ant_path.txt")
        While fileReader.Peek <> -1
            thisLine = fileReader.ReadLine
            writeDebug("modMain : adifLoadANT_PATH : thisLine -> " & thisLine, True)
            Dim ANT_PATHmember As String() = thisLine.Split("|")
            writeDebug("modMain : adifLoadANT_PATH : current value -> " & ANT_PATHmember(0), True)
            adifANT_PATH(ant_path) = ANT_PATHmember(0)
            ant_path += 1
        End While
        End Using
        writeDebug("modMain : adifLoadANT_PATH -> Complete", True)
        Return True
    End Function
    ''' <summary>
    ''' Keeps only the first pipe-separated column per line. Without a Try, more than 51 lines or a
    ''' read error propagates to the caller.
    ''' </summary>
    Public Function adifLoadBAND()
        writeDebug("modMain : adifLoadBAND -> Started", True)
        Dim thisLine As String = Nothing
        Dim band As Integer = 0
        If IO.File.Exists(datapath & "\adif-enum-band.txt") = False Then
            Return True
        End If
        Using fileReader As New IO.StreamReader(datapath & "\adif-enum-band.txt")
        While fileReader.Peek <> -1
            thisLine = fileReader.ReadLine
            writeDebug("modMain : adifLoadBAND : thisLine -> " & thisLine, True)
            Dim BANDmember As String() = thisLine.Split("|")
            writeDebug("modMain : adifLoadBAND : current value -> " & BANDmember(0), True)
            adifBAND(band) = BANDmember(0)
            band += 1
        End While
        End Using
        writeDebug("modMain : adifLoadBAND -> Complete", True)
        Return True
    End Function

    ''' <summary>
    ''' Scans all 201 slots of adifField for the first name equal to thisField and returns the type
    ''' from the same index. It returns "ERR" when nothing matches.
    ''' </summary>
    Public Function adifGetFieldType(ByVal thisField As String)

        writeDebug("modADIF : adifGetFieldType -> Started", True)
        writeDebug("modADIF : adifGetFieldType : thisField -> " & thisField, True)
        Dim x As Integer = 0
        x = 0
        Do
            writeDebug("modADIF : adifGetFieldType : Current adif field -> " & adifField(x), True)
            ' Unfilled slots are not skipped. Because VB treats Nothing as equal to "", an empty
            ' thisField matches the first unfilled slot and returns that slot's type, which is
            ' Nothing.
            If adifField(x) = thisField.ToUpper Then
                writeDebug("modADIF : adifGetFieldType : Does thisField = current adif field? -> YES", True)
                writeDebug("modADIF : adifGetFieldType : Returning fieldtype -> " & adifFieldType(x), True)
                Return adifFieldType(x)
            Else
                writeDebug("modADIF : adifGetFieldType : Does thisField = current adif field? -> NO", True)
            End If
            x += 1
        Loop Until x > 200
        Return "ERR"

    End Function


    ''' <summary>
    ''' Returns valOperator when the station callsign is empty or only whitespace. Otherwise it
    ''' returns the station callsign unchanged, not trimmed. A Nothing valStationCallsign throws at
    ''' .Trim.
    ''' </summary>
    Public Function adifFixStationCallsign(ByVal valOperator As String, ByVal valStationCallsign As String)

        'If valStationCallsign is missing then set it to valOperator
        If valStationCallsign.Trim = Nothing Then
            valStationCallsign = valOperator
        End If
        Return valStationCallsign

    End Function
    ''' <summary>
    ''' Fills the owner callsign from the station callsign, and the station callsign from the
    ''' operator if it is also blank. For example, owner "", station " ", operator "X1" returns
    ''' "X1".
    ''' </summary>
    Public Function adifFixOwnerCallsign(ByVal valOwnerCallsign As String, ByVal valStationCallsign As String, ByVal valOperator As String)

        'If valOwnerCallsign is missing then set it to valStationCallsign
        valStationCallsign = adifFixStationCallsign(valOperator, valStationCallsign)
        If Trim(valOwnerCallsign) = Nothing Then
            valOwnerCallsign = valStationCallsign
        End If
        Return valOwnerCallsign

    End Function

    ''' <summary>
    ''' Returns the parent mode paired with the first submode that matches, or "" if none matches.
    ''' </summary>
    Public Function adifConvertSubmodeToMode(ByVal valSubmode As String)

        ' iter starts at 0 by default and counts up through all 101 slots.
        Dim iter As Short
        writeDebug("modADIF : adifConvertSubmodeToMode -> Started", True)
        writeDebug("modADIF : adifConvertSubmodeToMode : valSubMode -> " & valSubmode, True)

        ' A separate counter walks adifSubMode so that the same index can read the paired entry in
        ' adifSubModeMode. The = match ignores case under Option Compare Text.
        For Each mode In adifSubMode
            writeDebug("modADIF : adifConertSubmodeToMode : thisSubmode -> " & adifSubMode(iter), True)
            ' Unfilled slots are compared as "". An empty valSubmode therefore matches the first
            ' unfilled slot and returns Nothing, not "".
            If adifSubMode(iter) = valSubmode Then
                Return adifSubModeMode(iter)
            End If
            iter += 1
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Returns the loaded fixed width for the field whose index is recorded. 10 is returned
    ''' when no field matches.
    ''' </summary>
    Public Function adifGetFixedWidthLength(ByVal fieldName As String)
        writeDebug("modADIF : adifGetFixedWidthLength -> Started", True)
        writeDebug("modADIF : adifGetFixedWidthLength : Variable fieldName value -> " & fieldName, True)
        ' A Nothing fieldName throws here, before the scan starts.
        fieldName = fieldName.ToLower
        writeDebug("modADIF : adifGetFixedWidthLength : Variable fieldName tolower value -> " & fieldName, True)
        Dim adifField_index As Short = -1
        Dim i As Short
        ' adifField.Length - 1 is 200, so every slot is checked. Nothing slots are skipped
        ' explicitly, so unlike adifGetFieldType an empty name never matches.
        For i = 0 To adifField.Length - 1
            writeDebug("modADIF : adifGetFixedWidthLength : Variable i -> " & i.ToString, True)
            writeDebug("modADIF : adifGetFixedWidthLength : Field Name -> " & adifField(i), True)
            writeDebug("modADIF : adifGetFixedWidthLength : Does fieldName match adifField name -> " & fieldName & " | " & adifField(i), True)
            If adifField(i) IsNot Nothing AndAlso adifField(i).ToLower = fieldName.ToLower Then
                writeDebug("modADIF : adifGetFixedWidthLength : Field Match -> " & adifField(i).ToString, True)
                adifField_index = i
                ' The first match wins, so if a name appears twice in adif-fields.txt, the later
                ' entry's width is never returned.
                Exit For
            End If
        Next

        If adifField_index >= 0 Then
            ' Returns the stored Short as it is. A matched field whose width column was loaded as
            ' 0 returns 0, not the default below.
            Return adifFieldFixedWidth(adifField_index)
        End If
        Return 10
    End Function

End Module
