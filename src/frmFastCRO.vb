Public Class frmFastCRO
    Inherits System.Windows.Forms.Form

End Class
