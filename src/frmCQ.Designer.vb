<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCQ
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmCQ))
        DataGridView1 = New DataGridView()
        ToolTip1 = New ToolTip(components)
        btnAwardUrl = New Button()
        btnProcess = New Button()
        PrintDocument1 = New Printing.PrintDocument()
        PrintDialog1 = New PrintDialog()
        groupMode = New GroupBox()
        btnClearMode = New Button()
        textMode = New TextBox()
        groupBand = New GroupBox()
        btnClearBand = New Button()
        textBand = New TextBox()
        groupRecords = New GroupBox()
        btnAllRecords = New Button()
        txtRecords = New TextBox()
        cmbAwards = New ComboBox()
        Label1 = New Label()
        groupQSL = New GroupBox()
        cmbQSLType = New ComboBox()
        Label6 = New Label()
        chkQSL_RCVD = New ctrlCheckBox()
        groupPower = New GroupBox()
        btnClearPower = New Button()
        textPower = New TextBox()
        radioPowerLess = New ctrlRadioButton()
        radioPowerEqual = New ctrlRadioButton()
        radioPowerGreater = New ctrlRadioButton()
        groupOperator = New GroupBox()
        btnClearOperator = New Button()
        textOperator = New TextBox()
        CType(DataGridView1, ComponentModel.ISupportInitialize).BeginInit()
        groupMode.SuspendLayout()
        groupBand.SuspendLayout()
        groupRecords.SuspendLayout()
        groupQSL.SuspendLayout()
        groupPower.SuspendLayout()
        groupOperator.SuspendLayout()
        SuspendLayout()
        ' 
        ' DataGridView1
        ' 
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.EditMode = DataGridViewEditMode.EditProgrammatically
        DataGridView1.Location = New Point(10, 96)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.Size = New Size(643, 172)
        DataGridView1.TabIndex = 5
        ' 
        ' btnAwardUrl
        ' 
        btnAwardUrl.AutoSize = True
        btnAwardUrl.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnAwardUrl.Cursor = Cursors.Hand
        btnAwardUrl.FlatAppearance.BorderSize = 0
        btnAwardUrl.FlatStyle = FlatStyle.Flat
        btnAwardUrl.Image = My.Resources.Resources.icon_web_25px_fw
        btnAwardUrl.Location = New Point(363, 62)
        btnAwardUrl.Name = "btnAwardUrl"
        btnAwardUrl.Size = New Size(31, 31)
        btnAwardUrl.TabIndex = 47
        ToolTip1.SetToolTip(btnAwardUrl, "Award Website")
        btnAwardUrl.UseVisualStyleBackColor = True
        ' 
        ' btnProcess
        ' 
        btnProcess.AutoSize = True
        btnProcess.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnProcess.FlatAppearance.BorderSize = 0
        btnProcess.FlatStyle = FlatStyle.Flat
        btnProcess.Image = My.Resources.Resources.icon_execute_25px_fw
        btnProcess.Location = New Point(326, 64)
        btnProcess.Name = "btnProcess"
        btnProcess.Size = New Size(31, 31)
        btnProcess.TabIndex = 30
        ToolTip1.SetToolTip(btnProcess, "Process")
        btnProcess.UseVisualStyleBackColor = True
        ' 
        ' PrintDialog1
        ' 
        PrintDialog1.UseEXDialog = True
        ' 
        ' groupMode
        ' 
        groupMode.Controls.Add(btnClearMode)
        groupMode.Controls.Add(textMode)
        groupMode.Location = New Point(285, 1)
        groupMode.Name = "groupMode"
        groupMode.Size = New Size(118, 49)
        groupMode.TabIndex = 37
        groupMode.TabStop = False
        groupMode.Text = "Mode"
        ' 
        ' btnClearMode
        ' 
        btnClearMode.FlatAppearance.BorderSize = 0
        btnClearMode.FlatStyle = FlatStyle.Flat
        btnClearMode.Image = My.Resources.Resources.clear_left
        btnClearMode.ImageAlign = ContentAlignment.MiddleLeft
        btnClearMode.Location = New Point(66, 19)
        btnClearMode.Name = "btnClearMode"
        btnClearMode.Size = New Size(46, 23)
        btnClearMode.TabIndex = 15
        btnClearMode.UseVisualStyleBackColor = True
        ' 
        ' textMode
        ' 
        textMode.Location = New Point(6, 21)
        textMode.Name = "textMode"
        textMode.Size = New Size(54, 20)
        textMode.TabIndex = 14
        ' 
        ' groupBand
        ' 
        groupBand.Controls.Add(btnClearBand)
        groupBand.Controls.Add(textBand)
        groupBand.Location = New Point(157, 1)
        groupBand.Name = "groupBand"
        groupBand.Size = New Size(118, 49)
        groupBand.TabIndex = 36
        groupBand.TabStop = False
        groupBand.Text = "Band"
        ' 
        ' btnClearBand
        ' 
        btnClearBand.FlatAppearance.BorderSize = 0
        btnClearBand.FlatStyle = FlatStyle.Flat
        btnClearBand.Image = My.Resources.Resources.clear_left
        btnClearBand.ImageAlign = ContentAlignment.MiddleLeft
        btnClearBand.Location = New Point(66, 15)
        btnClearBand.Name = "btnClearBand"
        btnClearBand.Size = New Size(46, 23)
        btnClearBand.TabIndex = 15
        btnClearBand.UseVisualStyleBackColor = True
        ' 
        ' textBand
        ' 
        textBand.Location = New Point(6, 19)
        textBand.Name = "textBand"
        textBand.Size = New Size(54, 20)
        textBand.TabIndex = 14
        ' 
        ' groupRecords
        ' 
        groupRecords.Controls.Add(btnAllRecords)
        groupRecords.Controls.Add(txtRecords)
        groupRecords.Location = New Point(30, 1)
        groupRecords.Name = "groupRecords"
        groupRecords.Size = New Size(118, 49)
        groupRecords.TabIndex = 35
        groupRecords.TabStop = False
        groupRecords.Text = "Records"
        ' 
        ' btnAllRecords
        ' 
        btnAllRecords.FlatAppearance.BorderSize = 0
        btnAllRecords.FlatStyle = FlatStyle.Flat
        btnAllRecords.Image = My.Resources.Resources.clear_left
        btnAllRecords.ImageAlign = ContentAlignment.MiddleLeft
        btnAllRecords.Location = New Point(74, 19)
        btnAllRecords.Name = "btnAllRecords"
        btnAllRecords.Size = New Size(35, 23)
        btnAllRecords.TabIndex = 15
        btnAllRecords.UseVisualStyleBackColor = True
        ' 
        ' txtRecords
        ' 
        txtRecords.Location = New Point(14, 21)
        txtRecords.Name = "txtRecords"
        txtRecords.Size = New Size(54, 20)
        txtRecords.TabIndex = 14
        ' 
        ' cmbAwards
        ' 
        cmbAwards.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmbAwards.FormattingEnabled = True
        cmbAwards.Location = New Point(10, 69)
        cmbAwards.Name = "cmbAwards"
        cmbAwards.Size = New Size(310, 24)
        cmbAwards.TabIndex = 31
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 53)
        Label1.Name = "Label1"
        Label1.Size = New Size(88, 13)
        Label1.TabIndex = 32
        Label1.Text = "Select CQ Award"
        ' 
        ' groupQSL
        ' 
        groupQSL.Controls.Add(cmbQSLType)
        groupQSL.Controls.Add(Label6)
        groupQSL.Controls.Add(chkQSL_RCVD)
        groupQSL.Location = New Point(563, 1)
        groupQSL.Name = "groupQSL"
        groupQSL.Size = New Size(130, 89)
        groupQSL.TabIndex = 49
        groupQSL.TabStop = False
        groupQSL.Text = "QSL"
        ' 
        ' cmbQSLType
        ' 
        cmbQSLType.FormattingEnabled = True
        cmbQSLType.Location = New Point(6, 58)
        cmbQSLType.Name = "cmbQSLType"
        cmbQSLType.Size = New Size(115, 21)
        cmbQSLType.TabIndex = 25
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(6, 42)
        Label6.Name = "Label6"
        Label6.Size = New Size(31, 13)
        Label6.TabIndex = 24
        Label6.Text = "Type"
        ' 
        ' chkQSL_RCVD
        ' 
        chkQSL_RCVD.AutoSize = True
        chkQSL_RCVD.Location = New Point(9, 19)
        chkQSL_RCVD.Name = "chkQSL_RCVD"
        chkQSL_RCVD.Size = New Size(77, 22)
        chkQSL_RCVD.TabIndex = 16
        chkQSL_RCVD.Text = "QSL Rec"
        chkQSL_RCVD.UseVisualStyleBackColor = True
        ' 
        ' groupPower
        ' 
        groupPower.Controls.Add(btnClearPower)
        groupPower.Controls.Add(textPower)
        groupPower.Controls.Add(radioPowerLess)
        groupPower.Controls.Add(radioPowerEqual)
        groupPower.Controls.Add(radioPowerGreater)
        groupPower.Location = New Point(409, 1)
        groupPower.Name = "groupPower"
        groupPower.Size = New Size(148, 89)
        groupPower.TabIndex = 48
        groupPower.TabStop = False
        groupPower.Text = "Power"
        ' 
        ' btnClearPower
        ' 
        btnClearPower.FlatAppearance.BorderSize = 0
        btnClearPower.FlatStyle = FlatStyle.Flat
        btnClearPower.Image = My.Resources.Resources.clear_left
        btnClearPower.ImageAlign = ContentAlignment.MiddleLeft
        btnClearPower.Location = New Point(71, 16)
        btnClearPower.Name = "btnClearPower"
        btnClearPower.Size = New Size(46, 23)
        btnClearPower.TabIndex = 20
        btnClearPower.UseVisualStyleBackColor = True
        ' 
        ' textPower
        ' 
        textPower.Location = New Point(6, 19)
        textPower.Name = "textPower"
        textPower.Size = New Size(63, 20)
        textPower.TabIndex = 19
        ' 
        ' radioPowerLess
        ' 
        radioPowerLess.AutoSize = True
        radioPowerLess.Location = New Point(6, 48)
        radioPowerLess.Name = "radioPowerLess"
        radioPowerLess.Size = New Size(40, 18)
        radioPowerLess.TabIndex = 5
        radioPowerLess.Text = "  <"
        radioPowerLess.UseVisualStyleBackColor = True
        ' 
        ' radioPowerEqual
        ' 
        radioPowerEqual.AutoSize = True
        radioPowerEqual.Checked = True
        radioPowerEqual.Location = New Point(54, 48)
        radioPowerEqual.Name = "radioPowerEqual"
        radioPowerEqual.Size = New Size(40, 18)
        radioPowerEqual.TabIndex = 4
        radioPowerEqual.TabStop = True
        radioPowerEqual.Text = "  ="
        radioPowerEqual.UseVisualStyleBackColor = True
        ' 
        ' radioPowerGreater
        ' 
        radioPowerGreater.AutoSize = True
        radioPowerGreater.Location = New Point(102, 48)
        radioPowerGreater.Name = "radioPowerGreater"
        radioPowerGreater.Size = New Size(40, 18)
        radioPowerGreater.TabIndex = 3
        radioPowerGreater.Text = "  >"
        radioPowerGreater.UseVisualStyleBackColor = True
        ' 
        ' groupOperator
        ' 
        groupOperator.Controls.Add(btnClearOperator)
        groupOperator.Controls.Add(textOperator)
        groupOperator.Location = New Point(699, 1)
        groupOperator.Name = "groupOperator"
        groupOperator.Size = New Size(133, 88)
        groupOperator.TabIndex = 51
        groupOperator.TabStop = False
        groupOperator.Text = "Operator(s)"
        ' 
        ' btnClearOperator
        ' 
        btnClearOperator.AutoSize = True
        btnClearOperator.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnClearOperator.FlatAppearance.BorderSize = 0
        btnClearOperator.FlatStyle = FlatStyle.Flat
        btnClearOperator.Image = My.Resources.Resources.clear_left
        btnClearOperator.ImageAlign = ContentAlignment.MiddleLeft
        btnClearOperator.Location = New Point(96, 19)
        btnClearOperator.Name = "btnClearOperator"
        btnClearOperator.Size = New Size(33, 26)
        btnClearOperator.TabIndex = 16
        btnClearOperator.UseCompatibleTextRendering = True
        btnClearOperator.UseVisualStyleBackColor = True
        ' 
        ' textOperator
        ' 
        textOperator.Location = New Point(6, 18)
        textOperator.Multiline = True
        textOperator.Name = "textOperator"
        textOperator.Size = New Size(88, 60)
        textOperator.TabIndex = 0
        ' 
        ' frmCQ
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(854, 330)
        ControlBox = False
        Controls.Add(groupOperator)
        Controls.Add(groupQSL)
        Controls.Add(groupPower)
        Controls.Add(btnAwardUrl)
        Controls.Add(groupMode)
        Controls.Add(groupBand)
        Controls.Add(groupRecords)
        Controls.Add(cmbAwards)
        Controls.Add(Label1)
        Controls.Add(btnProcess)
        Controls.Add(DataGridView1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmCQ"
        Text = "CQ Awards"
        CType(DataGridView1, ComponentModel.ISupportInitialize).EndInit()
        groupMode.ResumeLayout(False)
        groupMode.PerformLayout()
        groupBand.ResumeLayout(False)
        groupBand.PerformLayout()
        groupRecords.ResumeLayout(False)
        groupRecords.PerformLayout()
        groupQSL.ResumeLayout(False)
        groupQSL.PerformLayout()
        groupPower.ResumeLayout(False)
        groupPower.PerformLayout()
        groupOperator.ResumeLayout(False)
        groupOperator.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents groupMode As GroupBox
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
End Class
