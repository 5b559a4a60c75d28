' Stand-in for the COM library JRO (Microsoft Jet and Replication Objects): on these machines an
' Access file is an SQLite file (see OleDb.vb), so compacting one is copying it through SQLite's VACUUM.
Namespace Global.JRO
    Public Class JetEngine
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Dim src As String = Global.Award_Tracker.JetStandIn.FileOf(SourceConnection)
            Dim dst As String = Global.Award_Tracker.JetStandIn.FileOf(DestConnection)
            If Global.System.IO.File.Exists(dst) Then Throw New Global.System.IO.IOException("Database already exists: " & dst)
            Using conn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & src)
                conn.Open()
                Using cmd As New Global.System.Data.SQLite.SQLiteCommand("VACUUM INTO @dst", conn)
                    cmd.Parameters.AddWithValue("@dst", dst)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class
End Namespace

' Stand-in for the COM library ADOX (ADO Extensions): creates an empty Access database, here an
' empty SQLite file.
Namespace Global.ADOX
    Public Class Catalog
        Public Sub Create(ByVal ConnectString As String)
            Dim dst As String = Global.Award_Tracker.JetStandIn.FileOf(ConnectString)
            Using conn As New Global.System.Data.SQLite.SQLiteConnection("Data Source=" & dst)
                conn.Open()
                Using cmd As New Global.System.Data.SQLite.SQLiteCommand("PRAGMA user_version = 0", conn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class
End Namespace
