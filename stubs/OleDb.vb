' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb), compiled into the exe in place of
' Mono's OleDb, which throws on every call. See JetStandIn.vb.
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Inherits Global.Award_Tracker.JetStandIn.Connection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

    End Class

    Public Class OleDbCommand
        Inherits Global.Award_Tracker.JetStandIn.Command

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Conn = connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Me)
        End Function
    End Class

    Public Class OleDbDataReader
        Inherits Global.Award_Tracker.JetStandIn.Reader

        Friend Sub New(ByVal command As OleDbCommand)
            MyBase.New(command)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly command As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal connection As OleDbConnection)
            command = New OleDbCommand(selectCommandText, connection)
        End Sub

        ''' <summary>
        ''' Unlike DbDataAdapter.Fill, this needs the connection already open and returns the
        ''' table's total row count, not the rows added.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using cmd As Common.DbCommand = command.Prepare()
                Using r As Common.DbDataReader = cmd.ExecuteReader()
                    dataTable.Load(r)
                End Using
            End Using
            Return dataTable.Rows.Count
        End Function
    End Class
End Namespace
