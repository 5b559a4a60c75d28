' A form that lists the titles of saved search queries in cmbSavedQueries. Choosing a title loads
' that row's query text into textQuery and its trimmed address into urlToOpen. On load, the form
' maximizes itself, enables the save-search menu item on frmMain and then fills the list from
' search_queries, sorted by title.
Option Compare Text

Imports System.Data.OleDb

Public Class frmSearchQueries

    Private Sub frmSearchQueries_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        writeDebug("frmSearchQueries : frmSearchQueries_Load -> Started", True)
        setMainMenu("searchqueries")
        Me.Show()

        frmMain.SaveSearchQueryToolStripMenuItem.Enabled = True
        Me.WindowState = FormWindowState.Maximized

        Me.Refresh()

        populateSavedQueries()
    End Sub

    Private Sub cmbSavedQueries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSavedQueries.SelectedIndexChanged

        ' Cleared combo text equals Nothing, so no lookup runs when the selection is emptied.
        If cmbSavedQueries.Text <> Nothing Then
            Dim sqlQuery As String
            Dim queryCmd As OleDbCommand
            Dim queryReader As OleDbDataReader

            sqlQuery = Nothing
            sqlQuery = "SELECT * FROM search_queries WHERE title = ?"
            queryCmd = New OleDbCommand(sqlQuery, usedConn)
            ' Titles in the list come from this same table, so a match is normally found. If the
            ' row has gone, Read returns False and reading a column throws. The Catch logs it, and
            ' textQuery and urlToOpen keep their old values.
            queryCmd.Parameters.AddWithValue("@title", cmbSavedQueries.Text)
            queryReader = queryCmd.ExecuteReader()

            Try
                queryReader.Read()

                ' Only the first matching row is used when several rows share a title.
                textQuery.Text = queryReader("query").ToString

                writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : Database URL value -> " & queryReader("url").ToString.Trim, True)
                ' A blank or whitespace address clears urlToOpen.
                If queryReader("url").ToString.Trim <> Nothing Then
                    writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : Does URL exist for selected query? -> YES", True)
                    urlToOpen = queryReader("url").ToString.Trim
                    writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : btnAwardURL Enabled -> YES", True)
                Else
                    writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : Does URL exist for selected query? -> NO", True)
                    urlToOpen = Nothing
                    writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : btnAwardURL Enabled -> NO", True)
                End If

            Catch ex As Exception
                writeDebug("frmSearch : cmbSavedQueries_SelectedIndexChanged : Error -> " & ex.Message, True)
            End Try
            queryReader.Close()
            queryCmd.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the whole list. Clearing the items first means repeated calls don't add a title
    ''' twice, but duplicate titles in the table still appear as separate entries.
    ''' </summary>
    Private Sub populateSavedQueries()
        writeDebug("frmSearchQueries : populateSavedQueries -> Started", True)

        Dim sqlQuery As String
        Dim queryCmd As OleDbCommand
        Dim queryReader As OleDbDataReader

        sqlQuery = Nothing
        sqlQuery = "SELECT * FROM search_queries ORDER BY title"
        queryCmd = New OleDbCommand(sqlQuery, usedConn)
        queryReader = queryCmd.ExecuteReader()
        Try

            writeDebug("frmSearchQueries : populateSavedQueries : Clear items from cmbSavedQueries", True)
            cmbSavedQueries.Items.Clear()

            ' Each row adds only its title. The query and address are read again by title when an
            ' entry is selected.
            Do While queryReader.Read()
                writeDebug("frmSearchQueries : populateSavedQueries : Add to cmbSavedQueries -> " & queryReader("title").ToString, True)
                cmbSavedQueries.items.add(queryReader("title").ToString)
            Loop

        Catch ex As Exception
            writeDebug("frmSearch : populateSavedQueries : Error -> " & ex.Message, True)
        End Try
        queryReader.Close()
        queryCmd.Dispose()

    End Sub
End Class
