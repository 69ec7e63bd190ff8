Public Class frmFastVerif
    Inherits System.Windows.Forms.Form

End Class
