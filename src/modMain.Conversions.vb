' Normalizes field values read from logging programs (times, continents, coordinates, power,
' frequencies, zones, bands, IOTA ids) and also extracts zip archives, writes debug logs and
' updates the main form's menu and status bar. Nearly every helper reports through writeDebug,
' which writes to debug.log under datapath only when debugMode is set. The public fields below are
' module-wide state: datapath locates data files, logProgram, dataFile and useDatabase drive the
' status text, and appFormatFreq picks the frequency display. Several normalizers follow the same
' path: numbersOnly strips non-numeric characters, then Val turns what is left into a number.
' Option Compare Text makes every = and <> comparison between strings here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Data.SQLite
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Module modMain

    ''' <summary>
    ''' Index passed to dbName when logProgram is Ham Radio Deluxe, so the status shows a database
    ''' name instead of a file name.
    ''' </summary>
    Public useDatabase As Integer
    ''' <summary>
    ''' Read by formatFrequency: "khz" in any case shows kilohertz, and any other value shows
    ''' megahertz.
    ''' </summary>
    Public appFormatFreq As String
    ''' <summary>
    ''' Path of the current log file. populateDbStatus shows only its file name and treats the value
    ''' "0" as no file.
    ''' </summary>
    Public dataFile As String
    ''' <summary>
    ''' Log program name matched by populateDbStatus. The = tests there ignore case under Option
    ''' Compare Text.
    ''' </summary>
    Public logProgram As String
    ''' <summary>
    ''' Folder for debug.log and iotashortfile.txt. writeDebug and checkIOTAId put a backslash
    ''' before those names, while UnzipFile joins datapath and the archive name with nothing between
    ''' them.
    ''' </summary>
    Public datapath As String
    ''' <summary>
    ''' Status text built by populateDbStatus and copied into the main form's status label.
    ''' </summary>
    Public statDatabase As String

    ''' <summary>
    ''' Turns a loosely entered time into "HH:MM", and with no As clause the result comes back as
    ''' Object. The length picks the shape: one or two characters are minutes ("5" gives "00:05"),
    ''' and three or four numeric digits split after the hour ("930" gives "09:30", "1245" gives
    ''' "12:45"). A five-character value with a colon is kept, and anything else becomes "00:00".
    ''' </summary>
    Public Function fixTime(theTime As String)

        theTime = Trim(theTime)
        writeDebug("modMain : fixTime : string passed to function -> " & theTime)

        ' A negative value becomes "00:00", which then passes the five-character colon test
        ' unchanged.
        If (Val(theTime)) < 0 Then
            theTime = "00:00"
        End If

        If theTime.Length = 1 Then
            theTime = "00:0" & theTime
        ElseIf theTime.Length = 2 Then
            theTime = "00:" & theTime
        ElseIf IsNumeric(theTime) And theTime.Length = 3 Then
            theTime = "0" & theTime.Substring(0, 1) & ":" & theTime.Substring(1)
        ElseIf IsNumeric(theTime) And theTime.Length = 4 Then
            theTime = theTime.Substring(0, 2) & ":" & theTime.Substring(2)
        ElseIf theTime.Contains(":") And theTime.Length = 5 Then
        Else
            ' Didn't change default
            theTime = "00:00"
        End If

        Return theTime

    End Function
    ''' <summary>
    ''' Accepts a 12-hour time such as "9:05 pm" (hour 1–12 with no leading zero, optional spaces,
    ''' am/pm in any case) or a 24-hour "HH:MM" from 00:00 to 23:59. So "09:05 pm" and "24:00" both
    ''' fail. Or evaluates both patterns on every call.
    ''' </summary>
    Public Function IsValidTime(TheTime As String) As Boolean

        Dim csTime As String = "^ *(1[0-2]|[1-9]):[0-5][0-9] *(a|p|A|P)(m|M) *$"
        Dim rgTime As Regex = New Regex(csTime)

        Dim stdTime As String = "^([0-1][0-9]|2[0-3])[:][0-5][0-9]$"
        Dim stdRegx As Regex = New Regex(stdTime)

        Return rgTime.IsMatch(TheTime) Or stdRegx.IsMatch(TheTime)

    End Function

    ''' <summary>
    ''' Maps full continent names in any case to two-letter codes, so " Europe " gives "EU". Unknown
    ''' text, including codes that are already abbreviated, comes back trimmed but otherwise
    ''' unchanged.
    ''' </summary>
    Public Function fixContinent(theCont As String) As String

        writeDebug("modMain : fixContinent -> Started")
        writeDebug("modMain : fixContinent : Continent -> " & theCont)

        theCont = theCont.Trim

        ' In VB a comparison with Nothing is true for an empty string, so blank input returns
        ' Nothing after the trim.
        If theCont = Nothing Then
            Return Nothing
        End If

        If theCont.ToLower = "north america" Then
            Return "NA"
        ElseIf theCont.ToLower = "south america" Then
            Return "SA"
        ElseIf theCont.ToLower = "asia" Then
            Return "AS"
        ElseIf theCont.ToLower = "africa" Then
            Return "AF"
        ElseIf theCont.ToLower = "europe" Then
            Return "EU"
        ElseIf theCont.ToLower = "oceania" Then
            Return "OC"
        Else
            Return theCont
        End If

    End Function

    ''' <summary>
    ''' Extracts the archive at datapath &amp; filename into a folder named after the part of
    ''' filename before its first dot ("logs.v2.zip" gives "logs"). That folder is relative to the
    ''' current directory unless filename carries a path. getfile is passed to FastZip as its file
    ''' filter. Returns True, or shows the error and returns False.
    ''' </summary>
    Public Function UnzipFile(filename As String, Optional getfile As String = "")

        Try

            Dim fileNoExtension As String = Split(filename, ".")(0)

            ' Shows the derived folder name in a message box before extracting.
            MsgBox(fileNoExtension)

            If Directory.Exists(fileNoExtension) = False Then
                Directory.CreateDirectory(fileNoExtension)
            End If

            Dim unwzip As New FastZip
            unwzip.ExtractZip(datapath & filename, fileNoExtension, getfile)
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes only the entry whose name equals filename (compared case-insensitively under Option
    ''' Compare Text) from the archive into outFolder, creating any subfolders its path needs.
    ''' Directory entries and entries that resolve outside outFolder are skipped. There is no Catch,
    ''' so open and write errors reach the caller, and the Finally block still closes the archive if
    ''' it was opened.
    ''' </summary>
    Public Sub ExtractZipFile(ByVal archiveFilenameIn As String,
        ByVal outFolder As String, Optional filename As String = Nothing)

        Dim zf As ZipFile = Nothing

        Try

            Dim fs As FileStream = File.OpenRead(archiveFilenameIn)
            zf = New ZipFile(fs)

            For Each zipEntry As ZipEntry In zf

                If Not zipEntry.IsFile Then
                    Continue For ' Ignore directories
                End If

                Dim entryFileName As String = zipEntry.Name

                ' Nothing compares equal to an empty string, so when filename is left out only an
                ' entry with an empty name would match.
                If entryFileName = filename Then

                    Dim buffer As Byte() = New Byte(4095) {}
                    ' 4K is optimum
                    Dim zipStream As Stream = zf.GetInputStream(zipEntry)

                    ' Manipulate the output filename here as desired.
                    Dim fullZipToPath As String = Path.Combine(outFolder, entryFileName)
                    ' An entry name such as "..\x.txt" resolves above outFolder, and such entries
                    ' are skipped instead of written.
                    If Not IsInsideFolder(outFolder, fullZipToPath) Then
                        Continue For
                    End If
                    Dim directoryName As String = Path.GetDirectoryName(fullZipToPath)

                    If directoryName.Length > 0 Then
                        Directory.CreateDirectory(directoryName)
                    End If

                    ' Unzip file in buffered chunks. This is just as fast as unpacking 
                    ' to a buffer the full size of the file, but does not waste memory.
                    Using streamWriter As FileStream = File.Create(fullZipToPath)
                        ' Copies the entry in 4096-byte chunks through the shared buffer.
                        StreamUtils.Copy(zipStream, streamWriter, buffer)
                    End Using

                End If
            Next

        Finally

            If zf IsNot Nothing Then
                zf.IsStreamOwner = True ' Makes close also shut the underlying stream
                zf.Close() ' Ensure we release resources
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks whether candidate resolves to a path under folder by comparing full paths
    ''' case-insensitively. An empty folder means the current directory. Example: folder "C:\out"
    ''' and candidate "C:\out\..\evil.txt" resolve to "C:\out\" and "C:\evil.txt", so the result is
    ''' False.
    ''' </summary>
    Private Function IsInsideFolder(folder As String, candidate As String) As Boolean

        Dim baseDir As String = Path.GetFullPath(If(String.IsNullOrEmpty(folder), ".", folder))
        ' The trailing separator stops a sibling such as "C:\output\a.txt" from passing as inside
        ' "C:\out". It also means the folder itself does not count as inside.
        If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            baseDir &= Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(candidate).StartsWith(baseDir, StringComparison.OrdinalIgnoreCase)

    End Function

    ''' <summary>
    ''' Only exactly 1 gives "Y". 0, negatives and every other number give "N".
    ''' </summary>
    Public Function convertYesNo(theNumber As Integer)

        If theNumber = 1 Then
            Return "Y"
        Else
            Return "N"
        End If

    End Function

    ''' <summary>
    ''' Appends the QSL filter choices to the combo box without clearing it first, so calling it
    ''' twice lists each choice twice. Always returns True.
    ''' </summary>
    Public Function Populate_QSLType(thisField As ComboBox)

        thisField.Items.Add("All")
        thisField.Items.Add("Card")
        thisField.Items.Add("LOTW")
        thisField.Items.Add("LOTW Confirmed")
        thisField.Items.Add("LOTW Verified")
        thisField.Items.Add("Card+LOTW")
        thisField.Items.Add("EQSL")
        Return True

    End Function

    ''' <summary>
    ''' When debugMode is on, appends one timestamped line to debug.log under datapath. With debug
    ''' off it writes nothing and returns True. The file is opened and closed on every call. Returns
    ''' True after a write, or False after warning in a message box, which then appears again for
    ''' each failing call.
    ''' </summary>
    Public Function writeDebug(strData As String, Optional append As Boolean = True) As Boolean

        If debugMode = False Then
            Return True
        End If

        Dim wd As Boolean = False

        Try
            ' Strip out C:\Users\<username> and replace with C:\Users\XXXXX from Log file
            strData = strData.Replace("C:\Users\" & Environment.UserName, "C:\Users\XXXXX")
            Dim sr As New StreamWriter(datapath & "\debug.log", append)
            ' The line reads yyyy-MM-dd HH:mm:ss, then " : ", then the message. The date comes
            ' from Date.Now and the time from TimeOfDay.
            sr.Write(Date.Now.Year.ToString("0000") & "-" & Date.Now.Month.ToString("00") & "-" & Date.Now.Day.ToString("00") & " " & TimeOfDay.Hour.ToString("00") & ":" & TimeOfDay.Minute.ToString("00") & ":" & TimeOfDay.Second.ToString("00") & " : " & strData & vbCrLf)
            sr.Close()
            wd = True
        Catch ex As Exception
            MessageBox.Show("Debug is enabled but Award Tracker could not write to the debug log." & vbCrLf &
                            ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return wd

    End Function

    ''' <summary>
    ''' Resets both menu items to their defaults (ADIF enabled, Import hidden) before applying the
    ''' award's exceptions, so switching awards does not carry over the previous award's state.
    ''' "070club" disables ADIF, and "tenten" shows Import when tentenImportMenu is set.
    ''' </summary>
    Public Sub setMainMenu(awards As String)

        awards = awards.ToLower

        frmMain.ADIFToolStripMenuItem.Enabled = True
        frmMain.ImportToolStripMenuItem.Visible = False

        If awards = "070club" Then
            frmMain.ADIFToolStripMenuItem.Enabled = False
        ElseIf awards = "tenten" Then
            frmMain.ImportToolStripMenuItem.Visible = tentenImportMenu
        End If

    End Sub

    ''' <summary>
    ''' Converts a degrees-and-minutes string into decimal degrees, written with a dot in every
    ''' culture. Example: "40 30' N" loses the N and the apostrophe, trims to "40 30", splits into
    ''' 40 and 30, and returns "40.5". The hemisphere letter is removed without changing the sign,
    ''' so the result takes its sign from the degree number alone. Returns "0" for empty input, and
    ''' Nothing after an error such as a string with no minutes part.
    ''' </summary>
    Public Function convertDXLabCoordinate(thisString As String)

        writeDebug("modMain : converDXLabCoordinate -> Started")
        writeDebug("modMain : converDXLabCoordinate : Coordinate String -> " & thisString)

        If thisString = Nothing Then
            Return "0"
        End If

        Dim newString As String = Nothing

        Try

            ' Collapses double spaces so that Split on a single space puts the degrees and the
            ' minutes in the first two parts.
            thisString = Replace(thisString, "  ", " ")

            thisString = Replace(thisString, "E", Nothing)
            thisString = Replace(thisString, "W", Nothing)
            thisString = Replace(thisString, "S", Nothing)
            thisString = Replace(thisString, "N", Nothing)
            thisString = Replace(thisString, "'", Nothing)

            thisString = Trim(thisString)

            Dim cString As String() = thisString.Split(" ")

            ' The Val results are stored as Integer, so fractional degrees or minutes are rounded
            ' before the sum.
            Dim degree As Integer = Val(cString(0))
            Dim minutes As Integer = Val(cString(1))

            newString = (degree + minutes / 60).ToString(Globalization.CultureInfo.InvariantCulture)

        Catch ex As Exception
            writeDebug("modMain : convertDXLabCoordinate : Error -> " & ex.Message)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return newString

    End Function

    ''' <summary>
    ''' Applies the same cleanup as convertDXLabCoordinate (double spaces, hemisphere letters,
    ''' apostrophe) but returns the cleaned text unconverted, so "40 30' N" gives "40 30". Empty
    ''' input gives "0". After an error it returns the text as far as it was cleaned.
    ''' </summary>
    Public Function convertMicroLogCoordinate(thisString As String)

        writeDebug("modMain : convertMicroLogCoordinate -> Started")

        If thisString = Nothing Then
            Return "0"
        End If

        Try

            thisString = Replace(thisString, "  ", " ")

            thisString = Replace(thisString, "E", Nothing)
            thisString = Replace(thisString, "W", Nothing)
            thisString = Replace(thisString, "S", Nothing)
            thisString = Replace(thisString, "N", Nothing)
            thisString = Replace(thisString, "'", Nothing)

            thisString = Trim(thisString)

            writeDebug("modMain : convertMicroLogCoordinate : modified String -> " & thisString)

        Catch ex As Exception

            writeDebug("modMain : convertMicroLogCoordinate : Error -> " & ex.Message)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

        writeDebug("modMain : convertMicroLogCoordinate : Return String -> " & thisString)

        Return thisString

    End Function

    ''' <summary>
    ''' Returns a positive numeric value as it is. Anything else goes through numbersOnly, and if
    ''' appAssumePower is set, appAssumePowerAmt replaces the result. So "100" gives 100, while
    ''' "100W" gives 100 with assumed power off and the assumed amount with it on. The result is
    ''' converted to Int16.
    ''' </summary>
    Public Function fixPower(Power As String) As Int16

        writeDebug("modMain: fixPower: Check power setting : Original power value -> " & Power)

        If (IsNumeric(Power) And (Val(Power) > 0)) Then
            Return Power
        Else
            Power = numbersOnly(Power)
        End If

        ' Reached only for input that was not a positive number, so a valid logged power is never
        ' overridden.
        If appAssumePower Then
            Power = appAssumePowerAmt
        End If

        writeDebug("modMain: fixPower: Check power setting : New power value -> " & Power)

        Return Val(Power)

    End Function

    Public Function fixFrequency(frequency As String) As String

        writeDebug("modMain : fixFrequency -> Started")
        writeDebug("modMain : fixFrequency : frequency -> " & frequency)

        ' Commas become dots first, so "14,074" is read as 14.074. A comma-grouped "14,074,000"
        ' becomes "14.074.000" and is handled by the multi-dot branch below.
        If frequency.Contains(",") Then
            writeDebug("modMain : fixFrequency : frequency contains comma (,). Change , to .")
            frequency = frequency.Replace(",", ".")
            writeDebug("modMain : fixFrequency : frequency -> " & frequency)
        End If

        Dim tempFreq As String = frequency
        Dim fCount As Int32 = countCharacters(frequency, ".")

        ' Only a dot-free value of 450 or more, a frequency in Hz, is divided by 1,000,000. A
        ' value with exactly one dot, or a smaller one already in MHz, passes through unchanged.
        If fCount = 0 And (Val(frequency) >= 450) Then
            ' Change frequency to mhz
            tempFreq = (frequency / 1000 / 1000).ToString
        ElseIf fCount > 1 Then
            ' String has sets of period (.), Strip out extra periods, keeping first period
            Dim p As Int16
            Dim found As Boolean = False
            tempFreq = ""
            ' Copies every character except the dots after the first one, so "14.074.000" becomes
            ' "14.074000".
            For p = 0 To frequency.Length - 1
                If found = False Or frequency.Substring(p, 1) <> "." Then
                    tempFreq &= frequency.Substring(p, 1)
                End If

                If frequency.Substring(p, 1) = "." Then
                    found = True
                End If
            Next

        End If

        writeDebug("modMain : fixFrequency : frequency -> " & tempFreq)

        ' Only empty input reaches this point as "", and it becomes "0".
        If tempFreq = "" Then
            tempFreq = "0"
        End If

        Return tempFreq

    End Function

    ''' <summary>
    ''' Keeps the digits and dots and passes them through Val, so "#01234" gives "1234" and text
    ''' with no digits gives "0".
    ''' </summary>
    Public Function fixTenTen(tentenNo As String) As String

        writeDebug("modMain : fixTenTen -> Started")
        writeDebug("modMain : fixTenTen : tentenNo -> " & tentenNo.ToString)

        tentenNo = numbersOnly(tentenNo)

        If tentenNo = Nothing Then
            tentenNo = "0"
        End If

        writeDebug("modMain : fixTenTen : modified tentenNo -> " & tentenNo.ToString)

        Return Val(tentenNo).ToString

    End Function

    ''' <summary>
    ''' Same stripping as fixTenTen with no range check, so "ITU 08" gives "8".
    ''' </summary>
    Public Function fixItuZone(zone As String) As String

        writeDebug("modMain : fixItuZone -> Started")
        writeDebug("modMain : fixItuZone : zone -> " & zone)

        zone = numbersOnly(zone)

        Return Val(zone).ToString
    End Function

    ''' <summary>
    ''' Strips the zone to digits, then turns any zone above 40 into 0, so "CQ 05" gives "5" and
    ''' "45" gives "0". The comparison converts the string to a number.
    ''' </summary>
    Public Function fixCqZone(zone As String) As String

        writeDebug("modMain : fixCqZone -> Started")
        writeDebug("modMain : fixCqZone : zone -> " & zone)

        zone = numbersOnly(zone)

        If zone > 40 Or zone < 0 Then
            zone = 0
        End If

        Return Val(zone).ToString

    End Function

    ''' <summary>
    ''' Removes commas and every character other than a digit or a dot, so "1,500 W" gives "1500"
    ''' and "-5" gives "5", losing the sign. With no As clause the result is Object: the Integer 0
    ''' for blank input, otherwise a string that is "0" when nothing is left.
    ''' </summary>
    Public Function numbersOnly(text As String)

        writeDebug("modMain : numbersOnly -> Started")
        writeDebug("modMain : numbersOnly : text -> " & text)

        ' Whitespace-only text trims to "", which equals Nothing in VB.
        If text.Trim = Nothing Then
            Return 0
        End If

        Try
            'Strip , from numbers
            'Example 10,000
            text = text.Replace(",", "")
            Dim cr As New Regex("[^\d.]")
            Dim result = cr.Replace(text, "")
            writeDebug("modMain : numbersOnly : Result -> " & result)
            writeDebug("modMain : numbersOnly : Checking Length -> " & result.Length)
            If result.Length = 0 Then result = "0"
            writeDebug("modMain : numbersOnly : Final Result -> " & result)
            Return result
        Catch ex As ArgumentException
            writeDebug("modMain : numbersOnly : Error -> " & ex.Message)
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Reports whether iota matches the first comma-separated field of a line in iotashortfile.txt,
    ''' ignoring case and surrounding spaces. Blank lines and lines starting with "#" are skipped.
    ''' If the file is missing, every id is accepted.
    ''' </summary>
    Public Function checkIOTAId(iota As String) As Boolean

        writeDebug("modMain : checkIOTAId : IOTA -> " & iota)

        Dim line As String = Nothing

        If File.Exists(datapath & "\iotashortfile.txt") = False Then
            writeDebug("modMain : checkIOTAId : Warning -> iotashortfile.txt does not exist.  Returning 'true'")
            Return True
        End If

        Dim sr As New StreamReader(datapath & "\iotashortfile.txt")

        Do While sr.Peek <> -1
            line = sr.ReadLine().Trim
            ' AndAlso keeps Substring from running on an empty line.
            If line <> Nothing AndAlso line.Substring(0, 1) <> "#" Then
                Dim iotas As String() = line.Split(",")
                If iota.ToLower.Trim = iotas(0).ToLower.Trim Then
                    writeDebug("modMain : checkIOTAId : " & iota & " -> is valid")
                    Return True
                End If
            End If
        Loop

        writeDebug("modMain : checkIOTAId : " & iota & " -> is not valid")

        Return False

    End Function

    ''' <summary>
    ''' Reads the whole file as text. On failure it puts the exception message into ErrInfo and
    ''' returns the literal "Error". ErrInfo is left as passed on success, so callers can test it to
    ''' tell a failure from content.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String,
       Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As StreamReader

        Try
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try

        Return "Error"

    End Function

    ''' <summary>
    ''' Validates and normalizes a band or a list of bands. Returns the normalized text, "" for
    ''' blank input, or "ERR" when any band is not one of the accepted names.
    ''' </summary>
    Public Function checkBand(thisBand As String)

        writeDebug("modMain : checkBand : Band -> " & thisBand)

        If thisBand.Trim = "" Then
            writeDebug("modMain : checkBand -> thisBand is empty. Returning ''")
            Return ""
        End If

        ' Semicolons, colons and pipes all count as list separators, so "20;40" becomes "20,40".
        thisBand = thisBand.Replace(";", ",").Replace(":", ",").Replace("|", ",")

        If thisBand.Contains(",") Then
            Dim validateAll = True
            ' Each part is checked by a recursive call, but the joined result keeps the parts as
            ' typed plus any added "M". So "20;40" gives "20M,40M" and "20m,hf" stays "20m,hf". An
            ' empty part, as in "20,,40", becomes "M" and fails, which makes the whole list "ERR".
            Dim bands = thisBand.Split(",")
            Dim returnBand As String = Nothing
            For Each band In bands
                ' As for a single band, only a numeric part gets "M", so "20m" and "HF" are
                ' kept as they are.
                If band.Trim = "" OrElse IsNumeric(band) Then
                    band += "M"
                End If
                returnBand += band & ","
                If (checkBand(band) = "ERR") Then
                    validateAll = False
                End If
            Next
            If (Not validateAll) Then
                Return "ERR"
            Else
                Return returnBand.Substring(0, returnBand.Length - 1)
            End If
        End If

        ' The input is matched against these names case-insensitively.
        Dim acceptedBands As String() = {"70CM", "1.25M", "2M", "6M", "10M", "12M", "15M", "17M", "20M", "30M",
            "40M", "60M", "80M", "160M", "HF", "WARC", "HF+6", "VU"}

        Try

            thisBand = thisBand.Trim.ToUpper

            writeDebug("modMain : checkBand -> Check if Band ends in 'M'")

            ' A bare number gets an "M", so "20" becomes "20M" and "1.25" becomes "1.25M".
            If IsNumeric(thisBand) And thisBand.Substring(thisBand.Length - 1, 1) <> "M" Then
                writeDebug("modMain : checkBand : Band Ends in 'M' -> NO - Adding 'M'")
                thisBand = thisBand & "M"
            End If

            For Each band In acceptedBands
                If band.ToLower = thisBand.ToLower Then
                    writeDebug("modMain : checkBand : Valid Band? : YES -> " & thisBand)
                    Return thisBand
                End If
            Next

        Catch ex As Exception
            writeDebug("modMain : checkBand : Error -> " & ex.Message)
        End Try

        writeDebug("modMain : checkBand : Valid Band? : NO -> " & thisBand)

        Return "ERR"

    End Function

    ''' <summary>
    ''' Formats a frequency in MHz for display. With appFormatFreq "khz", values from 1.8 to 450 are
    ''' multiplied by 1000 ("14.074" gives "14074.000") and other values are returned unchanged.
    ''' Otherwise six decimals are shown: "14.074" gives "14.074000", and 0.5 gives ".500000"
    ''' because "#" drops a leading zero. The decimal separator follows the current culture.
    ''' </summary>
    Public Function formatFrequency(thisFreq As String) As String

        writeDebug("modMain : formatFrequency -> Started")
        writeDebug("modMain : formatFrequency : thisFreq -> " & thisFreq)
        writeDebug("modMain : formatFrequency : appFormatFreq -> " & appFormatFreq.ToString)

        Try

            If appFormatFreq = "khz" Then
                If Val(thisFreq) >= 1.8 And Val(thisFreq) <= 450 Then
                    Return (Val(thisFreq) * 1000).ToString("######.000")
                Else
                    Return thisFreq.ToString
                End If
            ElseIf appFormatFreq = "mhz" Then
                Return Val(thisFreq).ToString("#.000000")
            Else
                Return Val(thisFreq).ToString("#.000000")
            End If

        Catch ex As Exception
            writeDebug("modMain : formatFrequency : Error -> " & ex.Message)
            MessageBox.Show(ex.Message, "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Reached only after an error, and returns the input as given.
        Return thisFreq

    End Function

    ''' <summary>
    ''' Builds the status-bar text that names the log program and its file, then shows it on the
    ''' main form. For Ham Radio Deluxe it shows dbName(useDatabase) instead of a file name. Always
    ''' returns True.
    ''' </summary>
    Public Function populateDbStatus()

        ' "0" marks no file. Path.GetFileName then receives Nothing, so the label ends after the
        ' colon.
        If dataFile = "0" Then
            dataFile = Nothing
        End If

        If logProgram = "micro log" Then

            statDatabase = "Micro Log database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "ham radio deluxe" Then

            statDatabase = "Ham Radio Deluxe database: " & dbName(useDatabase)

        ElseIf logProgram = "aclog4" Then

            ' This branch must stay ahead of the StartsWith("aclog") test below, which would also
            ' match "aclog4".
            statDatabase = "ACLog4 database file: " & Path.GetFileName(dataFile)

        ElseIf (logProgram.StartsWith("aclog")) Then

            ' Unlike the = tests, String.StartsWith is case-sensitive, so only a lowercase "aclog"
            ' prefix reaches this branch.
            statDatabase = "ACLog database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "psk express" Then

            statDatabase = "PSK Express database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "dxlab" Then

            statDatabase = "DXLab Database File: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "commcat" Then

            statDatabase = "CommCat database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "cqlog" Then

            statDatabase = "CQLog database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "adif file" Then

            statDatabase = "ADIF File: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "xmlog" Then

            statDatabase = "XMLog database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "log4om" Then

            statDatabase = "Log4OM database file: " & Path.GetFileName(dataFile)

        ElseIf logProgram = "dxbase" Then

            statDatabase = "DXBase database file: " & Path.GetFileName(dataFile)

        Else

            statDatabase = "Database file: " & Path.GetFileName(dataFile)

        End If

        frmMain.statusDatabase.Text = statDatabase

        Return True

    End Function

    ''' <summary>
    ''' Counts the occurrences of ch, so "14.074.000" with "." gives 2.
    ''' </summary>
    Public Function countCharacters(value As String, ch As Char) As Integer

        writeDebug("modMain : countCharacters -> Started")

        Dim num As Integer = 0
        For Each c In value
            If c = ch Then
                num = num + 1
            End If
        Next
        Return num

    End Function

    Public Function checkInternet() As Boolean

        writeDebug("modMain : checkInternet -> Started")

        ' IsAvailable only reports that a network connection is up, and the DNS lookup of the
        ' "url Internet Check" host confirms names resolve. No connection to the host is opened,
        ' and any lookup failure returns False.
        If My.Computer.Network.IsAvailable Then

            writeDebug("modMain : checkInternet : Network is available -> YES")

            Try
                writeDebug("modMain : checkInternet : Connecting to " & urlInternetCheck)
                ' New Uri needs an absolute address in urlInternetCheck. A malformed one throws
                ' and is caught as a failure.
                Dns.GetHostEntry(New Uri(urlInternetCheck).Host)
                writeDebug("modMain : checkInternet : Connecting to " & urlInternetCheck & " -> SUCCESS")
                Return True
            Catch
                writeDebug("modMain : checkInternet : Connecting to " & urlInternetCheck & " -> FAIL")
                Return False
            End Try

        Else

            writeDebug("modMain : checkInternet : Network is available -> NO")
            Return False

        End If

    End Function

    ''' <summary>
    ''' Returns the first run of five digits in the text, so "IL 627041234" gives "62704". With no
    ''' such run it returns "", because Regex.Match never returns Nothing and a failed match has an
    ''' empty Value.
    ''' </summary>
    Public Function extractZip(theString As String)

        writeDebug("modMain : extractZip -> Started")
        writeDebug("modMain : extractZip : String -> " & theString)

        Dim postalcode = ""

        Dim postalCodeMatch = Regex.Match(theString, "(\d{5})")

        If postalCodeMatch IsNot Nothing Then
            postalcode = postalCodeMatch.Value
        End If

        writeDebug("modMain : extractZip : postalCode -> " & postalcode)

        Return postalcode

    End Function

    ''' <summary>
    ''' Reports whether any digit appears at least twice in theZip. The digits go into a six-slot
    ''' array, which is sorted so equal digits sit side by side and then joined again. "12321"
    ''' becomes "11223", which contains "11", so the result is True, while "12345" gives False.
    ''' Non-digit characters count as 0 through Val, and the input must be at most six characters
    ''' long.
    ''' </summary>
    Public Function HRNcheckZipPair(theZip As String) As Boolean

        Dim a As Int16 = 0
        Dim test(5) As String

        For a = 0 To theZip.Length - 1
            test(a) = Val(theZip.Substring(a, 1))
        Next

        ' Unfilled slots stay Nothing, which sorts first and joins as an empty string, so a
        ' five-digit zip still works.
        Array.Sort(test)

        theZip = Nothing

        For a = 0 To test.Length - 1
            theZip += test(a)
        Next

        If theZip.Contains("00") Or
           theZip.Contains("11") Or
           theZip.Contains("22") Or
           theZip.Contains("33") Or
           theZip.Contains("44") Or
           theZip.Contains("55") Or
           theZip.Contains("66") Or
           theZip.Contains("77") Or
           theZip.Contains("88") Or
           theZip.Contains("99") Then
            Return True
        End If

        Return False

    End Function

End Module
