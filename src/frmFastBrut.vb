''' <summary>
''' Edits a set of shared settings: two radio-button pairs and eleven numeric values held in
''' variables outside this form. On load, each control is filled from its variable. OK copies every
''' control back and ends the dialog with an OK result. Cancel hides the form without writing
''' anything back, so the shared values keep what they held before.
''' </summary>
Public Class frmFastBrut

    Private Sub frmFastBrut_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Both branches assign Checked, so a false flag also clears its radio button. Without
        ' this, a state left over from an earlier showing could remain.
        If blnBrutPrismatique = True Then
            rbBrutPrismatique.Checked = True
        Else
            rbBrutPrismatique.Checked = False
        End If

        If blnBrutCylindrique = True Then
            rbBrutCylindrique.Checked = True
        Else
            rbBrutCylindrique.Checked = False
        End If

        If blnOrigineCentre Then
            rbOrigineCentre.Checked = True
        Else
            rbOrigineCentre.Checked = False
        End If

        If blnOrigineCoin Then
            rbOrigineCoin.Checked = True
        Else
            rbOrigineCoin.Checked = False
        End If

        ' Formatte écrit le point décimal que Val relit
        tbOrigineXPrismatique.Text = Formatte(sngOrigineXPrismatique)
        tbOrigineYPrismatique.Text = Formatte(sngOrigineYPrismatique)
        tbOrigineZPrismatique.Text = Formatte(sngOrigineZPrismatique)
        tbDimensionX.Text = Formatte(sngDimensionX)
        tbDimensionY.Text = Formatte(sngDimensionY)
        tbDimensionZ.Text = Formatte(sngDimensionZ)

        tbOrigineXCylindrique.Text = Formatte(sngOrigineXCylindrique)
        tbOrigineYCylindrique.Text = Formatte(sngOrigineYCylindrique)
        tbOrigineZCylindrique.Text = Formatte(sngOrigineZCylindrique)
        tbDiametre.Text = Formatte(sngDiametre)
        tbHauteur.Text = Formatte(sngHauteur)

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        ' Each flag takes exactly its own radio button's state, so two false flags are stored as
        ' shown.
        If rbBrutPrismatique.Checked = True Then
            blnBrutPrismatique = True
        Else
            blnBrutPrismatique = False
        End If

        If rbBrutCylindrique.Checked = True Then
            blnBrutCylindrique = True
        Else
            blnBrutCylindrique = False
        End If

        If rbOrigineCentre.Checked = True Then
            blnOrigineCentre = True
        Else
            blnOrigineCentre = False
        End If

        If rbOrigineCoin.Checked = True Then
            blnOrigineCoin = True
        Else
            blnOrigineCoin = False
        End If

        ' Val reads only the leading numeric text. An empty or non-numeric box gives 0, and "12,5"
        ' gives 12 because only a period is taken as the decimal separator.
        sngOrigineXPrismatique = Val(tbOrigineXPrismatique.Text)
        sngOrigineYPrismatique = Val(tbOrigineYPrismatique.Text)
        sngOrigineZPrismatique = Val(tbOrigineZPrismatique.Text)
        sngDimensionX = Val(tbDimensionX.Text)
        sngDimensionY = Val(tbDimensionY.Text)
        sngDimensionZ = Val(tbDimensionZ.Text)

        sngOrigineXCylindrique = Val(tbOrigineXCylindrique.Text)
        sngOrigineYCylindrique = Val(tbOrigineYCylindrique.Text)
        sngOrigineZCylindrique = Val(tbOrigineZCylindrique.Text)
        sngDiametre = Val(tbDiametre.Text)
        sngHauteur = Val(tbHauteur.Text)

        ' Setting DialogResult on a modal form closes it and makes ShowDialog return OK.
        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btnAnnuler_Click(sender As Object, e As EventArgs) Handles btnAnnuler.Click
        ' No value is read back here.
        Me.Hide()
    End Sub
End Class
