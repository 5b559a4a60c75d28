Option Compare Text

''' <summary>
''' The built-in browser ("Web Browser" = "award tracker"): the manual menu and openWebBrowser set
''' textUrl, navigate WebBrowser1 to it and show the form.
''' </summary>
Public Class frmWebBrowser
End Class
