''' <summary>The Access stand-in's rewrite of the Jet SQL that the program sends and SQLite rejects.</summary>
Public Class JetSqlTests
    ''' <summary>
    ''' Each row pairs Jet SQL with the SQLite text Rewrite must return; the last row's '#' and '?'
    ''' lie inside a quoted literal, so it must come back unchanged.
    ''' </summary>
    <Theory>
    <InlineData("SELECT TOP 1 * FROM contacts WHERE COL_CONT = 'AF'", "SELECT * FROM contacts WHERE COL_CONT = 'AF' LIMIT 1")>
    <InlineData("DELETE * FROM contacts", "DELETE FROM contacts")>
    <InlineData("CREATE TABLE aac_used (id AUTOINCREMENT, col_call TEXT, PRIMARY KEY(id))", "CREATE TABLE aac_used (id INTEGER, col_call TEXT, PRIMARY KEY(id))")>
    <InlineData("SELECT * FROM contacts WHERE COL_DXCC = '1' AND COL_TIME_ON >= #1998-07-01#", "SELECT * FROM contacts WHERE COL_DXCC = '1' AND COL_TIME_ON >= '1998-07-01'")>
    <InlineData("UPDATE search_queries SET query = ?, url = ? WHERE title = ?", "UPDATE search_queries SET query = @p1, url = @p2 WHERE title = @p3")>
    <InlineData("INSERT INTO contacts (COL_NOTES) VALUES ('it''s #1? yes')", "INSERT INTO contacts (COL_NOTES) VALUES ('it''s #1? yes')")>
    Public Sub RewritesJetSqlForSQLite(jet As String, sqlite As String)
        ' Parameters are numbered left to right, so the three '?' marks become @p1, @p2 and @p3.
        Assert.Equal(sqlite, Award_Tracker.JetStandIn.JetSql.Rewrite(jet))
    End Sub
End Class
