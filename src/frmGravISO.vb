Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Engraving window: it loads a stroke font, takes the scale and machining parameters, and writes
''' G-code into tbProgrammeGravure. The result reaches the caller only through sProgrammeGravISO.
''' </summary>
Public Class frmGravISO

    ' Déclaration des variables globales de la police de caractère chargée
    Public sNomFichierPolice As String
    ''' <summary>
    ''' The first three lines of the font file, in font units. Each mm value below is the matching
    ''' unit value times sngEchelle.
    ''' </summary>
    Public iLargeurCaractereUnites As Integer
    Public iHauteurCaractereUnites As Integer
    Public iIntervalleCaractereUnites As Integer
    ''' <summary>
    ''' Example: 6 units at 0.5 mm per unit give 3 mm.
    ''' </summary>
    Public sngLargeurCaractere_mm As Single
    Public sngHauteurCaractere_mm As Single
    Public sngIntervalleCaractere_mm As Single
    ''' <summary>
    ''' First characters of the glyph lines in file order, duplicates kept, shown in
    ''' lblListeCaracteresDisponibles.
    ''' </summary>
    Public sListeCaracteresDisponibles As String

    ''' <summary>
    ''' Millimetres per font unit. It stays 0 until a scale is entered, because it is read from
    ''' lblEchelle_mm, which starts empty.
    ''' </summary>
    Public sngEchelle As Single

    ''' <summary>
    ''' Cleared on every opening, so a window closed without pasting hands back an empty program
    ''' rather than the previous one.
    ''' </summary>
    Private Sub frmGravISO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' On met à blanc la variable globale utilisée 
        ' par GravIso pour retourner son code à FastISO.
        sProgrammeGravISO = ""
    End Sub

    ''' <summary>
    ''' Loads the header and the character list of a .grv file for display. Graver reads the file
    ''' again itself.
    ''' </summary>
    Private Sub btnChoisirPolice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoisirPolice.Click

        ' -------------------------------------------------------
        ' Permet de choisir la police de caractère à utiliser
        ' pour la gravure
        ' -------------------------------------------------------

        With dlgFichierOuvrir
            .CheckFileExists = True
            ' sRepertoireInstallation must end with a path separator, because the folder name is
            ' appended directly.
            .InitialDirectory = sRepertoireInstallation & "Gravure"
            .Filter = "Fichiers Police de gravure (*.grv)|*.grv"

            .Multiselect = False
            .ShowReadOnly = False

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' L'utilisateur a choisi un fichier

                If File.Exists(.FileName) Then
                    ' Si ce fichier existe bel et bien, on le charge
                    Dim fichier As StreamReader
                    fichier = New StreamReader(.FileName)

                    ' Ici, nous avons ouvert le fichier pour lecture
                    ' nous initialisons maintenant les variables 
                    ' à partir des caractéristiques dans l'entête
                    iLargeurCaractereUnites = Val(fichier.ReadLine)
                    iHauteurCaractereUnites = Val(fichier.ReadLine)
                    iIntervalleCaractereUnites = Val(fichier.ReadLine)

                    ' Quelques variables dont on aura besoin
                    Dim sLigne As String      ' Une ligne de texte
                    Dim sCaractere As String  ' Un caractère

                    ' La liste repart de zéro pour la police chargée
                    sListeCaracteresDisponibles = ""

                    ' Et enfin, on met à jour la liste des caractères disponibles
                    With fichier
                        ' Blank lines add nothing to the list. The loop ends after the read that
                        ' returns Nothing at end of file.
                        Do
                            ' Tant que l'on est pas à la fin du fichier
                            sLigne = .ReadLine

                            ' Nous avons lu la ligne.
                            sCaractere = Microsoft.VisualBasic.Left(sLigne, 1)

                            ' Le premier caractère de la ligne, c'est
                            ' celui qui est défini par cette ligne.
                            sListeCaracteresDisponibles &= sCaractere

                            ' Le caractère est maintenant consolidé
                            ' dans la variable des caractères

                        Loop While Not sLigne Is Nothing

                        'Phase de nettoyage et mise à jour
                        'de l'affichage du formulaire
                        .Close()
                    End With

                    ' Affichage des caractères disponibles
                    lblListeCaracteresDisponibles.Text = sListeCaracteresDisponibles

                    ' Chargement de la police effectué
                    ' Affichage du nom du fichier

                    sNomFichierPolice = .FileName
                    lblNomFichierPolice.Text = sNomFichierPolice

                    ' Affichage de l'échelle du moment

                    sngEchelle = Val(lblEchelle_mm.Text)


                    ' Affichage des diverses dimensions

                    sngLargeurCaractere_mm = iLargeurCaractereUnites * sngEchelle
                    ' Until a scale has been entered, lblEchelle_mm is empty, Val gives 0 and
                    ' every mm size shows 0.
                    sngHauteurCaractere_mm = iHauteurCaractereUnites * sngEchelle
                    sngIntervalleCaractere_mm = iIntervalleCaractereUnites * sngEchelle


                    lblLargeurCaractereUnites.Text = Str(iLargeurCaractereUnites)
                    lblHauteurCaractereUnites.Text = Str(iHauteurCaractereUnites)
                    lblIntervalleCaractereUnites.Text = Str(iIntervalleCaractereUnites)

                    lblLargeurCaractere_mm.Text = Str(sngLargeurCaractere_mm)
                    lblHauteurCaractere_mm.Text = Str(sngHauteurCaractere_mm)
                    lblIntervalleCaractere_mm.Text = Str(sngIntervalleCaractere_mm)

                Else
                    ' On signale à l'utilisateur que le fichier n'existe pas.
                    MessageBox.Show("Le fichier n'existe pas !", "Erreur sur fichier", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Asks for millimetres per font unit and recomputes the sizes shown. With no font loaded yet
    ''' the unit values are 0, so the sizes stay 0 until a font is chosen.
    ''' </summary>
    Private Sub btnChangerEchelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangerEchelle.Click

        ' Permet de saisir une nouvelle valeur pour l'échelle

        ' On récupère la nouvelle valeur de l'échelle
        Dim sngNouvelleEchelle As Single

        ' Cancel returns an empty string and Val gives 0, so cancelling ends in the error message
        ' below and keeps the previous scale.
        sngNouvelleEchelle = Val(InputBox("Donner la nouvelle valeur de l'échelle (en millimètres) : ", "Echelle"))

        ' Zero or negative is refused: zero would collapse every glyph onto its origin, and a
        ' negative value would mirror it.
        If sngNouvelleEchelle > 0 Then
            ' La saisie est maintenant effectuée,
            ' Et l'échelle du moment est supérieur à 0

            ' Donc, nous pouvons modifier l'échelle en cours
            sngEchelle = sngNouvelleEchelle

            ' Et maintenant, nous recalculons toutes les dimensions
            sngLargeurCaractere_mm = iLargeurCaractereUnites * sngEchelle
            sngHauteurCaractere_mm = iHauteurCaractereUnites * sngEchelle
            sngIntervalleCaractere_mm = iIntervalleCaractereUnites * sngEchelle

            ' Affichage des diverses dimensions
            lblLargeurCaractereUnites.Text = Str(iLargeurCaractereUnites)
            lblHauteurCaractereUnites.Text = Str(iHauteurCaractereUnites)
            lblIntervalleCaractereUnites.Text = Str(iIntervalleCaractereUnites)

            ' Et l'échelle du moment
            lblEchelle_mm.Text = Str(sngEchelle)

            lblLargeurCaractere_mm.Text = Str(sngLargeurCaractere_mm)
            ' The spacing goes into the editable box tbIntervalleCaractere_mm, which Graver reads,
            ' rather than into lblIntervalleCaractere_mm.
            lblHauteurCaractere_mm.Text = Str(sngHauteurCaractere_mm)

            ' Affichage par défaut de l'intervalle entre les caractères
            tbIntervalleCaractere_mm.Text = Str(sngIntervalleCaractere_mm)

        Else
            ' Soit que la variable saisie n'est pas un nombre
            ' Soit que c'est un nombre inférieur ou égal à zéro
            ' Ce qui ne va pas.
            MessageBox.Show("La valeur saisie n'est pas correcte.", "Erreur de saisie pour l'échelle", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub btnGraver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGraver.Click


        ' Ici, on va graver
        Graver()


    End Sub

    ''' <summary>
    ''' Stores the box content, manual edits included, in sProgrammeGravISO before Close, because
    ''' Close raises the confirmation in frmGravIso_Closing. If the user answers No there, the
    ''' window stays open and the stored text remains.
    ''' </summary>
    Private Sub btnCollerDansFastISO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollerDansFastISO.Click
        ' --------------------------------------------------------------
        ' Cette procédure est exécutée quand on clique sur le bouton
        ' coller dans FastISO. Elle va donc charger la présente variable
        ' avec le contenu de la zone texte de code de gravure du
        ' formulaire en cours d'édition de GravIso
        ' --------------------------------------------------------------

        ' On envoi le code qui vient d'être généré pour la gravure
        ' dans FastISO, on ferme donc ce formulaire
        sProgrammeGravISO = tbProgrammeGravure.Text

        ' On ferme donc le formulaire
        Me.Close()

    End Sub

    ''' <summary>
    ''' Goes through the same confirmation as every other exit.
    ''' </summary>
    Private Sub btnQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitter.Click

        ' On ferme tout simplement la fenêtre
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs for every exit, including the paste button and the title-bar close. No is the default
    ''' button, so Enter keeps the window open.
    ''' </summary>
    Private Sub frmGravIso_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        ' Procédure permettant de contrôler que l'utilisateur ne va pas 
        ' fermer GravIso de manière impromptue : un programme de gravure 
        ' qui n'a pas été collé dans FastISO serait perdu.

        Dim RetourUsager As DialogResult

        RetourUsager = MessageBox.Show("Vous allez quitter GravIso et retourner dans FastISO. Si vous n'avez pas collé le programme que vous venez éventuellement de faire dans GravIso, il sera perdu. Ok ?", "Sortie de GravIso", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If RetourUsager = DialogResult.No Then
            ' L'utlisateur ne veut pas fermer, il ne sait pas qu'en fermant
            ' ce formulaire qu'il va perdre toutes ses données.
            ' On annule donc la fermeture du formulaire
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole engraving program in tbProgrammeGravure from the font file, the text and
    ''' the parameter boxes. It needs a font file that exists, a scale entered through
    ''' btnChangerEchelle (lblEchelle_mm is empty until then) and a non-empty text. Generation stops
    ''' at the first faulty glyph line. The lines written so far stay in the box, and the error form
    ''' opens instead of the end marker.
    ''' </summary>
    Private Sub Graver()
        ' -------------------------------------------------------------------------
        ' Procédure utilisée pour graver le texte choisi
        ' en fonction des options choisies par l'utilisateur
        ' -------------------------------------------------------------------------

        ' Déclaration de variables
        Dim sLigne As String, iPositionChar As Integer, iLigneErronee As Integer
        ' Parsing of a glyph line stops once iPositionChar passes iLongueurLigne.
        Dim iLongueurLigne As Integer, sValeur As String, sTerme As String
        Dim sXValeur As String = "", sYValeur As String = "", sValeurR As String = ""
        Dim iFlagPenUp As Integer, sTerme2 As String
        Dim sMessageErreur As String
        ' Indexed by Asc of the first character of a glyph line, so slots 0 to 256 hold one line
        ' per character code. A later line for the same character replaces the earlier one. A
        ' character that has no line leaves its slot Nothing.
        Dim sTableauCaracteres(256) As String
        Dim iIndexChar As Integer

        ' --------------------------------------------------------------------------
        ' Déclaration des variables utilisées par la procédure
        ' --------------------------------------------------------------------------

        ' sLigne            : Contient la ligne de programme en cours de calcul
        ' iPositionChar     : Contient la position du caractère en cours dans la ligne de description
        ' iLongueurLigne    : Contient la longueur de la ligne
        ' iLigneErronee     : Si la ligne est erronée (1) ou pas (0)
        ' sValeur           : Contient la valeur en cours de saisie, pour les calculs
        ' sTerme            : Contient le caractère terme qui peut être de plusieurs types
        ' sTerme2           : Contient le caractère de terme 2 dans le cadre du R; pour H ou T
        ' sXValeur,        ; Contient les 2 valeurs des coordonnées corrigées
        ' sYValeur         ;
        ' sValeurR         ; Contient la valeur du rayon mise à l'échelle
        ' iFlagPenUp       : Indique si la goupille est remontée (1) ou plongée (0)
        ' sMessageErreur   : Contient les messages d'erreur de syntaxe de la police
        ' sTableauCaracteres() : Destinée à contenir le code programme de la police à charger
        '                     la variable dimensionnée manuellement devra rester supérieure
        '                     au nombre de caractères différents possibles...
        ' iIndexChar        : Index de position pour la capture dans le tableau
        ' --------------------------------------------------------------------------

        ' On teste si la police de caractère choisie existe
        If File.Exists(sNomFichierPolice) Then
            ' La dite-police de caractère existe

            ' Maintenant on controle que l'échelle est définie par l'utilisateur
            If lblEchelle_mm.Text <> "" Then
                ' Le champ est non vide

                ' On contrôle maintenant si un texte à graver
                ' a été saisi par l'utilisateur
                If tbTexteAGraver.Text <> "" Then

                    ' o.k, le texte est saisi, nous disposons donc
                    ' de tous les paramètres nécessaires pour la
                    ' gravure.

                    ' déclaration des variables par rapport
                    ' à la police de caractères :
                    Dim sngAbsOrigineCaractere As Single, sngOrdonneeOrigineCaractere As Single
                    ' Altitudes are absolute Z values. The cutting altitude is derived from the
                    ' surface and the depth.
                    Dim sngAltitudeSurfaceAGraver As Single, sngProfondeurGravure As Single
                    Dim sngAltitudePlanRemontee As Single, sngAltitudeGravure As Single

                    ' Déclaration de variables par rapport au texte saisi par l'utilisateur
                    Dim sTexte As String

                    ' Déclaration de variables de calcul pour la gravure
                    Dim sngIntervalleEntreLettres As Single

                    ' Déclaration de variables liées au programme de gravure
                    Dim sLigneGravure As String, iPositionPointageChar As Integer

                    ' --------------------------------------------------------------------------
                    ' Déclaration de variables de calcul
                    ' Servant à la conversion des coordonnées courantes en une syntaxe correcte
                    ' --------------------------------------------------------------------------
                    Dim sCoordXREF As String               ' Ceci pour la corrdonnée X du REF (R)
                    Dim sCoordYREF As String               ' Ceci pour la corrdonnée Y du REF (R)

                    ' Reused: it holds the letter corner in per-letter mode, then each glyph point
                    ' in mm.
                    Dim sngCoordAvantCorrectionX As Single ' Ceci pour la corrdonnée X avant décalage
                    Dim sngCoordAvantCorrectionY As Single ' Ceci pour la corrdonnée Y avant décalage
                    ' --------------------------------------------------------------------------

                    ' Compteur de numérotation des lignes de programme
                    Dim iCompteurLigneProg As Integer

                    ' --------------------------------------------------------------------
                    ' Chargement dans un tableau des lignes de programme de gravure
                    ' Procédure qui va charger toutes les données du fichier police
                    ' saisi par l'utilisateur dans un tableau au ASC calculé
                    ' --------------------------------------------------------------------

                    'Ouverture du fichier police saisi par l'utilisateur
                    Dim fichierPolice As StreamReader, sBuffer As String
                    ' The font is read again on each run, so changes to the file since it was
                    ' chosen are taken into account. The three header lines come first, as in
                    ' btnChoisirPolice.
                    fichierPolice = New StreamReader(sNomFichierPolice)


                    'Chargement de l'entête
                    iLargeurCaractereUnites = Val(fichierPolice.ReadLine)
                    ' Only the unit values are refreshed here. The mm width used for the pitch
                    ' keeps the value computed at font load or scale change.
                    iHauteurCaractereUnites = Val(fichierPolice.ReadLine)
                    iIntervalleCaractereUnites = Val(fichierPolice.ReadLine)


                    ' Chargement du reste à l'aide d'une boucle
                    Do
                        ' Tant que l'on est pas à la fin du fichier
                        sBuffer = fichierPolice.ReadLine

                        ' Nous avons lu la ligne.
                        If sBuffer Is Nothing = False Then
                            ' A blank line only raises a warning: loading goes on and nothing is
                            ' stored for it. This test must stay ahead of Asc, which fails on an
                            ' empty string.
                            If sBuffer <> "" Then
                                '  Le fichier n'est pas vide, on le traite donc
                                ' en calculant son ASC, ce qui donnera donc son ordre
                                ' de chargement dans le tableau
                                iIndexChar = Asc(Microsoft.VisualBasic.Left(sBuffer, 1))
                                ' Chargement d ela valeur du caractère à la bonne position
                                sTableauCaracteres(iIndexChar) = sBuffer
                            Else
                                ' Le fichier est vide, alerte !
                                MessageBox.Show("Le fichier " & sNomFichierPolice & " contient une ligne vide. Supprimez la.", "GravIso : Erreur sur le fichier.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If

                    Loop While (Not sBuffer Is Nothing)

                    fichierPolice.Close()

                    ' -----------------------------------------------------------------
                    ' Chargement des données géométriques dans leurs variables
                    ' -----------------------------------------------------------------

                    ' Chaine du texte saisi apr l'utilisateur
                    sTexte = tbTexteAGraver.Text

                    ' Position X du coin inférieur gauche
                    '       du caractère concerné a graver
                    sngAbsOrigineCaractere = Val(tbX.Text)
                    ' Writing Str of the parsed value back into the box shows the user what Val
                    ' understood. Val stops at the first character it can't read and takes only
                    ' '.' as decimal separator, so "12,5" becomes 12 and plain text becomes 0.
                    tbX.Text = Str(sngAbsOrigineCaractere)

                    ' Position Y du coin inférieur gauche
                    '       du caractère concerné a graver
                    sngOrdonneeOrigineCaractere = Val(tbY.Text)
                    tbY.Text = Str(sngOrdonneeOrigineCaractere)

                    ' Altitude de la surface à graver
                    sngAltitudeSurfaceAGraver = Val(tbZ.Text)
                    tbZ.Text = Str(sngAltitudeSurfaceAGraver)

                    ' Profondeur de la gravure
                    sngProfondeurGravure = Val(tbProfondeurGravure.Text)
                    ' The depth is subtracted from the surface altitude, so a positive depth cuts
                    ' below the surface and 0 only touches it.
                    tbProfondeurGravure.Text = Str(sngProfondeurGravure)

                    ' Altitude du plan de sécurité
                    sngAltitudePlanRemontee = Val(tbZPlanRemontee.Text)
                    ' Every lift and the approach use this as an absolute Z, not as an offset
                    ' above the surface.
                    tbZPlanRemontee.Text = Str(sngAltitudePlanRemontee)

                    ' Intervalle entre les lettres
                    sngIntervalleCaractere_mm = Val(tbIntervalleCaractere_mm.Text)
                    ' Graver takes the letter spacing from this box, not from the font header. A
                    ' value typed by the user therefore overrides the default written by
                    ' btnChangerEchelle.
                    tbIntervalleCaractere_mm.Text = Str(sngIntervalleCaractere_mm)

                    ' --------------------------------------------------------------
                    ' Nous avons tous les paramètres nécessaires à l'analyse
                    ' de la police. On calcule donc rapidement certaines
                    ' données variables pour le processus
                    ' --------------------------------------------------------------

                    sngIntervalleEntreLettres = sngLargeurCaractere_mm + sngIntervalleCaractere_mm

                    ' -----------------------------------------------------
                    ' Nous initialisons quelques données de gestion du
                    ' processus de gravure proprement dit.
                    ' -----------------------------------------------------

                    ' Indicateur de numérotation des lignes de gravure
                    iCompteurLigneProg = 10

                    ' Pour signaler des erreurs dans la syntaxe de la police
                    iLigneErronee = 0

                    ' Pour recueillir les messages d'erreur
                    sMessageErreur = ""

                    ' Pour gérer la position du caractère dans le texte à graver
                    iPositionPointageChar = 1

                    ' --------------------------------------------------------------
                    ' Nous allons commencer cette procédure par générer
                    ' le programme d'initialisation de l'opération de gravure
                    ' qui se décompose en 2 phases qui sont optionnelles :
                    ' ---------------------------------------------------------------
                    ' 1> Appel d'un point d'approche au dessus du caractère à 
                    '    graver et ensuite descente au plan de remontée.
                    ' 2> Appel d'une valeur de décalage de la gravure en cours  
                    ' --------------------------------------------------------------


                    ' On met à jour la zone texte de sortie
                    tbProgrammeGravure.Text = ""
                    ' The output box is rebuilt from scratch on every run, so edits made to a
                    ' previous program are lost.
                    With tbProgrammeGravure
                        .Text &= "( GRAVISO )" & sCRLF
                        ' The text is copied into the G-code comment unchanged.
                        .Text &= "( TEXTE : " & sTexte & " )" & sCRLF
                    End With

                    '  1> Vérification de la présence d'un point d'approche
                    If cbPointApproche.Checked Then
                        ' Une telle démarche a été décelée, on programme donc
                        ' un déplacement en hauteur sur le point d'approche
                        ' saisi par l'utilisateur et on redescend ensuite

                        ' On met à jour le journal de bord
                        tbProgrammeGravure.Text &= "( POINT D APPROCHE )" & sCRLF

                        ' Première phase, on intègre donc un déplacement
                        ' vers le point d'approche, en prenant compte
                        ' de la hauteur de sécurité :
                        ' On réactualise donc l'indicateur de présence
                        ' de  ligne de gravure spécifié
                        If cbNumeroterLignes.Checked Then
                            ' Line numbers start at 10 and go up by 10. Str puts a leading space
                            ' before positive numbers, hence the LTrim.
                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                        Else
                            ' Sinon, tout cela passe à la trappe
                            sLigne = ""
                        End If

                        ' The approach goes to the text origin at a fixed absolute Z of 100,
                        ' whatever the clearance plane. The literal "100" gets its point from
                        ' ForcerPointDecimal when forcing is on.
                        sLigne &= "G0 X"

                        ' Pour la coordonnée horizontale
                        sLigne &= LTrim(ForcerPointDecimal(Str(Math.Round(sngAbsOrigineCaractere, 3))))


                        ' Addition de la partie relative à la coordonnée verticale ...
                        sLigne &= (" Y" & LTrim(ForcerPointDecimal(Str(Math.Round(sngOrdonneeOrigineCaractere, 3)))))

                        ' Et relative à l'altitude de sécurité
                        sLigne &= (" Z" & ForcerPointDecimal("100"))


                        ' Et maintenant, la ligne de code est prête à insertion
                        ' dans le programme
                        tbProgrammeGravure.Text &= sLigne & sCRLF

                        ' Seconde phase, il s'agit maintenant de descendre en rapide
                        ' jusqu'à 5 mm au dessus du plan de remontée


                        ' On modifie par conséquent le compteur de ligne
                        iCompteurLigneProg = iCompteurLigneProg + 10

                        ' On réactualise donc l'indicateur de présence
                        ' de  ligne de gravure spécifié
                        If cbNumeroterLignes.Checked Then
                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                        Else
                            ' Sinon, tout cela passe à la trappe
                            sLigne = ""
                        End If

                        ' Rapid only down to 5 mm above the clearance plane. With a plane at 2
                        ' this writes G0 Z7, and the next line feeds down to Z2.
                        sLigne &= "G0 Z"

                        ' Pour la coordonnée verticale Z
                        ' On rajoute une valeur de 5 mm histoire de gagner de la
                        ' sécurité et du coup, on retire le risque de
                        ' plongée intempestive
                        sLigne &= LTrim(ForcerPointDecimal(Str(Math.Round(sngAltitudePlanRemontee + 5, 3))))



                        ' Et maintenant, la ligne de code est prête à insertion
                        ' dans le programme
                        tbProgrammeGravure.Text &= sLigne & sCRLF

                        ' --------------------------------------------------------------
                        '            Troisième phase enfin
                        ' On programme maintenant la descente des 5 mm restants
                        ' jusqu'au plan de remontée, en G1 cette fois-ci.
                        ' --------------------------------------------------------------


                        ' On modifie par conséquent le compteur de ligne
                        iCompteurLigneProg = iCompteurLigneProg + 10

                        ' On réactualise donc l'indicateur de présence
                        ' de  ligne de gravure spécifié
                        If cbNumeroterLignes.Checked Then
                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                        Else
                            ' Sinon, tout cela passe à la trappe
                            sLigne = ""
                        End If

                        sLigne &= "G1 Z"

                        ' Pour la coordonnée verticale Z
                        sLigne &= LTrim(ForcerPointDecimal(Str(Math.Round(sngAltitudePlanRemontee, 3))))

                        ' Et maintenant, la ligne de code est prête à insertion
                        ' dans le programme
                        tbProgrammeGravure.Text &= sLigne & sCRLF


                        ' On modifie par conséquent le compteur de ligne
                        iCompteurLigneProg = iCompteurLigneProg + 10
                    End If


                    ' --------------------------------------------------------------
                    ' 2> On gère maintenant les décalages d'origine pour le texte
                    ' --------------------------------------------------------------

                    ' Un seul décalage pour l'ensemble du texte
                    If rbDecalageTexte.Checked Then

                        ' on met à jour le journal de bord
                        tbProgrammeGravure.Text &= "( DECALAGE D ORIGINE )" & sCRLF

                        ' On réactualise donc l'indicateur de présence
                        ' de  ligne de gravure spécifié
                        If cbNumeroterLignes.Checked Then
                            ' One origin shift for the whole text, placed at the text origin.
                            ' Glyph points are then written relative to it, with X gaining only
                            ' the letter's pitch offset.
                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                        Else
                            ' Sinon, tout cela passe à la trappe
                            sLigne = ""
                        End If

                        ' On programme maintenant le décalage d'origine
                        ' avec une valeur spécifiée par l'utilisateur
                        sLigne &= tbSyntaxeDecalage.Text & " X"

                        ' Coordinates are rounded to three decimals before being turned into text.
                        sLigne &= (LTrim(ForcerPointDecimal(Str(Math.Round(sngAbsOrigineCaractere, 3)))))

                        ' On rajoute la valeur de l'ordonnées
                        sLigne &= (" Y" & LTrim(ForcerPointDecimal(Str(Math.Round(sngOrdonneeOrigineCaractere, 3)))))

                        ' Maintenant, la ligne de code est prête à insertion dans le programme
                        tbProgrammeGravure.Text &= sLigne & sCRLF

                        ' On modifie par conséquent le compteur de ligne
                        iCompteurLigneProg = iCompteurLigneProg + 10

                    End If

                    ' -----------------------------------------------------
                    ' Maintenant, il s'agit de programmer la gravure
                    ' proprement dite, caractère par caractère
                    ' -----------------------------------------------------

                    tbProgrammeGravure.Text &= "( GRAVURE )" & sCRLF
                    ' Donc, on met à jour le journal de bord
                    ' pour savoir ce que l'on a fait

                    Dim sCaractereACalculer As String
                    ' maintenant : boucle de prise en compte de chaque caractère
                    ' pour graver le texte complet avec la police de caractère
                    ' choisi par l'utilisateur
                    Do
                        ' Ici, on découpe le texte saisi, caractère par caractère
                        ' Cette démarche sera répétée autant de fois qu'il y a de 
                        ' caractères dans le texte.
                        ' Au début de chaque caractère, la goupille est remontée
                        iFlagPenUp = 1

                        ' On initialise la chaine de caractère du caractère à décoder
                        ' Et donc, on extrait le caractère.
                        sCaractereACalculer = Mid(sTexte, iPositionPointageChar, 1)

                        ' Et on capte l'information correspondante de la police en 
                        ' utilisant le tableau calculé antérieurement
                        ' On commence par déterminer la position par défaut du caractère
                        ' dans le tableau, on le fait en calculant son ASC
                        sLigneGravure = sTableauCaracteres(Asc(sCaractereACalculer))

                        ' On ajoute le caractère entre parenthèses

                        ' On met à jour le journal de bord
                        tbProgrammeGravure.Text &= "( " & sCaractereACalculer & " )" & sCRLF


                        ' On va maintenant voir s'il y a un décalage à réaliser par
                        ' lettre, auquel cas, on va calculer la valeur du décalage
                        ' par rapport au premier caractère du texte saisi
                        If rbDecalageLettre.Checked Then
                            ' Calcul du décalage pour la lettre

                            ' Donc, nous avons effectivement un décalage à effectuer
                            ' pour chaque caractère du programme

                            ' On réactualise donc l'indicateur de présence
                            ' de  ligne de gravure spécifié
                            If cbNumeroterLignes.Checked Then
                                ' Per-letter mode writes a new shift before every character,
                                ' spaces included, placed at the letter's lower-left corner. The
                                ' glyph points that follow stay in font coordinates times the
                                ' scale.
                                sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                            Else
                                ' Sinon, tout cela passe à la trappe
                                sLigne = ""
                            End If

                            ' Maintenant, le décalage d'origine pour le caractère
                            ' est programmé
                            sLigne &= tbSyntaxeDecalage.Text & " X"


                            ' Maintenant, le calcul de la position relative du caractère
                            ' Et conversion en "string" du texte à la volée

                            ' Pour le moment, sngAbsOrigineCaractere contient la valeur
                            ' de la coordonnée horizontale définie par l'utilisateur
                            sngCoordAvantCorrectionX = (sngIntervalleEntreLettres * (iPositionPointageChar - 1)) + sngAbsOrigineCaractere

                            ' Each letter starts one pitch further right, where pitch = width in
                            ' mm + spacing in mm. A width of 6 units at a scale of 0.5 with 1 mm
                            ' spacing gives a 4 mm pitch, so the third letter starts at origin X +
                            ' 8.
                            sCoordXREF = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionX, 3)))))

                            ' Addition de la partie relative à ce qui précède ...
                            sLigne &= sCoordXREF


                            ' On gère maintenant la coordonnée verticale
                            ' Pour le moment, sngOrdonneeOrigineCaractere contient la 
                            ' valeur de la coordonnée verticale définie par l'utilisateur
                            sngCoordAvantCorrectionY = sngOrdonneeOrigineCaractere

                            ' Et sa conversion en chaine de caractères
                            sCoordYREF = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionY, 3)))))

                            ' Addition de la partie relative à ce qui précède ...
                            sLigne &= (" Y" & sCoordYREF)

                            ' Maintenant, la ligne de code est prête à insertion
                            ' dans le programme
                            tbProgrammeGravure.Text &= sLigne & sCRLF

                            ' On modifie par conséquent le compteur de ligne
                            iCompteurLigneProg = iCompteurLigneProg + 10

                        End If

                        ' Maintenant, le calcul de la syntaxe du caractère du moment
                        ' a été entamé, on réactualise donc l'indicateur de présence
                        ' de  ligne de gravure spécifié
                        If cbNumeroterLignes.Checked Then
                            ' This prefix goes to the first move of the glyph, or to the (ESPACE)
                            ' line for a space.
                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                        Else
                            ' Sinon, tout cela passe à la trappe
                            sLigne = ""
                        End If

                        ' A character missing from the font has a Nothing slot, whose Len is 0,
                        ' and ends in error 1. The shortest full glyph line has 11 characters, as
                        ' in the example given with error 2. Shorter lines are accepted only for a
                        ' space.
                        If Len(sLigneGravure) < 11 Then

                            ' Contrôle :
                            '   a> si la chaine de description est différente de zéro,
                            '   b> si la ligne courte décrit bien un espace
                            '
                            If Len(sLigneGravure) = 0 Then
                                ' Il y a accident de syntaxe dans le fichier police utilisé
                                ' On alerte l'utilisateur
                                sMessageErreur &= ("Erreur [1] Ligne < " & sCaractereACalculer & " >  : Caractère inconnu ou ligne vide.") & sCRLF
                                ' Setting the flag stops the character loop after this character
                                ' and opens the error form at the end.
                                iLigneErronee = 1
                            Else
                                ' Il s'agit d'un espace, déclaré dans la police :
                                ' on ne provoque donc pas d'erreur de syntaxe dans ce cas
                                If Microsoft.VisualBasic.Left(sLigneGravure, 1) = " " Then
                                    ' On ajoute le caractère espace à la ligne de code G-Code

                                    ' On met à jour le journal de bord
                                    sLigne &= "(ESPACE)"
                                    ' A space only writes a comment line. The next letter still
                                    ' moves one pitch right, because X offsets depend on the
                                    ' position in the text, not on what was drawn.
                                    tbProgrammeGravure.Text &= sLigne & sCRLF
                                    iCompteurLigneProg = iCompteurLigneProg + 10

                                Else
                                    ' Manifestement, la ligne de description est trop courte
                                    ' On provoque donc nécessairement une erreur de syntaxe
                                    sMessageErreur &= ("Erreur [2] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " >  : Manque de données.") & sCRLF
                                    sMessageErreur &= "Il faut au minimum : " & sCRLF
                                    sMessageErreur &= "Le caractère concerné, un espace et deux couples de points." & sCRLF
                                    sMessageErreur &= "Exemple :        I X1Y0-X1Y6" & sCRLF
                                    iLigneErronee = 1
                                End If
                            End If
                        Else
                            ' Ici, la longueur de la ligne de description est
                            ' suffisante.
                            '
                            ' On va donc pouvoir attaquer le traitement détaillé
                            ' du caractère.

                            'Contrôler la cohérence syntaxique du caractère
                            '  1) Caractère
                            '  2)    <Espace>
                            '  3) Premier couple de points ...

                            ' On commence par tester le deuxième terme de la ligne à
                            ' savoir un espace obligatoire
                            If Mid(sLigneGravure, 2, 1) <> " " Then
                                ' Le deuxième caractère n'est pas un espace

                                sMessageErreur &= ("Erreur [3] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " >  : Espace manquant.") & sCRLF
                                sMessageErreur &= "Le deuxième caractère de la ligne doit être un espace." & sCRLF
                                iLigneErronee = 1
                            End If
                        End If

                        ' Only lines that passed the checks and don't start with a space are
                        ' parsed. Parsing starts at position 3, right after the character and its
                        ' mandatory space.
                        If iLigneErronee = 0 And Microsoft.VisualBasic.Left(sLigneGravure, 1) <> " " Then

                            ' Maintenant, on initialise le calcul de la ligne obtenue
                            ' pour le caractère

                            ' Position de départ de l'analyse du premier couple de points
                            iPositionChar = 3

                            ' Longueur de la ligne de description
                            iLongueurLigne = Len(sLigneGravure)

                            ' Lecture du premier caractère par défaut
                            sTerme = Mid(sLigneGravure, iPositionChar, 1)

                            ' On met la position sur le terme suivant
                            iPositionChar = iPositionChar + 1

                            ' On commence par le cas de l'abscisse ( X )
                            Do

                                ' On doit avoir X suivi obligatoirement de chiffres
                                If sTerme = "X" Then
                                    ' On va analyser la suite de la ligne : X doit être
                                    ' suivie directement de chiffres

                                    If (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9") Then
                                        '
                                        ' On va lire la valeur de la coordonnée.
                                        ' Ici, on vide la variable tempon de la valeur en cours

                                        sValeur = ""


                                        ' On peut certainement avoir une expression comme 1.5
                                        ' ce qu'il faut prévoir dans la syntaxe, ce qu'on prévoit !
                                        Do

                                            ' On ajoute donc cette valeur en cours et on passe à la 
                                            ' position suivante
                                            sValeur &= Mid(sLigneGravure, iPositionChar, 1)
                                            ' A number must start with a digit and then takes
                                            ' digits and dots. Font coordinates therefore can't be
                                            ' negative or use a comma.
                                            iPositionChar = iPositionChar + 1

                                            ' On teste si on est à la fin de la ligne
                                            If iPositionChar > iLongueurLigne + 1 Then
                                                ' On est logiquement à la fin de la ligne
                                                sMessageErreur &= ("Erreur [4] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                                iLigneErronee = 1
                                            End If

                                        Loop While (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9" Or Mid(sLigneGravure, iPositionChar, 1) = ".") And iLigneErronee = 0

                                        ' Le calcul de la valeur ayant été complété, on
                                        ' convertit la coordonnée en mm à l'aide de l'échelle
                                        sngCoordAvantCorrectionX = Val(sValeur) * sngEchelle

                                        ' Ensuite, nous devons voir si le décalage d'origine pour
                                        ' le caractère doit être calculé

                                        If rbDecalageLettre.Checked Then
                                            ' Un décalage pour chaque lettre, la coordonnée
                                            ' est relative à la lettre, on conserve donc tel quel
                                            sXValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionX, 3)))))
                                        ElseIf rbDecalageTexte.Checked Then

                                            sngCoordAvantCorrectionX = sngCoordAvantCorrectionX + ((iPositionPointageChar - 1) * sngIntervalleEntreLettres)

                                            ' Un décalage pour l'ensemble du texte, on ajoute
                                            ' la position de la lettre dans le texte
                                            sXValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionX, 3)))))

                                        ElseIf rbDecalageNon.Checked Then

                                            sngCoordAvantCorrectionX = sngCoordAvantCorrectionX + ((iPositionPointageChar - 1) * sngIntervalleEntreLettres) + sngAbsOrigineCaractere

                                            ' Alors, on est sans décalage d'origine,
                                            ' on ajoute donc aussi l'origine du texte
                                            sXValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionX, 3)))))

                                        End If

                                        ' On capte la valeur du terme suivant
                                        sTerme = Mid(sLigneGravure, iPositionChar, 1)

                                        ' On augmente le pointeur de positionnement sur le
                                        ' prochain caractère, et on avance donc dans le 
                                        ' parcours de la ligne
                                        iPositionChar = iPositionChar + 1

                                        ' On teste si on est à la fin de la ligne
                                        If iPositionChar > iLongueurLigne + 1 Then
                                            ' On est logiquement à la fin de la ligne
                                            sMessageErreur &= ("Erreur [5] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                            sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                            sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                            iLigneErronee = 1
                                        End If

                                        '  On teste si le caractère est un Y majuscule pour le traitement de la coordonnée
                                        If sTerme = "Y" Then
                                            ' On a un Y majuscule, donc on test le contenu de la valeur suivante

                                            If (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9") Then

                                                ' On va lire cette valeur en question,
                                                ' comme une suite, donc avec une boucle
                                                sValeur = ""

                                                ' Same number rules as for X. The Y must follow the
                                                ' X value directly, with no separator, as in X1Y6.
                                                Do

                                                    ' On ajoute donc cette valeur en cours et on passe à la 
                                                    ' position suivante
                                                    sValeur &= Mid(sLigneGravure, iPositionChar, 1)
                                                    iPositionChar = iPositionChar + 1

                                                    ' On teste si on est à la fin de la ligne
                                                    If iPositionChar > iLongueurLigne + 1 Then
                                                        ' On est logiquement à la fin de la ligne
                                                        sMessageErreur &= ("Erreur [6] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                        sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                        sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                                        iLigneErronee = 1
                                                    End If

                                                Loop While (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9" Or Mid(sLigneGravure, iPositionChar, 1) = ".") And iLigneErronee = 0

                                                ' Conversion de la coordonnée verticale en mm
                                                sngCoordAvantCorrectionY = Val(sValeur) * sngEchelle

                                                ' Worked example: font point X3 Y4, scale 0.5,
                                                ' second letter, 4 mm pitch, text origin X10 Y20.
                                                ' The per-letter mode writes X1.5 Y2, the whole-text
                                                ' mode X5.5 Y2 and the no-shift mode X15.5 Y22. Only
                                                ' the no-shift mode adds the Y origin, because in
                                                ' the other two the shift line carries it.
                                                If rbDecalageLettre.Checked Then
                                                    ' Un décalage pour chaque lettre : un décalage
                                                    ' vertical ne modifie rien ...
                                                    sYValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionY, 3)))))

                                                ElseIf rbDecalageTexte.Checked Then

                                                    ' Un décalage pour l'ensemble du texte : un décalage
                                                    ' vertical ne modifie rien ...
                                                    sYValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionY, 3)))))

                                                ElseIf rbDecalageNon.Checked Then

                                                    ' Sans décalage d'origine, on ajoute
                                                    ' l'ordonnée d'origine du texte
                                                    sngCoordAvantCorrectionY = sngCoordAvantCorrectionY + sngOrdonneeOrigineCaractere

                                                    sYValeur = (LTrim(ForcerPointDecimal(Str(Math.Round(sngCoordAvantCorrectionY, 3)))))

                                                End If

                                                ' On capte le terme suivant, peut-être un R majuscule
                                                ' donc un Rayon
                                                sTerme = Mid(sLigneGravure, iPositionChar, 1)

                                                ' On incrémente donc le pointage de 1, pour le terme suivant
                                                iPositionChar = iPositionChar + 1

                                                ' On teste si on est à la fin de la ligne
                                                If iPositionChar > iLongueurLigne + 1 Then
                                                    ' On est logiquement à la fin de la ligne
                                                    ' mais ce n'est logiquement pas sensé être le cas 
                                                    sMessageErreur &= ("Erreur [7] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                    sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                    sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                                    iLigneErronee = 1
                                                End If

                                                ' An arc point reads R, the radius, then H or T,
                                                ' then the usual separator. H writes G2 (clockwise)
                                                ' and T writes G3 (counter-clockwise). The arc ends
                                                ' at the X Y just read, and the radius is scaled
                                                ' like the coordinates.
                                                If sTerme = "R" Then
                                                    ' On commence par capter les caractères valides juste après

                                                    If (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9") Then

                                                        ' On va lire cette valeur du rayon en question,
                                                        ' comme une suite, donc avec une boucle
                                                        sValeur = ""

                                                        ' Radius digits follow R with the same rules, and
                                                        ' the direction letter must come right after them.
                                                        Do

                                                            ' On ajoute donc cette valeur en cours et on passe à la 
                                                            ' position suivante
                                                            sValeur = sValeur & Mid(sLigneGravure, iPositionChar, 1)
                                                            iPositionChar = iPositionChar + 1

                                                            ' On teste si on est à la fin de la ligne
                                                            If iPositionChar > iLongueurLigne + 1 Then
                                                                ' On est logiquement à la fin de la ligne
                                                                ' mais ce n'est logiquement pas sensé être le cas 
                                                                sMessageErreur &= ("Erreur [8] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                                sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                                                iLigneErronee = 1
                                                            End If

                                                        Loop While (Mid(sLigneGravure, iPositionChar, 1) >= "0" And Mid(sLigneGravure, iPositionChar, 1) <= "9" Or Mid(sLigneGravure, iPositionChar, 1) = ".") And iLigneErronee = 0

                                                        ' Au programme, on capte la valeur du rayon et
                                                        ' on la corrige en fonction de l'échelle. 
                                                        sValeurR = (LTrim(ForcerPointDecimal(Str(Math.Round((Val(sValeur) * sngEchelle), 3)))))

                                                        ' Maintenant, on recherche le caractère de syntaxe
                                                        ' du sens de rotation
                                                        sTerme2 = Mid(sLigneGravure, iPositionChar, 1)
                                                        iPositionChar = iPositionChar + 1

                                                        ' On teste si on est à la fin de la ligne
                                                        If iPositionChar > iLongueurLigne + 1 Then
                                                            ' On est logiquement à la fin de la ligne
                                                            ' mais ce n'est logiquement pas sensé être le cas 
                                                            sMessageErreur &= ("Erreur [9] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                            sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                            sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                                            iLigneErronee = 1
                                                        End If

                                                        ' On commence par un déclarateur dans le sens 
                                                        ' horaire : H
                                                        If sTerme2 = "H" Then

                                                            ' On capture le séparateur qui suit
                                                            sTerme2 = Mid(sLigneGravure, iPositionChar, 1)
                                                            iPositionChar = iPositionChar + 1

                                                            ' Only '-', space or '#' may follow the direction
                                                            ' letter. The arc move is written before the
                                                            ' separator is acted on below.
                                                            If sTerme2 = "-" Or sTerme2 = " " Or sTerme2 = "#" Then

                                                                ' Syntaxe obtenue :  G2 X0 Y0 R5
                                                                sLigne = sLigne & "G2 X" & sXValeur & " Y" & sYValeur & " R" & sValeurR

                                                                ' Et maintenant, la ligne de code est prête à insertion
                                                                ' dans le programme
                                                                tbProgrammeGravure.Text &= sLigne & sCRLF

                                                                ' On continue par lire le terme suivant
                                                                sTerme = Mid(sLigneGravure, iPositionChar, 1)
                                                                ' Reading one term past the separator keeps the
                                                                ' separator two places back, where the check after
                                                                ' the point looks for it.
                                                                iPositionChar = iPositionChar + 1

                                                            Else
                                                                ' On a là une erreur de ligne
                                                                sMessageErreur &= ("Erreur [10] de syntaxe : ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & ">.") & sCRLF
                                                                sMessageErreur &= ("""R"" ")
                                                                sMessageErreur &= ("""-"" ")
                                                                sMessageErreur &= ("espace ou ""#"" attendu.") & sCRLF
                                                                iLigneErronee = 1

                                                            End If


                                                        ElseIf sTerme2 = "T" Then

                                                            ' On capture le séparateur qui suit
                                                            sTerme2 = Mid(sLigneGravure, iPositionChar, 1)
                                                            iPositionChar = iPositionChar + 1

                                                            If sTerme2 = "-" Or sTerme2 = " " Or sTerme2 = "#" Then

                                                                ' Syntaxe obtenue :  G3 X0 Y0 R5
                                                                sLigne = sLigne & "G3 X" & sXValeur & " Y" & sYValeur & " R" & sValeurR

                                                                ' Et maintenant, la ligne de code est prête à insertion
                                                                ' dans le programme
                                                                tbProgrammeGravure.Text &= sLigne & sCRLF

                                                                ' On continue par lire le terme suivant
                                                                sTerme = Mid(sLigneGravure, iPositionChar, 1)
                                                                iPositionChar = iPositionChar + 1

                                                            Else
                                                                ' On a là une erreur de ligne
                                                                sMessageErreur &= ("Erreur [11] de syntaxe : ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & ">.") & sCRLF
                                                                sMessageErreur &= ("""R"" ")
                                                                sMessageErreur &= ("""-"" ")
                                                                sMessageErreur &= ("espace ou ""#"" attendu.") & sCRLF
                                                                iLigneErronee = 1
                                                            End If

                                                        Else
                                                            ' On a là une erreur de ligne, ni le sens
                                                            ' horaire, ni le sens trigonométrique
                                                            sMessageErreur &= ("Erreur [12] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                            sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                            sMessageErreur &= ("Argument de R non valide. H ou T non spécifié.") & sCRLF
                                                            iLigneErronee = 1
                                                        End If

                                                    Else
                                                        ' Ici, le caractère suivant R n'est pas un chiffre
                                                        sMessageErreur &= ("Erreur [13] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                        sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                        sMessageErreur &= ("Argument de R non valide.") & sCRLF
                                                        iLigneErronee = 1
                                                    End If


                                                ElseIf sTerme = "-" Or sTerme = " " Or sTerme = "#" Then
                                                    ' On ajoute donc le déplacement linéaire
                                                    sLigne &= "G1 X" & sXValeur & " Y" & sYValeur

                                                    ' Et maintenant, la ligne de code est prête à insertion
                                                    ' dans le programme
                                                    tbProgrammeGravure.Text &= sLigne & sCRLF

                                                    ' On lit la valeur suivante et on avance
                                                    sTerme = Mid(sLigneGravure, iPositionChar, 1)
                                                    iPositionChar = iPositionChar + 1

                                                Else
                                                    ' On a une erreur de syntaxe dans le fichier police.
                                                    ' On met donc à jour l'indicateur de présence d'erreur.

                                                    sMessageErreur &= ("Erreur [14] de syntaxe : ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                    sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & ">.") & sCRLF
                                                    sMessageErreur &= """R"" "
                                                    sMessageErreur &= """-"" "
                                                    sMessageErreur &= ("espace ou ""#"" attendu.") & sCRLF
                                                    iLigneErronee = 1

                                                End If

                                            Else
                                                ' On a une erreur de Syntaxe, le caractère Y oblige la présence
                                                ' d'autres chiffres après le Y, or ce n'est pas le cas
                                                sMessageErreur &= ("Erreur [15] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                                sMessageErreur &= ("Argument de Y non valide.") & sCRLF
                                                iLigneErronee = 1
                                            End If

                                        Else
                                            sMessageErreur &= ("Erreur [16] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                            sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                            sMessageErreur &= ("Y manquant.") & sCRLF
                                            iLigneErronee = 1
                                        End If


                                    Else
                                        ' On a une erreur de Syntaxe, le caractère X oblige la présence
                                        ' d'autres chiffres après le X, or ce n'est pas le cas
                                        sMessageErreur &= ("Erreur [17] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                        sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                        sMessageErreur &= ("Argument de X non valide.") & sCRLF
                                        iLigneErronee = 1
                                    End If


                                Else
                                    ' On a une erreur de Syntaxe, le caractère X est manquant
                                    sMessageErreur &= ("Erreur [18] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                    sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                    sMessageErreur &= ("X manquant.") & sCRLF
                                    iLigneErronee = 1
                                End If


                                ' On changera de ligne dans le cadre du programme de gravure
                                ' On modifie par conséquent le compteur de ligne
                                iCompteurLigneProg = iCompteurLigneProg + 10

                                ' On teste le séparateur qui suit le point que l'on vient de capter
                                If Mid(sLigneGravure, (iPositionChar - 2), 1) = "-" Then
                                    ' Le tracé continue : si la goupille est remontée,
                                    ' on la plonge à l'altitude de gravure

                                    If iFlagPenUp = 1 Then
                                        ' Altitude de gravure : surface à graver moins la profondeur
                                        sngAltitudeGravure = sngAltitudeSurfaceAGraver - sngProfondeurGravure

                                        ' Reached when the separator after the point just written
                                        ' is a '-'. It sits two places back because every branch
                                        ' that writes a move also reads the next term and advances
                                        ' once more. A '-' means the next segment is cut, so a
                                        ' raised tool is plunged first.
                                        If cbNumeroterLignes.Checked Then
                                            sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                                        Else
                                            ' Sinon, tout cela passe à la trappe
                                            sLigne = ""
                                        End If

                                        ' Cutting altitude is surface minus depth: surface 0 and
                                        ' depth 0.2 give G1 Z-0.2. The plunge is written after the
                                        ' move to the point, so the first point of each stroke is
                                        ' reached before plunging.
                                        sLigne = sLigne & "G1 Z" & LTrim(ForcerPointDecimal(Str(Math.Round(sngAltitudeGravure, 3))))

                                        ' On ajoute la ligne obtenue telle quelle dans le programme
                                        tbProgrammeGravure.Text &= sLigne & sCRLF

                                        ' Ligne de programme incrémentée
                                        iCompteurLigneProg = iCompteurLigneProg + 10

                                        ' La goupille est maintenant plongée
                                        iFlagPenUp = 0

                                    End If

                                    ' On prépare la ligne suivante
                                    If cbNumeroterLignes.Checked Then
                                        ' The next point is then cut from this one.
                                        sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                                    Else
                                        ' Sinon, tout cela passe à la trappe
                                        sLigne = ""
                                    End If

                                ElseIf Mid(sLigneGravure, (iPositionChar - 2), 1) = " " Then
                                    ' Le tracé est interrompu : on remonte la goupille
                                    ' au plan de remontée
                                    iFlagPenUp = 1

                                    ' A space separator lifts the tool. The next point then
                                    ' becomes a travel move at the clearance plane, written as G1
                                    ' like the cutting moves.
                                    If cbNumeroterLignes.Checked Then
                                        sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                                    Else
                                        ' Sinon, tout cela passe à la trappe
                                        sLigne = ""
                                    End If

                                    sLigne = sLigne & "G1 Z" & LTrim(ForcerPointDecimal(Str(Math.Round(sngAltitudePlanRemontee, 3))))

                                    ' Et maintenant, la ligne de code est prête à insertion
                                    ' dans le programme
                                    tbProgrammeGravure.Text &= sLigne & sCRLF

                                    ' On modifie par conséquent le compteur de ligne
                                    iCompteurLigneProg = iCompteurLigneProg + 10

                                    ' On prépare la ligne suivante
                                    If cbNumeroterLignes.Checked Then
                                        sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                                    Else
                                        ' Sinon, tout cela passe à la trappe
                                        sLigne = ""
                                    End If

                                ElseIf Mid(sLigneGravure, (iPositionChar - 2), 1) = "#" Then
                                    ' Fin du caractère : on remonte la goupille
                                    ' au plan de remontée
                                    If cbNumeroterLignes.Checked Then
                                        ' This branch lifts the tool without setting iFlagPenUp.
                                        ' The flag is set back to 1 at the start of every
                                        ' character.
                                        sLigne = "N" & LTrim(Str(iCompteurLigneProg)) & " "
                                    Else
                                        ' Sinon, tout cela passe à la trappe
                                        sLigne = ""
                                    End If

                                    sLigne = sLigne & "G1 Z" & LTrim(ForcerPointDecimal(Str(Math.Round(sngAltitudePlanRemontee, 3))))

                                    ' Et maintenant, la ligne de code est prête à insertion
                                    ' dans le programme
                                    tbProgrammeGravure.Text &= sLigne & sCRLF

                                    ' On modifie par conséquent le compteur de ligne
                                    iCompteurLigneProg = iCompteurLigneProg + 10
                                End If

                            Loop While (iLigneErronee = 0 And iPositionChar <= iLongueurLigne)

                            ' La ligne de description doit se terminer par un "#"
                            If (Mid(sLigneGravure, (iPositionChar - 2), 1) <> "#") Then
                                ' Checked once the loop has left the line, where the last consumed
                                ' separator sits two places back. This check adds to the message
                                ' without setting iLigneErronee. On its own it neither stops
                                ' generation nor opens the error form.
                                sMessageErreur &= ("Erreur [19] Ligne < " & Microsoft.VisualBasic.Left(sLigneGravure, 1) & " > ")
                                sMessageErreur &= ("caractère <" & LTrim(Str(iPositionChar - 1)) & "> : ")
                                sMessageErreur &= ("Fin de ligne non valide.") & sCRLF
                                sMessageErreur &= """#"" attendu." & sCRLF
                            End If

                        End If


                        ' On avance d'une position pour le calcul du caractère suivant
                        iPositionPointageChar = iPositionPointageChar + 1

                        ' Condition : sortir de la boucle s'il n'y a plus de caractères
                        '            ou s'il y a une erreur de syntaxe
                        ' signalée dans la procédure
                    Loop While (iPositionPointageChar <= Len(sTexte)) And iLigneErronee = 0

                    ' ---------------------------------------------------------------------------
                    ' Fin de la procédure de calcul et de description de la gravure
                    ' ---------------------------------------------------------------------------

                    ' On finalise donc le programme uniquement si la conversion a été clean
                    ' c'est-à-dire sans erreur
                    If iLigneErronee = 0 Then

                        ' --------------------------------------------------------------
                        ' Nous avons passé les contrôles, la gravure est terminée
                        ' un petit message le signale ...
                        ' --------------------------------------------------------------
                        tbProgrammeGravure.Text &= ("( FIN GRAVURE )") & sCRLF
                        ' The end marker and this message appear only when every character was
                        ' converted.
                        MessageBox.Show("Gravure terminée.", "GravIso", MessageBoxButtons.OK, MessageBoxIcon.None)

                    End If

                    ' ------------------------------------------------------------------------------
                    ' Ici, on teste si on est sorti sur erreur ou si on est sorti normalement
                    ' Si c'est une sortie sur erreur, on ouvre le formulaire d'erreur
                    ' et on y charge les erreurs disponibles pour correction de la police
                    ' ------------------------------------------------------------------------------

                    If iLigneErronee = 1 Then

                        ' Generation stopped on the glyph held in sLigneGravure. The form lists
                        ' every message collected and shows that line.
                        Dim formulaireErreur As New frmGravIsoErreur

                        ' Nous avons testé, il y a eu erreur

                        ' On ouvre le formulaire et on récupère les erreurs
                        ' Pour les afficher dedans ...
                        formulaireErreur.lblNomFichierPolice.Text = sNomFichierPolice
                        formulaireErreur.lblDescriptionErreur.Text = sMessageErreur

                        ' maintenant, on termine par la ligne en erreur
                        sMessageErreur = "-------------------------------------------------------------------------"
                        ' The failing line is followed by two lines numbering positions 1 to 50.
                        sMessageErreur &= sCRLF
                        sMessageErreur &= sLigneGravure
                        sMessageErreur &= sCRLF
                        sMessageErreur &= "------------------------------------------------------------------------"
                        sMessageErreur &= sCRLF
                        sMessageErreur &= "12345678901234567890123456789012345678901234567890"
                        sMessageErreur &= sCRLF
                        sMessageErreur &= "         1         2         3         4         5"
                        sMessageErreur &= sCRLF
                        sMessageErreur &= "------------------------------------------------------------------------"

                        formulaireErreur.tbLocalisationErreur.Text = sMessageErreur
                        ' Caret at the start so the box opens on its first lines.
                        formulaireErreur.tbLocalisationErreur.SelectionStart = 0

                        ' Et affichage du formulaire
                        formulaireErreur.ShowDialog()

                        ' Décharger mémoire
                        formulaireErreur.Close()

                    End If

                Else
                    ' Le texte à graver n'a pas été saisi, alerte !
                    MessageBox.Show("Il faut saisir un texte à graver !", "Erreur sur GravIso", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Else
                ' Il faut saisir une échelle !
                MessageBox.Show("Il faut saisir une échelle !", "Erreur sur GravIso", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Else
            ' Ici, on alerte l'utilisateur, il faut choisir une police !
            MessageBox.Show("Il faut choisir une police !", "Erreur sur GravIso", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Appends a '.' to a value that has none when cbForcerPointDecimal is checked. Str(5) gives "
    ''' 5" and comes back as " 5.", while " 5.25" is returned as is. RTrim keeps the point next to
    ''' the digits, and callers LTrim afterwards. Str always writes '.' as decimal separator, so the
    ''' InStr test doesn't depend on regional settings.
    ''' </summary>
    Private Function ForcerPointDecimal(ByVal Nombre As String) As String
        If cbForcerPointDecimal.Checked Then
            ' on est en mode forçage
            ' on commence par tester si la valeur à modifier n'a pas du déjà en bénéficier
            If InStr(Nombre, ".") > 0 Then
                ' Le point est dèjà là, pas de soucis
                Return Nombre
            Else
                ' Le point n'étant pas là, on le rajoute
                Return RTrim(Nombre) & "."
            End If

        Else
            ' pas de modif de la valeur du nombre
            Return Nombre
        End If
    End Function

End Class
