<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabase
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
        Me.lstDatabase = New System.Windows.Forms.ListBox()
        Me.btnSelectDb = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstDatabase
        '
        Me.lstDatabase.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDatabase.FormattingEnabled = True
        Me.lstDatabase.ItemHeight = 16
        Me.lstDatabase.Location = New System.Drawing.Point(12, 12)
        Me.lstDatabase.Name = "lstDatabase"
        Me.lstDatabase.Size = New System.Drawing.Size(159, 212)
        Me.lstDatabase.TabIndex = 0
        '
        'btnSelectDb
        '
        Me.btnSelectDb.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectDb.Location = New System.Drawing.Point(12, 230)
        Me.btnSelectDb.Name = "btnSelectDb"
        Me.btnSelectDb.Size = New System.Drawing.Size(158, 26)
        Me.btnSelectDb.TabIndex = 1
        Me.btnSelectDb.Text = "Open Database"
        Me.btnSelectDb.UseVisualStyleBackColor = True
        '
        'frmDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(182, 262)
        Me.Controls.Add(Me.btnSelectDb)
        Me.Controls.Add(Me.lstDatabase)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabase"
        Me.Text = "Open Database"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstDatabase As System.Windows.Forms.ListBox
    Friend WithEvents btnSelectDb As System.Windows.Forms.Button
End Class
