Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

#Region "Renumérotation des blocs"

    Private Function RenumBlocs(ByRef Prgm As String, Pas As Integer) As Integer
        ' Renumérote l'ensemble du programme ISO au pas demandé
        Dim ligne As Integer
        Dim pos As Integer
        Dim posN As Integer
        Dim pos2 As Integer
        Dim fin As Integer
        Dim IndBloc As Integer
        Dim NumBloc As String
        Dim pasindbloc As Integer
        ' Trouve le nombre de lignes du programme
        Dim NombreLignes As Integer = CompteChaine(Prgm, sLF)
        ' An unterminated last line still counts as a line. A program ending in sLF gets no extra
        ' empty line.
        If Strings.Right(Prgm, 1) <> sLF Then NombreLignes += 1
        Dim LigneISO As String
        Dim Num_Lignes(NombreLignes, 2) As Integer ' Dans une table à deux dimensions :
        ' la première colonne sert à la correspondance des blocs
        ' la deuxième colonne : recevra les nouveaux numéros de blocs
        ' Étape 1 : parcourir chaque ligne à la recherche de N
        For ligne = 1 To NombreLignes
            LigneISO = LTrim(IsoleLigne(Prgm, NombreLignes, ligne))
            pos2 = DonnePosLigne(Prgm, NombreLignes, ligne, fin)
            If Len(LigneISO) > 0 And InStr("Nn", Strings.Left(LigneISO, 1)) > 0 Then
                ' La ligne commence par N... c'est un début de bloc
                LigneISO = Mid(LigneISO, 2)
                ' on cherche à savoir quel est le numéro actuel de ce bloc
                NumBloc = ""
                Do While InStr("0123456789", Strings.Left(LigneISO, 1)) > 0 And Len(LigneISO) > 0
                    NumBloc &= Strings.Left(LigneISO, 1)
                    LigneISO = Mid(LigneISO, 2)
                Loop ' end while
                ' la chaine numbloc contiens l'ancien numéro du bloc
                IndBloc += 1
                ' Each block gets IndBloc * Pas in order of appearance, whatever its old number.
                ' Example: with Pas 10 the third block becomes N30. The N is written back, so a
                ' lowercase n becomes N.
                LigneISO = Format(IndBloc * Pas, "N#") & LigneISO
                ' LigneISO was left-trimmed, so leading spaces of a block line are dropped.
                ' Positions are recomputed for every line, so the length change here does not
                ' shift later lines. No line break is added, so NombreLignes stays valid.
                Prgm = Strings.Left(Prgm, pos2 - 1) & LigneISO & Mid(Prgm, fin + 1)
                ' Rows are indexed by line number, not by block. Lines that are not block starts
                ' keep 0 in both columns, and row 0 and column 0 are never used.
                Num_Lignes(ligne, 1) = CInt(Val(NumBloc))
                Num_Lignes(ligne, 2) = IndBloc * Pas
            End If ' InStr("Nn", Left(LigneISO, 1)) > 0 Then
        Next ligne
        ' Fin de la table de correspondance des blocs
        ' étape 2 : remplacer chque appel de sous-programme par un nouveau numéro
        For ligne = 1 To NombreLignes
            LigneISO = LTrim(IsoleLigne(Prgm, NombreLignes, ligne))
            pos2 = DonnePosLigne(Prgm, NombreLignes, ligne, fin)
            ' For a block line the search starts after the leading N. This keeps the block's own
            ' number, already rewritten in step 1, from being read as a reference.
            If InStr("Nn", Strings.Left(LigneISO, 1)) > 0 Then
                ' La ligne commence par N... c'est un début de bloc
                pos = 2
            Else
                pos = 1
            End If
            Do While pos < Len(LigneISO) ' tant qu'il peut y avoir un N dans la ligne
                ' Only an uppercase N is searched here. Any N followed by digits anywhere in the
                ' line, comments included, is taken as a block reference.
                pos = InStr(pos, LigneISO, "N")
                If pos > 0 Then
                    NumBloc = ""
                    posN = pos
                    pos += 1
                    Dim sortir As Integer = 0
                    ' Il y a un "N" donc un numéro de bloc
                    Do
                        If pos > Len(LigneISO) Then
                            sortir = 1
                        Else
                            If InStr("0123456789", Mid(LigneISO, pos, 1)) > 0 Then
                                NumBloc &= Mid(LigneISO, pos, 1)
                                pos += 1
                            Else
                                sortir = 1 ' il ne peut plus y avoir d'autres chiffres après un N
                            End If
                        End If '("pos > Len(LigneISO)")
                    Loop While sortir = 0
                    If NumBloc <> "" Then
                        ' Rechercher dans la table de correspondance le nouveau numéro
                        pasindbloc = 0
                        Dim sortirboucle As Boolean = False
                        ' Takes the first row whose old number matches, so with duplicate old
                        ' numbers the reference goes to the first such block.
                        Do
                            pasindbloc += 1
                            If pasindbloc > NombreLignes Then
                                sortirboucle = True
                            ElseIf Num_Lignes(pasindbloc, 1) = Val(NumBloc) Then
                                sortirboucle = True
                            End If
                        Loop Until sortirboucle = True ' do Until)
                        If Not pasindbloc > NombreLignes Then
                            ' Keeps the text up to and including the N, then the new number, then
                            ' the rest from the first non-digit. Example: with old N20 renumbered
                            ' to 40, "... N20 ..." becomes "... N40 ...".
                            LigneISO = Strings.Left(LigneISO, posN) & LTrim(Str(Num_Lignes(pasindbloc, 2))) & Mid(LigneISO, pos)
                            ' pos moves to the new number's last digit, so the search resumes
                            ' right after it whatever the length of the new number.
                            pos = posN + Len(LTrim(Str(Num_Lignes(pasindbloc, 2))))
                        Else
                            ' Message d'erreur
                            MsgBox("Correspondance de blocs non trouvée. La renumérotation ne sera pas complète", MsgBoxStyle.OkOnly, "Problème !")
                        End If '( Not pasindbloc > NombreLignes)
                    End If ' Not NumBloc = ""
                    pos = pos + 1
                Else
                    ' Setting pos to the line length ends the loop.
                    pos = Len(LigneISO) ' il n'y a pas de "N" dans le reste de la ligne
                End If ' pos > 0
            Loop ' (pos < len(ligneISO))
            Prgm = Strings.Left(Prgm, pos2 - 1) & LigneISO & Mid(Prgm, fin + 1)
        Next ligne
        ' Always returns 0; the result is in Prgm.
        Return 0
    End Function

