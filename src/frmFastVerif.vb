''' <summary>
''' Vérification élémentaire de sProgrammeISO, ligne par ligne, avec les seules règles que FastISO
''' applique ailleurs : les caractères de sListeCarAutorises (NettoyerCodeISO), une "(" refermée sur
''' sa ligne, un G2 ou G3 avec R ou avec I et J, un D suivi de son numéro (TracerGraphique, qui lit
''' un bloc sans ses espaces de tête et jusqu'à sa première "(").
''' </summary>
Public Class frmFastVerif

    Private Sub frmFastVerif_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sLignes() As String = Split(sProgrammeISO, sLF)
        Dim sErreurs As String = ""

        For iLigne As Integer = 1 To sLignes.Length
            Dim sLigne As String = sLignes(iLigne - 1).Replace(sCR, "")
            Dim sDebut As String = "Ligne " & iLigne & " : "

            ' Caractères que NettoyerCodeISO supprimerait
            Dim sInterdits As String = ""
            For Each cCar As Char In sLigne
                If InStr(sListeCarAutorises, cCar) = 0 Then sInterdits &= cCar
            Next
            If sInterdits <> "" Then
                sErreurs &= sDebut & "caractère interdit (" & sInterdits & ") : " & sLigne & sCRLF
            End If

            ' La dernière "(" de la ligne est celle qui a le moins de texte après elle
            Dim iParenthese As Integer = InStrRev(sLigne, "(")
            If iParenthese > 0 AndAlso InStr(iParenthese, sLigne, ")") = 0 Then
                sErreurs &= sDebut & "parenthèse ouverte sans parenthèse fermante : " & sLigne & sCRLF
            End If

            ' Le bloc tel que TracerGraphique le lit
            Dim sBloc As String = LTrim(sLigne)
            If InStr(sBloc, "(") > 0 Then sBloc = Microsoft.VisualBasic.Left(sBloc, InStr(sBloc, "(") - 1)

            ' TracerGraphique ne contrôle G2 et G3 que sur les blocs de déplacement (X, Y ou Z)
            If InStr(sBloc, "X") > 0 Or InStr(sBloc, "Y") > 0 Or InStr(sBloc, "Z") > 0 Then
                Dim iCodeG As Integer = CodeGDeplacement(sBloc)
                If (iCodeG = 2 Or iCodeG = 3) And (InStr(sBloc, "I") = 0 Or InStr(sBloc, "J") = 0) And InStr(sBloc, "R") = 0 Then
                    sErreurs &= sDebut & "interpolation circulaire (G2 ou G3) sans rayon R ni centre I,J : " & sLigne & sCRLF
                End If
            End If

            ' Seul le premier D du bloc est lu
            Dim iPositionD As Integer = InStr(sBloc, "D")
            If iPositionD > 0 AndAlso Not Mid(sBloc, iPositionD + 1, 1) Like "#" Then
                sErreurs &= sDebut & "correcteur d'outil D sans numéro : " & sLigne & sCRLF
            End If
        Next

        If sErreurs = "" Then
            tbResultat.Text = "Aucune erreur n'a été trouvée dans le programme."
        Else
            tbResultat.Text = "Erreurs trouvées dans le programme :" & sCRLF & sCRLF & sErreurs
        End If
    End Sub

    ''' <summary>
    ''' Le code de déplacement (0 à 3, G92 comptant pour 1) du premier G qui en porte un, lu comme
    ''' TracerGraphique le lit ; -1 si aucun G du bloc n'en porte.
    ''' </summary>
    Private Function CodeGDeplacement(ByVal sBloc As String) As Integer
        Dim iPositionG As Integer = InStr(sBloc, "G")
        Do While iPositionG > 0
            For iCode As Integer = 0 To 3
                If Mid(sBloc, iPositionG + 1, 2) = "0" & iCode Or Mid(sBloc, iPositionG + 1, 1) = CStr(iCode) And InStr("0123456789", Mid(sBloc, iPositionG + 2, 1)) = 0 Then Return iCode
            Next
            If Mid(sBloc, iPositionG + 1, 2) = "92" Then Return 1
            iPositionG = InStr(iPositionG + 1, sBloc, "G")
        Loop
        Return -1
    End Function

End Class
