Option Compare Text

''' <summary>
''' Inherits the standard Windows Forms Form and declares no members of its own.
''' </summary>
Public Class frmWais
    Inherits System.Windows.Forms.Form
End Class
