Public Class frmGravIsoErreur
    Inherits System.Windows.Forms.Form
    Friend WithEvents lblNomFichierPolice As New Label
    Friend WithEvents lblDescriptionErreur As New Label
    Friend WithEvents tbLocalisationErreur As New TextBox
End Class
