Option Compare Text

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Import › Import Award Tracker for ACLog files: brings a 10-10 used list kept by the older
''' version, a text file with one entry a line, into the chosen used-list table of
''' awardtracker.mdb, each entry inserted as frm1010.addToUsed inserts a grid row.
''' </summary>
Public Class frmImport

    ' The table and column that addToUsed writes for each entry of cmbList, in the same order.
    Private ReadOnly usedTables As String() = {"bar_used", "cnty_used", "country_used", "cw_used", "digital_used", "wpx_used", "vp_used"}
    Private ReadOnly usedFields As String() = {"col_ten_ten", "col_cnty", "col_country", "col_ten_ten", "col_ten_ten", "col_pfx", "col_ten_ten_vp"}

    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeDebug("frmImport : frmImport_Load -> Started", True)
        cmbList.SelectedIndex = 0
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        writeDebug("frmImport : btnImport_Click -> Started", True)
        Dim openFileDialog1 As New OpenFileDialog
        Dim numAdded As Integer = 0

        openFileDialog1.Filter = "Text Files (*.txt)|*.txt|All files(*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        writeDebug("frmImport : btnImport_Click : File -> " & openFileDialog1.FileName, True)

        Try
            For Each strValue As String In File.ReadAllLines(openFileDialog1.FileName)
                ' Blank lines are skipped, as addToUsed skips empty grid cells.
                If strValue.Trim <> "" Then
                    Dim cmd As New OleDbCommand("INSERT INTO " & usedTables(cmbList.SelectedIndex) & " (" & usedFields(cmbList.SelectedIndex) & ") VALUES (?)", usedConn)
                    cmd.Parameters.AddWithValue("?", strValue.Trim)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    numAdded += 1
                End If
            Next
        Catch ex As Exception
            writeDebug("frmImport : btnImport_Click : Error -> " & ex.Message, True)
            MessageBox.Show(ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        MessageBox.Show(numAdded & " entries have been added to the 10-10 " & cmbList.Text & " used list", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        writeDebug("frmImport : btnImport_Click -> Complete", True)
    End Sub

End Class
