<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACLogTools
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
        Me.lblFCCStatus = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFCCDestination = New System.Windows.Forms.TextBox()
        Me.btnFCCUnzip = New System.Windows.Forms.Button()
        Me.btnFCCDownload = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFCCURL = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRACDestination = New System.Windows.Forms.TextBox()
        Me.btnRACUnzip = New System.Windows.Forms.Button()
        Me.lblRACURL = New System.Windows.Forms.Label()
        Me.lblRACStatus = New System.Windows.Forms.Label()
        Me.btnRACDownload = New System.Windows.Forms.Button()
        Me.pBarRAC = New System.Windows.Forms.ProgressBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnACLogPrefixes = New System.Windows.Forms.Button()
        Me.btnACLogCountries = New System.Windows.Forms.Button()
        Me.lblAclogNotice = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(626, 287)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblFCCStatus)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtFCCDestination)
        Me.TabPage1.Controls.Add(Me.btnFCCUnzip)
        Me.TabPage1.Controls.Add(Me.btnFCCDownload)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lblFCCURL)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(618, 261)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "FCC Database"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblFCCStatus
        '
        Me.lblFCCStatus.AutoSize = True
        Me.lblFCCStatus.Location = New System.Drawing.Point(17, 91)
        Me.lblFCCStatus.Name = "lblFCCStatus"
        Me.lblFCCStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblFCCStatus.TabIndex = 9
        Me.lblFCCStatus.Text = "Status"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Destination Folder"
        '
        'txtFCCDestination
        '
        Me.txtFCCDestination.Location = New System.Drawing.Point(20, 142)
        Me.txtFCCDestination.Name = "txtFCCDestination"
        Me.txtFCCDestination.Size = New System.Drawing.Size(345, 20)
        Me.txtFCCDestination.TabIndex = 6
        '
        'btnFCCUnzip
        '
        Me.btnFCCUnzip.Location = New System.Drawing.Point(20, 168)
        Me.btnFCCUnzip.Name = "btnFCCUnzip"
        Me.btnFCCUnzip.Size = New System.Drawing.Size(75, 23)
        Me.btnFCCUnzip.TabIndex = 5
        Me.btnFCCUnzip.Text = "Unzip"
        Me.btnFCCUnzip.UseVisualStyleBackColor = True
        '
        'btnFCCDownload
        '
        Me.btnFCCDownload.Location = New System.Drawing.Point(20, 41)
        Me.btnFCCDownload.Name = "btnFCCDownload"
        Me.btnFCCDownload.Size = New System.Drawing.Size(75, 23)
        Me.btnFCCDownload.TabIndex = 3
        Me.btnFCCDownload.Text = "Download"
        Me.btnFCCDownload.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "FCC Data URL: "
        '
        'lblFCCURL
        '
        Me.lblFCCURL.AutoSize = True
        Me.lblFCCURL.Location = New System.Drawing.Point(107, 18)
        Me.lblFCCURL.Name = "lblFCCURL"
        Me.lblFCCURL.Size = New System.Drawing.Size(38, 13)
        Me.lblFCCURL.TabIndex = 0
        Me.lblFCCURL.Text = "http://"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.txtRACDestination)
        Me.TabPage2.Controls.Add(Me.btnRACUnzip)
        Me.TabPage2.Controls.Add(Me.lblRACURL)
        Me.TabPage2.Controls.Add(Me.lblRACStatus)
        Me.TabPage2.Controls.Add(Me.btnRACDownload)
        Me.TabPage2.Controls.Add(Me.pBarRAC)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(618, 261)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "RAC Database"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Destination Folder"
        '
        'txtRACDestination
        '
        Me.txtRACDestination.Location = New System.Drawing.Point(19, 155)
        Me.txtRACDestination.Name = "txtRACDestination"
        Me.txtRACDestination.Size = New System.Drawing.Size(345, 20)
        Me.txtRACDestination.TabIndex = 11
        '
        'btnRACUnzip
        '
        Me.btnRACUnzip.Location = New System.Drawing.Point(19, 181)
        Me.btnRACUnzip.Name = "btnRACUnzip"
        Me.btnRACUnzip.Size = New System.Drawing.Size(85, 21)
        Me.btnRACUnzip.TabIndex = 10
        Me.btnRACUnzip.Text = "Unzip"
        Me.btnRACUnzip.UseVisualStyleBackColor = True
        '
        'lblRACURL
        '
        Me.lblRACURL.AutoSize = True
        Me.lblRACURL.Location = New System.Drawing.Point(108, 22)
        Me.lblRACURL.Name = "lblRACURL"
        Me.lblRACURL.Size = New System.Drawing.Size(29, 13)
        Me.lblRACURL.TabIndex = 9
        Me.lblRACURL.Text = "URL"
        '
        'lblRACStatus
        '
        Me.lblRACStatus.AutoSize = True
        Me.lblRACStatus.Location = New System.Drawing.Point(23, 102)
        Me.lblRACStatus.Name = "lblRACStatus"
        Me.lblRACStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblRACStatus.TabIndex = 8
        Me.lblRACStatus.Text = "Status"
        '
        'btnRACDownload
        '
        Me.btnRACDownload.Location = New System.Drawing.Point(19, 45)
        Me.btnRACDownload.Name = "btnRACDownload"
        Me.btnRACDownload.Size = New System.Drawing.Size(75, 23)
        Me.btnRACDownload.TabIndex = 7
        Me.btnRACDownload.Text = "Download"
        Me.btnRACDownload.UseVisualStyleBackColor = True
        '
        'pBarRAC
        '
        Me.pBarRAC.Location = New System.Drawing.Point(19, 74)
        Me.pBarRAC.Name = "pBarRAC"
        Me.pBarRAC.Size = New System.Drawing.Size(585, 21)
        Me.pBarRAC.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "RAC Data URL: "
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblAclogNotice)
        Me.TabPage3.Controls.Add(Me.btnACLogPrefixes)
        Me.TabPage3.Controls.Add(Me.btnACLogCountries)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(618, 261)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Support Files"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnACLogPrefixes
        '
        Me.btnACLogPrefixes.Location = New System.Drawing.Point(17, 54)
        Me.btnACLogPrefixes.Name = "btnACLogPrefixes"
        Me.btnACLogPrefixes.Size = New System.Drawing.Size(132, 20)
        Me.btnACLogPrefixes.TabIndex = 1
        Me.btnACLogPrefixes.Text = "ARRL Prefixes"
        Me.btnACLogPrefixes.UseVisualStyleBackColor = True
        '
        'btnACLogCountries
        '
        Me.btnACLogCountries.Location = New System.Drawing.Point(17, 18)
        Me.btnACLogCountries.Name = "btnACLogCountries"
        Me.btnACLogCountries.Size = New System.Drawing.Size(132, 20)
        Me.btnACLogCountries.TabIndex = 0
        Me.btnACLogCountries.Text = "Countries"
        Me.btnACLogCountries.UseVisualStyleBackColor = True
        '
        'lblAclogNotice
        '
        Me.lblAclogNotice.AutoSize = True
        Me.lblAclogNotice.Location = New System.Drawing.Point(14, 118)
        Me.lblAclogNotice.Name = "lblAclogNotice"
        Me.lblAclogNotice.Size = New System.Drawing.Size(41, 13)
        Me.lblAclogNotice.TabIndex = 2
        Me.lblAclogNotice.Text = "Notice:"
        '
        'frmACLogTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 311)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmACLogTools"
        Me.ShowIcon = False
        Me.Text = "ACLog Tools"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents lblFCCURL As Label
    Friend WithEvents btnFCCDownload As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btnFCCUnzip As Button
    Friend WithEvents lblRACURL As Label
    Friend WithEvents lblRACStatus As Label
    Friend WithEvents btnRACDownload As Button
    Friend WithEvents pBarRAC As ProgressBar
    Friend WithEvents Label3 As Label
    Friend WithEvents btnRACUnzip As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFCCDestination As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtRACDestination As TextBox
    Friend WithEvents btnACLogCountries As Button
    Friend WithEvents btnACLogPrefixes As Button
    Friend WithEvents lblFCCStatus As Label
    Friend WithEvents lblAclogNotice As Label
End Class
