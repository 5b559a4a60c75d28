''' <summary>
''' Resizes DataGridView1 along with the form so it keeps fixed margins; the load handler is empty.
''' </summary>
Public Class frmShowMore
    Private Sub frmShowMore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub frmShowMore_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The grid tracks the outer form size, so a 600×400 form gives a 560×340 grid.
        DataGridView1.Width = Me.Width - 40
        DataGridView1.Height = Me.Height - 60
    End Sub
End Class
