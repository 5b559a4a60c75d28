Partial Class frmLoadDatabase
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblPercent As Label
    Friend WithEvents lblLogMessage As Label
End Class
