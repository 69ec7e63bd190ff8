''' <summary>
''' Options de FastISO : Load affiche les valeurs partagées, OK les réécrit (Val pour les nombres)
''' puis ferme la fenêtre, Annuler (DialogResult.Cancel) la ferme sans rien écrire.
''' </summary>
Public Class frmFastOptions

    Private Sub frmFastOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        tbPasRenumerotation.Text = CStr(iPasRenumerotation)
        tbLargeurEcranISO.Text = CStr(iLargeurEcranISO)
        tbNumPointDepart.Text = CStr(iNumPointDepart)

        cbPointsXYZ.Checked = blnPointsXYZ
        cbNettoyageAuto.Checked = blnNettoyageAuto
        cbForcerMajuscules.Checked = blnForcerMajuscules
        cbInterdireSegmentsNuls.Checked = blnInterdireSegmentsNuls
        cbProfilIgesR.Checked = blnProfilIgesR
        cbIJabsolu.Checked = blnIJabsolu

        ' Formatte écrit le point décimal que Val relit
        tbXDepartSimulation.Text = Formatte(sngXDepartSimulation)
        tbYDepartSimulation.Text = Formatte(sngYDepartSimulation)
        tbZDepartSimulation.Text = Formatte(sngZDepartSimulation)

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        iPasRenumerotation = Val(tbPasRenumerotation.Text)
        iLargeurEcranISO = Val(tbLargeurEcranISO.Text)
        iNumPointDepart = Val(tbNumPointDepart.Text)

        blnPointsXYZ = cbPointsXYZ.Checked
        blnNettoyageAuto = cbNettoyageAuto.Checked
        blnForcerMajuscules = cbForcerMajuscules.Checked
        blnInterdireSegmentsNuls = cbInterdireSegmentsNuls.Checked
        blnProfilIgesR = cbProfilIgesR.Checked
        blnIJabsolu = cbIJabsolu.Checked

        sngXDepartSimulation = Val(tbXDepartSimulation.Text)
        sngYDepartSimulation = Val(tbYDepartSimulation.Text)
        sngZDepartSimulation = Val(tbZDepartSimulation.Text)

        ' Sous Mono, Me.Hide() termine ShowDialog en laissant la fenêtre principale désactivée
        Me.DialogResult = DialogResult.OK

    End Sub

End Class
