' Stand-in for the Microsoft Access ODBC driver and the Jet 4.0 OLE DB provider, the part that
' OleDb.vb and Odbc.vb share. An Access (.mdb) file is an SQLite file on these machines, opened
' through System.Data.SQLite; the Jet SQL that SQLite rejects (TOP n, #date# literals,
' DELETE * FROM, AUTOINCREMENT columns, positional ? parameters) is rewritten before it runs.
' A DSN= connection is handed on to Mono's own System.Data.Odbc (unixODBC). A Visual FoxPro
' connection (Provider=VFPOLEDB, Data Source=a folder) reads the folder's .dbf tables into an
' in-memory SQLite database.
Option Compare Binary

Imports System.Data
Imports System.Data.Common
Imports System.Collections.Generic
Imports System.Text
Imports System.Text.RegularExpressions

Namespace JetStandIn

    Public Module JetSql
        ''' <summary>The value of one key of a connection string, or Nothing.</summary>
        Public Function KeyOf(ByVal connectionString As String, ByVal key As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(eq + 1).Trim()
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>The database file that an Access connection string names, as a path of this machine.</summary>
        Public Function FileOf(ByVal connectionString As String) As String
            Dim f As String = If(KeyOf(connectionString, "DBQ"), KeyOf(connectionString, "Data Source"))
            Return NativePath(f)
        End Function

        Public Function NativePath(ByVal p As String) As String
            If IO.Path.DirectorySeparatorChar = "\"c Then Return p
            ' Under Mono the program's own folder comes from a code base such as "file:/opt/at".
            If p.StartsWith("file:") Then p = p.Substring(5)
            p = p.Replace("\", "/")
            Do While p.Contains("//")
                p = p.Replace("//", "/")
            Loop
            Return p
        End Function

        ''' <summary>Jet SQL made SQLite's; each ? outside a quoted string becomes @p1, @p2, ...</summary>
        Public Function Rewrite(ByVal sql As String) As String
            Dim sb As New StringBuilder()
            Dim n As Integer = 0
            Dim i As Integer = 0
            Do While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c Then
                    Dim j As Integer = sql.IndexOf("'"c, i + 1)
                    Do While j > 0 AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = "'"c
                        j = sql.IndexOf("'"c, j + 2)
                    Loop
                    If j < 0 Then j = sql.Length - 1
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                    Continue Do
                ElseIf c = "?"c Then
                    n += 1
                    sb.Append("@p" & n)
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    sb.Append("'" & sql.Substring(i + 1, j - i - 1) & "'")
                    i = j
                Else
                    sb.Append(c)
                End If
                i += 1
            Loop
            Dim s As String = sb.ToString()
            s = Regex.Replace(s, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bAUTOINCREMENT\b", "INTEGER", RegexOptions.IgnoreCase)
            Dim top As Match = Regex.Match(s, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If top.Success Then
                s = top.Groups(1).Value & s.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & top.Groups(2).Value
            End If
            Return s
        End Function
    End Module

    ''' <summary>Visual FoxPro (dBase) tables: each .dbf file of a folder becomes a table of its name.</summary>
    Public Module Dbf
        Public Sub LoadFolder(ByVal conn As DbConnection, ByVal folder As String)
            If Not IO.Directory.Exists(folder) Then Throw New IO.DirectoryNotFoundException("Invalid path or file name: '" & folder & "'.")
            For Each f As String In IO.Directory.GetFiles(folder)
                If IO.Path.GetExtension(f).Equals(".dbf", StringComparison.OrdinalIgnoreCase) Then LoadTable(conn, f)
            Next
        End Sub

        ''' <summary>Header: record count at 4, header and record length at 8 and 10, then 32-byte field descriptors up to 0x0D.</summary>
        Private Sub LoadTable(ByVal conn As DbConnection, ByVal file As String)
            Dim b As Byte() = IO.File.ReadAllBytes(file)
            Dim count As Integer = BitConverter.ToInt32(b, 4)
            Dim headerLength As Integer = BitConverter.ToInt16(b, 8)
            Dim recordLength As Integer = BitConverter.ToInt16(b, 10)
            Dim names As New List(Of String), types As New List(Of Char), starts As New List(Of Integer), lengths As New List(Of Integer)
            Dim start As Integer = 1
            For pos As Integer = 32 To headerLength - 32 Step 32
                If b(pos) = &HD Then Exit For
                names.Add(Encoding.ASCII.GetString(b, pos, 11).Split(ChrW(0))(0))
                types.Add(ChrW(b(pos + 11)))
                starts.Add(start)
                lengths.Add(b(pos + 16))
                start += b(pos + 16)
            Next
            Dim columns As New List(Of String)
            For i As Integer = 0 To names.Count - 1
                columns.Add("[" & names(i) & "] " & If("NFB".Contains(types(i)), "REAL", If("DT".Contains(types(i)), "DATETIME", If(types(i) = "I"c, "INTEGER", "TEXT"))))
            Next
            Dim table As String = IO.Path.GetFileNameWithoutExtension(file)
            Using cmd As DbCommand = conn.CreateCommand()
                cmd.CommandText = "CREATE TABLE [" & table & "] (" & String.Join(", ", columns) & ")"
                cmd.ExecuteNonQuery()
                cmd.CommandText = "INSERT INTO [" & table & "] VALUES (" & String.Join(", ", names.Select(Function(n, i) "@p" & i)) & ")"
                For r As Integer = 0 To count - 1
                    Dim rec As Integer = headerLength + r * recordLength
                    If b(rec) = AscW("*"c) Then Continue For
                    cmd.Parameters.Clear()
                    For i As Integer = 0 To names.Count - 1
                        Dim p As DbParameter = cmd.CreateParameter()
                        p.ParameterName = "@p" & i
                        p.Value = FieldValue(b, rec + starts(i), lengths(i), types(i))
                        cmd.Parameters.Add(p)
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
        End Sub

        ''' <summary>As the FoxPro provider gives it: text right-trimmed, an empty number 0, an empty date 1899-12-30.</summary>
        Private Function FieldValue(ByVal b As Byte(), ByVal at As Integer, ByVal length As Integer, ByVal type As Char) As Object
            Dim text As String = Encoding.GetEncoding(28591).GetString(b, at, length)
            Select Case type
                Case "N"c, "F"c
                    Return If(text.Trim() = "", 0.0, Double.Parse(text.Trim(), Globalization.CultureInfo.InvariantCulture))
                Case "D"c
                    Return If(text.Trim() = "", New DateTime(1899, 12, 30), DateTime.ParseExact(text, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture))
                Case "T"c
                    Dim day As Integer = BitConverter.ToInt32(b, at)
                    Return If(day = 0 OrElse text.Trim() = "", New DateTime(1899, 12, 30), New DateTime(2000, 1, 1).AddDays(day - 2451545).AddMilliseconds(BitConverter.ToInt32(b, at + 4)))
                Case "L"c
                    Return "TtYy".Contains(text)
                Case "I"c
                    Return BitConverter.ToInt32(b, at)
                Case Else
                    Return text.TrimEnd()
            End Select
        End Function
    End Module

    Public Class Connection
        Public Property ConnectionString As String
        Friend Inner As DbConnection
        Friend IsSQLite As Boolean

        ''' <summary>
        ''' Calling Open again on an open connection replaces Inner with a new connection. An open
        ''' OleDbConnection would throw InvalidOperationException instead.
        ''' </summary>
        Public Sub Open()
            Dim dsn As String = KeyOf(ConnectionString, "DSN")
            If dsn IsNot Nothing Then
                Dim t As Type = Type.GetType("System.Data.Odbc.OdbcConnection, System.Data, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089", True)
                Inner = CType(Activator.CreateInstance(t, ConnectionString), DbConnection)
            ElseIf String.Equals(KeyOf(ConnectionString, "Provider"), "VFPOLEDB", StringComparison.OrdinalIgnoreCase) Then
                Inner = New SQLite.SQLiteConnection("Data Source=:memory:")
                Inner.Open()
                IsSQLite = True
                Dbf.LoadFolder(Inner, NativePath(KeyOf(ConnectionString, "Data Source")))
                Return
            Else
                Dim f As String = FileOf(ConnectionString)
                ' A missing file raises FileNotFoundException here, while the Jet provider raises
                ' an OleDbException with this message.
                If Not IO.File.Exists(f) Then Throw New IO.FileNotFoundException("Could not find file '" & f & "'.", f)
                Inner = New SQLite.SQLiteConnection("Data Source=" & f)
                IsSQLite = True
            End If
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then
                Inner.Dispose()
                Inner = Nothing
            End If
        End Sub

        ''' <summary>The "Tables" collection: one row a table, restricted by name (restrictions(2)).</summary>
        Public Function GetSchema(ByVal collectionName As String, ByVal restrictions As String()) As DataTable
            ' Here collectionName only names the returned DataTable, so every collection name
            ' gives the table list, with just TABLE_NAME and TABLE_TYPE columns. The OLE DB
            ' provider's "Tables" collection has more columns and also lists views and system
            ' tables.
            Dim dt As New DataTable(collectionName)
            dt.Columns.Add("TABLE_NAME")
            dt.Columns.Add("TABLE_TYPE")
            Using cmd As DbCommand = Inner.CreateCommand()
                cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table'"
                Using r As DbDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim name As String = r.GetString(0)
                        If restrictions Is Nothing OrElse restrictions.Length < 3 OrElse restrictions(2) Is Nothing OrElse
                           String.Equals(restrictions(2), name, StringComparison.OrdinalIgnoreCase) Then
                            dt.Rows.Add(name, "TABLE")
                        End If
                    End While
                End Using
            End Using
            Return dt
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' AddWithValue keeps only the value, in call order, and returns that value.
        ''' OleDbParameterCollection.AddWithValue returns the new OleDbParameter instead.
        ''' </summary>
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            Values.Add(value)
            Return value
        End Function
    End Class

    Public Class Command
        Implements IDisposable

        Public Property CommandText As String
        Friend Conn As Connection
        Public ReadOnly Property Parameters As New Parameters

        Friend Function Prepare() As DbCommand
            Dim cmd As DbCommand = Conn.Inner.CreateCommand()
            Dim sql As String = Rewrite(CommandText)
            If Not Conn.IsSQLite Then sql = Regex.Replace(sql, "@p\d+", "?")
            cmd.CommandText = sql
            For i As Integer = 0 To Parameters.Values.Count - 1
                Dim p As DbParameter = cmd.CreateParameter()
                If Conn.IsSQLite Then p.ParameterName = "@p" & (i + 1)
                p.Value = If(Parameters.Values(i), DBNull.Value)
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As DbCommand = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Dispose does nothing in this stub, because each Prepare call builds an inner command
        ''' that its caller disposes.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Reader
        Implements IDisposable

        Protected ReadOnly cmd As DbCommand
        Protected ReadOnly r As DbDataReader

        Friend Sub New(ByVal command As Command)
            cmd = command.Prepare()
            r = cmd.ExecuteReader()
        End Sub

        Public Function Read() As Boolean
            Return r.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return r(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return r(i)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return r.FieldCount
            End Get
        End Property

        Public Sub Close()
            r.Close()
            cmd.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace
