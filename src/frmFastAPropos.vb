''' <summary>
''' Boîte "A propos" : nom et version du programme, répertoires d'installation et des documents
''' lus dans la base de registre au démarrage.
''' </summary>
Public Class frmFastAPropos

    Private Sub frmFastAPropos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblRepertoireInstallation.Text = "Répertoire d'installation : " & sRepertoireInstallation
        lblRepertoireDocuments.Text = "Répertoire des documents : " & sRepertoireDocuments
    End Sub

End Class
