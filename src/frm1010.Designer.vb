<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm1010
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm1010))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.menuCell = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAwardUrl = New System.Windows.Forms.Button()
        Me.btnProcess = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.groupMode = New System.Windows.Forms.GroupBox()
        Me.btnClearMode = New System.Windows.Forms.Button()
        Me.textMode = New System.Windows.Forms.TextBox()
        Me.groupBand = New System.Windows.Forms.GroupBox()
        Me.btnClearBand = New System.Windows.Forms.Button()
        Me.textBand = New System.Windows.Forms.TextBox()
        Me.groupRecords = New System.Windows.Forms.GroupBox()
        Me.btnAllRecords = New System.Windows.Forms.Button()
        Me.txtRecords = New System.Windows.Forms.TextBox()
        Me.cmbAwards = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.groupQSL = New System.Windows.Forms.GroupBox()
        Me.cmbQSLType = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkQSL_RCVD = New Award_Tracker.ctrlCheckBox()
        Me.groupPower = New System.Windows.Forms.GroupBox()
        Me.btnClearPower = New System.Windows.Forms.Button()
        Me.textPower = New System.Windows.Forms.TextBox()
        Me.radioPowerLess = New Award_Tracker.ctrlRadioButton()
        Me.radioPowerEqual = New Award_Tracker.ctrlRadioButton()
        Me.radioPowerGreater = New Award_Tracker.ctrlRadioButton()
        Me.groupOperator = New System.Windows.Forms.GroupBox()
        Me.btnClearOperator = New System.Windows.Forms.Button()
        Me.textOperator = New System.Windows.Forms.TextBox()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuCell.SuspendLayout()
        Me.groupMode.SuspendLayout()
        Me.groupBand.SuspendLayout()
        Me.groupRecords.SuspendLayout()
        Me.groupQSL.SuspendLayout()
        Me.groupPower.SuspendLayout()
        Me.groupOperator.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.CausesValidation = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.menuCell
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(12, 99)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(603, 172)
        Me.DataGridView1.TabIndex = 5
        '
        'menuCell
        '
        Me.menuCell.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.menuCell.Name = "ContextMenuStrip"
        Me.menuCell.Size = New System.Drawing.Size(181, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem1.Text = "Delete"
        '
        'btnAwardUrl
        '
        Me.btnAwardUrl.AutoSize = True
        Me.btnAwardUrl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAwardUrl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAwardUrl.FlatAppearance.BorderSize = 0
        Me.btnAwardUrl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAwardUrl.Image = My.Resources.Resources.icon_web_25px_fw
        Me.btnAwardUrl.Location = New System.Drawing.Point(365, 65)
        Me.btnAwardUrl.Name = "btnAwardUrl"
        Me.btnAwardUrl.Size = New System.Drawing.Size(31, 31)
        Me.btnAwardUrl.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.btnAwardUrl, "Award Website")
        Me.btnAwardUrl.UseVisualStyleBackColor = True
        '
        'btnProcess
        '
        Me.btnProcess.AutoSize = True
        Me.btnProcess.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnProcess.FlatAppearance.BorderSize = 0
        Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcess.Image = My.Resources.Resources.icon_execute_25px_fw
        Me.btnProcess.Location = New System.Drawing.Point(328, 65)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(31, 31)
        Me.btnProcess.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.btnProcess, "Process")
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'groupMode
        '
        Me.groupMode.Controls.Add(Me.btnClearMode)
        Me.groupMode.Controls.Add(Me.textMode)
        Me.groupMode.Location = New System.Drawing.Point(287, 4)
        Me.groupMode.Name = "groupMode"
        Me.groupMode.Size = New System.Drawing.Size(118, 49)
        Me.groupMode.TabIndex = 37
        Me.groupMode.TabStop = False
        Me.groupMode.Text = "Mode"
        '
        'btnClearMode
        '
        Me.btnClearMode.AutoSize = True
        Me.btnClearMode.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClearMode.FlatAppearance.BorderSize = 0
        Me.btnClearMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearMode.Image = My.Resources.Resources.clear_left
        Me.btnClearMode.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearMode.Location = New System.Drawing.Point(66, 19)
        Me.btnClearMode.Name = "btnClearMode"
        Me.btnClearMode.Size = New System.Drawing.Size(33, 26)
        Me.btnClearMode.TabIndex = 15
        Me.btnClearMode.UseVisualStyleBackColor = True
        '
        'textMode
        '
        Me.textMode.Location = New System.Drawing.Point(6, 21)
        Me.textMode.Name = "textMode"
        Me.textMode.Size = New System.Drawing.Size(54, 20)
        Me.textMode.TabIndex = 14
        '
        'groupBand
        '
        Me.groupBand.Controls.Add(Me.btnClearBand)
        Me.groupBand.Controls.Add(Me.textBand)
        Me.groupBand.Enabled = False
        Me.groupBand.Location = New System.Drawing.Point(159, 4)
        Me.groupBand.Name = "groupBand"
        Me.groupBand.Size = New System.Drawing.Size(118, 49)
        Me.groupBand.TabIndex = 36
        Me.groupBand.TabStop = False
        Me.groupBand.Text = "Band"
        '
        'btnClearBand
        '
        Me.btnClearBand.AutoSize = True
        Me.btnClearBand.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClearBand.FlatAppearance.BorderSize = 0
        Me.btnClearBand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearBand.Image = My.Resources.Resources.clear_left
        Me.btnClearBand.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearBand.Location = New System.Drawing.Point(66, 15)
        Me.btnClearBand.Name = "btnClearBand"
        Me.btnClearBand.Size = New System.Drawing.Size(33, 26)
        Me.btnClearBand.TabIndex = 15
        Me.btnClearBand.UseVisualStyleBackColor = True
        '
        'textBand
        '
        Me.textBand.Location = New System.Drawing.Point(6, 19)
        Me.textBand.Name = "textBand"
        Me.textBand.Size = New System.Drawing.Size(54, 20)
        Me.textBand.TabIndex = 14
        '
        'groupRecords
        '
        Me.groupRecords.Controls.Add(Me.btnAllRecords)
        Me.groupRecords.Controls.Add(Me.txtRecords)
        Me.groupRecords.Location = New System.Drawing.Point(35, 4)
        Me.groupRecords.Name = "groupRecords"
        Me.groupRecords.Size = New System.Drawing.Size(118, 49)
        Me.groupRecords.TabIndex = 35
        Me.groupRecords.TabStop = False
        Me.groupRecords.Text = "Records"
        '
        'btnAllRecords
        '
        Me.btnAllRecords.AutoSize = True
        Me.btnAllRecords.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAllRecords.FlatAppearance.BorderSize = 0
        Me.btnAllRecords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAllRecords.Image = My.Resources.Resources.clear_left
        Me.btnAllRecords.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllRecords.Location = New System.Drawing.Point(74, 19)
        Me.btnAllRecords.Name = "btnAllRecords"
        Me.btnAllRecords.Size = New System.Drawing.Size(33, 26)
        Me.btnAllRecords.TabIndex = 15
        Me.btnAllRecords.UseVisualStyleBackColor = True
        '
        'txtRecords
        '
        Me.txtRecords.Location = New System.Drawing.Point(14, 21)
        Me.txtRecords.Name = "txtRecords"
        Me.txtRecords.Size = New System.Drawing.Size(54, 20)
        Me.txtRecords.TabIndex = 14
        '
        'cmbAwards
        '
        Me.cmbAwards.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAwards.FormattingEnabled = True
        Me.cmbAwards.Location = New System.Drawing.Point(12, 72)
        Me.cmbAwards.Name = "cmbAwards"
        Me.cmbAwards.Size = New System.Drawing.Size(310, 24)
        Me.cmbAwards.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Select 10-10 International Award"
        '
        'groupQSL
        '
        Me.groupQSL.Controls.Add(Me.cmbQSLType)
        Me.groupQSL.Controls.Add(Me.Label6)
        Me.groupQSL.Controls.Add(Me.chkQSL_RCVD)
        Me.groupQSL.Location = New System.Drawing.Point(565, 4)
        Me.groupQSL.Name = "groupQSL"
        Me.groupQSL.Size = New System.Drawing.Size(130, 89)
        Me.groupQSL.TabIndex = 44
        Me.groupQSL.TabStop = False
        Me.groupQSL.Text = "QSL"
        '
        'cmbQSLType
        '
        Me.cmbQSLType.FormattingEnabled = True
        Me.cmbQSLType.Location = New System.Drawing.Point(6, 58)
        Me.cmbQSLType.Name = "cmbQSLType"
        Me.cmbQSLType.Size = New System.Drawing.Size(115, 21)
        Me.cmbQSLType.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Type"
        '
        'chkQSL_RCVD
        '
        Me.chkQSL_RCVD.AutoSize = True
        Me.chkQSL_RCVD.Location = New System.Drawing.Point(9, 19)
        Me.chkQSL_RCVD.Name = "chkQSL_RCVD"
        Me.chkQSL_RCVD.Size = New System.Drawing.Size(77, 22)
        Me.chkQSL_RCVD.TabIndex = 16
        Me.chkQSL_RCVD.Text = "QSL Rec"
        Me.chkQSL_RCVD.UseVisualStyleBackColor = True
        '
        'groupPower
        '
        Me.groupPower.Controls.Add(Me.btnClearPower)
        Me.groupPower.Controls.Add(Me.textPower)
        Me.groupPower.Controls.Add(Me.radioPowerLess)
        Me.groupPower.Controls.Add(Me.radioPowerEqual)
        Me.groupPower.Controls.Add(Me.radioPowerGreater)
        Me.groupPower.Location = New System.Drawing.Point(411, 4)
        Me.groupPower.Name = "groupPower"
        Me.groupPower.Size = New System.Drawing.Size(148, 89)
        Me.groupPower.TabIndex = 43
        Me.groupPower.TabStop = False
        Me.groupPower.Text = "Power"
        '
        'btnClearPower
        '
        Me.btnClearPower.AutoSize = True
        Me.btnClearPower.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClearPower.FlatAppearance.BorderSize = 0
        Me.btnClearPower.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearPower.Image = My.Resources.Resources.clear_left
        Me.btnClearPower.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearPower.Location = New System.Drawing.Point(71, 16)
        Me.btnClearPower.Name = "btnClearPower"
        Me.btnClearPower.Size = New System.Drawing.Size(33, 26)
        Me.btnClearPower.TabIndex = 20
        Me.btnClearPower.UseVisualStyleBackColor = True
        '
        'textPower
        '
        Me.textPower.Location = New System.Drawing.Point(6, 19)
        Me.textPower.Name = "textPower"
        Me.textPower.Size = New System.Drawing.Size(63, 20)
        Me.textPower.TabIndex = 19
        '
        'radioPowerLess
        '
        Me.radioPowerLess.AutoSize = True
        Me.radioPowerLess.Location = New System.Drawing.Point(6, 48)
        Me.radioPowerLess.Name = "radioPowerLess"
        Me.radioPowerLess.Size = New System.Drawing.Size(40, 18)
        Me.radioPowerLess.TabIndex = 5
        Me.radioPowerLess.Text = "  <"
        Me.radioPowerLess.UseVisualStyleBackColor = True
        '
        'radioPowerEqual
        '
        Me.radioPowerEqual.AutoSize = True
        Me.radioPowerEqual.Checked = True
        Me.radioPowerEqual.Location = New System.Drawing.Point(54, 48)
        Me.radioPowerEqual.Name = "radioPowerEqual"
        Me.radioPowerEqual.Size = New System.Drawing.Size(40, 18)
        Me.radioPowerEqual.TabIndex = 4
        Me.radioPowerEqual.TabStop = True
        Me.radioPowerEqual.Text = "  ="
        Me.radioPowerEqual.UseVisualStyleBackColor = True
        '
        'radioPowerGreater
        '
        Me.radioPowerGreater.AutoSize = True
        Me.radioPowerGreater.Location = New System.Drawing.Point(102, 48)
        Me.radioPowerGreater.Name = "radioPowerGreater"
        Me.radioPowerGreater.Size = New System.Drawing.Size(40, 18)
        Me.radioPowerGreater.TabIndex = 3
        Me.radioPowerGreater.Text = "  >"
        Me.radioPowerGreater.UseVisualStyleBackColor = True
        '
        'groupOperator
        '
        Me.groupOperator.Controls.Add(Me.btnClearOperator)
        Me.groupOperator.Controls.Add(Me.textOperator)
        Me.groupOperator.Location = New System.Drawing.Point(701, 4)
        Me.groupOperator.Name = "groupOperator"
        Me.groupOperator.Size = New System.Drawing.Size(133, 88)
        Me.groupOperator.TabIndex = 51
        Me.groupOperator.TabStop = False
        Me.groupOperator.Text = "Operator(s)"
        '
        'btnClearOperator
        '
        Me.btnClearOperator.AutoSize = True
        Me.btnClearOperator.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClearOperator.FlatAppearance.BorderSize = 0
        Me.btnClearOperator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearOperator.Image = My.Resources.Resources.clear_left
        Me.btnClearOperator.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearOperator.Location = New System.Drawing.Point(96, 19)
        Me.btnClearOperator.Name = "btnClearOperator"
        Me.btnClearOperator.Size = New System.Drawing.Size(33, 26)
        Me.btnClearOperator.TabIndex = 16
        Me.btnClearOperator.UseCompatibleTextRendering = True
        Me.btnClearOperator.UseVisualStyleBackColor = True
        '
        'textOperator
        '
        Me.textOperator.Location = New System.Drawing.Point(6, 18)
        Me.textOperator.Multiline = True
        Me.textOperator.Name = "textOperator"
        Me.textOperator.Size = New System.Drawing.Size(88, 60)
        Me.textOperator.TabIndex = 0
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'frm1010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(851, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.groupOperator)
        Me.Controls.Add(Me.groupQSL)
        Me.Controls.Add(Me.groupPower)
        Me.Controls.Add(Me.btnAwardUrl)
        Me.Controls.Add(Me.groupMode)
        Me.Controls.Add(Me.groupBand)
        Me.Controls.Add(Me.groupRecords)
        Me.Controls.Add(Me.cmbAwards)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm1010"
        Me.Text = "Ten-Ten International"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuCell.ResumeLayout(False)
        Me.groupMode.ResumeLayout(False)
        Me.groupMode.PerformLayout()
        Me.groupBand.ResumeLayout(False)
        Me.groupBand.PerformLayout()
        Me.groupRecords.ResumeLayout(False)
        Me.groupRecords.PerformLayout()
        Me.groupQSL.ResumeLayout(False)
        Me.groupQSL.PerformLayout()
        Me.groupPower.ResumeLayout(False)
        Me.groupPower.PerformLayout()
        Me.groupOperator.ResumeLayout(False)
        Me.groupOperator.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents groupMode As System.Windows.Forms.GroupBox
    Friend WithEvents btnClearMode As Button
    Friend WithEvents textMode As TextBox
    Friend WithEvents groupBand As GroupBox
    Friend WithEvents btnClearBand As Button
    Friend WithEvents textBand As TextBox
    Friend WithEvents groupRecords As GroupBox
    Friend WithEvents btnAllRecords As Button
    Friend WithEvents txtRecords As TextBox
    Friend WithEvents cmbAwards As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnProcess As Button
    Friend WithEvents btnAwardUrl As Button
    Friend WithEvents menuCell As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents groupQSL As GroupBox
    Friend WithEvents cmbQSLType As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents groupPower As GroupBox
    Friend WithEvents btnClearPower As Button
    Friend WithEvents textPower As TextBox
    Friend WithEvents radioPowerLess As ctrlRadioButton
    Friend WithEvents radioPowerEqual As ctrlRadioButton
    Friend WithEvents radioPowerGreater As ctrlRadioButton
    Friend WithEvents chkQSL_RCVD As ctrlCheckBox
    Friend WithEvents groupOperator As GroupBox
    Friend WithEvents btnClearOperator As Button
    Friend WithEvents textOperator As TextBox
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
End Class
