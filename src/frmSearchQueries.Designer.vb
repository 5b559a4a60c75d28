<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchQueries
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
        Me.cmbSavedQueries = New System.Windows.Forms.ComboBox()
        Me.textQuery = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmbSavedQueries
        '
        Me.cmbSavedQueries.FormattingEnabled = True
        Me.cmbSavedQueries.Location = New System.Drawing.Point(12, 33)
        Me.cmbSavedQueries.Name = "cmbSavedQueries"
        Me.cmbSavedQueries.Size = New System.Drawing.Size(476, 21)
        Me.cmbSavedQueries.TabIndex = 0
        '
        'textQuery
        '
        Me.textQuery.Location = New System.Drawing.Point(12, 147)
        Me.textQuery.Multiline = True
        Me.textQuery.Name = "textQuery"
        Me.textQuery.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textQuery.Size = New System.Drawing.Size(650, 126)
        Me.textQuery.TabIndex = 1
        '
        'frmSearchQueries
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 326)
        Me.Controls.Add(Me.textQuery)
        Me.Controls.Add(Me.cmbSavedQueries)
        Me.Name = "frmSearchQueries"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmbSavedQueries As ComboBox
    Friend WithEvents textQuery As TextBox
End Class
