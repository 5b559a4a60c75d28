Option Compare Text

Imports System.Data.Odbc
Imports System.Data.OleDb

''' <summary>
''' Searches the contacts on the fields chosen in Configure's Search tab and keeps searches by name
''' in search_queries. A search is kept as "Field=value" pairs joined by "|".
''' </summary>
Public Class frmSearch

    Private Sub frmSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeDebug("frmSearch : frmSearch_Load -> Started", True)
        setMainMenu("search")
        Show()

        frmMain.SaveSearchQueryToolStripMenuItem.Enabled = True
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        ' Blank entries in SearchFieldList are skipped and get neither a column nor a search box.
        For x As Integer = 0 To UBound(SearchFieldList)
            If SearchFieldList(x) = vbNullString Then Continue For
            ' The grid has a column for every field, in the order sqlAllFields selects them.
            DataGridView1.Columns.Add(FieldtoTable(SearchFieldList(x)), SearchFieldList(x))

            ' Configure stores a nonzero value for each field chosen for search.
            If Val(ReadRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\TELRENO\Award Tracker\Search Fields", SearchFieldList(x), sErr)) = 0 Then Continue For
            writeDebug("frmSearch : frmSearch_Load : Search field -> " & SearchFieldList(x), True)
            ' Each search box is the first control of its group and is named after its field.
            ' searchQuery reads Controls(0) of each group, and the saved-query handler finds boxes
            ' by that name.
            Dim groupField As New GroupBox With {.Text = SearchFieldList(x), .Size = New Size(130, 45)}
            groupField.Controls.Add(New TextBox With {.Name = SearchFieldList(x), .Location = New Point(6, 17), .Width = 118})
            panelFields.Controls.Add(groupField)
        Next

        populateSavedQueries()

        frmMain.statusDatabase.Text = statDatabase
    End Sub

    ''' <summary>The values entered on screen, as the text a saved query keeps.</summary>
    Private Function searchQuery() As String
        ' Each nonblank box adds "|Field=value", and Mid drops the leading "|", so two boxes give
        ' "A=1|B=2". With every box empty the query is "".
        Dim query As String = ""
        For Each groupField As Control In panelFields.Controls
            If groupField.Controls(0).Text.Trim <> Nothing Then query &= "|" & groupField.Controls(0).Name & "=" & groupField.Controls(0).Text.Trim
        Next
        Return Mid(query, 2)
    End Function

    ''' <summary>Lists the contacts whose fields equal every value in the query.</summary>
    Private Sub runSearch(query As String)
        writeDebug("frmSearch : runSearch : query -> " & query, True)

        ' "1=1" lets every condition be appended with " AND ". An empty query therefore lists
        ' every contact.
        Dim sqlQuery As String = "SELECT " & sqlAllFields() & " FROM contacts WHERE 1=1"
        Dim values As New List(Of String)
        For Each pair As String In query.Split("|"c)
            ' A pair without "=", or with "=" first and so no field name, is skipped. The split is
            ' at the first "=", so a value may itself contain "=".
            If pair.IndexOf("=") < 1 Then Continue For
            sqlQuery &= " AND " & FieldtoTable(pair.Substring(0, pair.IndexOf("="))) & " = ?"
            values.Add(pair.Substring(pair.IndexOf("=") + 1))
        Next

        Dim queryCmd As New OdbcCommand(sqlQuery, odbcConn)
        For Each value As String In values
            ' Values are bound in the order their ? markers were appended; the repeated name does
            ' not matter to ODBC.
            queryCmd.Parameters.AddWithValue("@value", value)
        Next

        DataGridView1.Rows.Clear()
        Try
            Dim queryReader As OdbcDataReader = queryCmd.ExecuteReader()
            Do While queryReader.Read()
                ' Each row has one cell per selected field, converted to text. On an error, the
                ' rows read so far stay in the grid.
                Dim row(queryReader.FieldCount - 1) As Object
                For i As Integer = 0 To queryReader.FieldCount - 1
                    row(i) = queryReader(i).ToString
                Next
                DataGridView1.Rows.Add(row)
            Loop
            queryReader.Close()
        Catch ex As Exception
            writeDebug("frmSearch : runSearch : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        queryCmd.Dispose()

        ' The grid's empty new row is not a record.
        frmMain.statusRecords.Text = "Displaying " & (DataGridView1.Rows.Count - 1).ToString.PadLeft(5) & " Records"
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        writeDebug("frmSearch : btnSearch -> Clicked", True)
        runSearch(searchQuery())
    End Sub

    ''' <summary>Saves the search on screen, under the saved query's name when one was brought back.</summary>
    Public Sub saveSearch()
        writeDebug("frmSearch : saveSearch -> Started", True)
        ' The current query is passed with the selected saved title, which is blank when no saved
        ' query was brought back.
        dialogSearchSave.setSearchSaveOptions(searchQuery(), cmbSavedQueries.Text)
        dialogSearchSave.ShowDialog()
    End Sub

    Public Sub populateSavedQueries()
        writeDebug("frmSearch : populateSavedQueries -> Started", True)

        ' Saved searches live in usedConn, not in the ODBC contacts connection. The list is
        ' cleared first so that calling this again does not list titles twice.
        Dim queryCmd As New OleDbCommand("SELECT title FROM search_queries ORDER BY title", usedConn)
        Dim queryReader As OleDbDataReader = queryCmd.ExecuteReader()

        cmbSavedQueries.Items.Clear()
        Do While queryReader.Read()
            cmbSavedQueries.Items.Add(queryReader("title").ToString)
        Loop
        queryReader.Close()
        queryCmd.Dispose()
    End Sub

    ''' <summary>Puts the saved query's values on screen, runs it and keeps its address.</summary>
    Private Sub cmbSavedQueries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSavedQueries.SelectedIndexChanged
        If cmbSavedQueries.Text = Nothing Then Exit Sub
        writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : title -> " & cmbSavedQueries.Text, True)

        Dim queryCmd As New OleDbCommand("SELECT query, url FROM search_queries WHERE title = ?", usedConn)
        queryCmd.Parameters.AddWithValue("@title", cmbSavedQueries.Text)
        Dim queryReader As OleDbDataReader = queryCmd.ExecuteReader()
        queryReader.Read()
        Dim query As String = queryReader("query").ToString
        urlToOpen = queryReader("url").ToString.Trim
        queryReader.Close()
        queryCmd.Dispose()

        btnAwardUrl.Enabled = urlToOpen <> Nothing

        ' All boxes are blanked first so values from the previous search do not carry into this
        ' one.
        For Each groupField As Control In panelFields.Controls
            groupField.Controls(0).Text = Nothing
        Next
        For Each pair As String In query.Split("|"c)
            If pair.IndexOf("=") < 1 Then Continue For
            ' The search is nested, since each box sits inside its GroupBox. A saved field with no
            ' box on screen is skipped here.
            Dim found As Control() = panelFields.Controls.Find(pair.Substring(0, pair.IndexOf("=")), True)
            If found.Length > 0 Then found(0).Text = pair.Substring(pair.IndexOf("=") + 1)
        Next

        ' The saved text is searched as stored, not searchQuery(), so fields that have no box
        ' still filter the results.
        runSearch(query)
    End Sub

    Private Sub btnAwardUrl_Click(sender As Object, e As EventArgs) Handles btnAwardUrl.Click
        openWebBrowser(urlToOpen)
    End Sub

End Class
