' Stand-in for the Microsoft Access ODBC driver (System.Data.Odbc), compiled into the exe: a
' "Driver={Microsoft Access Driver (*.mdb)};DBQ=" file is an SQLite file here, and a "DSN="
' connection goes on to Mono's own System.Data.Odbc. See JetStandIn.vb.
Namespace Global.System.Data.Odbc
    Public Class OdbcConnection
        Inherits Global.Award_Tracker.JetStandIn.Connection

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub
    End Class

    Public Class OdbcCommand
        Inherits Global.Award_Tracker.JetStandIn.Command

        Public Sub New(ByVal cmdText As String, ByVal connection As OdbcConnection)
            CommandText = cmdText
            Conn = connection
        End Sub

        Public Function ExecuteReader() As OdbcDataReader
            Return New OdbcDataReader(Me)
        End Function
    End Class

    Public Class OdbcDataReader
        Inherits Global.Award_Tracker.JetStandIn.Reader

        Friend Sub New(ByVal command As OdbcCommand)
            MyBase.New(command)
        End Sub
    End Class
End Namespace
