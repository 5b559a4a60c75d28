''' <summary>
''' Lets the user refresh two HRD XML data files in hrdDataPath, each button first keeping the
''' current file as a .old copy before a new one is fetched. The unique call file is downloaded from
''' hrdUCDBUrl, while the country file is fetched by frmDownload.updateHRDCountryFile.
''' </summary>
Public Class frmHRDTools

    Private Sub btnHRDUniqueCall_Click(sender As Object, e As EventArgs) Handles btnHRDUniqueCall.Click
        If IO.File.Exists(hrdDataPath & "\UniqueCallSignDatabase.xml") Then
            ' The old backup is deleted first because File.Copy throws if the target already
            ' exists.
            IO.File.Delete(hrdDataPath & "\UniqueCallSignDatabase.old")
            IO.File.Copy(hrdDataPath & "\UniqueCallSignDatabase.xml", hrdDataPath & "\UniqueCallSignDatabase.old")
            ' The current file is removed before the download, so if DownloadFile fails only the
            ' .old copy is left.
            IO.File.Delete(hrdDataPath & "\UniqueCallSignDatabase.xml")
        End If
        Try
            My.Computer.Network.DownloadFile(hrdUCDBUrl, hrdDataPath & "\UniqueCallSignDatabase.xml")
            MessageBox.Show("HRD Unique Call Database has been updated", "Award Tracker - Notice", MessageBoxButtons.OK)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Award Tracker Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            writeDebug("frmHRDTools : btnHRDUniqueCall_CLick : Error -> " & ex.Message, True)
        End Try


    End Sub

    Private Sub btnHRDCountryFile_Click(sender As Object, e As EventArgs) Handles btnHRDCountryFile.Click
        writeDebug("frmHRDTools : btnHRDCountryFile_Click -> Started", True)
        writeDebug("frmHRDTools : btnHRDCountryFile_Click : hrdUCDBUrl -> " & hrdUCDBUrl, True)
        lblHRDFileDownload.Text = hrdDataPath & "\LogbookCountryDataEx.xml"
        ' The backup steps follow the same order as the unique call file: drop .old, copy, then
        ' delete.
        If System.IO.File.Exists(hrdDataPath & "\LogbookCountryDataEx.xml") Then
            System.IO.File.Delete(hrdDataPath & "\LogbookCountryDataEx.old")
            System.IO.File.Copy(hrdDataPath & "\LogbookCountryDataEx.xml", hrdDataPath & "\LogbookCountryDataEx.old")
            System.IO.File.Delete(hrdDataPath & "\LogbookCountryDataEx.xml")
        End If
        ' Runs only after the current file has been moved aside.
        frmDownload.updateHRDCountryFile()

    End Sub

    Private Sub frmHRDTools_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setMainMenu("hrdtools")
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

    End Sub
End Class
