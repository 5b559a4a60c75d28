Public Class frmOMISS
    Inherits System.Windows.Forms.Form
    Friend WithEvents DataGridView1 As New DataGridView
End Class
