Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

#Region "Fonctions liées au menu Edition"


    ''' <summary>
    ''' A ";" is dropped only when it is the last character, when it is followed by CR+LF or by LF,
    ''' or when it is second to last and followed by CR or LF. Any other ";" is kept. For "G01;" CR
    ''' LF "X1;Y2", the first one goes and the second stays.
    ''' </summary>
    Private Sub SupprimerPointVirgule()
        If MessageBox.Show("Cette fonction va supprimer tous les points virgules en fin de ligne." & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                            "Souhaitez-vous continuer ?",
                           "Supprimer les ; en fin de ligne",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            Dim sProgNettoye As String = ""
            Dim sCar As String
            Dim iPos As Integer = 1
            Do
                'On récupère le caractère à la position i.
                sCar = Mid(sProgOri, iPos, 1)
                'On teste si c'est un point virgule
                If sCar <> ";" Then
                    sProgNettoye += sCar
                Else
                    If iPos = Len(sProgOri) Then
                        'On ne fait rien (on ne copie pas le caractère)
                    Else
                        If iPos = Len(sProgOri) - 1 Then
                            If Mid(sProgOri, iPos + 1, 1) = sLF Or Mid(sProgOri, iPos + 1, 1) = sCR Then
                                'On ne fait rien (on ne copie pas le caractère)
                            Else
                                sProgNettoye += sCar
                            End If
                        Else
                            If (Mid(sProgOri, iPos + 1, 1) = sCR And Mid(sProgOri, iPos + 2, 1) = sLF) Or
                                Mid(sProgOri, iPos + 1, 1) = sLF Then
                                'On ne fait rien (on ne copie pas le caractère)
                            Else
                                sProgNettoye += sCar
                            End If
                        End If
                    End If
                End If
                iPos += 1
            Loop Until iPos > Len(sProgOri)
            tbProgrammeISO.Text = sProgNettoye
        End If
    End Sub

    ''' <summary>
    ''' Every uppercase N outside parentheses is removed, together with the digits after it and one
    ''' following space. "N10 G01" becomes "G01" and "N10;" becomes ";". A ")" ends the comment
    ''' state even if no "(" came before it.
    ''' </summary>
    Private Sub SupprimerNumerosBlocs()
        If MessageBox.Show("Cette fonction va supprimer tous les numéros de bloc (de séquence, de ligne)." & sCRLF &
                          "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                           "Souhaitez-vous continuer ?",
                          "Supprimer les ; en fin de ligne",
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            Dim sProgNettoye As String = ""
            Dim sCar As String
            Dim iPos As Integer = 1, iPos2 As Integer
            Dim iRes As Integer = 0
            Dim blnComment As Boolean = False
            Do
                'On récupère le caractère à la position i.
                sCar = Mid(sProgOri, iPos, 1)
                'Si apparition de "("
                If InStr("(", sCar) <> 0 Then
                    blnComment = True
                    'Si apparition de ")" (après ouverture de "(")
                ElseIf InStr(")", sCar) <> 0 Then
                    blnComment = False
                End If
                If Not blnComment Then
                    'Si apparition de "N" et que l'on a pas eu de "(" ou de ")" avant
                    iRes = InStr("N", sCar)
                    If iRes <> 0 Then
                        'Le caractère trouvé est un N, on supprime alors tous les caractères qui suivent jusqu'à l'espace
                        iPos2 = iPos + 1
                        Do
                            sCar = Mid(sProgOri, iPos2, 1)
                            iRes = InStr("1234567890", sCar)
                            iPos2 += 1
                        Loop Until iPos2 > Len(sProgOri) Or iRes = 0
                        ' A number that runs to the end of the text stops the scan on length, so
                        ' iPos2 moves one more and its last digit is not copied.
                        If iRes <> 0 Then iPos2 += 1
                        ' For "N10 G01" the scan stops on the space at 4 and this line leaves
                        ' iPos2 at 4. The space test moves it to 5 and the next line brings it
                        ' back to 4, so iPos = 4 and the outer increment resumes at "G", dropping
                        ' that one space. Without a space iPos2 ends on the last digit, and the
                        ' character after it is copied.
                        iPos2 = iPos2 - 1
                        'On traite les cas où il n'y a rien entre le N et ; ou entre le N et un caractère espace 
                        If Mid(sProgOri, iPos2, 1) = " " Then iPos2 += 1
                        iPos2 = iPos2 - 1

                        iPos = iPos2
                    Else
                        sProgNettoye += sCar
                    End If
                Else
                    sProgNettoye += sCar
                End If
                iPos += 1
            Loop Until iPos > Len(sProgOri)
            tbProgrammeISO.Text = sProgNettoye
        End If
    End Sub

    ''' <summary>
    ''' The number after each uppercase X, Y, Z, I, J, K or R is multiplied by 1000, so "X1.5 Y2;"
    ''' becomes "X1500 Y2000;". Text inside parentheses is copied as it is. Any such letter with
    ''' no number after it gets a 0, because Replace turns the empty string into Nothing, which
    ''' Convert.ToSingle reads as 0.
    ''' </summary>
    Private Sub Convertir_mm_micron()
        If MessageBox.Show("Cette fonction va convertir toutes les coordonnées en micron, c'est à dire multiplier systématiquement toutes les valeurs par 1000." & sCRLF &
                           "ATTENTION, si les valeurs sont déjà en micron, cela va à nouveau les multiplier par 1000 !!!" & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                            "Souhaitez-vous continuer ?",
                           "Convertir les mm en micron",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            Dim sProgNettoye As String = ""
            Dim sCar As String
            Dim iPos1 As Integer = 1, iPos2 As Integer
            Dim iRes As Integer = 0
            Dim sNombreTemp As String
            Dim sngNombre As Single

            Dim blnInCommentaire As Boolean = False


            Do
                sCar = Mid(sProgOri, iPos1, 1)
                If sCar = "(" Then blnInCommentaire = True
                If sCar = ")" Then blnInCommentaire = False
                iRes = InStr("XYZIJKR", sCar)
                If iRes <> 0 And Not blnInCommentaire Then

                    sProgNettoye += sCar
                    iPos2 = iPos1 + 1

                    Do
                        sCar = Mid(sProgOri, iPos2, 1)
                        iRes = InStr("1234567890.-", sCar)

                        If iRes = 0 Then

                            sNombreTemp = Mid(sProgOri, iPos1 + 1, iPos2 - iPos1 - 1)
                            ' Convert.ToSingle(String) parses with the current culture, and
                            ' swapping "." for "," assumes that culture uses a comma as decimal
                            ' separator. Single keeps about 7 significant digits, so long
                            ' coordinates can come back rounded.
                            sNombreTemp = Replace(sNombreTemp, ".", ",")
                            sngNombre = 1000 * Convert.ToSingle(sNombreTemp)
                            sProgNettoye &= Replace(sngNombre, ",", ".")
                        End If

                        iPos2 += 1
                    Loop Until iPos2 > Len(sProgOri) Or iRes = 0

                    ' This handles a number that runs to the end of the text, where the loop above
                    ' stops on length without reaching a non-number character. iPos2 then moves one
                    ' more so that the last digit is not copied again.
                    If iPos2 > Len(sProgOri) And iRes <> 0 Then
                        'On est peut-être à la fin du programme ISO 
                        'On traite ce cas pour que le dernier nombre soit également mis à jour
                        sNombreTemp = Mid(sProgOri, iPos1 + 1)
                        sNombreTemp = Replace(sNombreTemp, ".", ",")
                        sngNombre = 1000 * Convert.ToSingle(sNombreTemp)
                        sProgNettoye &= Replace(sngNombre, ",", ".")
                        iPos2 += 1

                    End If

                    ' iPos2 stops one past the character that ended the number, so iPos2 - 2 is
                    ' the last digit and the outer iPos1 += 1 lands on that ending character,
                    ' which is then copied. For "X1.5 Y2" the space at 5 ends the number, iPos2 is
                    ' 6, iPos1 becomes 4 and the space at 5 is copied next.
                    iPos1 = iPos2 - 2

                Else
                    sProgNettoye += sCar

                End If


                iPos1 += 1
            Loop Until iPos1 > Len(sProgOri)

            tbProgrammeISO.Text = sProgNettoye


        End If


    End Sub

    ''' <summary>
    ''' This uses the same scan as Convertir_mm_micron but divides by 1000, so "X1500;" becomes
    ''' "X1.5;". A whole result such as "X1000" becomes "X1" with no decimal point, which
    ''' Ajouter_Point_Coordonnees_Mm can add back.
    ''' </summary>
    Private Sub Convertir_micron_mm()
        If MessageBox.Show("Cette fonction va convertir toutes les coordonnées en millimètres, c'est à dire diviser systématiquement toutes les valeurs par 1000." & sCRLF &
                           "ATTENTION, si les valeurs sont déjà en mm, cela va à nouveau les diviser par 1000 !!!" & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                            "Souhaitez-vous continuer ?",
                           "Convertir les micron en mm",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            Dim sProgNettoye As String = ""
            Dim sCar As String
            Dim iPos1 As Integer = 1, iPos2 As Integer
            Dim iRes As Integer = 0
            Dim sNombreTemp As String
            Dim sngNombre As Single

            Dim blnInCommentaire As Boolean = False


            Do
                sCar = Mid(sProgOri, iPos1, 1)
                If sCar = "(" Then blnInCommentaire = True
                If sCar = ")" Then blnInCommentaire = False
                iRes = InStr("XYZIJKR", sCar)
                If iRes <> 0 And Not blnInCommentaire Then

                    sProgNettoye += sCar
                    iPos2 = iPos1 + 1

                    Do
                        sCar = Mid(sProgOri, iPos2, 1)
                        iRes = InStr("1234567890.-", sCar)

                        If iRes = 0 Then

                            sNombreTemp = Mid(sProgOri, iPos1 + 1, iPos2 - iPos1 - 1)
                            sNombreTemp = Replace(sNombreTemp, ".", ",")
                            sngNombre = Convert.ToSingle(sNombreTemp) / 1000
                            ' A Single is formatted with the current culture's decimal separator,
                            ' so a comma is turned back into "." for the ISO text.
                            sProgNettoye += Replace(sngNombre, ",", ".")
                        End If

                        iPos2 += 1
                    Loop Until iPos2 > Len(sProgOri) Or iRes = 0

                    If iPos2 > Len(sProgOri) And iRes <> 0 Then
                        'On est peut-être à la fin du programme ISO 
                        'On traite ce cas pour que le dernier nombre soit également mis à jour
                        sNombreTemp = Mid(sProgOri, iPos1 + 1)
                        sNombreTemp = Replace(sNombreTemp, ".", ",")
                        sngNombre = Convert.ToSingle(sNombreTemp) / 1000
                        sProgNettoye += Replace(sngNombre, ",", ".")
                        iPos2 += 1
                    End If

                    ' Works as in Convertir_mm_micron: iPos1 moves to the last digit so the ending
                    ' character is copied on the next pass.
                    iPos1 = iPos2 - 2

                Else
                    sProgNettoye += sCar

                End If


                iPos1 += 1
            Loop Until iPos1 > Len(sProgOri)

            tbProgrammeISO.Text = sProgNettoye


        End If


    End Sub

    ''' <summary>
    ''' A "." is appended to axis values that have none, so "X10 Y2.5 Z0;" becomes "X10. Y2.5 Z0;".
    ''' Only the exact text "0" is left alone, so "-0" and "00" still get a point. Letters inside
    ''' parentheses are skipped. A letter followed directly by a non-number gets a lone "." because
    ''' its empty value is not "0".
    ''' </summary>
    Private Sub Ajouter_Point_Coordonnees_Mm()

        If MessageBox.Show("Cette fonction va ajouter un point (si nécessaire) à toutes les coordonnées en millimètres, afin qu'elles ne soient pas interprétée comme des coordonnées en microns." & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                           "Souhaitez-vous continuer ?",
                          "Ajouter un point aux coordonnées en mm",
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            Dim sProgNettoye As String = ""
            Dim sCar As String
            Dim iPos1 As Integer = 1, iPos2 As Integer
            Dim iRes As Integer = 0
            Dim sNombre As String
            Dim blnPresencePoint As Boolean
            Dim blnInCommentaire As Boolean = False

            Do
                sCar = Mid(sProgOri, iPos1, 1)
                'Si apparition de "("
                If InStr("(", sCar) <> 0 Then
                    blnInCommentaire = True
                    'Si apparition de ")" (après ouverture de "(")
                ElseIf InStr(")", sCar) <> 0 Then
                    blnInCommentaire = False
                End If
                If Not blnInCommentaire Then
                    iRes = InStr("XYZIJKR", sCar)
                    If iRes <> 0 Then
                        sProgNettoye += sCar
                        iPos2 = iPos1 + 1
                        blnPresencePoint = False

                        Do
                            sCar = Mid(sProgOri, iPos2, 1)
                            iRes = InStr("1234567890.-", sCar)

                            ' The point is recorded before the end-of-number test because "." is
                            ' one of the number characters.
                            If InStr(".", sCar) <> 0 Then blnPresencePoint = True

                            ' A number that runs to the end of the text ends there too.
                            If iRes = 0 Or iPos2 = Len(sProgOri) Then
                                If iRes <> 0 Then iPos2 += 1
                                sNombre = Mid(sProgOri, iPos1 + 1, iPos2 - iPos1 - 1)
                                If blnPresencePoint = False And sNombre <> "0" Then
                                    sNombre += "."
                                End If
                                sProgNettoye += sNombre
                            End If

                            iPos2 += 1
                        Loop Until iPos2 > Len(sProgOri) Or iRes = 0

                        ' As in Convertir_mm_micron, this lands the next pass on the character
                        ' that ended the number, so it gets copied.
                        iPos1 = iPos2 - 2

                    Else
                        sProgNettoye += sCar
                    End If
                Else
                    sProgNettoye += sCar
                End If

                iPos1 += 1
            Loop Until iPos1 > Len(sProgOri)

            tbProgrammeISO.Text = sProgNettoye

        End If

    End Sub

    Private Sub NumeroterPoints()
        If MessageBox.Show("FastISO va numéroter les points du profil programmé à partir de " & iNumPointDepart & " (valeur paramétrée dans les options)." & sCRLF &
                           "FastISO va affecter un numéro de point à chaque bloc contenant des coordonnées X, Y ou Z (à paramétrer également dans les options)." & sCRLF &
                           "Si des numéros de points existent actuellement, ils seront supprimés." & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                           "Souhaitez-vous continuer ?",
                           "Numérotation des points",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            ' The text box changes only when NumPoints returns 0, and it gets sProgOri as it
            ' stands after the call.
            If NumPoints(sProgOri, iNumPointDepart) = 0 Then
                tbProgrammeISO.Text = sProgOri
            End If
        End If
    End Sub

    Private Sub RenumeroterPoints()
        If MessageBox.Show("Cette fonction va renuméroter les points existants du profil programmé (mis entre parenthèses) à partir de " & iNumPointDepart & " (valeur paramétrée dans les options). FastISO ne va pas créer de nouveaux points, il va simplement renuméroter les points existants." & sCRLF &
                           "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                           "Souhaitez-vous continuer ?",
                           "Renumérotation des points",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim sProgOri As String = tbProgrammeISO.Text
            ' The text box changes only when RenumPoints returns 0, and it gets sProgOri as it
            ' stands after the call.
            If RenumPoints(sProgOri, iNumPointDepart) = 0 Then
                tbProgrammeISO.Text = sProgOri
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps run in this order because the trailing-space pass splits lines only at CR. Lone LF and
    ''' lone CR are first turned into CR+LF, then forbidden characters are removed, then trailing
    ''' spaces, then case. When blnNettoyageAuto is True no confirmation is asked.
    ''' </summary>
    Private Sub NettoyerCodeISO()
        Dim iPos, iPosNouveau, iLong As Integer
        Dim sCodeNettoyeTemp, sCar, sCarAncien, sCodeNettoye, sCarNum, sCodeNettoyeNum As String
        Dim blnCarSupprime As Boolean = False
        Dim sMessage As String = ""

        Dim blnEspacesSupprimes As Boolean = False
        Dim blnCommentaire As Boolean = False
        Dim blnModifieMajuscules As Boolean = False
        Dim blnGo As Boolean = False

        If blnNettoyageAuto = False Then
            Dim strMessage = "Cette fonction va scanner votre programme pour éliminer tous les caractères interdits et supprimer les espaces en fin de ligne." & sCRLF &
                 "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien programme. Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." & sCRLF &
                 "Souhaitez-vous continuer ?"

            Dim strCaption As String = "Renumérotation des points"
            Dim resDialog As DialogResult

            resDialog = MessageBox.Show(strMessage, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            'Traitement de votre dialogue

            If resDialog = Windows.Forms.DialogResult.Yes Then blnGo = True

        Else
            blnGo = True
        End If


        If blnGo = True Then

            sCodeNettoye = tbProgrammeISO.Text

            If Len(sCodeNettoye) > 0 Then

                iLong = Len(sCodeNettoye)

                'On commence par supprimer en début de ligne les retour charriot

                Do While Mid(sCodeNettoye, 1, 1) = sLF Or Mid(sCodeNettoye, 1, 1) = sCR
                    ' Leading CR and LF are stripped so that the two line-break loops, which start
                    ' checking at position 2, never need to look at position 1.
                    sCodeNettoye = Mid(sCodeNettoye, 2)
                Loop

                iLong = Len(sCodeNettoye)

                If iLong >= 2 Then 'On vérifie qu'il reste au moins 2 caractères dans la chaine restante
                    'On traite pour mettre les couples CR_LF
                    'Modification A Introduite le 22/05/21 - Attention, cette modif pourrait être à l'origine de bugs supplémentaires

                    iPos = 1

                    ' A CR is inserted before each LF that has none, so "A" LF "B" becomes "A" CR
                    ' LF "B". After an insertion iPos and iLong both move up by one, so the
                    ' shifted LF is not checked again and the end limit follows the new length.
                    Do
                        iPos += 1
                        If Mid(sCodeNettoye, iPos, 1) = sLF Then
                            If Mid(sCodeNettoye, iPos - 1, 1) <> sCR Then
                                sCodeNettoye = Microsoft.VisualBasic.Left(sCodeNettoye, iPos - 1) & sCR & Mid(sCodeNettoye, iPos)
                                iPos += 1
                                iLong += 1
                            End If
                        End If

                    Loop Until iPos >= iLong
                End If

                iLong = Len(sCodeNettoye)

                If iLong >= 2 Then 'On vérifie qu'il reste au moins 2 caractères dans la chaine restante
                    'On traite pour mettre les couples CR_LF
                    'Modification A Introduite le 22/05/21 - Attention, cette modif pourrait être à l'origine de bugs supplémentaires

                    iPos = 1

                    ' An LF is inserted after each CR that has none, so "A" CR "B" becomes "A" CR
                    ' LF "B". A CR in the last position gets an LF appended.
                    Do
                        iPos += 1
                        If iPos = iLong Then
                            If Mid(sCodeNettoye, iPos, 1) = sCR Then
                                sCodeNettoye += sLF
                            End If
                        Else
                            If Mid(sCodeNettoye, iPos, 1) = sCR Then
                                If Mid(sCodeNettoye, iPos + 1, 1) <> sLF Then
                                    sCodeNettoye = Microsoft.VisualBasic.Left(sCodeNettoye, iPos) & sLF & Mid(sCodeNettoye, iPos + 1)
                                    iPos += 1
                                    iLong += 1
                                End If
                            End If

                        End If
                    Loop Until iPos >= iLong
                End If


                'On commence par supprimer tous les caractères pas reconnu

                iLong = Len(sCodeNettoye)

                iPos = 0
                Do
                    iPos += 1
                    'On teste si c'est un caractère autorise
                    sCarAncien = Mid(sCodeNettoye, iPos, 1)
                    If InStr(sListeCarAutorises, sCarAncien) > 0 Or sCarAncien = sLF Or sCarAncien = sCR Then
                        'Le caractère est dans la liste des caractères autorisés
                    Else
                        'Le caractère est interdit
                        blnCarSupprime = True
                        'On le supprime en recopiant la chaine sans le caractère
                        sMessage = sMessage & Str(Asc(sCarAncien)) & " (" & sCarAncien & ") "
                        ' CR and LF are always kept, whatever sListeCarAutorises holds. After a
                        ' removal iPos steps back so the character that slid into this slot is
                        ' tested too. Str puts a leading space before a positive code, which
                        ' separates the entries in sMessage. RTrim drops the last trailing space
                        ' when the message is built.
                        sCodeNettoye = Microsoft.VisualBasic.Left(sCodeNettoye, iPos - 1) & Microsoft.VisualBasic.Right(sCodeNettoye, iLong - iPos)
                        'On décrémente la position maximale du curseur de lecture (puisqu'il a été supprimé)
                        iPos = iPos - 1
                        iLong = iLong - 1
                    End If

                Loop Until iPos >= iLong

                'On supprime ensuite les espaces inutiles

                iLong = Len(sCodeNettoye)

                'On supprime les espaces inutiles

                sCodeNettoyeNum = ""
                iPos = 0
                iPosNouveau = 1
                ' Each CR closes a line. The text from iPosNouveau up to the CR is passed through
                ' RTrim and the CR is added. The LF after it begins the next piece and is kept.
                ' RTrim removes spaces only, so tabs stay. blnEspacesSupprimes only looks at the
                ' character just before the CR.
                Do

                    iPos += 1

                    sCarNum = Mid(sCodeNettoye, iPos, 1)
                    If sCarNum = sCR Then

                        'Ici, on a donc trouvé un caractère fin de ligne (CR)

                        If iPos > 1 AndAlso Mid(sCodeNettoye, iPos - 1, 1) = " " Then
                            'Le retour chariot est précédé d'un espace
                            blnEspacesSupprimes = True
                        End If

                        'On recopie cette ligne jusqu'à l'espace
                        sCodeNettoyeNum = sCodeNettoyeNum & RTrim(Mid(sCodeNettoye, iPosNouveau, iPos - iPosNouveau)) & sCarNum

                        iPosNouveau = iPos + 1
                    End If

                Loop Until iPos >= iLong


                'Si la position où l'on s'est arrêté est inférieure à la possition finale de la boucle précédente
                'c'est qu'il reste un bout de programme à traiter (à recopier en enlevant les espaces à la fin
                If iPosNouveau <= iPos Then
                    ' Text after the last CR has no CR to close it, so it is trimmed here.
                    If iLong > 0 AndAlso Mid(sCodeNettoye, iLong, 1) = " " Then
                        blnEspacesSupprimes = True
                    End If

                    sCodeNettoyeNum = sCodeNettoyeNum & RTrim(Mid(sCodeNettoye, iPosNouveau, iPos - iPosNouveau + 1))

                End If

                sCodeNettoye = sCodeNettoyeNum

                If blnForcerMajuscules Then
                    'On force le code ISO en majuscules

                    'On va utiliser sCodeNettoyeNum pour stocker le code en majuscules (en évitant les commentaires

                    sCodeNettoyeNum = ""
                    iLong = Len(sCodeNettoye)
                    iPos = 0
                    blnModifieMajuscules = False
                    ' Only text outside parentheses is uppercased. An LF ends any open comment, so
                    ' an unclosed "(" protects only the rest of its own line. blnModifieMajuscules
                    ' counts only changes made outside comments.
                    Do
                        iPos += 1
                        sCar = Mid(sCodeNettoye, iPos, 1)
                        'Au cas ou un programme a déjà été nettoyé, il n'est pas nécessaire de retraiter les commentaires
                        'IL faut enlever les commantaires, si trouvés
                        If sCar = "(" Then
                            blnCommentaire = True
                        ElseIf sCar = ")" And blnCommentaire Then
                            blnCommentaire = False

                        End If
                        'Modification A Introduite le 22/05/21 - Attention, cette modif pourrait être à l'origine de bugs supplémentaires

                        If sCar = sLF Then
                            'Si le caractère est un LF, c'est forcément une fin de ligne, on arrête donc le traitement des commentaires
                            blnCommentaire = False
                        End If

                        If blnCommentaire Or sCar = sLF Then
                            'On conserve le commentaire tel quel
                            sCodeNettoyeNum = sCodeNettoyeNum & sCar
                        Else
                            'On traite le caractère pour la mise en majuscules

                            sCodeNettoyeNum = sCodeNettoyeNum & UCase(sCar)

                            'Une vérifiation simple se base sur la comparaison du code avant et après mise en majuscules, s'il diffèrent, c'est qu'il y a eu modification. 
                            If sCar <> UCase(sCar) Then
                                blnModifieMajuscules = True
                            End If

                        End If

                    Loop Until iPos >= iLong

                    'sCodeNettoye devient égale à sCodeNettoyeNum
                    sCodeNettoye = sCodeNettoyeNum

                End If

                tbProgrammeISO.Text = sCodeNettoye

                ' A summary is shown only if a character, a space or a letter case was changed.
                ' Otherwise the clean-up finishes silently.
                If blnCarSupprime Or blnEspacesSupprimes Or blnModifieMajuscules Then
                    sCodeNettoyeTemp = "Nettoyage effectué !" & sCRLF & sCRLF

                    If blnCarSupprime = True Then
                        sCodeNettoyeTemp = sCodeNettoyeTemp & "Des caractères interdits ont été trouvés : " & sCRLF
                        sCodeNettoyeTemp = sCodeNettoyeTemp & "Codes ASCII : "
                        sCodeNettoyeTemp = sCodeNettoyeTemp & RTrim(sMessage) & sCRLF
                    End If

                    If blnEspacesSupprimes = True Then
                        sCodeNettoyeTemp = sCodeNettoyeTemp & "Des espaces ont été supprimés en fin de ligne." & sCRLF
                    End If

                    If blnModifieMajuscules Then
                        sCodeNettoyeTemp &= "Le code ISO a été forcé en majuscules."
                    End If

                    MessageBox.Show(sCodeNettoyeTemp, "FastISO - Nettoyage automatique du code.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        End If

    End Sub


#End Region

#Region "Fonctions liées au menu 'Outils'"

    Private Sub VerifierProgramme()
        'Vérification élémentaire du code ISO

        sProgrammeISO = tbProgrammeISO.Text

        ' sProgrammeISO is filled from the editor before this dialog is created, so it holds the
        ' current text while frmFastVerif is open.
        Dim frmFastVerif1 As New frmFastVerif()

        frmFastVerif1.ShowDialog()
        frmFastVerif1.Close()

    End Sub

    Private Sub GravISO()

        Dim FrmGravISO1 As New frmGravISO

        FrmGravISO1.ShowDialog()
        FrmGravISO1.Close()


        ' The engraving program is appended at the end of the editor text, not at the caret.
        ' sProgrammeGravISO is not cleared here.
        If sProgrammeGravISO <> "" Then
            tbProgrammeISO.Text += sProgrammeGravISO
        End If

    End Sub

    Private Sub TailleISO()

        Dim frmTailleISO1 As New frmTailleISO

        frmTailleISO1.ShowDialog()
        frmTailleISO1.Close()


        ' The sizing program is appended at the end of the editor text, not at the caret.
        ' sProgrammeTailleISO is not cleared here.
        If sProgrammeTailleISO <> "" Then
            tbProgrammeISO.Text += sProgrammeTailleISO
        End If

    End Sub



#End Region




End Class