#End Region

#Region "Aligner les commentaires"

    Private Function AlignComm(ByRef Prgm As String, iLargeurEcranISO As Integer) As Integer
        ' Aligne les commentaires presents dans le programme ISO selon la largeur d'écran ISO
        Dim ligne As Integer
        Dim pos As Integer
        Dim PosCommentaire As Integer
        Dim LongueurLigne As Integer
        Dim ChaineGauche As String
        Dim ChaineDroite As String
        Dim NombreLignes As Integer
        ' Trouve le nombre de lignes du programme
        NombreLignes = CompteChaine(Prgm, sLF)
        If Strings.Right(Prgm, 1) <> sLF Then NombreLignes += 1
        Dim fini As Boolean
        Dim Lignes(NombreLignes) As String ' Chaque 'ligne' du programme
        ' Etape 1 : Coupe chaque ligne pour enlever les espaces en trop entre chaque mot
        For ligne = 1 To NombreLignes
            Lignes(ligne) = LTrim(IsoleLigne(Prgm, NombreLignes, ligne))                      ' lit une ligne de programme dans la mémoire
            Lignes(ligne) = RTrim(Lignes(ligne))
            fini = False
            Do While fini = False
                ' Each pass removes one space from the first double space, so runs of any length
                ' end as a single space, inside comments too.
                pos = InStr(Lignes(ligne), "  ") ' Recherche deux espaces successifs
                If pos > 0 Then
                    ' Il y a deux espaces successifs
                    Lignes(ligne) = Strings.Left(Lignes(ligne), pos) & Strings.Right(Lignes(ligne), Len(Lignes(ligne)) - pos - 1)  ' on coupe un espace...
                Else
                    fini = True
                End If
            Loop ' While fini = False
        Next ligne
        'Etape 2 : Repositionne les commentaires
        For ligne = 1 To NombreLignes
            PosCommentaire = InStr(Lignes(ligne), "(") ' Trouve le début d'un commentaire
            LongueurLigne = Len(Lignes(ligne)) ' Donne la longueur de la chaine sur une ligne ISO
            ' Lines that start with a comment, lines of 2 characters or fewer, and lines already
            ' at or over the width are only space-collapsed.
            If PosCommentaire > 0 Then
                ' Il y a un commentaire dans le bloc
                If PosCommentaire > 1 Then
                    If LongueurLigne < iLargeurEcranISO Then
                        If LongueurLigne > 2 Then
                            ChaineGauche = Strings.Left(Lignes(ligne), PosCommentaire - 1)
                            ChaineDroite = Strings.Right(Lignes(ligne), LongueurLigne - PosCommentaire + 1)
                            ' Pads the text before the comment with spaces so the whole line is
                            ' exactly iLargeurEcranISO long and the comment ends at the right
                            ' edge. Example: with a width of 40 and "G0 X10 (A)" (LongueurLigne
                            ' 10, PosCommentaire 8), the left part grows from 7 to 37 characters,
                            ' and adding the 3 of "(A)" gives 40.
                            Lignes(ligne) = LSet(ChaineGauche, PosCommentaire - 1 + (iLargeurEcranISO - LongueurLigne)) & ChaineDroite
                        End If
                    End If
                End If
            End If
        Next ligne
        ' Lines are rejoined with sCRLF whatever separator they had before.
        Prgm = Lignes(1)
        For ligne = 2 To NombreLignes
            Prgm = Prgm & sCRLF & Lignes(ligne)
        Next
        Return 0
    End Function
#End Region

#Region "Numérotation des Points dans les Macros d'usinage"
    Private Function NumPoints(ByRef Prgm As String, iNumPointDepart As Integer) As Integer
        ' Numérote les points X, Y (et Z si demandé) du programme ISO
        NettoyerCodeISO()
        Prgm = tbProgrammeISO.Text ' le programme tel que le nettoyage l'a laissé
        Dim ligne As Integer
        Dim pos As Integer
        Dim fin As Integer
        ' Trouve le nombre de lignes du programme
        Dim NombreLignes As Integer
        NombreLignes = CompteChaine(Prgm, sLF)
        If Strings.Right(Prgm, 1) <> sLF Then NombreLignes += 1
        Dim TextNum As String
        Dim Ligne0 As String
        Dim Ligne1 As String
        Dim Lignes(NombreLignes) As String ' Chaque 'ligne' du programme'
        Dim Blocencours As Boolean
        Dim PointX As String
        Dim PointY As String
        Dim PointZ As String
        Dim ContenuPointBX As String
        Dim ContenuPointBY As String
        Dim ContenuPointBZ As String
        Dim iNumPts As Integer
        iNumPts = iNumPointDepart
        ContenuPointBX = ""
        ContenuPointBY = ""
        ContenuPointBZ = ""
        For ligne = 1 To NombreLignes
            Lignes(ligne) = RTrim(IsoleLigne(Prgm, NombreLignes, ligne))                      ' lit une ligne de programme dans la mémoire
            Blocencours = False
            ' Enlève un ancien numéro de point entre parenthèses
            fin = InStr(Lignes(ligne), "(")
            ' A first parenthesis holding only digits, "-" and "." is an earlier point number and
            ' is removed with its parentheses. Example: "X10Y5(3);" becomes "X10Y5;". fin keeps
            ' the parenthesis position from before the removal.
            If fin > 0 Then
                Ligne0 = Strings.Left(Lignes(ligne), fin)
                Ligne1 = Mid(Lignes(ligne), fin + 1)
                TextNum = ""
                Do While InStr("-.0123456789", Strings.Left(Ligne1, 1)) > 0 And Len(Ligne1) > 0
                    TextNum &= Strings.Left(Ligne1, 1)
                    Ligne1 = Mid(Ligne1, 2)
                Loop ' end while
                If TextNum <> "" Then
                    If Strings.Left(Ligne1, 1) = ")" Then
                        Lignes(ligne) = Strings.Left(Ligne0, Len(Ligne0) - 1) & Strings.Right(Ligne1, Len(Ligne1) - 1)
                    End If
                End If
            End If
            ' RECHERCHE DES POINTS X
            pos = InStr(Lignes(ligne), "X")
            If pos > 0 Then
                ' Only the first X of the line is read, and only when it stands before the first
                ' parenthesis.
                If pos < fin Or fin = 0 Then ' Si X trouvé avant le commentaire ou s'il n'y a pas de commentaire
                    If pos > 0 Then
                        TextNum = ""
                        pos += 1
                        PointX = Mid(Lignes(ligne), pos, 1)
                        Do While InStr("-.0123456789", PointX) > 0 And PointX <> ""
                            TextNum &= Mid(Lignes(ligne), pos, 1)
                            pos += 1
                            If pos > Len(Lignes(ligne)) Then
                                PointX = ""
                            Else
                                PointX = Mid(Lignes(ligne), pos, 1)
                            End If
                        Loop ' end while
                        If TextNum <> "" Then
                            ' Values compare as text, so "10" and "10.0" count as different
                            ' points. A line is numbered only when its X differs from the last X
                            ' that gave a number.
                            If TextNum <> ContenuPointBX Then
                                If Strings.Right(Lignes(ligne), 1) = ";" Then
                                    ' The number goes before a final ";" so the block end stays
                                    ' last.
                                    Lignes(ligne) = Strings.Left(Lignes(ligne), Len(Lignes(ligne)) - 1) & "(" & iNumPts & ");"
                                Else
                                    Lignes(ligne) = Lignes(ligne) & "(" & iNumPts & ")"
                                End If
                                iNumPts += 1
                                ' Each axis keeps its own last value, updated only when that axis
                                ' gives the number. Example: after "X10Y5" is numbered by X, the
                                ' line "X10Y8" is numbered by Y, because no Y value has been
                                ' stored yet.
                                ContenuPointBX = TextNum
                                Blocencours = True
                            End If ' TextNum <> ContenuPointBX Then
                        End If ' TextNum <> "" Then
                    End If ' pos > 0 Then'
                End If ' pos < fin Or fin = 0 Then
            End If ' pos > 0 Then
            ' RECHERCHE DES POINTS Y
            If Blocencours = False Then
                ' Y is read only when X gave no number, and Z only when neither did, so a line
                ' carries at most one point number.
                pos = InStr(Lignes(ligne), "Y")
                If pos > 0 Then
                    If pos < fin Or fin = 0 Then ' Si Y trouvé avant le commentaire ou s'il n'y a pas de commentaire
                        If pos > 0 Then
                            TextNum = ""
                            pos += 1
                            PointY = Mid(Lignes(ligne), pos, 1)
                            Do While InStr("-.0123456789", PointY) > 0 And PointY <> ""
                                TextNum &= Mid(Lignes(ligne), pos, 1)
                                pos += 1
                                If pos > Len(Lignes(ligne)) Then
                                    PointY = ""
                                Else
                                    PointY = Mid(Lignes(ligne), pos, 1)
                                End If
                            Loop ' end while
                            If TextNum <> "" Then
                                If TextNum <> ContenuPointBY Then
                                    If Strings.Right(Lignes(ligne), 1) = ";" Then
                                        Lignes(ligne) = Strings.Left(Lignes(ligne), Len(Lignes(ligne)) - 1) & "(" & iNumPts & ");"
                                    Else
                                        Lignes(ligne) = Lignes(ligne) & "(" & iNumPts & ")"
                                    End If
                                    iNumPts += 1
                                    ContenuPointBY = TextNum
                                    Blocencours = True
                                End If ' de TextNum <> ContenuPointBY Then
                            End If ' de TextNum <> "" Then
                        End If ' de pos > 0 Then
                    End If ' pos < fin Or fin = 0 Then
                End If ' de pos > 0 Then
            End If ' de Blocencours = False
            ' RECHERCHE DES POINTS Z Quand c'est des fraises de forme , on doit tester les X,Y et Z
            If Blocencours = False And blnPointsXYZ = True Then
                ' Z is tested only when blnPointsXYZ is set.
                pos = InStr(Lignes(ligne), "Z")
                If pos > 0 Then
                    If pos < fin Or fin = 0 Then ' Si Z trouvé avant le commentaire ou s'il n'y a pas de commentaire
                        If pos > 0 Then
                            TextNum = ""
                            pos += 1
                            PointZ = Mid(Lignes(ligne), pos, 1)
                            Do While InStr("-.0123456789", PointZ) > 0 And PointZ <> ""
                                TextNum &= Mid(Lignes(ligne), pos, 1)
                                pos += 1
                                If pos > Len(Lignes(ligne)) Then
                                    PointZ = ""
                                Else
                                    PointZ = Mid(Lignes(ligne), pos, 1)
                                End If
                            Loop ' end while
                            If TextNum <> "" Then
                                If TextNum <> ContenuPointBZ Then
                                    If Strings.Right(Lignes(ligne), 1) = ";" Then
                                        Lignes(ligne) = Strings.Left(Lignes(ligne), Len(Lignes(ligne)) - 1) & "(" & iNumPts & ");"
                                    Else
                                        Lignes(ligne) = Lignes(ligne) & "(" & iNumPts & ")"
                                    End If
                                    iNumPts += 1
                                    ContenuPointBZ = TextNum
                                    Blocencours = True
                                End If ' de TextNum <> ContenuPointBZ Then
                            End If ' de TextNum <> "" Then
                        End If ' de pos > 0 Then
                    End If ' pos < fin Or fin = 0 Then
                End If ' de pos > 0 Then
            End If ' de la condition : l'option des points XYZ est cochée et aucun point n'a encore été numéroté sur la ligne
        Next ligne
        Prgm = Lignes(1)
        For ligne = 2 To NombreLignes
            Prgm = Prgm & sCRLF & Lignes(ligne)
        Next
        Return 0
    End Function
