Imports System.Runtime.InteropServices

Module modCreateDb
    ' http://msdn.microsoft.com/en-us/library/windows/desktop/ms675567(v=vs.85).aspx
    Public Function CreateAccessDatabase(ByVal DatabaseFullPath As String) As Boolean
        ' ADOX Catalog builds a new, empty Jet database file at the given path using the provider
        ' and source in the connection string.
        Dim cat As New ADOX.Catalog
        Try
            Dim connectionString As String
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseFullPath
            cat.Create(connectionString)
            CreateAccessDatabase = True
        Catch ex As COMException
            ' Only a COMException becomes a False result; any other exception type still reaches
            ' the caller.
            CreateAccessDatabase = False
        Finally
            ' Drops the catalog reference whether or not Create succeeded.
            cat = Nothing
        End Try
    End Function
End Module
