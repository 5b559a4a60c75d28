Public Class frmSearch
    Inherits System.Windows.Forms.Form
    Public Sub populateSavedQueries()
    End Sub
End Class
