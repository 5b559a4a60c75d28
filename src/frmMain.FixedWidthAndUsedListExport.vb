' Writes the rows of printDataGridView to a text file the user picks, as fixed-width records after
' fixedWidthHeader. Each cell goes through createFixedWidth with the width adifGetFixedWidthLength
' gives for its column's field name, and each row becomes one CRLF-terminated line. The used-list
' menu item writes no file of its own and passes its click to the CSV displayed-fields handler.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub FixedWidthDisplayedFieldsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FixedWidthDisplayedFieldsToolStripMenuItem.Click
        writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click -> Started", True)
        Dim outputString As String = Nothing

        ' FilterIndex is 1-based, so 1 selects the Text Files filter, and RestoreDirectory puts
        ' the process's current directory back after the dialog closes.
        Dim csvSave As New SaveFileDialog()

        csvSave.Filter = "Text Files (*.txt)|*.txt|All files(*.*)|*.*"
        csvSave.FilterIndex = 1
        csvSave.RestoreDirectory = True

        'exports the displayed data - the ones in the Displayed Fields column
        If csvSave.ShowDialog() = DialogResult.OK Then
            writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : File -> " & csvSave.FileName, True)

            Cursor.Current = Cursors.WaitCursor

            Try
                ' The Using block closes the writer and the stream OpenFile returned, even when an
                ' exception leaves the loop part way.
                Using writer As New StreamWriter(csvSave.OpenFile())
                    'write the header

                    writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : Create Fixed width Header", True)

                    ' The header is written once, before any row, with Write rather than
                    ' WriteLine, so any line break after it must come from fixedWidthHeader
                    ' itself.
                    writer.Write(fixedWidthHeader)
                    For rows = 0 To printDataGridView.RowCount - 1
                        ' Skips the grid's placeholder row for adding new entries, so it never
                        ' becomes a blank record.
                        If printDataGridView.Rows(rows).IsNewRow Then Continue For
                        writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : Exporting Row -> " & CStr(rows), True)
                        ' Reset for each row, so a line holds only that row's cells.
                        outputString = Nothing
                        For cols = 0 To printDataGridView.ColumnCount - 1
                            writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : Exporting Column -> " & CStr(cols), True)
                            writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : Exporting Cell Value -> " & printDataGridView.Item(cols, rows).Value & "".ToString(), True)
                            ' Concatenating with "" turns a Nothing cell value into an empty
                            ' string, so createFixedWidth always gets a string. Each column takes
                            ' the width of the ADIF field it is named for, without any COL_ prefix.
                            outputString = outputString & createFixedWidth(printDataGridView.Item(cols, rows).Value & "".ToString, adifGetFixedWidthLength(Replace(printDataGridView.Columns(cols).Name, "COL_", "")))
                        Next cols

                        ' Each record ends with CRLF and goes to the file in a single Write.
                        outputString = outputString & vbCrLf
                        writer.Write(outputString)
                    Next rows
                End Using

            Catch Ex As Exception
                ' Any failure shows the message, restores the cursor and leaves before the success
                ' notice.
                writeDebug("frmMain : FixedWidthDisplayedFieldsToolStripMenuItem_Click : Error -> " & Ex.Message, True)
                MessageBox.Show(Ex.Message, "Award Tracker - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Cursors.Arrow
                Exit Sub
            End Try

            Cursor.Current = Cursors.Arrow

            MessageBox.Show(Path.GetFileName(csvSave.FileName) & " has been created", "Award Tracker - Notice", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        writeDebug("frmMain : CSVDisplayedFieldsTooStripMenuItem_Click -> Complete", True)
    End Sub
    Private Sub ExportUsedListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportUsedListToolStripMenuItem.Click
        writeDebug("frmMain : ExportUsedListToolStripMenuItem_Click -> Started", True)

        ' Hands the click, with its sender and arguments, to the CSV displayed-fields export
        ' handler.
        CSVDisplayedFieldsToolStripMenuItem_Click(sender, e)

        writeDebug("frmMain : ExportUsedListToolStripMenuItem_Click -> Complete", True)
    End Sub
End Class