#End Region

#Region "Renumérotation des Points dans les Macros d'usinage"
    Private Function RenumPoints(ByRef Prgm As String, iNumPointDepart As Integer) As Integer
        ' Renumérote les points déjà numérotés du programme ISO
        NettoyerCodeISO()
        Prgm = tbProgrammeISO.Text ' le programme tel que le nettoyage l'a laissé
        Dim ligne As Integer
        Dim pos As Integer
        ' Trouve le nombre de lignes du programme
        Dim NombreLignes As Integer
        NombreLignes = CompteChaine(Prgm, sCRLF)
        If Strings.Right(Prgm, 1) <> sLF Then NombreLignes += 1 ' Rajouter une ligne si il n'y a pas de retour cht en fin de prgm
        Dim TextNum As String
        Dim Ligne0 As String
        Dim Ligne1 As String
        Dim Lignes(NombreLignes) As String ' Chaque 'ligne' du programme
        Dim iNumPts As Integer
        iNumPts = iNumPointDepart
        ' Effectue le remplacement des points
        For ligne = 1 To NombreLignes
            ' Lines are not trimmed here, unlike NumPoints.
            Lignes(ligne) = IsoleLigne(Prgm, NombreLignes, ligne)                 ' lit une ligne de programme dans la mémoire
            pos = InStr(Lignes(ligne), "(")
            If pos > 0 Then
                Ligne0 = Strings.Left(Lignes(ligne), pos)
                Ligne1 = Mid(Lignes(ligne), pos + 1)
                TextNum = ""
                ' Unlike NumPoints, only plain digits qualify here, so a number with "-" or "." is
                ' left alone. Any first parenthesis holding only digits is renumbered, whatever
                ' the line.
                Do While InStr("0123456789", Strings.Left(Ligne1, 1)) > 0 And Len(Ligne1) > 0
                    TextNum &= Strings.Left(Ligne1, 1)
                    Ligne1 = Mid(Ligne1, 2)
                Loop ' end while
                If TextNum <> "" Then
                    If Strings.Left(Ligne1, 1) = ")" Then
                        ' Counts up from iNumPointDepart in line order. Example: with a start of
                        ' 1, "X10(7);" then "Y4(2);" become "X10(1);" and "Y4(2);".
                        Lignes(ligne) = Ligne0 & iNumPts & Ligne1
                        iNumPts += 1
                    End If
                End If
            End If
        Next ligne
        ' TRANSFERT DES NOUVELLES LIGNES EN MÉMOIRE PASÉ PAR REF
        ' L'AFFECTATION DES VALEURS DANS UNE TABLE SERT ENTRE AUTRES À NE PAS EFFACER TROP TÔT
        Prgm = Lignes(1)
        For ligne = 2 To NombreLignes
            Prgm = Prgm & sCRLF & Lignes(ligne)
        Next
        Return 0
    End Function
