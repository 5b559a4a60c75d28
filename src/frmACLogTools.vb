' Lets the user fetch and unpack callsign databases and country/prefix files for ACLog. Each
' download button stores an update key in the shared updateToExecute before opening frmDownload as
' a modal dialog. Each unzip button pulls one named file out of a zip in datapath into the folder
' typed in its destination box. Option Compare Text makes string comparisons such as the
' logProgram check case-insensitive.
Option Compare Text

Public Class frmACLogTools
    Private Sub frmACLogTools_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modMain.writeDebug("frmACLogTools -> Loaded", True)
        modMain.setMainMenu("all")
        Me.Show()
        Me.WindowState = FormWindowState.Maximized
        Me.Refresh()

        lblFCCURL.Text = aclogFCCUrl
        lblRACURL.Text = aclogRACUrl

        ' Both destinations start at aclogPath, but the unzip handlers read the text boxes at
        ' click time, so user edits take effect.
        txtFCCDestination.Text = aclogPath
        txtRACDestination.Text = aclogPath
        btnACLogCountries.Enabled = True
        btnACLogPrefixes.Enabled = True

        lblAclogNotice.Text = "Notice: ACLog 3.1 and 3.2 now have an option under 'File -> Download Country Files from AD1C' to update the country files."
        lblAclogNotice.Visible = False

        ' For aclog3.1 the country and prefix buttons are disabled and the notice is shown
        ' instead.
        If logProgram = "aclog3.1" Then
            btnACLogCountries.Enabled = False
            btnACLogPrefixes.Enabled = False
            lblAclogNotice.Visible = True
        End If
    End Sub

    Private updateDB As String = "FCC" 'Default db is FCC

    Private Sub btnFCCDownload_Click(sender As Object, e As EventArgs) Handles btnFCCDownload.Click
        modMain.writeDebug("frmACLogTools : btnFCCDownload -> Clicked", True)
        ' updateToExecute must be set before ShowDialog, which blocks until the dialog closes.
        updateToExecute = "updateACLogFCC"
        frmDownload.ShowDialog()
    End Sub
    Private Sub btnRACDownload_Click(sender As Object, e As EventArgs) Handles btnRACDownload.Click
        updateToExecute = "updateACLogRAC"
        frmDownload.ShowDialog()
    End Sub

    Private Sub btnFCCUnzip_Click(sender As Object, e As EventArgs) Handles btnFCCUnzip.Click
        lblFCCStatus.Text = "Extracting EN.dat"
        ' Refresh paints the status text before the blocking extraction starts.
        lblFCCStatus.Refresh()
        ExtractZipFile(datapath & "l_amat.zip", txtFCCDestination.Text, "EN.dat")
        lblFCCStatus.Text = "Extracting EN.dat - Complete"
        MsgBox("The FCC file has been extracted.  You can now open ACLog and import the new data")
    End Sub

    Private Sub btnRACUnzip_Click(sender As Object, e As EventArgs) Handles btnRACUnzip.Click
        lblRACStatus.Text = "Extracting amateur.rpt"
        lblRACStatus.Refresh()
        ' Only amateur.rpt is taken from amateur.zip.
        ExtractZipFile(datapath & "amateur.zip", txtRACDestination.Text, "amateur.rpt")
        lblRACStatus.Text = "Extracting amateur.rpt - Complete"
        MsgBox("The RAC file has been extracted.  You can now open ACLog and import the new data")
    End Sub

    Private Sub btnACLogCountries_Click(sender As Object, e As EventArgs) Handles btnACLogCountries.Click
        ' Same pattern as the FCC and RAC downloads, with a different update key.
        updateToExecute = "updateACLogCountries"
        frmDownload.ShowDialog()
    End Sub

    Private Sub btnACLogPrefixes_Click(sender As Object, e As EventArgs) Handles btnACLogPrefixes.Click
        updateToExecute = "updateACLogPrefixes"
        frmDownload.ShowDialog()
    End Sub
End Class
