<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHRDTools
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblHRDFileDownload = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnHRDCountryFile = New System.Windows.Forms.Button()
        Me.btnHRDUniqueCall = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(12, 25)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(566, 297)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblHRDFileDownload)
        Me.TabPage1.Controls.Add(Me.ProgressBar1)
        Me.TabPage1.Controls.Add(Me.btnHRDCountryFile)
        Me.TabPage1.Controls.Add(Me.btnHRDUniqueCall)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(558, 271)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Support Files"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblHRDFileDownload
        '
        Me.lblHRDFileDownload.AutoSize = True
        Me.lblHRDFileDownload.Location = New System.Drawing.Point(8, 128)
        Me.lblHRDFileDownload.Name = "lblHRDFileDownload"
        Me.lblHRDFileDownload.Size = New System.Drawing.Size(68, 13)
        Me.lblHRDFileDownload.TabIndex = 3
        Me.lblHRDFileDownload.Text = "0% Complete"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 144)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(531, 28)
        Me.ProgressBar1.TabIndex = 2
        '
        'btnHRDCountryFile
        '
        Me.btnHRDCountryFile.Location = New System.Drawing.Point(17, 64)
        Me.btnHRDCountryFile.Name = "btnHRDCountryFile"
        Me.btnHRDCountryFile.Size = New System.Drawing.Size(129, 20)
        Me.btnHRDCountryFile.TabIndex = 1
        Me.btnHRDCountryFile.Text = "Countries File"
        Me.btnHRDCountryFile.UseVisualStyleBackColor = True
        '
        'btnHRDUniqueCall
        '
        Me.btnHRDUniqueCall.Location = New System.Drawing.Point(17, 28)
        Me.btnHRDUniqueCall.Name = "btnHRDUniqueCall"
        Me.btnHRDUniqueCall.Size = New System.Drawing.Size(129, 20)
        Me.btnHRDUniqueCall.TabIndex = 0
        Me.btnHRDUniqueCall.Text = "Unique Call"
        Me.btnHRDUniqueCall.UseVisualStyleBackColor = True
        '
        'frmHRDTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 350)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmHRDTools"
        Me.Text = "Ham Radio Deluxe Tools"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnHRDCountryFile As System.Windows.Forms.Button
    Friend WithEvents btnHRDUniqueCall As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblHRDFileDownload As Label
End Class
