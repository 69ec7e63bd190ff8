Public Class frmFastAPropos
    Inherits System.Windows.Forms.Form

End Class
