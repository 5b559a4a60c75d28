<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.panelFields = New System.Windows.Forms.FlowLayoutPanel()
        Me.panelTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSavedQueries = New System.Windows.Forms.ComboBox()
        Me.btnAwardUrl = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.TabIndex = 2
        '
        'panelFields
        '
        Me.panelFields.AutoSize = True
        Me.panelFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelFields.Name = "panelFields"
        Me.panelFields.TabIndex = 1
        '
        'panelTop
        '
        Me.panelTop.Controls.Add(Me.Label1)
        Me.panelTop.Controls.Add(Me.cmbSavedQueries)
        Me.panelTop.Controls.Add(Me.btnAwardUrl)
        Me.panelTop.Controls.Add(Me.btnSearch)
        Me.panelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTop.Name = "panelTop"
        Me.panelTop.Size = New System.Drawing.Size(800, 40)
        Me.panelTop.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Saved Queries"
        '
        'cmbSavedQueries
        '
        Me.cmbSavedQueries.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSavedQueries.Location = New System.Drawing.Point(95, 10)
        Me.cmbSavedQueries.Name = "cmbSavedQueries"
        Me.cmbSavedQueries.Size = New System.Drawing.Size(250, 21)
        Me.cmbSavedQueries.TabIndex = 0
        '
        'btnAwardUrl
        '
        Me.btnAwardUrl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAwardUrl.Enabled = False
        Me.btnAwardUrl.FlatAppearance.BorderSize = 0
        Me.btnAwardUrl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAwardUrl.Image = My.Resources.Resources.icon_web_25px_fw
        Me.btnAwardUrl.Location = New System.Drawing.Point(350, 4)
        Me.btnAwardUrl.Name = "btnAwardUrl"
        Me.btnAwardUrl.Size = New System.Drawing.Size(31, 31)
        Me.btnAwardUrl.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAwardUrl, "Query Website")
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(390, 9)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "Search"
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.panelFields)
        Me.Controls.Add(Me.panelTop)
        Me.Name = "frmSearch"
        Me.Text = "Search Log"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelTop.ResumeLayout(False)
        Me.panelTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents panelFields As FlowLayoutPanel
    Friend WithEvents panelTop As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbSavedQueries As ComboBox
    Friend WithEvents btnAwardUrl As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
