' A dialog that saves a named search query, with an optional address, as a row of the
' search_queries table. Call setSearchSaveOptions before showing it: this stores the query text in
' thisQuery, puts the name in textName and loads any saved address into textURL. btnSave then
' counts rows with the trimmed name, updates that row after the user confirms or inserts a new
' one, refreshes frmSearch's saved list and closes with OK. The query text is held only in
' thisQuery and is never shown.
Option Compare Text

Imports System.Data.OleDb

Public Class dialogSearchSave

    ''' <summary>
    ''' Written only by setSearchSaveOptions. It stays Nothing if that method is never called, and
    ''' btnSave then stores an empty string.
    ''' </summary>
    Private thisQuery As String
    Private thisName As String
    Private thisURL As String

    Public Sub setSearchSaveOptions(saveQuery As String, saveName As String)

        thisName = saveName
        thisQuery = saveQuery

        textName.Text = thisName

        ' VB treats an empty string as equal to Nothing, so both Nothing and "" skip the lookup
        ' and leave textURL unchanged.
        If thisName <> Nothing Then
            Try
                Dim sqlQuery As String
                Dim queryCmd As OleDbCommand
                Dim queryReader As OleDbDataReader

                sqlQuery = "SELECT * FROM search_queries WHERE title = ?"
                queryCmd = New OleDbCommand(sqlQuery, usedConn)
                queryCmd.Parameters.AddWithValue("@title", thisName)

                queryReader = queryCmd.ExecuteReader()
                Try
                    ' When no row matches, Read returns False and reading "url" throws. The Catch
                    ' logs it, and textURL keeps its earlier text.
                    queryReader.Read()

                    textURL.Text = queryReader("url").ToString
                Finally
                    queryReader.Close()
                End Try

                queryCmd.Dispose()
            Catch ex As Exception
                writeDebug("dialogSearchSave : setSearchSaveOptions : Error -> " & ex.Message, True)
            End Try
        End If

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim sqlQuery As String
        Dim queryCmd As OleDbCommand
        Dim queryReader As OleDbDataReader
        Dim queryCount As Int16

        writeDebug("dialogSaveSearch : btnSave_Click -> Started", True)

        writeDebug("dialogSaveSearch : btnSave_Click : textName.Text value -> " & textName.Text.Trim, True)
        sqlQuery = Nothing

        ' A name that is blank or only whitespace leaves the dialog open without saving anything.
        If textName.Text.Trim = "" Then
            writeDebug("dialogSaveSearch : btnSave_Click : textName.Text is empty. Exit sub", True)
            Exit Sub
        End If

        ' The count decides between update and insert. For example, one existing row with this
        ' title gives 1, which takes the overwrite path; 0 inserts a new row.
        sqlQuery = "SELECT COUNT(*) AS recCount FROM search_queries WHERE title = ?"
        queryCmd = New OleDbCommand(sqlQuery, usedConn)
        queryCmd.Parameters.AddWithValue("@title", textName.Text.Trim)
        queryReader = queryCmd.ExecuteReader()

        queryReader.Read()
        queryCount = Val(queryReader("recCount"))
        queryReader.Close()
        queryCmd.Dispose()

        writeDebug("dialogSearchSave : btnSave_Click : queryCount -> " & queryCount.ToString, True)

        If queryCount > 0 Then
            writeDebug("dialogSearchSave : btnSave_Click : Does saved query " & textName.Text.Trim & " exist? -> YES", True)
            If MessageBox.Show("A Query named " & textName.Text.Trim & " already exists and will be overwritten." & vbNewLine & "Do you want to continue?", "Confirm Query Modification", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                writeDebug("dialogSearchSave : Are we going to overwrite the existing saved data -> YES", True)
                ' OleDb binds "?" placeholders by position, not by name. The AddWithValue calls
                ' must therefore follow the order query, url, title.
                sqlQuery = "UPDATE search_queries SET query = ?, url = ? WHERE title = ?"
                Dim queryUpdate As OleDbCommand
                queryUpdate = New OleDbCommand(sqlQuery, usedConn)
                queryUpdate.Parameters.AddWithValue("@query", If(thisQuery, ""))
                queryUpdate.Parameters.AddWithValue("@url", textURL.Text.Trim)
                queryUpdate.Parameters.AddWithValue("@title", textName.Text.Trim)
                queryUpdate.ExecuteNonQuery()
                queryUpdate.Dispose()
                MessageBox.Show("Query has been saved", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                writeDebug("dialogSearchSave : Are we going to overwrite the existing saved data -> NO.  Exit sub", True)
                ' Declining leaves the dialog open with no DialogResult set, so the user can
                ' change the name and save again.
                Exit Sub
            End If
        Else
            sqlQuery = "INSERT INTO search_queries (title,query,url) " &
                                "VALUES (?,?,?)"

            Dim queryInsert As OleDbCommand
            queryInsert = New OleDbCommand(sqlQuery, usedConn)
            queryInsert.Parameters.AddWithValue("@title", textName.Text.Trim)
            queryInsert.Parameters.AddWithValue("@query", If(thisQuery, ""))
            queryInsert.Parameters.AddWithValue("@url", textURL.Text)
            queryInsert.ExecuteNonQuery()
            queryInsert.Dispose()
        End If

        ' This runs after both a confirmed update and an insert, so the caller sees OK only once a
        ' row has been written.
        Me.DialogResult = DialogResult.OK
        frmSearch.populateSavedQueries()
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
