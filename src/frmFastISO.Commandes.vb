' Lets the user pick a command from a tree read from the machine file, shown as up to four list
' boxes. It then builds that command's block of ISO text and inserts it into tbProgrammeISO. In
' the machine file, a line starting with "|||" but not "||||" is a level-four entry, and a line
' starting with "||||" is a line of ISO text. Each selection handler asks for the next level's
' entries and goes down a level when some exist; otherwise the item is a leaf and goes to
' ChargerAfficherTexteISO. That routine resolves the @ help, # question and $ variable markers in
' text order, then AfficheISO numbers the N words and inserts the text at the caret. The handlers
' share sAide, sVariable and sA to sF, which must be filled in the order the markers appear.
Imports System.IO

Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills lbListeCommandes4 with the children of sCommande3 and returns their count. Example:
    ''' for the lines "||Cycle", "|||Drill", "||||G81", "|||Tap", "||Other" and sCommande3 "Cycle",
    ''' it adds "Drill" and "Tap" and returns 2. The "||||" line is skipped without ending the run.
    ''' </summary>
    Private Function ChargeCommandes4(sCommande3 As String) As Integer

        Dim nbCommandes As Integer = 0
        Dim sr As StreamReader
        Dim sLigneDuFichier As String

        ' The list is emptied first, so a return of 0 leaves it empty and no entries from a
        ' previous parent remain.
        lbListeCommandes4.Items.Clear()

        sr = File.OpenText(ModuleFastISO.sFichierMachine)
        sLigneDuFichier = sr.ReadLine

        ' The match ignores the first two characters of each line, so the parent is found whatever
        ' its two-character prefix is. If nothing matches, the loop stops at end of file and the
        ' count stays 0.
        Do While sLigneDuFichier IsNot Nothing _
                        And sCommande3 <> Mid(sLigneDuFichier, 3)
            sLigneDuFichier = sr.ReadLine
        Loop

        If sLigneDuFichier IsNot Nothing Then
            ' Children start on the line after the parent. The body below runs once even if that
            ' line is missing or is not a child; Strings.Left then yields "", so nothing is added.
            sLigneDuFichier = sr.ReadLine
            Do
                If Strings.Left(sLigneDuFichier, 3) = "|||" And Strings.Left(sLigneDuFichier, 4) <> "||||" Then
                    lbListeCommandes4.Items.Add(Mid(sLigneDuFichier, 4))
                    nbCommandes = nbCommandes + 1
                End If
                sLigneDuFichier = sr.ReadLine
            Loop While sLigneDuFichier IsNot Nothing And
                Strings.Left(sLigneDuFichier, 3) = "|||"
        End If

        ' Closed on every path before returning, so the next lookup can reopen the file.
        sr.Close()

        ' Callers treat any non-zero count as "has children" and show this list instead of running
        ' the command.
        ChargeCommandes4 = nbCommandes

    End Function

    ''' <summary>
    ''' A level-one selection either opens the level-two list or, when ChargeCommandes2 reports no
    ''' children, runs the item as a command.
    ''' </summary>
    Private Sub lbListeCommandes1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbListeCommandes1.SelectedIndexChanged

        Dim sCommandeSelectionnee As String
        Dim nbCommandesFils As Integer

        ' ClearSelected raises this event again with index -1; this guard makes that call do
        ' nothing.
        If lbListeCommandes1.SelectedIndex >= 0 Then

            sCommandeSelectionnee = lbListeCommandes1.SelectedItem.ToString

            ' The count decides between going down a level and building ISO text.
            nbCommandesFils = ChargeCommandes2(sCommandeSelectionnee)
            If nbCommandesFils <> 0 Then

                lbListeCommandes1.Hide()
                btnAnnuler.Show()
                btnRemonter.Show()
                iNiveauCommandes = 2
                ' Only one earlier title is kept, so each descent overwrites the title saved by
                ' the one before.
                sCommandeSelectionneePrecedente = lblTitreListe.Text
                lblTitreListe.Text = sCommandeSelectionnee
                lbListeCommandes2.Show()
                lbListeCommandes2.Focus()
                ' The new list starts with no selection, so the first click on any item raises
                ' SelectedIndexChanged.
                lbListeCommandes2.ClearSelected()

                ' The child list gets the same fixed rectangle in every handler: 224 by 314 at (8,
                ' 80).
                lbListeCommandes2.Left = 8
                lbListeCommandes2.Top = 80
                lbListeCommandes2.Width = 224
                lbListeCommandes2.Height = 314

            Else

                ' Clearing the selection lets a second click on the same leaf raise the event
                ' again and insert the block a second time.
                lbListeCommandes1.ClearSelected()
                ChargerAfficherTexteISO(sCommandeSelectionnee)
                lbListeCommandes1.Show()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same steps as the level-one handler, one level lower: ChargeCommandes3 supplies the children
    ''' and iNiveauCommandes becomes 3.
    ''' </summary>
    Private Sub lbListeCommandes2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbListeCommandes2.SelectedIndexChanged

        Dim sCommandeSelectionnee As String
        Dim nbCommandesFils As Integer

        If lbListeCommandes2.SelectedIndex >= 0 Then

            sCommandeSelectionnee = lbListeCommandes2.SelectedItem.ToString

            nbCommandesFils = ChargeCommandes3(sCommandeSelectionnee)
            If nbCommandesFils <> 0 Then

                lbListeCommandes2.Hide()
                btnAnnuler.Show()
                btnRemonter.Show()
                iNiveauCommandes = 3
                sCommandeSelectionneePrecedente = lblTitreListe.Text
                lblTitreListe.Text = sCommandeSelectionnee
                lbListeCommandes3.Show()
                lbListeCommandes3.Focus()
                lbListeCommandes3.ClearSelected()

                lbListeCommandes3.Left = 8
                lbListeCommandes3.Top = 80
                lbListeCommandes3.Width = 224
                lbListeCommandes3.Height = 314

            Else

                ' Selections on this level and the levels above are cleared, so any item can be
                ' picked again later.
                lbListeCommandes1.ClearSelected()
                lbListeCommandes2.ClearSelected()
                ChargerAfficherTexteISO(sCommandeSelectionnee)
                lbListeCommandes2.Show()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same steps again, using ChargeCommandes4 above to fill the last list and setting
    ''' iNiveauCommandes to 4.
    ''' </summary>
    Private Sub lbListeCommandes3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbListeCommandes3.SelectedIndexChanged

        Dim sCommandeSelectionnee As String
        Dim nbCommandesFils As Integer

        If lbListeCommandes3.SelectedIndex >= 0 Then

            sCommandeSelectionnee = lbListeCommandes3.SelectedItem.ToString

            nbCommandesFils = ChargeCommandes4(sCommandeSelectionnee)
            If nbCommandesFils <> 0 Then

                lbListeCommandes3.Hide()
                btnAnnuler.Show()
                btnRemonter.Show()
                iNiveauCommandes = 4
                sCommandeSelectionneePrecedente = lblTitreListe.Text
                lblTitreListe.Text = sCommandeSelectionnee
                lbListeCommandes4.Show()
                lbListeCommandes4.Focus()
                lbListeCommandes4.ClearSelected()

                lbListeCommandes4.Left = 8
                lbListeCommandes4.Top = 80
                lbListeCommandes4.Width = 224
                lbListeCommandes4.Height = 314

            Else

                lbListeCommandes1.ClearSelected()
                lbListeCommandes2.ClearSelected()
                lbListeCommandes3.ClearSelected()
                ChargerAfficherTexteISO(sCommandeSelectionnee)
                lbListeCommandes3.Show()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Level four has no further level, so every selection here is a leaf and all four lists are
    ''' cleared before the block is built.
    ''' </summary>
    Private Sub lbListeCommandes4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbListeCommandes4.SelectedIndexChanged

        Dim sCommandeSelectionnee As String

        If lbListeCommandes4.SelectedIndex >= 0 Then

            sCommandeSelectionnee = lbListeCommandes4.SelectedItem.ToString
            lbListeCommandes1.ClearSelected()
            lbListeCommandes2.ClearSelected()
            lbListeCommandes3.ClearSelected()
            lbListeCommandes4.ClearSelected()
            ChargerAfficherTexteISO(sCommandeSelectionnee)
            lbListeCommandes4.Show()

        End If

    End Sub

    ''' <summary>
    ''' Builds and inserts the block for a leaf command. Each pass handles the earliest marker, and
    ''' each handler removes its pair of markers, so the loop stops when no marker remains. It also
    ''' stops when a handler returns "", because InStr on an empty string gives 0.
    ''' </summary>
    Private Sub ChargerAfficherTexteISO(sCommandeSelectionnee As String)

        Dim sTexteISO As String = ""
        Dim pos1 As Integer = 0
        Dim pos2 As Integer = 0
        Dim sTypeReponse As String = ""
        Dim bContinuer As Boolean = False

        sTexteISO = ChargeTexteISO(sCommandeSelectionnee)

        ' Example: in "X#Cote# Y@h@", the @ at 10 is found first, then the # at 2 replaces it as
        ' the earlier one, so the question is asked before the help is handled.
        Do  'Boucle sur les premiers @ # $ rencontrés
            bContinuer = False
            pos1 = 0
            sTypeReponse = ""
            ' pos1 keeps the lowest position found so far, with 0 meaning none. A later marker
            ' type wins only if it comes before that position.
            pos2 = InStr(sTexteISO, "@")
            If pos2 > 0 Then
                sTypeReponse = "@"
                pos1 = pos2
                bContinuer = True
            End If
            pos2 = InStr(sTexteISO, "#")
            If pos2 > 0 And (pos1 = 0 Or pos2 < pos1) Then
                sTypeReponse = "#"
                pos1 = pos2
                bContinuer = True
            End If
            pos2 = InStr(sTexteISO, "$")
            If pos2 > 0 And (pos1 = 0 Or pos2 < pos1) Then
                sTypeReponse = "$"
                pos1 = pos2
                bContinuer = True
            End If

            ' Markers are handled strictly from left to right. This is why a $>A$ placed after a
            ' question stores that question's answer.
            If bContinuer Then  'Si un @ ou un # ou un $ existe
                If sTypeReponse = "@" Then  'si c'est une aide
                    sTexteISO = AfficheAide(sTexteISO)
                End If
                If sTypeReponse = "#" Then  'si c'est une saisie
                    sTexteISO = DemandeValeur(sTexteISO)
                End If
                If sTypeReponse = "$" Then  'si c'est une substitution de variable
                    sTexteISO = SubstitueVariable(sTexteISO)
                End If
                ' Help text from an @ pair is shown with the next question, and stays in sAide until
                ' that # or $ marker is handled.
                If sTypeReponse <> "@" Then sAide = "" 'si ce n'est pas une aide, on remet a zéro l'aide
            End If
        Loop While bContinuer

        If InStr(sTexteISO, "$") > 0 Then 'S'il reste des $, les autres substitutions de variable
        End If

        ' An empty result means the command was not found, had no block, had a @, # or $ marker
        ' without its closing partner, or a question got an empty or "//" answer. Nothing is
        ' inserted then.
        If sTexteISO <> "" Then AfficheISO(sTexteISO)

    End Sub

    ''' <summary>
    ''' Finds the entry for sCommande and returns the first run of "||||" lines after it, joined
    ''' with sCRLF and stripped of the four-character prefix. Example: "||||N G0 X0" and "||||N G1
    ''' X#X#" give "N G0 X0", then sCRLF, then "N G1 X#X#". A missing command or block shows an
    ''' error and returns "".
    ''' </summary>
    Private Function ChargeTexteISO(sCommande As String) As String

        Dim sr As StreamReader
        Dim sLigneDuFichier As String
        Dim sTexteISO As String

        sr = File.OpenText(ModuleFastISO.sFichierMachine)
        sLigneDuFichier = sr.ReadLine

        ' A line matches when it equals the command after dropping 0, 1, 2 or 3 leading
        ' characters, so entries at any level of the tree are found.
        Do While sLigneDuFichier IsNot Nothing _
                        And sCommande <> sLigneDuFichier _
                        And sCommande <> Mid(sLigneDuFichier, 2) _
                        And sCommande <> Mid(sLigneDuFichier, 3) _
                        And sCommande <> Mid(sLigneDuFichier, 4)

            sLigneDuFichier = sr.ReadLine

        Loop

        If sLigneDuFichier IsNot Nothing Then
            sLigneDuFichier = sr.ReadLine
            ' Lines between the entry and the first "||||" line are passed over whatever they
            ' contain.
            Do While sLigneDuFichier IsNot Nothing And Strings.Left(sLigneDuFichier, 4) <> "||||"
                sLigneDuFichier = sr.ReadLine
            Loop

            If sLigneDuFichier IsNot Nothing Then
                sTexteISO = Mid(sLigneDuFichier, 5)
                sLigneDuFichier = sr.ReadLine
                ' The block ends at the first line that does not start with "||||", or at end of
                ' file.
                Do While sLigneDuFichier IsNot Nothing And Strings.Left(sLigneDuFichier, 4) = "||||"
                    sTexteISO = sTexteISO + ModuleFastISO.sCRLF + Mid(sLigneDuFichier, 5)
                    sLigneDuFichier = sr.ReadLine
                Loop

                sr.Close()

                ChargeTexteISO = sTexteISO

            Else

                sr.Close()
                MessageBox.Show("Pas de bloc ISO pour cette commande !", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ChargeTexteISO = ""

            End If
        Else

            sr.Close()
            MessageBox.Show("Commande non trouvée !", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ChargeTexteISO = ""

        End If

    End Function

    Private Function AfficheAide(sTexteIso As String) As String

        Dim sTexteAAfficher As String = ""
        Dim posArobaseOuvrant As Integer = 0
        Dim posArobaseFermant As Integer = 0
        Dim sTexteAvant As String = ""
        Dim sTexteApres As String = ""


        posArobaseOuvrant = InStr(1, sTexteIso, "@")
        ' When there is no opening @, the search starts at 1. The result is only used inside the
        ' branch below, so this is harmless.
        posArobaseFermant = InStr(posArobaseOuvrant + 1, sTexteIso, "@")

        If posArobaseOuvrant > 0 Then 'S'il y a un @ dans la ligne ISO

            ' At least one character must lie between the markers, so "@@" counts as an unmatched
            ' @: an error is shown and "" is returned.
            If posArobaseFermant >= posArobaseOuvrant + 2 Then 'S'il y a un @ fermant, c'est qu'il y a une aide

                sTexteAAfficher = Mid(sTexteIso, posArobaseOuvrant + 1, posArobaseFermant - posArobaseOuvrant - 1)
                sAide = sTexteAAfficher
                sTexteAvant = Strings.Left(sTexteIso, posArobaseOuvrant - 1)
                ' Everything after the closing @.
                sTexteApres = Strings.Right(sTexteIso, Len(sTexteIso) - posArobaseFermant)
                AfficheAide = sTexteAvant + sTexteApres

            Else  'S'il n'y a pas ce second @, on n'affiche rien ! mais ça ne correspond pas...

                MessageBox.Show("Il doit y avoir deux @ dans la ligne <" + sTexteIso + "> du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                AfficheAide = ""
                sAide = ""

            End If

        Else  'Il n'y a vraiment pas d'aide pour cette ligne ISO

            AfficheAide = sTexteIso
            sAide = ""

        End If

    End Function

    ''' <summary>
    ''' Replaces the first #prompt# pair with the user's answer. Example: "G0 X#Cote# Y5" answered
    ''' with "12.5" gives "G0 X12.5 Y5". An empty answer or "//" returns "", so the caller inserts
    ''' nothing. A missing closing # shows an error and also returns "".
    ''' </summary>
    Private Function DemandeValeur(sTexteIso As String) As String

        Dim sTexteDemandeValeur As String = ""
        Dim posDiezeOuvrant As Integer = 0
        Dim posDiezeFermant As Integer = 0
        Dim sValeurSaisie As String = ""
        Dim sTexteAvant As String = ""
        Dim sTexteApres As String = ""

        posDiezeOuvrant = InStr(1, sTexteIso, "#")
        posDiezeFermant = InStr(posDiezeOuvrant + 1, sTexteIso, "#")

        If posDiezeOuvrant > 0 Then 'S'il y a un # dans la ligne ISO

            ' As with @, "##" with nothing between is treated as a missing closing marker.
            If posDiezeFermant >= posDiezeOuvrant + 2 Then  'S'il y a un # fermant, c'est qu'il y a une question


                sTexteDemandeValeur = Mid(sTexteIso, posDiezeOuvrant + 1, posDiezeFermant - posDiezeOuvrant - 1)

                ' The text between the markers may carry an [a,b] range, a § line break and a
                ' leading "/", which PoseQuestion reads.
                sValeurSaisie = PoseQuestion(sTexteDemandeValeur)

                If Len(sValeurSaisie) > 0 Then  'Si la valeur saisie a bien été entrée

                    If sValeurSaisie = "//" Then
                        sValeurSaisie = "//" 'réestimuler la prochaine ligne du programme
                    ElseIf sValeurSaisie = "/" Then
                        ' Walk back to the space before the marker so the word it belongs to goes
                        ' too. "G0 X#Cote# Y5" answered with "/" gives "G0 Y5". With no space
                        ' before the marker, the walk stops at the block's first character.
                        Do While posDiezeOuvrant > 1 And Mid(sTexteIso, posDiezeOuvrant, 1) <> " "
                            posDiezeOuvrant = posDiezeOuvrant - 1
                        Loop
                        sValeurSaisie = "" 'si jamais on veut enlever tout le bloc
                    End If
                    ' "//" reaches this point unchanged and yields "", like an empty answer, which
                    ' drops the whole block.
                    If sValeurSaisie <> "//" Then

                        ' After a "/" answer, posDiezeOuvrant points at the space before the word,
                        ' so the word and the marker both disappear.
                        sTexteAvant = Strings.Left(sTexteIso, posDiezeOuvrant - 1)
                        sTexteApres = Strings.Right(sTexteIso, Len(sTexteIso) - posDiezeFermant)
                        DemandeValeur = sTexteAvant + sValeurSaisie + sTexteApres

                    Else

                        DemandeValeur = ""

                    End If

                Else

                    DemandeValeur = ""

                End If

            Else  'S'il n'y a pas ce second #, on n'affiche rien ! mais ça ne correspond pas...

                MessageBox.Show("Il doit y avoir deux # dans la ligne <" + sTexteIso + "> du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DemandeValeur = ""

            End If

        Else  'Il n'y a pas de question pour cette commande

            DemandeValeur = sTexteIso

        End If

    End Function

    ''' <summary>
    ''' Shows frmFastSaisieValeur with the prompt until the answer is accepted, then returns it and
    ''' also stores it in sVariable for $&gt;A$ to $&gt;F$. Example: "Cote X[0,200]" shows "Cote X"
    ''' plus a line giving the range 0 to 200, and rejects 250.
    ''' </summary>
    Private Function PoseQuestion(sTexteDemandeValeur As String) As String

        Dim posCrochetOuvrant As Integer = 0
        Dim posCrochetFermant As Integer = 0
        Dim sTexte As String = ""
        Dim sIntervalleEtFormat As String
        Dim sValeurSaisie As String

        posCrochetOuvrant = InStr(sTexteDemandeValeur, "[")
        posCrochetFermant = InStr(posCrochetOuvrant + 1, sTexteDemandeValeur, "]")

        Dim borne1 As Single = 0
        Dim borne2 As Single = 0

        ' The range must sit after some prompt text and be at least five characters, as in
        ' "[0,9]". Each malformed form shows an error and uses the whole text as the prompt, with
        ' both bounds left at 0.
        If posCrochetOuvrant > 0 Then
            If posCrochetFermant >= posCrochetOuvrant + 4 Then
                If posCrochetOuvrant > 1 Then
                    sTexte = Strings.Left(sTexteDemandeValeur, posCrochetOuvrant - 1)
                    If InStr(posCrochetOuvrant + 1, sTexteDemandeValeur, ",") > 0 Then
                        ' Val reads digits up to the first character that is not part of a number,
                        ' so the comma ends the first bound. Val always expects "." as the decimal
                        ' separator.
                        borne1 = Val(Mid(sTexteDemandeValeur, posCrochetOuvrant + 1))
                        borne2 = Val(Mid(sTexteDemandeValeur, InStr(posCrochetOuvrant + 1, sTexteDemandeValeur, ",") + 1))
                    Else
                        MessageBox.Show("Il doit y avoir une virgule dans la spécification de l'intervalle [a,b] dans la question " + ModuleFastISO.sCRLF + "<" + sTexteDemandeValeur + ">" + ModuleFastISO.sCRLF + "du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        sTexte = sTexteDemandeValeur
                    End If
                Else
                    MessageBox.Show("Il doit y avoir une question avant la spécification de l'intervalle [a,b] dans la question " + ModuleFastISO.sCRLF + "<" + sTexteDemandeValeur + ">" + ModuleFastISO.sCRLF + "du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    sTexte = sTexteDemandeValeur
                End If
            Else
                MessageBox.Show("L'intervalle spécifié doit être de la forme [a,b] dans la question " + ModuleFastISO.sCRLF + "<" + sTexteDemandeValeur + ">" + ModuleFastISO.sCRLF + "du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                sTexte = sTexteDemandeValeur
            End If
        Else
            sTexte = sTexteDemandeValeur
        End If

        Dim posSectionCourante As Integer

        ' Only the first § becomes a line break.
        posSectionCourante = InStr(sTexte, "§")
        If posSectionCourante > 0 Then
            sTexteDemandeValeur = Strings.Left(sTexte, posSectionCourante - 1) + ModuleFastISO.sCRLF + Mid(sTexte, posSectionCourante + 1)
            sTexte = sTexteDemandeValeur
        End If

        ' Equal bounds turn the range check off. This covers the no-range case (both 0) and a
        ' range such as [5,5].
        If borne1 = borne2 Then
            sIntervalleEtFormat = ""
        Else
            sIntervalleEtFormat = ModuleFastISO.sCRLF + "( " + Format(borne1, "") + " <= valeur <= " + Format(borne2, "") + " )"
        End If
        sTexte = sTexte + sIntervalleEtFormat

        ' A leading "/" is removed from the shown prompt and a hint is added. Acceptance of "/"
        ' and "//" at the check below does not depend on this prefix.
        If Strings.Left(sTexte, 1) = "/" Then
            sTexte = Mid(sTexte, 2) + ModuleFastISO.sCRLF + ModuleFastISO.sCRLF + "Si vous ne désirez pas spécifier de valeur, tapez /"
        End If

        ' One dialog instance is reused across retries, so tbSaisie keeps the rejected text when
        ' the dialog opens again.
        Dim Saisie As New frmFastSaisieValeur
        Dim bValeurCorrecte As Boolean

        Do
            Saisie.lblSaisie.Text = sTexte
            Saisie.ShowDialog()
            sValeurSaisie = Saisie.tbSaisie.Text
            If sValeurSaisie <> "//" And sValeurSaisie <> "/" And sIntervalleEtFormat <> "" Then
                ' Val of non-numeric text is 0. With [10,20], "abc" is rejected, but with [-5,5]
                ' it passes.
                bValeurCorrecte = (Val(sValeurSaisie) >= borne1 And Val(sValeurSaisie) <= borne2)
            Else
                bValeurCorrecte = True
            End If

            If Not bValeurCorrecte Then MessageBox.Show("Valeur incorrecte.", "FastISO : saisie de la valeur", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Loop Until bValeurCorrecte

        Saisie.Close()

        PoseQuestion = sValeurSaisie
        ' sVariable always holds the latest answer, including "", "/" or "//".
        sVariable = sValeurSaisie

    End Function

    ''' <summary>
    ''' Replaces the first $name$ pair. NomFichier inserts the saved file's name and Date inserts
    ''' today's date. "&gt;A" to "&gt;F" store sVariable in sA to sF and insert nothing, and "A" to
    ''' "F" insert the stored value. Example: "X#Cote#$&gt;A$" answered with 12 gives "X12" and sets
    ''' sA to "12"; a later "Y$A$" gives "Y12".
    ''' </summary>
    Private Function SubstitueVariable(sTexte As String) As String

        Dim posDollarOuvrant As Integer = 0
        Dim posDollarFermant As Integer = 0
        Dim sNomVariable As String = ""
        Dim sValeurDuneVariableSysteme As String = ""
        Dim sTexteAvant As String = ""
        Dim sTexteApres As String = ""


        posDollarOuvrant = InStr(sTexte, "$")
        posDollarFermant = InStr(posDollarOuvrant + 1, sTexte, "$")

        If posDollarOuvrant > 0 Then  'S'il y a un $ dans la ligne ISO

            If posDollarFermant >= posDollarOuvrant + 2 Then  'S'il y a un $ fermant, c'est qu'il y a une substitution de variable système

                sNomVariable = Mid(sTexte, posDollarOuvrant + 1, posDollarFermant - posDollarOuvrant - 1)

                Dim bErreurDeNomDeVariable As Boolean = False

                ' If m_NomFichier is still empty after FichierEnregistrerSous returns, the name is
                ' treated as an error and dashes are inserted.
                If sNomVariable = "NomFichier" Then
                    If m_NomFichier <> "" Then
                        sValeurDuneVariableSysteme = Path.GetFileName(m_NomFichier)
                    Else
                        MessageBox.Show("Vous devez enregistrer votre fichier pour pouvoir afficher son nom dans le programme...", "Enregistrement demandé", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        FichierEnregistrerSous()
                        If m_NomFichier <> "" Then
                            sValeurDuneVariableSysteme = Path.GetFileName(m_NomFichier)
                        Else
                            sValeurDuneVariableSysteme = ""
                            bErreurDeNomDeVariable = True
                        End If
                    End If

                ElseIf sNomVariable = "Date" Then
                    ' In a .NET format string, "/" stands for the current culture's date
                    ' separator.
                    sValeurDuneVariableSysteme = Date.Now.ToString("dd/MM/yyyy")

                ElseIf sNomVariable = ">A" Then
                    ' The store forms leave sValeurDuneVariableSysteme empty, so the marker pair
                    ' simply disappears from the text.
                    sA = sVariable
                ElseIf sNomVariable = "A" Then
                    sValeurDuneVariableSysteme = sA
                ElseIf sNomVariable = ">B" Then
                    sB = sVariable
                ElseIf sNomVariable = "B" Then
                    sValeurDuneVariableSysteme = sB
                ElseIf sNomVariable = ">C" Then
                    sC = sVariable
                ElseIf sNomVariable = "C" Then
                    sValeurDuneVariableSysteme = sC
                ElseIf sNomVariable = ">D" Then
                    sD = sVariable
                ElseIf sNomVariable = "D" Then
                    sValeurDuneVariableSysteme = sD
                ElseIf sNomVariable = ">E" Then
                    sE = sVariable
                ElseIf sNomVariable = "E" Then
                    sValeurDuneVariableSysteme = sE
                ElseIf sNomVariable = ">F" Then
                    sF = sVariable
                ElseIf sNomVariable = "F" Then
                    sValeurDuneVariableSysteme = sF
                Else
                    bErreurDeNomDeVariable = True
                    MessageBox.Show("Le nom de la variable système" + ModuleFastISO.sCRLF + sNomVariable + ModuleFastISO.sCRLF + "dans la commande " + ModuleFastISO.sCRLF + "<" + sTexte + ">" + ModuleFastISO.sCRLF + "du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                sTexteAvant = Strings.Left(sTexte, posDollarOuvrant - 1)
                sTexteApres = Strings.Right(sTexte, Len(sTexte) - posDollarFermant)
                ' Both paths remove the marker pair, so the caller's marker loop always moves on.
                ' An unknown name leaves a row of dashes where the value would be.
                If Not bErreurDeNomDeVariable Then
                    SubstitueVariable = sTexteAvant + sValeurDuneVariableSysteme + sTexteApres
                Else
                    sTexte = sTexteAvant + "-------------" + sTexteApres
                    SubstitueVariable = sTexte
                End If

            Else  'S'il n'y a pas ce second $, on n'affiche rien ! mais ça ne correspond pas...

                MessageBox.Show("Il doit y avoir un 2ème caractère ""$"" dans la spécification de la variable système dans la commande " + ModuleFastISO.sCRLF + "<" + sTexte + ">" + ModuleFastISO.sCRLF + "du fichier machine " + ModuleFastISO.sFichierMachine + ".", "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A missing closing $ returns "", so nothing is inserted for this command.
                SubstitueVariable = ""

            End If

        Else  'Il n'y a pas de substitution de variable système réclamée par cette commande

            SubstitueVariable = sTexte

        End If

    End Function

    ''' <summary>
    ''' Inserts the finished text into tbProgrammeISO. When the text starts with "N", each bare "N "
    ''' gets a number, counting up by 10 from the last number at or before the caret. For a single
    ''' block, a repeated G0 or G1 word is then blanked.
    ''' </summary>
    Private Sub AfficheISO(sTexteISOaInserer As String)

        Dim sTexteDejaISO As String
        Dim iPositionEntreeISO As Integer
        Dim iNMax As Integer
        Dim iNligneActuel As Integer
        Dim iPositionFinLigne As Integer
        Dim sLigne As String
        Dim iNligneRecherche As Integer = 0
        Dim iPositionPremierEspace As Integer
        Dim iPositionSecondEspace As Integer

        sTexteDejaISO = tbProgrammeISO.Text
        'sTexteISOaInserer est le texte ISO à insérer

        'Si ce texte commence par N, on le renumérote
        If Strings.Left(sTexteISOaInserer, 1) = "N" Then

            'on recherche le dernier N de la page, on récupère le nombre et on renumérote à partir de nombre+10 
            If Len(sTexteDejaISO) = 0 Then
                ' An empty program starts numbering at 10.
                iNMax = 10
            Else
                iPositionEntreeISO = 1
                ' A caret at 0 means "append at end", matching the insertion at the bottom. So
                ' numbering then continues from the last line of the program.
                If tbProgrammeISO.SelectionStart = 0 Then
                    iPositionEntreeISO = InStrRev(sTexteDejaISO, sLF) 'rechercher le dernier LF de la page
                Else
                    ' Looks for the sLF at or before the caret, which marks the start of the
                    ' caret's line.
                    iPositionEntreeISO = InStrRev(sTexteDejaISO, sLF, tbProgrammeISO.SelectionStart) '...celui précédent le curseur
                End If
                If iPositionEntreeISO = 0 Then
                    'cela signifie que c'est le seul ou le premier bloc
                    If Strings.Left(sTexteDejaISO, 1) = "N" Then
                        ' Val stops at the first non-digit, so "N40 G1" gives 40. The +10 below
                        ' still applies.
                        iNMax = Val(Mid(sTexteDejaISO, 2))
                    Else
                        iNMax = 0
                    End If

                Else
                    sLigne = Mid(sTexteDejaISO, iPositionEntreeISO + 1) 'N du dernier bloc, s'il n'y a pas de N, on recommence...
                    ' Moves back one line at a time until a line starts with "N" or the start of
                    ' the text is reached. When position 0 is reached, sLigne is the first line.
                    Do While Not (Strings.Left(sLigne, 1) = "N" Or iPositionEntreeISO = 0)
                        iPositionFinLigne = iPositionEntreeISO
                        iPositionEntreeISO = InStrRev(sTexteDejaISO, sLF, iPositionFinLigne - 1)
                        'On cherche la position entre le N du dernier bloc et la fin du passz précédent
                        sLigne = Mid(sTexteDejaISO, iPositionEntreeISO + 1, iPositionFinLigne - (iPositionEntreeISO + 1))
                    Loop 'On continue à chercher tant qu'il n'y a pas de N ou que l'on n'est pas revenu au départ
                    ' The number runs from after "N" to the first space, to the first sLF, or to
                    ' the end of the line. A bare "N" counts as 0. Example: "N20 G1 X5" gives 20,
                    ' so the new text starts at 30.
                    If Strings.Left(sLigne, 1) = "N" Then
                        If InStr(sLigne, " ") > 2 Then
                            iNMax = Val(Mid(sLigne, 2, InStr(sLigne, " ") - 2))
                        ElseIf InStr(sLigne, sLF) > 2 Then
                            iNMax = Val(Mid(sLigne, 2, InStr(sLigne, sLF) - 2))
                        ElseIf Len(sLigne) > 1 Then
                            iNMax = Val(Mid(sLigne, 2))
                        Else
                            iNMax = 0
                        End If
                    Else
                        iNMax = 0
                    End If
                End If

                ' Applies to every branch of a non-empty program, so an unnumbered program also
                ' starts at 10.
                iNMax = iNMax + 10
            End If

            iNligneActuel = 1

            'A partir du premiere N à la lettre qui suit
            Do
                ' Str puts a leading space before a positive number, and Mid drops it. "N G0 X0"
                ' with 30 becomes "N30 G0 X0".
                sTexteISOaInserer = Strings.Left(sTexteISOaInserer, iNligneActuel) + Mid(Str(iNMax), 2) + Mid(sTexteISOaInserer, iNligneActuel + 1)
                'on déroule de 10 en 10 sur chaque ligne à insérer
                iNMax = iNMax + 10
                ' The N just numbered is now followed by a digit, so this finds the next bare "N "
                ' further on. Its position is where the following number goes.
                iNligneActuel = InStr(iNligneActuel, sTexteISOaInserer, "N ")
                If iNligneActuel <> 0 Then iNligneRecherche = 1

            Loop While iNligneActuel <> 0

            'at-on trouvé 0 N quelque part, alors on essaye de compléter le N
            'seulement s'il n'y a pas de N dans le texte à insérer, on ferme si il y entre 1 et n N
            If iNligneRecherche = 0 Then

                ' Only when the text held a single "N ": the last G or M word of the existing
                ' program is compared with the second word of the new block.
                Dim sMotGPrecedent As String = ""
                Dim sMotG As String = ""

                If Len(sTexteDejaISO) <> 0 Then

                    iNligneActuel = Len(sTexteDejaISO)
                    Dim iFinRecherche As Integer = 0

                    ' Dans cette boucle on cherche le dernier G ou M du texte déjà présent

                    Do
                        ' The scan starts one character before the end. It stops at position 0 or
                        ' at the last G or M. An M leaves sMotGPrecedent empty, so nothing is
                        ' blanked.
                        iNligneActuel = iNligneActuel - 1
                        ' The scan starts one character before the end, so the program's final
                        ' character is never examined.
                        If iNligneActuel = 0 Then

                            iFinRecherche = 1

                        ElseIf Mid(sTexteDejaISO, iNligneActuel, 1) = "G" Or Mid(sTexteDejaISO, iNligneActuel, 1) = "M" Then

                            iFinRecherche = 1

                        End If
                    Loop Until iFinRecherche = 1

                    If iNligneActuel <> 0 Then

                        If Mid(sTexteDejaISO, iNligneActuel, 1) = "G" Then

                            ' The G word runs to the next space. A G with no space after it gives
                            ' no word, and nothing is blanked.
                            iPositionPremierEspace = InStr(iNligneActuel, sTexteDejaISO, " ")

                            If iPositionPremierEspace <> 0 Then

                                sMotGPrecedent = Mid(sTexteDejaISO, iNligneActuel, iPositionPremierEspace - iNligneActuel)

                            Else

                                sMotGPrecedent = ""

                            End If
                        End If
                    End If
                End If

                ' Puis dans celle-ci si la premiere chose sur le bloc a ajuter et un N il essaye de le completer

                If Strings.Left(sTexteISOaInserer, 1) = "N" Then

                    ' The second word comes after the first space, which follows the newly
                    ' inserted number. No space, or a space as the last character, gives no word.
                    iPositionPremierEspace = InStr(sTexteISOaInserer, " ")

                    If iPositionPremierEspace = 0 Or iPositionPremierEspace >= Len(sTexteISOaInserer) Then
                        sMotG = ""
                    Else
                        iPositionSecondEspace = InStr(iPositionPremierEspace + 1, sTexteISOaInserer, " ")

                        If iPositionSecondEspace = 0 Or iPositionSecondEspace >= Len(sTexteISOaInserer) Then
                            sMotG = Mid(sTexteISOaInserer, iPositionPremierEspace + 1)
                        Else
                            sMotG = Mid(sTexteISOaInserer, iPositionPremierEspace + 1, iPositionSecondEspace - iPositionPremierEspace - 1)
                        End If
                    End If
                End If

                ' Example: the program ends "N20 G1 X5" and the new block "N G1 X10" is numbered
                ' "N30 G1 X10". G1 matches, so the result is "N30" followed by four spaces and
                ' "X10".
                If (sMotG <> "" And sMotGPrecedent <> "") Then
                    If sMotG = sMotGPrecedent Then
                        If (sMotG = "G0" Or sMotG = "G1") Then

                            sTexteISOaInserer = Strings.Left(sTexteISOaInserer, iPositionPremierEspace) + "  " + Mid(sTexteISOaInserer, iPositionPremierEspace + 1 + Len(sMotG))
                        End If
                    End If
                End If
            End If
        End If


        ' A caret at 0 appends after a line break. Otherwise the text goes in at the caret,
        ' starting with sCRLF.
        If sTexteDejaISO = "" Then
            tbProgrammeISO.Text = sTexteISOaInserer
        Else
            If tbProgrammeISO.SelectionStart = 0 Then
                tbProgrammeISO.Text = sTexteDejaISO + sCRLF + sTexteISOaInserer
            Else
                ' Setting the length to 0 makes the assignment below insert at the caret instead
                ' of replacing selected text.
                tbProgrammeISO.SelectionLength = 0
                tbProgrammeISO.SelectedText = sCRLF + sTexteISOaInserer
            End If
        End If

    End Sub

End Class
