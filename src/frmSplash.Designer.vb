<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.panelUpdate = New System.Windows.Forms.Panel()
        Me.btnSupportFiles = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.panelUpdate.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Courier New", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblVersion.Location = New System.Drawing.Point(221, 357)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(222, 63)
        Me.lblVersion.TabIndex = 3
        Me.lblVersion.Text = "2.X.XX Beta"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelUpdate
        '
        Me.panelUpdate.BackColor = System.Drawing.Color.Transparent
        Me.panelUpdate.Controls.Add(Me.btnSupportFiles)
        Me.panelUpdate.Controls.Add(Me.btnUpdate)
        Me.panelUpdate.Controls.Add(Me.lblUpdate)
        Me.panelUpdate.Location = New System.Drawing.Point(143, 367)
        Me.panelUpdate.Name = "panelUpdate"
        Me.panelUpdate.Size = New System.Drawing.Size(414, 121)
        Me.panelUpdate.TabIndex = 11
        Me.panelUpdate.Visible = False
        '
        'btnSupportFiles
        '
        Me.btnSupportFiles.Location = New System.Drawing.Point(232, 56)
        Me.btnSupportFiles.Name = "btnSupportFiles"
        Me.btnSupportFiles.Size = New System.Drawing.Size(159, 41)
        Me.btnSupportFiles.TabIndex = 13
        Me.btnSupportFiles.Text = "Update Support Files"
        Me.btnSupportFiles.UseVisualStyleBackColor = True
        Me.btnSupportFiles.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(130, 56)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(159, 41)
        Me.btnUpdate.TabIndex = 12
        Me.btnUpdate.Text = "Download && Install"
        Me.btnUpdate.UseVisualStyleBackColor = True
        Me.btnUpdate.Visible = False
        '
        'lblUpdate
        '
        Me.lblUpdate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.Color.Red
        Me.lblUpdate.Location = New System.Drawing.Point(48, 4)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(332, 66)
        Me.lblUpdate.TabIndex = 11
        Me.lblUpdate.Text = "An update is available!"
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(107, 77)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(473, 138)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogo.TabIndex = 12
        Me.picLogo.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(684, 584)
        Me.ControlBox = False
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.panelUpdate)
        Me.Controls.Add(Me.lblVersion)
        Me.DoubleBuffered = True
        Me.Name = "frmSplash"
        Me.panelUpdate.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblVersion As Label
    Friend WithEvents panelUpdate As Panel
    Friend WithEvents lblUpdate As Label
    Friend WithEvents btnUpdate As Button
    Friend WithEvents btnSupportFiles As Button
    Friend WithEvents picLogo As PictureBox
End Class