#End Region

#Region "Récupéreration de la ligne ISO concernée par bloc ISO selon sont adresse"
    Private Function IsoleLigne(Prgm As String, NombreLignes As Integer, NumeroLigne As Integer) As String
        ' Retourne une ligne de programme dans la mémoire.
        Dim debut As Integer
        Dim fin As Integer
        debut = DonnePosLigne(Prgm, NombreLignes, NumeroLigne, fin)
        If debut > 0 Then
            IsoleLigne = Mid(Prgm, debut, fin - debut + 1)
        Else
            IsoleLigne = ""
        End If
    End Function
#End Region

#Region "Position de la donnée demandée dans la mémoire"
    Private Function DonnePosLigne(Prgm As String, NombreLignes As Integer, NumeroLigne As Integer, ByRef fin As Integer) As Integer
        ' renvoie la position dans la mémoire du début de la ligne, et dans fin celle de sa fin
        Dim debut As Integer
        Dim pasligne As Integer
        Dim ipas As Integer
        ' Cette fonction sert à retrouver la position dans la table de la ligne de programme
        If Len(Prgm) > 0 And NumeroLigne > 0 And NumeroLigne <= NombreLignes Then
            debut = 1
            pasligne = 1
            ipas = 1
            ' Walks from the start of Prgm on every call, so finding a line costs a scan of all
            ' the lines before it.
            Do While ipas < NumeroLigne
                pasligne = InStr(pasligne + 1, Prgm, sLF)
                If pasligne > 0 Then
                    ipas += 1
                    debut = pasligne + 1
                Else
                    ' ?? ERREUR Cas de figure absolument inconnu a priori
                    MessageBox.Show("ERREUR dans FastISO." & vbCr & "Cas de figure qui ne devrait normalement pas se produire." & vbCr & _
                                     "Code erreur à communiquer au concepteur de FastISO : E017" & vbCr & _
                                     "Contacter l'auteur pour lui signaler cette erreur. Merci.", _
                                     "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Loop ' While ipas < NumeroLigne
            ' The line is taken to end two characters before the next sLF, so the character just
            ' before each sLF is dropped along with it. Example: with "N10 G0" followed by a
            ' two-character break whose sLF is at position 8, fin is 6 and the line is positions 1
            ' to 6. When no sLF follows, the line runs to the end of Prgm.
            fin = InStr(debut + 1, Prgm, sLF) - 2 ' Assigne le retour de fin de la ligne trouvée par la condition
            If fin < debut - 1 Then fin = Len(Prgm)
            DonnePosLigne = debut
        Else
            ' -1 marks an empty program or a line number outside 1 to NombreLignes. IsoleLigne
            ' turns it into an empty string.
            DonnePosLigne = -1
        End If
    End Function

#End Region

#Region "Parcourt d'un programme ISO pour en compter le nombre de lignes"

    Private Function CompteChaine(Texte As String, Chaine As String) As Integer
        ' Retourne le nombre de lignes d'un programme
        Dim nbre As Integer
        Dim pos As Integer
        nbre = 0
        ' Returns 0 unless Texte is strictly longer than Chaine.
        If Len(Texte) > 0 And Len(Chaine) > 0 And Len(Texte) > Len(Chaine) Then
            pos = InStr(Texte, Chaine) ' Le pointeur étant en début de mémoire
            Do Until pos = 0
                nbre += 1 ' Rajoute un compte de ligne détectée
                ' Resumes after the whole match, so overlapping matches are not counted twice.
                pos = InStr(pos + Len(Chaine), Texte, Chaine)
            Loop
        End If
        Return nbre
    End Function
#End Region

End Class
