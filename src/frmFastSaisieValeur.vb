''' <summary>
''' Saisie d'une valeur demandée par une commande (#question#) : PoseQuestion remplit lblSaisie,
''' rappelle ShowDialog sur la même instance tant que la valeur est hors de l'intervalle, puis lit
''' tbSaisie. L'aide (@aide@) de la commande s'affiche sous la saisie. OK (ou Entrée) ferme sans détruire la fenêtre.
''' </summary>
Public Class frmFastSaisieValeur

    Private Sub frmFastSaisieValeur_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Une valeur refusée reste affichée, sélectionnée : la frappe suivante la remplace
        If Me.Visible Then
            lblAide.Text = sAide
            tbSaisie.Focus()
            tbSaisie.SelectAll()
        End If
    End Sub

End Class
