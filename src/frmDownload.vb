Public Class frmDownload
    Inherits System.Windows.Forms.Form
    Public Sub updateHRDCountryFile()
    End Sub
End Class
