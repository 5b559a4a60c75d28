<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblPercent As Label
    Friend WithEvents lblLogMessage As Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLogMessage = New System.Windows.Forms.Label()
        Me.lblDatabaseSource = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLogMessage
        '
        Me.lblLogMessage.Location = New System.Drawing.Point(12, 9)
        Me.lblLogMessage.Name = "lblLogMessage"
        Me.lblLogMessage.Size = New System.Drawing.Size(440, 20)
        '
        'lblDatabaseSource
        '
        Me.lblDatabaseSource.Location = New System.Drawing.Point(12, 32)
        Me.lblDatabaseSource.Name = "lblDatabaseSource"
        Me.lblDatabaseSource.Size = New System.Drawing.Size(440, 20)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 58)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(440, 23)
        '
        'lblPercent
        '
        Me.lblPercent.Location = New System.Drawing.Point(12, 88)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(440, 20)
        Me.lblPercent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmLoadDatabase
        '
        Me.ClientSize = New System.Drawing.Size(464, 120)
        Me.Controls.Add(Me.lblLogMessage)
        Me.Controls.Add(Me.lblDatabaseSource)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblPercent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLoadDatabase"
        Me.Text = "Loading Database"
        Me.ResumeLayout(False)
    End Sub
End Class
