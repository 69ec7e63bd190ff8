''' <summary>
''' Taillage de pignons : une fraise module taille un entredent par dent, le brut tenu sur un axe
''' A diviseur. Le programme ne rejoint FastISO que par sProgrammeTailleISO.
''' </summary>
Public Class frmTailleISO

    Private Sub frmTailleISO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fenêtre fermée sans coller : TailleISO n'ajoute rien au programme.
        sProgrammeTailleISO = ""
    End Sub

    ''' <summary>
    ''' Pour chaque dent k de 0 à Z - 1 : indexation en A (360 k / Z), approche, plongée à la
    ''' profondeur de dent 2,25 m, passe sur la largeur, dégagement.
    ''' </summary>
    Private Sub btnGenerer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerer.Click
        Dim iNombreDents As Integer = Val(tbNombreDents.Text)
        Dim sngModule As Single = Val(tbModule.Text)
        Dim sngLargeur As Single = Val(tbLargeur.Text)
        Dim sngXDepart As Single = Val(tbXDepart.Text)
        Dim sngZSecurite As Single = Val(tbZSecurite.Text)

        tbProgrammeTaille.Text = ""
        If iNombreDents < 1 Then
            MessageBox.Show("Le nombre de dents Z doit être au moins égal à 1.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If sngModule <= 0 Then
            MessageBox.Show("Le module m doit être supérieur à 0.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim sProgramme As String = "(TailleISO : pignon Z = " & iNombreDents & ", module m = " & Formatte(sngModule) & ")" & sCRLF
        For k As Integer = 0 To iNombreDents - 1
            sProgramme &= "G0 A" & Formatte(360 * k / iNombreDents) & sCRLF
            sProgramme &= "G0 X" & Formatte(sngXDepart) & " Z" & Formatte(sngZSecurite) & sCRLF
            sProgramme &= "G1 Z" & Formatte(-2.25 * sngModule) & sCRLF
            sProgramme &= "G1 X" & Formatte(sngXDepart + sngLargeur) & sCRLF
            sProgramme &= "G0 Z" & Formatte(sngZSecurite) & sCRLF
        Next
        tbProgrammeTaille.Text = sProgramme
    End Sub

    Private Sub btnCollerDansFastISO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollerDansFastISO.Click
        sProgrammeTailleISO = tbProgrammeTaille.Text
        Me.Close()
    End Sub

    Private Sub btnQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitter.Click
        Me.Close()
    End Sub

End Class
