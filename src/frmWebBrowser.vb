Public Class frmWebBrowser
    Inherits System.Windows.Forms.Form
    Friend WithEvents textUrl As New TextBox
    Friend WithEvents WebBrowser1 As New WebBrowser
End Class
