Partial Class frmConfigure
    Inherits System.Windows.Forms.Form

End Class
