''' <summary>
''' Table des correcteurs d'outils : une ligne par correcteur D1 à D99 avec son rayon
''' sngOutils(D, 1). OK réécrit les rayons (Val), Annuler (DialogResult.Cancel) n'écrit rien.
''' </summary>
Public Class frmFastCRO

    Private Sub frmFastCRO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For iD As Integer = 1 To 99
            ' Formatte écrit le point décimal que Val relit
            dgvCorrecteurs.Rows.Add("D" & iD, Formatte(sngOutils(iD, 1)))
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' La ligne 0 de la grille est le correcteur D1
        For iD As Integer = 1 To 99
            sngOutils(iD, 1) = Val(CStr(dgvCorrecteurs.Rows(iD - 1).Cells(1).Value))
        Next
        ' Sous Mono, Me.Hide() termine ShowDialog en laissant la fenêtre principale désactivée
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
