<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDownload = New System.Windows.Forms.Label()
        Me.pBarDownload = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'lblDownload
        '
        Me.lblDownload.Location = New System.Drawing.Point(12, 9)
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Size = New System.Drawing.Size(400, 20)
        Me.lblDownload.TabIndex = 0
        Me.lblDownload.Text = "Downloading"
        '
        'pBarDownload
        '
        Me.pBarDownload.Location = New System.Drawing.Point(12, 34)
        Me.pBarDownload.Name = "pBarDownload"
        Me.pBarDownload.Size = New System.Drawing.Size(400, 23)
        Me.pBarDownload.TabIndex = 1
        '
        'frmDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 69)
        Me.ControlBox = False
        Me.Controls.Add(Me.pBarDownload)
        Me.Controls.Add(Me.lblDownload)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDownload"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Award Tracker - Download"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblDownload As Label
    Friend WithEvents pBarDownload As ProgressBar
End Class
