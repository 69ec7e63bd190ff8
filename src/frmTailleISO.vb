Public Class frmTailleISO
    Inherits System.Windows.Forms.Form

End Class
