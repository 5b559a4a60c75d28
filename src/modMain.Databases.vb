' Finds and opens the databases used to track awards, and counts or searches their records.
' LoadDatabases reads the logbook's XML list into parallel module-level arrays. Connect_Database
' opens two shared connections: odbcConn to a temporary Access copy of the log, and usedConn to
' the award tracker's own database. compactDatabase rebuilds that temporary copy, which requires
' odbcConn to be closed first and then calls Connect_Database to reopen both. The count and search
' functions read through these shared connections, so Connect_Database must have run before any of
' them.
Option Compare Text

Imports System.Xml
Imports System.IO
Imports Microsoft.VisualBasic.Interaction
Imports System.Reflection
Imports System.Data.SQLite
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices

Partial Module modMain

    ''' <summary>
    ''' Checks that a file can be opened for reading, showing the error text and returning False if
    ''' not. The path is split and rebuilt with backslashes turned into forward slashes, so
    ''' "C:\x\a.ini" is tried as "C:/x/a.ini".
    ''' </summary>
    Function findINI(filename As String) As Boolean
        writeDebug("modMain : findINI -> Started", True)

        Dim fName As String

        fName = Path.GetFileName(filename)
        filename = Path.GetDirectoryName(filename)
        filename = Path.Combine(filename, fName).Replace("\", "/")

        writeDebug("modMain : findINI : filename -> " & filename, True)

        Try
            ' The reader is opened and disposed at once; only whether the open throws matters.
            Using reader As New StreamReader(filename)
            End Using

            Return True
        Catch e As Exception
            writeDebug("modMain : findINI : Error -> " & e.Message, True)
            MsgBox(e.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills dbName, dbDSN, dbUID and dbPass with one entry per Database node, in document order,
    ''' starting at index 0.
    ''' </summary>
    Sub LoadDatabases()
        Dim xmlHRD As XmlDocument
        Dim xmlDBList As XmlNodeList
        Dim xmlNode As XmlNode
        Dim dbCount As Integer

        Try
            ' Starts at -1 so the increment at the top of the loop gives the first node index 0.
            dbCount = -1

            xmlHRD = New XmlDocument

            ' The first folder is checked before the second, so if both hold the file, the first
            ' one is loaded.
            If File.Exists(appData & "\Simon Brown, HB9DRV\HRD Logbook\LogbookDatabases.xml") Then
                xmlHRD.Load(appData & "\Simon Brown, HB9DRV\HRD Logbook\LogbookDatabases.xml")
            ElseIf File.Exists(appData & "\HRDLLC\HRD Logbook\LogbookDatabases.xml") Then
                xmlHRD.Load(appData & "\HRDLLC\HRD Logbook\LogbookDatabases.xml")
            Else
                writeDebug("modMain : LoadDatabases : Found valid HRD LogbookDatabases.xml file -> NO", True)
                MessageBox.Show("Ham Radio Deluxe database file not found.", "Award Tracker - Error", MessageBoxButtons.OK)
                ' With no file, the arrays are left as they were.
                Return
            End If

            xmlDBList = xmlHRD.SelectNodes("/HRD/Database")

            For Each xmlNode In xmlDBList
                dbCount = dbCount + 1

                ' GetNamedItem returns Nothing for an absent attribute, so a node missing any of
                ' the four attributes raises an error. The Catch below then ends the loop, and
                ' entries stored before it are kept.
                dbName(dbCount) = xmlNode.Attributes.GetNamedItem("Title").Value
                dbDSN(dbCount) = xmlNode.Attributes.GetNamedItem("DSN").Value
                dbUID(dbCount) = xmlNode.Attributes.GetNamedItem("Username").Value
                dbPass(dbCount) = xmlNode.Attributes.GetNamedItem("Password").Value
            Next
        Catch ex As Exception
            MessageBox.Show("Unable to load Ham Radio Deluxe databases" & vbNewLine & ex.Message, "Award Tracker - Error", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Opens both shared connections in two separate Try blocks, so a failure on the temporary
    ''' database still lets the award tracker database be opened. Each failure is logged and shown
    ''' to the user but not passed back to the caller.
    ''' </summary>
    Sub Connect_Database()
        writeDebug("modMain : Connect_Database -> Started", True)

        ' Set before any connection attempt. The first Catch replaces it with an error text.
        statDatabase = "Disconnected"

        'Connect to tempdb
        writeDebug("modMain: Connect_Database: Connection to " & datapath & "temp.mdb", True)

        Try
            Dim strConnect As String = Nothing

            'Database used for this script is freshly copied database from HRD
            strConnect = "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & datapath & "tempdb.mdb;"
            populateDbStatus()

            odbcConn = New Odbc.OdbcConnection(strConnect)
            odbcConn.Open()
            writeDebug("modMain: Connect Database: Connected to tempdb.mdb.", True)
        Catch ex As Exception
            writeDebug("modMain: Connect_Database: Error -> " & ex.Message, True)

            statDatabase = "Database Connection Error!"

            MessageBox.Show("Database Connection Error" & vbNewLine & ex.Message, "Award Tracker - Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' A closed or missing connection here does not stop this block.
        Try
            'Connect to award tracker database
            Dim usedStr As String

            writeDebug("modMain: Connect_Database: Connect to award tracker database", True)

            usedStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & datapath & "\awardtracker.mdb;"

            ' Closes any connection left from an earlier call before replacing it, for instance
            ' when compactDatabase calls this again.
            If usedConn IsNot Nothing Then usedConn.Close()
            usedConn = New OleDb.OleDbConnection(usedStr)
            usedConn.Open()
            writeDebug("modMain: Connect_Database: Connected to award tracker database", True)
        Catch ex As Exception
            writeDebug("modMain: Connect_Database: Error connecting to award tracker datbase! -> " & ex.Message, True)

            MessageBox.Show("Database connection error." + vbNewLine + ex.Message, "Award Tracker - Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        writeDebug("modMain : Connect_Database -> Finished", True)
    End Sub
    ''' <summary>
    ''' Returns the result of compactDatabase unchanged.
    ''' </summary>
    Public Function emptyTempDatabase() As Boolean
        writeDebug("modMain : emptyTempDatabase -> Started", True)

        writeDebug("modMain : emptyTempDatabase : Execute -> compactDatabase", True)
        If compactDatabase() = False Then Return False

        Return True
    End Function
    ''' <summary>
    ''' Rebuilds the temporary database in three steps: close, delete, compact. The first step that
    ''' fails shows its error and returns False, which skips the later steps and the reconnect at
    ''' the end. A False result can leave odbcConn closed, or the temporary file missing.
    ''' </summary>
    Public Function compactDatabase() As Boolean
        Try
            writeDebug("modMain : compactDatabase -> Started", True)

            'Step 1. Close database connection
            writeDebug("modMain : compactDatabase -> Close ODBC Connection", True)
            ' The connection must be closed first, because an open connection keeps the .mdb file
            ' in use, and the delete below would then fail. If odbcConn was never created, this
            ' throws and the function returns False.
            odbcConn.Close()
        Catch ex As Exception
            writeDebug("modMain : compactDatabase : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Step 2. Delete the current temp database
        Try
            writeDebug("modMain : compactDatabase -> Delete current temporary database", True)

            ' JRO's CompactDatabase fails when the destination file already exists, so the old
            ' copy must be removed first.
            If File.Exists(datapath & "tempdb.mdb") Then
                File.Delete(datapath & "tempdb.mdb")
            End If
        Catch ex As Exception
            writeDebug("modMain : compactDatabase : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        'Step 3. Compact database
        Try
            Dim je As JRO.JetEngine

            writeDebug("modMain : compactDatabase -> Begin compacting database", True)

            je = New JRO.JetEngine

            ' Compacts appPath's tempdb.db into a new tempdb.mdb under datapath. Engine Type 5
            ' asks for the Jet 4.0 file format.
            je.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source= " & appPath & "tempdb.db",
                               "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & datapath & "tempdb.mdb;" &
                               "Jet OLEDB:Engine Type=5")
        Catch ex As Exception
            writeDebug("modMain : compactDatabase : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' Reopens both connections against the fresh file.
        Connect_Database()

        Return True
    End Function
    ''' <summary>
    ''' Counts rows in contacts through odbcConn. With TenTen set, only rows whose COL_TEN_TEN is
    ''' above 0 are counted. The text from the reader goes through Val into a Double, so "1234"
    ''' gives 1234. The function has no declared type, so the caller receives it as an Object.
    ''' </summary>
    Public Function countRecords(Optional TenTen As Boolean = False)
        Dim sqlstr As String
        Dim strData As String
        Dim retVal As Double

        sqlstr = Nothing
        strData = Nothing

        sqlstr = "SELECT COUNT(*) as recCount FROM contacts"

        'Add tenten
        If TenTen = True Then sqlstr = sqlstr + " WHERE COL_TEN_TEN > 0"

        Dim dbCmd As New Odbc.OdbcCommand(sqlstr, odbcConn)
        Dim dbReader As Odbc.OdbcDataReader = dbCmd.ExecuteReader()

        ' COUNT(*) always yields one row, so a single Read is enough.
        dbReader.Read()
        strData = dbReader.Item("recCount").ToString()

        dbReader.Close()

        retVal = Val(strData)

        Return retVal
    End Function
    ''' <summary>
    ''' Maps an award code to its *_used table and returns that table's row count. Under Option
    ''' Compare Text the code matches regardless of case. An unmatched code leaves dbstr as Nothing,
    ''' so the command fails in the Try below. That failure, like any other, is swallowed and the
    ''' result stays at its default of 0.
    ''' </summary>
    Public Function countUsed(award As String) As Integer
        Dim dbstr As String
        Dim strData As String

        dbstr = Nothing

        If award = "BAR" Then
            dbstr = "SELECT COUNT(*) as recCount FROM bar_used"
        ElseIf award = "COUNTY" Then
            dbstr = "SELECT COUNT(*) as recCount FROM cnty_used"
        ElseIf award = "COUNTRY" Then
            dbstr = "SELECT COUNT(*) as recCount FROM country_used"
        ElseIf award = "CW" Then
            dbstr = "SELECT COUNT(*) as recCount FROM cw_used"
        ElseIf award = "DIGITAL" Then
            dbstr = "SELECT COUNT(*) as recCount FROM digital_used"
        ElseIf award = "WPX" Then
            dbstr = "SELECT COUNT(*) as recCount FROM wpx_used"
        ElseIf award = "VPBAR" Then
            dbstr = "SELECT COUNT(*) as recCount FROM vp_used"
        ElseIf award = "MOBILE" Then
            dbstr = "SELECT COUNT(*) as recCount FROM mobile_used"
        ElseIf award = "AAC" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM aac_used"
        End If

        Try
            Dim dbCmd As New OleDb.OleDbCommand(dbstr, usedConn)
            Dim dbReader As OleDb.OleDbDataReader = dbCmd.ExecuteReader()

            dbReader.Read()
            countUsed = CInt(Val(dbReader.Item("recCount").ToString))
            dbReader.Close()
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns True when the award's *_used table already holds at least one row whose key column
    ''' equals field1. An unknown award code returns False without querying. Unlike countUsed, this
    ''' function does not catch database errors, so they reach the caller.
    ''' </summary>
    Public Function SearchUsed(award As String, field1 As String, Optional field2 As String = Nothing) As Boolean
        Dim dbstr As String
        Dim strData As String

        dbstr = Nothing

        If award = "BAR" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM bar_used WHERE COL_TEN_TEN = ?"
        ElseIf award = "CNTY" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM cnty_used WHERE COL_CNTY = ?"
        ElseIf award = "COUNTRY" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM country_used WHERE COL_COUNTRY = ?"
        ElseIf award = "CW" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM cw_used WHERE COL_TEN_TEN = ?"
        ElseIf award = "DIGITAL" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM digital_used WHERE COL_TEN_TEN = ?"
        ElseIf award = "WPX" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM wpx_used WHERE COL_PFX = ?"
        ElseIf award = "VPBAR" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM vp_used WHERE COL_TEN_TEN_VP = ?"
        ElseIf award = "MOBILE" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM mobile_used WHERE COL_TEN_TEN = ?"
        ElseIf award = "AAC" Then
            dbstr = "SELECT COUNT(*) AS recCount FROM aac_used WHERE col_call = ?"
        Else
            Return False
        End If

        Dim dbCmd As New OleDb.OleDbCommand(dbstr, usedConn)
        ' Every query built above ends in a placeholder, so exactly one value is bound. OleDb
        ' binds ? placeholders by position, so the "@field1" name does not matter. A Nothing
        ' field1 is sent as an empty string.
        If dbstr.EndsWith("?") Then dbCmd.Parameters.AddWithValue("@field1", If(field1, ""))
        Dim dbReader As OleDb.OleDbDataReader = dbCmd.ExecuteReader()

        dbReader.Read()

        ' The count goes through Val, so "3" gives 3 and returns True, while "0" returns False.
        ' Both branches close the reader before returning.
        If Val(dbReader.Item("recCount").ToString.Trim) > 0 Then
            dbReader.Close()
            Return True
        Else
            dbReader.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Turns a US state name into its two-letter code, ignoring case; any other input returns
    ''' "ERROR". For example, "new york" upper-cases to "NEW YORK" and gives "NY". Several two-word
    ''' names are also accepted without the space, so "NEWYORK" gives "NY" too. "WESTVIRGINIA" gives
    ''' "ERROR", since only the spaced form is listed. A Nothing input throws at the first ToUpper
    ''' call.
    ''' </summary>
    Public Function stateAbbr(strInput As String)
        Dim retVal As String

        'Convert state text to abbreviation

        If strInput.ToUpper = "ALABAMA" Then
            strInput = "AL"
        ElseIf strInput.ToUpper = "ALASKA" Then
            strInput = "AK"
        ElseIf strInput.ToUpper = "ARIZONA" Then
            strInput = "AZ"
        ElseIf strInput.ToUpper = "ARKANSAS" Then
            strInput = "AR"
        ElseIf strInput.ToUpper = "CALIFORNIA" Then
            strInput = "CA"
        ElseIf strInput.ToUpper = "COLORADO" Then
            strInput = "CO"
        ElseIf strInput.ToUpper = "CONNECTICUT" Then
            strInput = "CT"
        ElseIf strInput.ToUpper = "DELAWARE" Or strInput.ToUpper = "DELEWARE" Then
            strInput = "DE"
        ElseIf strInput.ToUpper = "FLORIDA" Then
            strInput = "FL"
        ElseIf strInput.ToUpper = "GEORGIA" Then
            strInput = "GA"
        ElseIf strInput.ToUpper = "HAWAII" Then
            strInput = "HI"
        ElseIf strInput.ToUpper = "IDAHO" Then
            strInput = "ID"
        ElseIf strInput.ToUpper = "ILLINOIS" Then
            strInput = "IL"
        ElseIf strInput.ToUpper = "INDIANA" Then
            strInput = "IN"
        ElseIf strInput.ToUpper = "IOWA" Then
            strInput = "IA"
        ElseIf strInput.ToUpper = "KANSAS" Then
            strInput = "KS"
        ElseIf strInput.ToUpper = "KENTUCKY" Then
            strInput = "KY"
        ElseIf strInput.ToUpper = "LOUISIANA" Then
            strInput = "LA"
        ElseIf strInput.ToUpper = "MAINE" Then
            strInput = "ME"
        ElseIf strInput.ToUpper = "MARYLAND" Then
            strInput = "MD"
        ElseIf strInput.ToUpper = "MASSACHUSETTS" Then
            strInput = "MA"
        ElseIf strInput.ToUpper = "MICHIGAN" Then
            strInput = "MI"
        ElseIf strInput.ToUpper = "MINNESOTA" Then
            strInput = "MN"
        ElseIf strInput.ToUpper = "MISSISSIPPI" Then
            strInput = "MS"
        ElseIf strInput.ToUpper = "MISSOURI" Then
            strInput = "MO"
        ElseIf strInput.ToUpper = "MONTANA" Then
            strInput = "MT"
        ElseIf strInput.ToUpper = "NEBRASKA" Then
            strInput = "NE"
        ElseIf strInput.ToUpper = "NEVADA" Then
            strInput = "NV"
        ElseIf strInput.ToUpper = "NEW HAMPSHIRE" Or strInput.ToUpper = "NEWHAMPSHIRE" Then
            strInput = "NH"
        ElseIf strInput.ToUpper = "NEW JERSEY" Or strInput.ToUpper = "NEWJERSEY" Then
            strInput = "NJ"
        ElseIf strInput.ToUpper = "NEW MEXICO" Or strInput.ToUpper = "NEWMEXICO" Then
            strInput = "NM"
        ElseIf strInput.ToUpper = "NEW YORK" Or strInput.ToUpper = "NEWYORK" Then
            strInput = "NY"
        ElseIf strInput.ToUpper = "NORTH CAROLINA" Or strInput.ToUpper = "NORTHCAROLINA" Then
            strInput = "NC"
        ElseIf strInput.ToUpper = "NORTH DAKOTA" Or strInput.ToUpper = "NORTHDAKOTA" Then
            strInput = "ND"
        ElseIf strInput.ToUpper = "OHIO" Then
            strInput = "OH"
        ElseIf strInput.ToUpper = "OKLAHOMA" Then
            strInput = "OK"
        ElseIf strInput.ToUpper = "OREGON" Then
            strInput = "OR"
        ElseIf strInput.ToUpper = "PENNSYLVANIA" Then
            strInput = "PA"
        ElseIf strInput.ToUpper = "RHODE ISLAND" Or strInput.ToUpper = "RHODEISLAND" Then
            strInput = "RI"
        ElseIf strInput.ToUpper = "SOUTH CAROLINA" Or strInput.ToUpper = "SOUTHCAROLINA" Then
            strInput = "SC"
        ElseIf strInput.ToUpper = "SOUTH DAKOTA" Or strInput.ToUpper = "SOUTHDAKOTA" Then
            strInput = "SD"
        ElseIf strInput.ToUpper = "TENNESSEE" Then
            strInput = "TN"
        ElseIf strInput.ToUpper = "TEXAS" Then
            strInput = "TX"
        ElseIf strInput.ToUpper = "UTAH" Then
            strInput = "UT"
        ElseIf strInput.ToUpper = "VERMONT" Then
            strInput = "VT"
        ElseIf strInput.ToUpper = "VIRGINIA" Then
            strInput = "VA"
        ElseIf strInput.ToUpper = "WASHINGTON" Then
            strInput = "WA"
        ElseIf strInput.ToUpper = "WEST VIRGINIA" Then
            strInput = "WV"
        ElseIf strInput.ToUpper = "WISCONSIN" Then
            strInput = "WI"
        ElseIf strInput.ToUpper = "WYOMING" Then
            strInput = "WY"
        Else
            strInput = "ERROR"
        End If

        retVal = strInput

        stateAbbr = retVal
    End Function
End Module
