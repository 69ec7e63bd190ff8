Public Class frmFastOptions
    Inherits System.Windows.Forms.Form

End Class
