' Shows a maximized splash screen with the version. On each resize it recentres the logo, the
' version label and the update panel, and redraws a grey gradient background. Its buttons either
' start an application update through frmDownload or refresh the support files through frmMain,
' then check for updates when checkUpdates is set.
Imports System.Drawing.Drawing2D

Public Class frmSplash
    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load
        writeDebug("frmSplash -> Loaded", True)
        setMainMenu("splash")

        Me.WindowState = FormWindowState.Maximized

        lblVersion.Text = "Version " & appVersion

        ' Copies statDatabase into the main form's status bar through frmMain's default instance.
        frmMain.statusDatabase.Text = statDatabase

    End Sub
    Private Sub frmSplash_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        writeDebug("frmSplash -> Resized", True)

        ' Centres each control and then offsets it vertically. For example, a 1200-wide form with
        ' a 300-wide logo gives Left = 600 - 150 = 450. The logo sits 110 above centre, the label
        ' at centre and the panel 100 below.
        picLogo.Left = Me.Width / 2 - picLogo.Width / 2
        picLogo.Top = Me.Height / 2 - picLogo.Height / 2 - 110

        lblVersion.Left = Me.Width / 2 - lblVersion.Width / 2
        lblVersion.Top = Me.Height / 2 - lblVersion.Height / 2

        panelUpdate.Left = Me.Width / 2 - panelUpdate.Width / 2
        panelUpdate.Top = Me.Height / 2 - panelUpdate.Height / 2 + 100

        ' These positions come from panelUpdate's size, so they are offsets inside the panel, and
        ' both buttons get the same spot.
        btnUpdate.Left = panelUpdate.Width / 2 - btnUpdate.Width / 2
        btnUpdate.Top = panelUpdate.Height / 2 - btnUpdate.Height / 2 + 40

        btnSupportFiles.Left = panelUpdate.Width / 2 - btnSupportFiles.Width / 2
        btnSupportFiles.Top = panelUpdate.Height / 2 - btnSupportFiles.Height / 2 + 40

        writeDebug("frmSplash : Resized -> " & Me.Width.ToString & " x " & Me.Height.ToString, True)
        writeDebug("frmSplash : Resized : lblVersion Position -> " & lblVersion.Location.ToString, True)
        writeDebug("frmSplash : Resized : lblUpdate Position -> " & lblUpdate.Location.ToString, True)
        writeDebug("frmSplash : Resized : panelUpdate Position -> " & panelUpdate.Location.ToString, True)
        writeDebug("frmSplash : Resized : btnSupportFiles Position -> " & btnSupportFiles.Location.ToString, True)

        ' The bitmap takes the whole form size, while the 115-degree light-to-dark gradient fills
        ' only ClientRectangle.
        Dim background As Bitmap = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics
        g = Graphics.FromImage(background)

        Using brush As New LinearGradientBrush(Me.ClientRectangle, ColorTranslator.FromHtml("#efefef"), ColorTranslator.FromHtml("#999999"), 115)
            g.FillRectangle(brush, Me.ClientRectangle)
        End Using

        ' The new image is assigned before the old one is disposed, so the form never holds a
        ' disposed bitmap and each resize does not leave an old bitmap behind.
        Dim oldBackground As Image = Me.BackgroundImage
        Me.BackgroundImage = background
        If oldBackground IsNot Nothing Then oldBackground.Dispose()

        ' The Graphics is disposed, while the new bitmap stays in use as BackgroundImage.
        g.Dispose()
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        writeDebug("frmSplash : btnUpdate -> Clicked", True)

        ' Set before the modal dialog opens, so frmDownload knows which update to run.
        updateToExecute = "updateAwardTracker"

        frmDownload.ShowDialog()
    End Sub
    Private Sub btnSupportFiles_Click(sender As Object, e As EventArgs) Handles btnSupportFiles.Click
        writeDebug("frmSplash : btnSupportFiles -> Clicked", True)

        ' The latest versions are refreshed first, then the support files are updated, and only
        ' then are updates checked.
        versionCheck.updateLatestVersions()

        frmMain.UpdateSupportFilesToolStripMenuItem_Click(sender, e)

        If checkUpdates Then
            versionCheck.checkForUpdates(False)
        End If

    End Sub

End Class
