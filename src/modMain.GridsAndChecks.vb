' Holds shared helper routines: digit-pattern tests that sort a string's characters so repeats and
' runs become adjacent, a case-insensitive anagram test, input normalisers, fillers that add
' region rows to a DataGridView, a grid column search, lookups in the sota.txt data file, and
' schema upgrades on the open usedConn database. The routines share module state (datapath,
' usedConn, appBrowser, appShowSummary, awdtrkDigitalModes) and log through writeDebug.
' checkATDatabase drives the schema helpers, so usedConn must be open before it runs. Option
' Compare Text makes every = string comparison in this module case-insensitive, but
' String.Contains and Array.Sort are not affected by it.
Option Compare Text

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO

Partial Module modMain

    Public Function HRNcheckZipTwoPair(theZip As String) As Boolean
        '9543 2944 - Kinda second to last digit
        '9455 2499 - First two and last two
        '9221 2662 - First two and last two
        '9443 3336 - First and middle two
        '9665 3200 - First and last, not far off first three
        '9566 3902 - First two and last
        '9556 6500 - All
        '9284 1551
        '9117 7117
        '9577 7298

        Dim y As Short = 0
        Dim c As Short = 0
        Dim counter As Short = 0

        Dim thisString(theZip.Length) As String

        Dim thisNo As String = Nothing

        For y = 0 To theZip.Length - 1
            'for every number in the string
            thisNo = theZip.Substring(y, 1)
            For c = 0 To theZip.Length - 1
                'see if the number is in the string
                If thisNo = theZip.Substring(c, 1) Then
                    counter = counter + 1
                    Exit For
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Reports whether any digit occurs at least three times, in any position, by sorting the
    ''' characters so that equal digits sit side by side.
    ''' </summary>
    Public Function HRNcheckZipThree(theZip As String) As Boolean
        Dim y As Short = 0

        ' Six slots (indexes 0 to 5). Input longer than six characters throws
        ' IndexOutOfRangeException. Shorter input leaves Nothing slots, which Array.Sort puts
        ' first and which add nothing when joined.
        Dim thisTrickyString(5) As String

        'separate and sort the numbers
        For y = 0 To theZip.Length - 1
            ' Val turns each character into a number and the result is stored back as a string, so
            ' any non-digit character counts as the digit 0.
            thisTrickyString(y) = Val(theZip.Substring(y, 1))
        Next y

        Array.Sort(thisTrickyString)

        ' Rejoins the sorted digits. Example: "212392" sorts to 1,2,2,2,3,9, giving "122239",
        ' which contains "222", so the result is True.
        theZip = Nothing
        For y = 0 To thisTrickyString.Length - 1
            theZip = theZip & thisTrickyString(y)
        Next
        'pull together the seperated and sorted numbers

        If theZip.Contains("000") Or theZip.Contains("111") Or
           theZip.Contains("222") Or theZip.Contains("333") Or
           theZip.Contains("444") Or theZip.Contains("555") Or
           theZip.Contains("666") Or theZip.Contains("777") Or
           theZip.Contains("888") Or theZip.Contains("999") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same sort-and-join pipeline as HRNcheckZipThree, but needs four equal digits. Example:
    ''' "727770" gives "027777", which contains "7777", so True. The same six-slot limit applies.
    ''' </summary>
    Public Function HRNcheckZipFour(theZip As String) As Boolean
        Dim y As Short = 0

        Dim thisTrickyString(5) As String

        'separate and sort the numbers
        For y = 0 To theZip.Length - 1
            thisTrickyString(y) = Val(theZip.Substring(y, 1))
        Next y

        Array.Sort(thisTrickyString)

        theZip = Nothing
        For y = 0 To thisTrickyString.Length - 1
            theZip = theZip & thisTrickyString(y)
        Next

        'pull together the seperated and sorted numbers

        If theZip.Contains("0000") Or theZip.Contains("1111") Or
           theZip.Contains("2222") Or theZip.Contains("3333") Or
           theZip.Contains("4444") Or theZip.Contains("5555") Or
           theZip.Contains("6666") Or theZip.Contains("7777") Or
           theZip.Contains("8888") Or theZip.Contains("9999") Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Looks for five consecutive digits after sorting. A repeated digit inside the run breaks it.
    ''' Example: "531429" gives "123459", which contains "12345", so True. "123345" yields neither
    ''' "12345" nor any other five-digit run, so False.
    ''' </summary>
    Public Function HRNcheckZipStrait(theZip As String) As Boolean
        Dim y As Short = 0

        Dim thisTrickyString(5) As String

        'separate and sort the numbers
        For y = 0 To theZip.Length - 1
            thisTrickyString(y) = Val(theZip.Substring(y, 1))
        Next y

        Array.Sort(thisTrickyString)

        theZip = Nothing
        For y = 0 To thisTrickyString.Length - 1
            theZip = theZip & thisTrickyString(y)
        Next
        'pull together the seperated and sorted numbers

        If theZip.Contains("01234") Or theZip.Contains("12345") Or
           theZip.Contains("23456") Or theZip.Contains("34567") Or
           theZip.Contains("45678") Or theZip.Contains("56789") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Treats the two calls as matching when one is a rearrangement of the other's characters.
    ''' Example: "W1AW" and "AW1W" both sort to "1AWW", so True.
    ''' </summary>
    Public Function HRNcheckAlphabetSoup(yourCall As String, theirCall As String) As Boolean
        writeDebug("modMain : HRNcheckAlpabetSoup : yourCall -> " & yourCall & " | theirCall -> " & theirCall, True)
        Dim y As Short = 0

        ' Null arguments throw here. Equal lengths also let the one buffer be reused below,
        ' because every slot is overwritten by the second call's characters.
        If yourCall.Length <> theirCall.Length Then Return False

        Dim thisTrickyString(yourCall.Length - 1) As String

        'Separate and sort your call
        For y = 0 To yourCall.Length - 1
            thisTrickyString(y) = yourCall.Substring(y, 1)
        Next y
        ' Sorting puts both strings into one canonical order, so the character order of the
        ' originals no longer matters.
        Array.Sort(thisTrickyString)
        'Pull together the seperated and sorted 
        yourCall = Nothing
        For y = 0 To thisTrickyString.Length - 1
            yourCall = yourCall & thisTrickyString(y)
        Next

        'Separate and sort their call
        For y = 0 To theirCall.Length - 1
            thisTrickyString(y) = theirCall.Substring(y, 1)
        Next y
        Array.Sort(thisTrickyString)
        'Pull together the seperated and sorted 
        theirCall = Nothing
        For y = 0 To thisTrickyString.Length - 1
            theirCall = theirCall & thisTrickyString(y)
        Next

        writeDebug("modMain : HRNcheckAlpabetSoup : Modified strings : yourCall -> " & yourCall & " | theirCall -> " & theirCall, True)

        ' Option Compare Text makes this equality ignore case, so "w1aw" matches "W1AW".
        If yourCall = theirCall Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns Object. It hands back the original string unless it must become "0". Example: "-5"
    ''' gives "0", "12" stays "12", and "abc" stays "abc" because Val gives 0, which is not below
    ''' zero.
    ''' </summary>
    Public Function checkNumber(number As String)
        'this function is used where the variable is int or short as these can cope with blank.  So just use 0
        writeDebug("modMain : checkNumber -> Started", True)
        writeDebug("modMain : checkNumber : number -> " & number, True)

        ' Under Visual Basic string comparison, comparing with Nothing also matches an empty
        ' string, so "" becomes "0" as well.
        If Val(number) < 0 Or number = Nothing Then number = "0"

        writeDebug("modMain : checkNumber : New Number -> " & number, True)
        Return number
    End Function

    ''' <summary>
    ''' TryParse uses the current culture and signals failure by returning False rather than
    ''' throwing. The parsed value itself is discarded.
    ''' </summary>
    Public Function IsValidDate(dateString As String) As Boolean
        writeDebug("modMain : IsValidDate -> Started", True)
        writeDebug("modMain : IsValidDate : dateString -> " & dateString, True)
        Try
            Dim parsedDate As Date
            Return DateTime.TryParse(dateString, parsedDate)
        Catch err As System.FormatException
            Return False
        End Try
    End Function

    'OK Fine, its not a "CHECK" but it has to be placed here as there's no other suitable file to hold it.

    Public Function addProvinces(thisGrid As DataGridView)
        ' Appends 13 rows with five cells each; only the first cell, the code, is filled. If an
        ' Add fails, rows already added stay, the error is logged, and the function still returns
        ' True.
        writeDebug("modMain : addProvinces -> Started", True)
        writeDebug("modmain : addProvinces : grid -> " & thisGrid.Name.ToString, True)
        Try
            thisGrid.Rows.Add("AB", "", "", "", "")
            thisGrid.Rows.Add("BC", "", "", "", "")
            thisGrid.Rows.Add("MB", "", "", "", "")
            thisGrid.Rows.Add("NB", "", "", "", "")
            thisGrid.Rows.Add("NL", "", "", "", "")
            thisGrid.Rows.Add("NS", "", "", "", "")
            thisGrid.Rows.Add("NT", "", "", "", "")
            thisGrid.Rows.Add("NU", "", "", "", "")
            thisGrid.Rows.Add("ON", "", "", "", "")
            thisGrid.Rows.Add("PE", "", "", "", "")
            thisGrid.Rows.Add("QC", "", "", "", "")
            thisGrid.Rows.Add("SK", "", "", "", "")
            thisGrid.Rows.Add("YT", "", "", "", "")
        Catch ex As Exception
            writeDebug("modMain : addProvinces : Error -> " & ex.Message, True)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same row layout as addProvinces, but adds only ten codes: NT, NU and YT are left out.
    ''' </summary>
    Public Function add070Provinces(thisGrid As DataGridView)
        writeDebug("modMain : addProvinces -> Started", True)
        writeDebug("modmain : addProvinces : grid -> " & thisGrid.Name.ToString, True)
        Try
            thisGrid.Rows.Add("AB", "", "", "", "")
            thisGrid.Rows.Add("BC", "", "", "", "")
            thisGrid.Rows.Add("MB", "", "", "", "")
            thisGrid.Rows.Add("NB", "", "", "", "")
            thisGrid.Rows.Add("NL", "", "", "", "")
            thisGrid.Rows.Add("NS", "", "", "", "")
            thisGrid.Rows.Add("ON", "", "", "", "")
            thisGrid.Rows.Add("PE", "", "", "", "")
            thisGrid.Rows.Add("QC", "", "", "", "")
            thisGrid.Rows.Add("SK", "", "", "", "")
        Catch ex As Exception
            writeDebug("modMain : addProvinces : Error -> " & ex.Message, True)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Appends 50 rows of four cells. When awardName is "070Lower48" (matched case-insensitively),
    ''' AK and HI are skipped, leaving 48 rows. There is no error handling, so a failing Add reaches
    ''' the caller.
    ''' </summary>
    Public Function addStates(thisGrid As DataGridView, Optional ByVal awardName As String = Nothing)
        writeDebug("modMain : addStates -> Started", True)
        writeDebug("modMain : addStates : grid -> " & thisGrid.Name.ToString, True)
        writeDebug("modMain : addStates : awardName -> " & awardName, True)
        If Not awardName = "070Lower48" Then thisGrid.Rows.Add("AK", "", "", "")
        thisGrid.Rows.Add("AL", "", "", "")
        thisGrid.Rows.Add("AR", "", "", "")
        thisGrid.Rows.Add("AZ", "", "", "")
        thisGrid.Rows.Add("CA", "", "", "")
        thisGrid.Rows.Add("CO", "", "", "")
        thisGrid.Rows.Add("CT", "", "", "")
        thisGrid.Rows.Add("DE", "", "", "")
        thisGrid.Rows.Add("FL", "", "", "")
        thisGrid.Rows.Add("GA", "", "", "")
        If Not awardName = "070Lower48" Then thisGrid.Rows.Add("HI", "", "", "")
        thisGrid.Rows.Add("IA", "", "", "")
        thisGrid.Rows.Add("ID", "", "", "")
        thisGrid.Rows.Add("IL", "", "", "")
        thisGrid.Rows.Add("IN", "", "", "")
        thisGrid.Rows.Add("KS", "", "", "")
        thisGrid.Rows.Add("KY", "", "", "")
        thisGrid.Rows.Add("LA", "", "", "")
        thisGrid.Rows.Add("MA", "", "", "")
        thisGrid.Rows.Add("MD", "", "", "")
        thisGrid.Rows.Add("ME", "", "", "")
        thisGrid.Rows.Add("MI", "", "", "")
        thisGrid.Rows.Add("MN", "", "", "")
        thisGrid.Rows.Add("MO", "", "", "")
        thisGrid.Rows.Add("MS", "", "", "")
        thisGrid.Rows.Add("MT", "", "", "")
        thisGrid.Rows.Add("NC", "", "", "")
        thisGrid.Rows.Add("ND", "", "", "")
        thisGrid.Rows.Add("NE", "", "", "")
        thisGrid.Rows.Add("NH", "", "", "")
        thisGrid.Rows.Add("NJ", "", "", "")
        thisGrid.Rows.Add("NM", "", "", "")
        thisGrid.Rows.Add("NV", "", "", "")
        thisGrid.Rows.Add("NY", "", "", "")
        thisGrid.Rows.Add("OH", "", "", "")
        thisGrid.Rows.Add("OK", "", "", "")
        thisGrid.Rows.Add("OR", "", "", "")
        thisGrid.Rows.Add("PA", "", "", "")
        thisGrid.Rows.Add("RI", "", "", "")
        thisGrid.Rows.Add("SC", "", "", "")
        thisGrid.Rows.Add("SD", "", "", "")
        thisGrid.Rows.Add("TN", "", "", "")
        thisGrid.Rows.Add("TX", "", "", "")
        thisGrid.Rows.Add("UT", "", "", "")
        thisGrid.Rows.Add("VA", "", "", "")
        thisGrid.Rows.Add("VT", "", "", "")
        thisGrid.Rows.Add("WA", "", "", "")
        thisGrid.Rows.Add("WI", "", "", "")
        thisGrid.Rows.Add("WV", "", "", "")
        thisGrid.Rows.Add("WY", "", "", "")

        Return True
    End Function

    ''' <summary>
    ''' Adds one four-cell row per line of counties.txt, using the whole trimmed line as the first
    ''' cell. With a state given, only lines whose first two characters match it, ignoring case, are
    ''' added.
    ''' </summary>
    Public Function addCounties(thisGrid As DataGridView, Optional ByVal theState As String = Nothing)
        ''for adding a list of Counties
        writeDebug("modMain : addCounties -> Started", True)
        writeDebug("modMain : addCounties : grid -> " & thisGrid.Name.ToString, True)

        ' A missing file is logged and treated as success, and the grid is left unchanged.
        If Not File.Exists(datapath & "counties.txt") Then
            writeDebug("modMain : addCounties : Error -> " & datapath & "counties.txt does not exist", True)
            Return True
        End If

        Using objReader As New StreamReader(datapath & "counties.txt")
        Dim thisLine As String = Nothing
        Dim countyState As String = Nothing
        Do While objReader.Peek() <> -1
            thisLine = objReader.ReadLine.ToString.Trim
            ' Each non-blank trimmed line must have at least two characters. A shorter line
            ' throws, and nothing here catches it.
            countyState = thisLine.Substring(0, 2)
            ' Nothing, or an empty string under Visual Basic comparison, means no filter, so every
            ' line is added.
            If theState = Nothing Then
                writeDebug("modMain : addCounties : Adding County -> " & thisLine, True)
                thisGrid.Rows.Add(thisLine, "", "", "")
            ElseIf countyState.ToLower = theState.ToLower Then
                writeDebug("modMain : addCounties : Adding County -> " & thisLine, True)
                thisGrid.Rows.Add(thisLine, "", "", "")
            End If
        Loop
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Scans one column top to bottom and returns True on the first cell equal to strData, ignoring
    ''' case and outer spaces.
    ''' </summary>
    Public Function SearchExisting(thisGrid As DataGridView, col As Integer, strData As String) As Boolean
        writeDebug("modMain : SearchExisting -> Started", True)
        writeDebug("modMain : SearchExisting : column -> " & col.ToString, True)
        writeDebug("modMain : SearchExisting : string -> " & strData, True)

        ' Treats "USA" and "United States of America" as "United States", so any of the three
        ' spellings matches any other. Example: "usa " against a cell holding "United States of
        ' America" gives True.
        If strData.ToString.Trim.ToLower = "united states of america" Or strData.ToString.Trim.ToLower = "usa" Then strData = "United States"

        Dim cellData As String = Nothing
        Dim i As Integer = Nothing

        Try
            For i = 0 To thisGrid.Rows.Count - 1
                ' A cell whose Value is Nothing throws here. The catch below ends the scan, so
                ' rows after it are not checked and the result is False.
                cellData = thisGrid.Item(col, i).Value.ToString.Trim.ToLower
                If cellData = "usa" Or cellData = "united states of america" Then cellData = "United States"
                If UCase(cellData).ToString.Trim = UCase(strData).ToString.Trim Then
                    writeDebug("modMain : SearchExisting : Found existingy entry? -> True", True)
                    Return True
                End If
            Next
        Catch ex As Exception
            writeDebug("modMain : SearchExisting : Error -> " & ex.Message, True)
        End Try
        writeDebug("modMain : SearchExisting : Found existing entry? -> False", True)
        Return False
    End Function

    ''' <summary>
    ''' With no sota.txt, every code is accepted (True). Otherwise True only when some line's first
    ''' comma-separated field equals sotaId, ignoring case.
    ''' </summary>
    Public Function checkSOTACode(sotaId As String)
        If Not File.Exists(datapath & "\sota.txt") Then
            Return True
        End If

        Using objReader As New StreamReader(datapath & "\sota.txt")
        Dim sotaCode As String

        Do While objReader.Peek() <> -1
            sotaCode = LCase(objReader.ReadLine.Split(","c)(0))
            If sotaCode = LCase(sotaId) Then
                ' Returning from inside Using still disposes the reader.
                Return True
            End If
        Loop
        End Using

        Return False

    End Function

    ''' <summary>
    ''' Returns Object with mixed types: True when sota.txt is missing, the eleventh field as a
    ''' string for the first matching code, or 0 when no line matches.
    ''' </summary>
    Public Function getSOTAPoints(sotaCode As String)
        If Not File.Exists(datapath & "\sota.txt") Then
            Return True
        End If

        Using objReader As New StreamReader(datapath & "\sota.txt")
        Dim thisData() As String

        Do While objReader.Peek() <> -1
            thisData = objReader.ReadLine.Split(","c)
            If LCase(thisData(0)) = LCase(sotaCode) Then
                ' Index 10 is the eleventh comma field. A matching line with fewer fields throws
                ' IndexOutOfRangeException.
                Return thisData(10)
            End If
        Loop
        End Using

        Return 0

    End Function

    ''' <summary>
    ''' Brings the open database up to the expected schema. It adds the url column to
    ''' search_queries, then creates aac_used if it is absent. Each step checks first, so repeated
    ''' runs change nothing once both exist.
    ''' </summary>
    Public Function checkATDatabase()
        ''To check that the databse being used is up to date with the latest spec
        ''Can also be used to fix issues that may pop up from time to time

        writeDebug("modMain : checkATDatabase -> Started", True)

        'Add the URL field to the search_queries table
        addColumnIfNotExist("search_queries", "url", "TEXT")

        'Check to see if the aac_used table exists and if not create it
        If Not tableExists("aac_used") Then
            writeDebug("modMain : checkATDatabase : Does aac_used table exist? NO -> Creating table", True)
            ' Access SQL: AUTOINCREMENT gives id its own counter, and the key is declared as a
            ' table constraint.
            Dim strSQL = "CREATE TABLE aac_used (id AUTOINCREMENT, col_call TEXT, PRIMARY KEY(id))"
            Dim myComm As New OleDbCommand(strSQL, usedConn)
            myComm.ExecuteNonQuery()
            myComm = Nothing
        Else
            writeDebug("modMain : checkATDatabase : Does aac_used table exist? YES", True)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Finds the table's columns by reading at most one row, then issues ALTER TABLE only when
    ''' columnName is absent. Always returns True.
    ''' </summary>
    Public Function addColumnIfNotExist(tableName As String, columnName As String, columnType As String)
        ''Used to add a Column to tables as required on update if it doesn't exist (field deleted by user or is a new field
        writeDebug("modMain : addColumnIfNotExist -> Started", True)

        Dim dt As DataTable = New DataTable
        Dim strSQL As String = "Select TOP 1 * from " & tableName
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(strSQL, usedConn)

        ' Fill builds the column schema even when the table has no rows. It sits outside the Try,
        ' so a missing table throws to the caller.
        da.Fill(dt)

        Dim index As Integer = dt.Columns.IndexOf(columnName)
        dt.Dispose()

        If index = -1 Then
            writeDebug("modMain : addColumnIfNotExist : Does Column Exist? NO", True)
            'Make it so....
            Try
                ' Names and type are joined straight into the DDL text. An ALTER failure is only
                ' logged.
                Dim thisSQLString As String = "ALTER TABLE " & tableName & " ADD COLUMN " & columnName & " " & columnType
                Dim myComm As New OleDbCommand(thisSQLString, usedConn)
                myComm.ExecuteNonQuery()
                myComm = Nothing
            Catch ex As Exception
                writeDebug("modMain : addColmnIfNotExist : Error -> " & ex.Message, True)
            End Try
        Else
            writeDebug("modMain : addColumnIfNotExist : Does Column Exist? YES", True)
        End If



        Return True
    End Function

    ''' <summary>
    ''' Asks the OLE DB provider's Tables schema for rows matching the name. Any returned row means
    ''' the table exists.
    ''' </summary>
    Public Function tableExists(tableName As String) As Boolean
        ''Used to check that a table exists in the Award_Tracker.db

        Dim arrRestrictions(3) As String
        ' OLE DB Tables restrictions run catalog, schema, table name, table type, so slot 2
        ' filters by name and the Nothing slots match anything.
        arrRestrictions(2) = tableName
        Dim dt As DataTable = usedConn.GetSchema("Tables", arrRestrictions)
        If dt.Rows.Count = 0 Then
            dt.Dispose()
            Return False
        Else
            dt.Dispose()
            Return True
        End If

    End Function

    ''' <summary>
    ''' When appBrowser is "system default" (any case), the URL goes to Process.Start to open in the
    ''' system handler. Otherwise it loads in the default instance of the in-app browser form, which
    ''' is then shown. Always returns True.
    ''' </summary>
    Public Function openWebBrowser(thisURL As String)
        If appBrowser = "system default" Then
            Process.Start(thisURL)
        Else
            My.Forms.frmWebBrowser.textUrl.Text = thisURL
            My.Forms.frmWebBrowser.WebBrowser1.Navigate(thisURL)
            My.Forms.frmWebBrowser.Show()
        End If

        Return True
    End Function

    ''' <summary>
    ''' Turns off the two used-list menu items on the default instance of the main form.
    ''' </summary>
    Public Function disableUsedLists()
        writeDebug("modMain : disableUsedLists -> Started", True)
        My.Forms.frmMain.AACToolStripMenuItem.Enabled = False
        writeDebug("modMain : disableUsedLists : Disable AACToolStripMenuItem -> OK", True)
        My.Forms.frmMain.TenTenUsedToolStripMenuItem.Enabled = False
        writeDebug("modMain : disableUsedLists : Disable TenTenUsedToolStripMenuItem -> OK", True)
        writeDebug("modMain : disableUsedLists -> Complete", True)
        Return True
    End Function

    ''' <summary>
    ''' Appends a blank row, a header row, and a row of required, found and needed counts. When
    ''' appShowSummary is False it adds nothing and returns False.
    ''' </summary>
    Public Function addSummary(thisGrid As DataGridView, thisRequired As String, thisFound As String)

        writeDebug("modMain : addSummary -> Started", True)
        writeDebug("modMain : addSummary : thisRequired -> " & thisRequired, True)
        writeDebug("modMain : addSummary : thisFound -> " & thisFound, True)

        If appShowSummary = False Then Return False
        thisGrid.Rows.Add("", "", "", "", "")
        thisGrid.Rows.Add("Summary", "Required", "Found", "Needed")
        ' Val reads non-numeric text as 0. Example: "10" required and "7" found gives 3, and "10"
        ' with "12" gives -2, which is clamped to 0 below.
        Dim thisNeeded As Integer = CInt(Val(thisRequired) - Val(thisFound))

        writeDebug("modMain : addSummary : thisNeeded -> " & thisNeeded, True)

        If thisNeeded < 0 Then
            writeDebug("modMain : add Summary : Note -> thisNeeded is less than 0 so to 0", True)
            thisNeeded = 0
        End If
        thisGrid.Rows.Add("", thisRequired, thisFound, thisNeeded.ToString)

        writeDebug("modMain : addSummary -> Complete", True)

        Return True

    End Function

    ''' <summary>
    ''' Only direct children are counted. A CheckBox inside a nested panel or group box is not
    ''' counted.
    ''' </summary>
    Public Function countChecked(thisControl As Control)
        'counts the number of checked checkboxes in a container
        Dim checkedCount As Integer = 0
        For Each c As Control In thisControl.Controls
            If TypeOf c Is CheckBox Then
                If CType(c, CheckBox).Checked = True Then checkedCount += 1
            End If
        Next c
        Return checkedCount
    End Function


    ''' <summary>
    ''' Fills awdtrkDigitalModes from index 0 with the first "|" field of each line of
    ''' awdtrk-digital-modes.txt. A missing file is logged and returns True with the array
    ''' untouched.
    ''' </summary>
    Public Function loadDigitalModes()
        ''Used to load the Digital Modes into the program

        writeDebug("modMain : loadDigitalModes -> Started", True)

        Dim thisLine As String = Nothing
        Dim thisDataArray() As String
        Dim thisCount As Integer = 0

        If Not File.Exists(datapath & "awdtrk-digital-modes.txt") Then
            writeDebug("modMain : loadDigitalModes : Error -> awdtrk-digital-modes.txt was not found", True)
            writeDebug("modMain : loadDigitalModes : awdtrk-digital-modes.txt path -> " & datapath & "awdtrk-digital-modes.txt", True)
            Return True
        End If

        Using objReader As New StreamReader(datapath & "awdtrk-digital-modes.txt")

        Do While objReader.Peek() <> -1
            thisLine = objReader.ReadLine
            writeDebug("modMain : loadDigitalModes : thisLine -> " & thisLine, True)
            thisDataArray = thisLine.Split("|"c)
            writeDebug("modMain : loadDigitalModes : current value -> " & thisDataArray(0), True)
            ' The array must have a slot for every line. Extra lines throw
            ' IndexOutOfRangeException, and slots past the last line keep their earlier values.
            awdtrkDigitalModes(thisCount) = thisDataArray(0)
            thisCount += 1
        Loop
        End Using

        writeDebug("modMain : loadDigitalModes -> Complete", True)

        Return True

    End Function

    ''' <summary>
    ''' Returns exactly thisWidth characters, truncating or padding with spaces on the right.
    ''' Example: "ABCDEFG" with 4 gives "ABCD", and "AB" with 4 gives "AB" followed by two spaces.
    ''' </summary>
    Public Function createFixedWidth(thisString As String, thisWidth As Integer) As String
        If thisString.Length > thisWidth Then
            Return thisString.Substring(0, thisWidth)
        Else
            Return thisString.PadRight(thisWidth)
        End If
    End Function

End Module
