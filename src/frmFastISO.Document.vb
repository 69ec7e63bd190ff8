Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms.PaintEventArgs
Imports Microsoft.Win32

Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        blnTraceOutil = False
        blnTraceCRO = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    ''' <summary>
    ''' Because of WithEvents, the PrintPage handler stays attached when FichierImprimer assigns a
    ''' new PrintDocument to this field.
    ''' </summary>
    Public WithEvents m_pdDoc As PrintDocument

#Region "Variables"

    ''' <summary>
    ''' Nouveau: no file, unchanged. NouveauModif: no file, edited. Existant: matches its file.
    ''' ExistantModif: edited since the last load or save.
    ''' </summary>
    Enum enumEtatDoc
        Nouveau
        NouveauModif
        Existant
        ExistantModif
    End Enum

#End Region


#Region "Initialisation FastISO"

    Private Sub frmFastISO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

#Region "Lecture de la Base de Registre"

        Dim VarsReg As RegistryKey
        VarsReg = Registry.LocalMachine
        VarsReg = VarsReg.OpenSubKey("Software")
        If Not (VarsReg Is Nothing) Then
            VarsReg = VarsReg.OpenSubKey("SOLLENEX")
            If Not (VarsReg Is Nothing) Then
                VarsReg = VarsReg.OpenSubKey("FastISO")
                If Not (VarsReg Is Nothing) Then
                    sRepertoireInstallation = CStr(VarsReg.GetValue("RepertoireInstallation"))
                    sRepertoireDocuments = VarsReg.GetValue("RepertoireDocuments") + "\FastISO"
                Else
                    MessageBox.Show("Erreur avec la base de registe !" + sCR + "Clé de registre \FastISO\ non trouvée." + sCR + "Montrer ce message au développeur pour qu'il puisse corriger le problème...", "Erreur base de registre", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Erreur avec la base de registe !" + sCR + "Clé de registre \SOLLENEX\ non trouvée." + sCR + "Montrer ce message au développeur pour qu'il puisse corriger le problème...", "Erreur base de registre", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show("Erreur avec la base de registe !" + sCR + "Clé de registre \Software\ non trouvée." + sCR + "Montrer ce message au développeur pour qu'il puisse corriger le problème...", "Erreur base de registre", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
#End Region

#Region "Mise à jour de la barre de status depuis les infos de la base de registre"
        APropos()
#End Region

#Region "Choix de la Machine : Fichier Machine à charger"
        ' This runs before any file is loaded, so a machine is chosen even when a file is passed
        ' on the command line.
        ChoisirMachine()
#End Region

#Region "Masquer boutons interface : abandonner, remonter, quitter aide"
        btnAnnuler.Hide()
        btnRemonter.Hide()
        btnQuitterAide.Visible = False
        wbAide.Visible = False
#End Region


#Region "Initialiser les stylos"
        PinceauBleuFinPointille.DashStyle = DashStyle.Dot
        PinceauBleuGrasPointille.DashStyle = DashStyle.Dot
#End Region

#Region "Lancement du programme FastISO"

        'Test s'il n'y a pas d'argument sur ligne de commande...
        If Command() = "" Then
            'Pas d'argument sur ligne de commande, donc lancement normal
            'le document est donc à l'état Nouveau
            Call GestionEtatDoc(enumEtatDoc.Nouveau)

        Else
            'Il y a un argument sur la ligne de commande,
            '   on l'utilise comme le nom de fichier à charger
            sArgumentLigneCommande = Command()

            'Test si le nom contient des guillemets au début et à la fin... le cas ? on les supprime !
            If Microsoft.VisualBasic.Left(sArgumentLigneCommande, 1) = ControlChars.Quote Then
                ' Each end is checked on its own, so a quote at only one end is still removed.
                ' Command() gives the whole argument string: a path with spaces needs no quotes,
                ' and several arguments are taken as one file name.
                sArgumentLigneCommande = Microsoft.VisualBasic.Right(sArgumentLigneCommande, Len(sArgumentLigneCommande) - 1)
            End If
            If Microsoft.VisualBasic.Right(sArgumentLigneCommande, 1) = ControlChars.Quote Then
                sArgumentLigneCommande = Microsoft.VisualBasic.Left(sArgumentLigneCommande, Len(sArgumentLigneCommande) - 1)
            End If


            ' A missing file is not reported; the editor simply starts empty in the Nouveau state.
            If (System.IO.File.Exists(sArgumentLigneCommande)) Then

                ' StreamReader detects a byte order mark and otherwise reads the file as UTF-8.
                Dim tmpsr As New System.IO.StreamReader(sArgumentLigneCommande)

                tbProgrammeISO.Text = tmpsr.ReadToEnd
                tmpsr.Close()
                tbProgrammeISO.SelectionLength = 0

                Me.Text = sArgumentLigneCommande + " - " + Application.ProductName
                m_NomFichier = sArgumentLigneCommande
                ' This must come after Text is set. That assignment raised TextChanged and moved
                ' the state to NouveauModif, which this call resets.
                Call GestionEtatDoc(enumEtatDoc.Existant)

            Else
                'Le fichier dont le nom est passé en argument sur la ligne de commande n'existe pas
                '   donc on démarre avec un document vierge sans nom
                'le document est donc à l'état Nouveau
                Call GestionEtatDoc(enumEtatDoc.Nouveau)

            End If

        End If
#End Region

#Region "Graphicals dimensions trace"

        'init traçage interne
        g = pbGraphique.CreateGraphics
        g.Clear(Color.White)


        'Points d'écran = pixels
        'sngDimensionTraceMM : Valeurs en MM (par exemple 20)
        sngDimensionTraceMM = 100

        ' The drawing square uses the smaller side of the picture box minus 40 pixels. Example: a
        ' 440 by 400 box gives 360 pixels, a scale of 360 / 100 = 3.6 pixels per millimetre, and
        ' an origin at 180.
        sngDimensionTracePixels = Math.Min(pbGraphique.Width, pbGraphique.Height) - 40

        sngEchelle = (sngDimensionTracePixels) / (sngDimensionTraceMM)
        sngXO = (sngDimensionTracePixels) / 2
        sngYO = (sngDimensionTracePixels) / 2
        sngZO = (sngDimensionTracePixels) / 2


#End Region


    End Sub
    Private Sub tmrTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick
        'mise à jour barre de status
        tsslDateSysteme.Text = Date.Now.ToString("dd/MM/yyyy")
        tsslHeureSysteme.Text = Date.Now.ToString("HH:mm:ss")

    End Sub

    Private Sub InitialiserBarreStatus()
        'cette routine met des valeurs prédéfinies dans la barre de status
        tsslEtatDocument.Text = "Aucun programme ouvert ou saisi"
        tsslTailleProgramme.Text = "Taille --" & Space(10)
        tsslDateHeureDocument.Text = "Pas de mise à jour" & Space(10)

    End Sub

    Private Sub frmFastISO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        MessageBox.Show("Appui sur une touche" + sCR, "Debugage FastISO Evènement", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    Private Sub RenseignerBarreStatus()
        'cette méthode renseigne la barre d'état à propos du document CN (état, nom de fichier ... )
        'doc
        'taille
        'date (ou pas)

        Dim tmp As String

        If m_EtatDocEC = enumEtatDoc.Nouveau Then
            tmp = "Nouveau programme"
        ElseIf m_EtatDocEC = enumEtatDoc.NouveauModif Then
            tmp = "Nouveau programme (modifié)"
        ElseIf m_EtatDocEC = enumEtatDoc.Existant Then
            tmp = "Programme " & m_NomFichier
        ElseIf m_EtatDocEC = enumEtatDoc.ExistantModif Then
            tmp = "Programme " & m_NomFichier & " (modifié)"
        Else
            tmp = "..."
        End If

        tsslEtatDocument.Text = tmp


        'à partir d'ici, si on ne sait pas , il vaut mieux laisser la barre en l'état....

        If m_EtatDocEC = enumEtatDoc.Nouveau Or m_EtatDocEC = enumEtatDoc.NouveauModif Then
            'nouveau document : je dois rentrer les données en dur....
            tsslTailleProgramme.Text = "Taille " & tbProgrammeISO.Text.Length & " octets"
            tsslDateHeureDocument.Text = "Mis à jour --"
        Else
            'programme existant : on va chercher les infos à propos du fichier
            If m_NomFichier = Nothing Then Exit Sub

            Dim fi As New FileInfo(m_NomFichier)

            tsslTailleProgramme.Text = "Taille " & fi.Length & " octets"


            tsslDateHeureDocument.Text = "Mis à jour " & fi.LastWriteTime
        End If


    End Sub

    Private Sub tbProgrammeISO_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbProgrammeISO.TextChanged
        'Le programme a été modifié : je change l'état du document en fonction de son ancien état

        Select Case m_EtatDocEC
            ' TextChanged also fires when the code sets Text, so loading a file or running a tool
            ' moves the state to a modified one. Only the two unmodified states change here; the
            ' modified states stay as they are.
            Case enumEtatDoc.Existant : Call GestionEtatDoc(enumEtatDoc.ExistantModif)
            Case enumEtatDoc.Nouveau : Call GestionEtatDoc(enumEtatDoc.NouveauModif)
        End Select

        tsslTailleProgramme.Text = "Taille " & tbProgrammeISO.Text.Length & " octets"

    End Sub


    Private Sub GestionEtatDoc(ByVal EtatDoc As enumEtatDoc)

        Select Case EtatDoc
            Case enumEtatDoc.Nouveau
                Call DesactiverMenus()
                'on laisse prendre l'initiative
                '   soit de charger un fichier
                '   soit de lancer un nouveau fichier
                mnuFichierOuvrir.Enabled = True
                ' In the Nouveau state only opening a file is offered. The other menus come back
                ' at the first edit, which moves the state to NouveauModif.
                tsbOuvrir.Enabled = True

            Case enumEtatDoc.NouveauModif
                Call ActiverMenus()

            Case enumEtatDoc.Existant
                Call ActiverMenus()
                'le doc  est à l'état ouvert depuis un fichier (pas de nouveau)
                ' donc on vient de l'ouvrir, il correspond au fichier sur le disque 
                ' donc je désactive le menu Enregistrer et le bouton correspondant
                mnuFichierEnregistrer.Enabled = False
                ' A freshly opened or saved file matches the disk, so Save stays off until the
                ' next edit.
                tsbEnregistrer.Enabled = False

            Case enumEtatDoc.ExistantModif
                'Le document a été modifié, il est donc différent du fichier associé
                ' donc on laisse tout actif
                Call ActiverMenus()

        End Select

        ' The state is stored before the status bar refresh because RenseignerBarreStatus picks
        ' its wording from m_EtatDocEC.
        m_EtatDocEC = EtatDoc
        If m_EtatDocEC = enumEtatDoc.Nouveau Then
            Call InitialiserBarreStatus()
        Else
            Call RenseignerBarreStatus()
        End If

    End Sub

    Private Sub ActiverMenus()
        'initialement tous les menus sont désactivés, 
        'dès qu'un fichier est chargé :on les réactive
        mnuFichierNouveau.Enabled = True
        mnuFichierOuvrir.Enabled = True
        mnuFichierEnregistrer.Enabled = True
        mnuFichierEnregistrerSous.Enabled = True
        mnuFichierImprimer.Enabled = True
        mnuEdition.Enabled = True

        mnuOutilsCorrecteurs.Enabled = True
        mnuOutilsRenumeroterBlocs.Enabled = True
        mnuOutilsNumeroterPoints.Enabled = True
        mnuOutilsRenumeroterPoints.Enabled = True
        mnuOutilsAlignerCommentaires.Enabled = True

        mnuAjouterPointVirgule.Enabled = True
        mnuSupprimerPointVirgule.Enabled = True
        mnuSupprimerNumerosBlocs.Enabled = True
        mnuConvertir_mm_micron.Enabled = True
        mnuConvertir_micron_mm.Enabled = True
        mnuAjouter_Point_Coordonnees_Mm.Enabled = True

        mnuOutilsNettoyerCodeISO.Enabled = True
        mnuOutilsVerifierProgramme.Enabled = True

        'activer boutons
        tsbNouveau.Enabled = True
        tsbOuvrir.Enabled = True
        tsbEnregistrer.Enabled = True
        tsbImprimer.Enabled = True

    End Sub
    Private Sub DesactiverMenus()
        mnuFichierNouveau.Enabled = False
        mnuFichierOuvrir.Enabled = False
        mnuFichierEnregistrer.Enabled = False
        mnuFichierEnregistrerSous.Enabled = False
        mnuFichierImprimer.Enabled = False
        mnuEdition.Enabled = False

        'menu outils désactivé
        mnuOutilsRenumeroterBlocs.Enabled = False
        mnuOutilsNumeroterPoints.Enabled = False
        mnuOutilsRenumeroterPoints.Enabled = False
        mnuOutilsAlignerCommentaires.Enabled = False

        mnuAjouterPointVirgule.Enabled = False
        mnuSupprimerPointVirgule.Enabled = False
        mnuSupprimerNumerosBlocs.Enabled = False
        mnuConvertir_mm_micron.Enabled = False
        mnuConvertir_micron_mm.Enabled = False
        mnuAjouter_Point_Coordonnees_Mm.Enabled = False

        mnuOutilsNettoyerCodeISO.Enabled = False
        mnuOutilsVerifierProgramme.Enabled = False

        'désactiver boutons
        tsbNouveau.Enabled = False
        tsbOuvrir.Enabled = False
        tsbEnregistrer.Enabled = False
        tsbImprimer.Enabled = False

    End Sub

    Private Sub ChoisirMachine()

        Dim frmMachine As New frmFastMac

        'Montrer la boîte de dialogue idoine qui permet de saisir le fichier machine
        frmMachine.ShowDialog()
        frmMachine.Close()

        'Afficher le nom de la nouvelle machine
        lblMachine.Text = sNomMachine

        'vider le titre de la liste et masquer les listeBox
        lblTitreListe.Text = ""
        lbListeCommandes1.Hide()
        lbListeCommandes2.Hide()
        lbListeCommandes3.Hide()
        lbListeCommandes4.Hide()

        'effacer le contenu des listes des commandes
        lbListeCommandes1.Items.Clear()
        lbListeCommandes2.Items.Clear()
        lbListeCommandes3.Items.Clear()
        lbListeCommandes4.Items.Clear()

        'Masquer les boutons
        btnAnnuler.Hide()
        btnRemonter.Hide()

        'charchement des options puis des commandes
        Dim blnOptionsChangees As Boolean
        blnOptionsChangees = ChargeOptions()
        If blnOptionsChangees Then
            MessageBox.Show("***********************************************************" + sCR + _
            "Chargement de la machine ***" + sNomMachine + " ***" + sCR + _
            "**********************************************************" + sCR + _
            "Des options ont été modifiées au chargement du fichier machine." + sCR + _
            "Vous pouvez les vérifier et les modifier en ouvrant la boîte" + sCR + _
            "de dialogue : Menu 'Outils' 'Options'.", "FastISO : Options", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Dim iNombreCommandesChargees As Integer
        iNombreCommandesChargees = ChargeCommandes1()
        ' A count above 0 shows the command list; otherwise the list stays hidden and an error is
        ' shown.
        If iNombreCommandesChargees > 0 Then
            lblTitreListe.Text = "Choix d'une commande"
            lbListeCommandes1.Show()
            lbListeCommandes1.Focus()
            lbListeCommandes1.ClearSelected()

            lbListeCommandes1.Left = 8
            lbListeCommandes1.Top = 80
            lbListeCommandes1.Width = 224
            lbListeCommandes1.Height = 314
        Else
            MessageBox.Show("Le chargement des commandes n'a pas pu se faire. Il faut qu'un fichier machine *.FMC ait été chargé et que sa syntaxe soit correcte.", "ERREUR sur Fichier machine *.FMC", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If

    End Sub
#End Region    

#Region "Menu Fichier"
    Public Sub FichierNouveau()

        Dim resReponse As DialogResult
        resReponse = MessageBox.Show("Créer un nouveau programme ISO ?", "Nouveau", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If resReponse = DialogResult.Yes Then 'votre réponse était YES
            If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then
                resReponse = MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." + sCR + sCR + _
                "Etes-vous sûr de vouloir perdre les modifications pour passer à un nouveau programme ?", "Confirmation !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If resReponse = DialogResult.No Then Exit Sub
            End If

            'ok on lance la procédure de création de nouveau programme
            m_NomFichier = ""
            tbProgrammeISO.Clear()
            ' Clear may raise TextChanged and mark the document modified. This resets it to
            ' Nouveau, which also disables every menu except Open.
            Call GestionEtatDoc(enumEtatDoc.Nouveau)

            'mise à blanc picturebox
            g.Clear(Color.White)

        End If
    End Sub
    Private Sub FichierOuvrir()
        Dim resReponse As DialogResult

        'Check si des modifs sont en cours : dans ce cas il faut demander confirmation car sinon
        ' les modifs seront perdues s'il clique sur YES 
        If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then
            resReponse = MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." + sCR + sCR + _
                "Etes-vous sûr de vouloir perdre les modifications pour passer à un autre programme ?", "Confirmation !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            If resReponse = DialogResult.No Then Exit Sub 'Cancel
        End If

        With dlgOuvrir
            .CheckFileExists = True
            .InitialDirectory = sRepertoireDocuments
            .Filter = "Fichiers CN (*.cn;*.iso;*.nc)" & "|*.cn;*.iso;*.nc"
            .Multiselect = False
            .ShowReadOnly = False
            If .ShowDialog = DialogResult.OK Then
                Dim sr As New StreamReader(.FileName)
                tbProgrammeISO.Text = sr.ReadToEnd
                sr.Close()

                tbProgrammeISO.SelectionLength = 0

                Me.Text = System.IO.Path.GetFileName(.FileName) + " - " + Application.ProductName
                m_NomFichier = .FileName
                ' Same order rule as at start-up: Text was set first, its TextChanged marked the
                ' document modified, and this call brings it back to Existant.
                Call GestionEtatDoc(enumEtatDoc.Existant)

                'mise à blanc picturebox
                g.Clear(Color.White)

                'Si l'option pour nettoyer à l'ouverture est activée on lance l'action
                If blnNettoyageAuto Then Call NettoyerCodeISO()
            End If
        End With
    End Sub
    Public Sub FichierEnregistrer()


        ' Only a never-saved modified document goes to Save As; the other states write back to
        ' m_NomFichier. The menu and toolbar disable Save in the Nouveau and Existant states.
        If m_EtatDocEC = enumEtatDoc.NouveauModif Then
            'on lance l'enregistrement-sous
            Call FichierEnregistrerSous()
        Else
            'le fichier a déjà un nom : on sauvegarde avec le nom existant
            'Si l'option pour nettoyer à l'enregistrement est activée on lance l'action
            If blnNettoyageAuto Then Call NettoyerCodeISO()

            ' StreamWriter replaces the whole file and writes UTF-8 without a byte order mark,
            ' whatever encoding the file had when it was read.
            Dim sw As New StreamWriter(m_NomFichier)
            sw.Write(tbProgrammeISO.Text)
            sw.Close()

            'changer l'état du doc
            Call GestionEtatDoc(enumEtatDoc.Existant)
        End If
    End Sub

    Public Sub FichierEnregistrerSous()
        With dlgEnregistrer
            .CreatePrompt = False
            .InitialDirectory = sRepertoireDocuments
            .OverwritePrompt = True
            .DefaultExt = "cn"

            ' IsPathRooted is False for "" and Nothing, so a document that was never saved gets
            ' the default name.
            If Path.IsPathRooted(m_NomFichier) Then
                .FileName = System.IO.Path.GetFileName(m_NomFichier)
            Else
                .FileName = "ProgrammeISO.cn"
            End If

            .Filter = "Fichiers CN (*.cn;*.iso;*.nc)" & "|*.cn;*.iso;*.nc"

            If .ShowDialog = DialogResult.OK Then

                'Si l'option pour nettoyer à l'enregistrement est activée on lancer l'action
                If blnNettoyageAuto Then Call NettoyerCodeISO()

                'Maintenant que le fichier est déterminé, on lance son enregistrement
                Dim sw As New StreamWriter(.FileName)
                sw.Write(tbProgrammeISO.Text)
                sw.Close()

                'le nom de fichier affiché dans la barre de titre de fenêtre
                Me.Text = System.IO.Path.GetFileName(.FileName) + " - " + Application.ProductName

                'la variable contenant le nom du doc correspondant au contenu de la picturebox
                m_NomFichier = .FileName

                'changer l'état du doc
                Call GestionEtatDoc(enumEtatDoc.Existant)
            End If
        End With
    End Sub
    Public Sub FichierImprimer()


        ' Printing reads m_NomFichier from disk, so an unsaved edit would not appear on paper.
        ' That is why a save is demanded first.
        If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then
            MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." + sCR + sCR + _
            "Vous devez l'enregistrer avant d'imprimer.", "Imprimer", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else


            'Procédure interne,  issue du site MSDN :
            'http://msdn.microsoft.com/en-us/library/cy0t8eyf.aspx
            m_pdDoc = New PrintDocument

            With dlgMiseEnPage

                .Document = m_pdDoc
                ' Margins are in hundredths of an inch: 150 is 1.5 inch top and bottom, 100 is 1
                ' inch left and right. They are set before ShowDialog so the dialog opens with
                ' them.
                .PageSettings.Margins.Bottom = 150
                .PageSettings.Margins.Top = 150
                .PageSettings.Margins.Left = 100
                .PageSettings.Margins.Right = 100

                ' Cancelling page setup abandons the print without opening the printer dialog.
                If Not .ShowDialog = DialogResult.OK Then Exit Sub

                'm_pdDoc prend les données de mise en page saisies dans .
                m_pdDoc.DefaultPageSettings = .PageSettings

            End With

            With dlgImprimer
                .Document = m_pdDoc
                .AllowSelection = True
                .AllowSomePages = True
                If Not .ShowDialog = DialogResult.OK Then Exit Sub

                'm_pdDoc prend les données d'impression . 
                m_pdDoc.PrinterSettings = .PrinterSettings

                m_pdDoc.DocumentName = m_NomFichier + " imprimé sur " + .PrinterSettings.PrinterName

                'lancer l'impression !!
                m_srDoc = New StreamReader(m_NomFichier)
                Try
                    m_pdDoc.Print()
                Finally
                    m_srDoc.Close()
                End Try
            End With
        End If

    End Sub

    ''' <summary>
    ''' This is raised once per page and its locals start over each time. iNumeroLigne restarts at 0
    ''' on every page while the reader position persists.
    ''' </summary>
    Private Sub pdDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_pdDoc.PrintPage
        Dim sSource As String ' Ligne lue dans le fichier
        Dim pntPoint As PointF ' Position à laquelle il faut écrire dans la page
        Dim rectLimite As RectangleF ' "Boite limite" pour le texte
        Dim objFonte As New Font("Arial", 10) ' Fonte qui sera utilisée
        Dim sngHauteurLigne As Single ' Interligne associé à la police utilisée
        Dim iNumeroLigne As Integer ' Numéro de la ligne de texte en cours
        Dim iNombreLignesParPage As Integer

        ' L'espacement entre les lignes correspond à l'"interligne" de la police utilisée
        sngHauteurLigne = objFonte.GetHeight(e.Graphics)

        iNumeroLigne = 0

        ' MarginBounds.Height retourne la hauteur de la zone imprimable (Marge Haute et Marge Basse non comprises)
        ' iNombreLignesParPage est donc le nombre maximum de lignes qu'il est possible d'inscrire sur une page
        iNombreLignesParPage = Int(e.MarginBounds.Height / sngHauteurLigne)

        Do While m_srDoc.Peek() <> -1
            'on boucle sur le fichier pour l'imprimer...
            'tant qu'il reste une ligne à lire...
            sSource = m_srDoc.ReadLine
            pntPoint = New PointF(e.MarginBounds.Left, e.MarginBounds.Top + (iNumeroLigne * sngHauteurLigne))
            rectLimite.Location = pntPoint
            rectLimite.Width = e.MarginBounds.Width
            rectLimite.Height = sngHauteurLigne
            ' Sous Mono, la découpe à une boîte haute d'une ligne efface tout le texte à l'impression :
            ' NoClip l'évite, LineLimit garde une seule ligne par boîte.
            e.Graphics.DrawString(sSource, objFonte, Brushes.Black, rectLimite, New StringFormat(StringFormatFlags.NoClip Or StringFormatFlags.LineLimit))
            iNumeroLigne += 1
            If iNumeroLigne >= iNombreLignesParPage Then Exit Do
        Loop

        ' m_srDoc keeps its position between PrintPage calls, so each page carries on where the
        ' previous one stopped. More pages are requested only while unread lines remain.
        e.HasMorePages = m_srDoc.Peek() <> -1
        objFonte.Dispose()
    End Sub

    Private Sub frmFastISO_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'le but de cette event est de confirmer que l'on quitte FastISO
        'évenement déclenché, par Alt+F4
        Dim resReponse As DialogResult

        resReponse = MessageBox.Show("Vous allez quitter FastISO. Ok ?", "Quitter", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If resReponse = DialogResult.No Then
            ' Setting Cancel keeps the form open.
            e.Cancel = True 'l'utiliser a répondu NO à la boîte de dialogue : surtout ne pas quitter FastISO !!
        Else
            'si l'utilisateur n'a pas annulé la demande de fermeture de FastISO, alors on continue...
            'Test si des modifications sont en cours...
            If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then

                'la c'est déjà moins net, car si l'utilisateur dit YES je ne peux pas lui sauvegarder son programme
                ' car il n'a pas de nom le bougre !!! alors qu'il y a un autre cas —> Existant Modif, ici c'est facile,
                'car il me reste le nom de fichier associé donc je peux sauvegarder...

                resReponse = MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." + sCR + sCR + _
                "Etes-vous sûr de vouloir perdre les modifications en quittant FastISO ?", "Quitter : confirmation !", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                ' Quitting with unsaved changes saves nothing; answering No is the only way to
                ' keep them.
                If resReponse = DialogResult.No Then
                    e.Cancel = True
                End If

            End If

        End If

    End Sub
#End Region

#Region "Menu Edition"

    Public Sub TexteCouper()
        ' Without a selection, Cut and Copy do nothing and the clipboard keeps its previous
        ' contents.
        If tbProgrammeISO.SelectionLength > 0 Then tbProgrammeISO.Cut()
    End Sub
    Public Sub TexteCopier()
        If tbProgrammeISO.SelectionLength > 0 Then tbProgrammeISO.Copy()
    End Sub
    Public Sub TexteColler()
        Dim obj As IDataObject
        obj = Clipboard.GetDataObject
        ' With autoConvert set to True, any clipboard format that can be converted to text counts,
        ' not only plain text.
        If obj.GetDataPresent(DataFormats.Text, True) Then
            If tbProgrammeISO.SelectionLength > 0 Then
                If MessageBox.Show("Remplacer la sélection ?", "Coller", MessageBoxButtons.YesNo) = DialogResult.No Then
                    tbProgrammeISO.Select(tbProgrammeISO.SelectionStart + tbProgrammeISO.SelectionLength, 0)
                End If
            End If
            tbProgrammeISO.Paste()
        End If

    End Sub
    Private Sub Chercher()
        MessageBox.Show("Cette fonction n'est pas encore disponible...", "FastISO", MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

#End Region

#Region "Menu Outils"

    Private Sub CorrecteursOutils()
        Dim frmCorrecteurs As New frmFastCRO
        frmCorrecteurs.ShowDialog()
        frmCorrecteurs.Close()


    End Sub

    Private Sub DefinirLeBrut()
        Dim FrmDefinirBrut As New frmFastBrut
        'Afficher les fenêtre pour définir le brut
        FrmDefinirBrut.ShowDialog()
        FrmDefinirBrut.Close()

    End Sub
    Private Sub RenumeroterBlocs()

        Dim ctrl_utilisateurok As DialogResult
        Dim txt_ctrl_utilisateur As String
        Dim ctrl_utilisateurtitre As String
        Dim iCodeRetour As Integer

        txt_ctrl_utilisateur = "Cette fonction va renuméroter les blocs par pas de " + CStr(iPasRenumerotation) _
                                + " (valeur paramétrée dans les options)." + sCRLF + _
                                "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver la numérotation telle qu'elle est actuellement." + sCRLF + _
                                "Souhaitez-vous continuer ?"
        ctrl_utilisateurtitre = "Renumérotation des blocs"

        ctrl_utilisateurok = MessageBox.Show(txt_ctrl_utilisateur, ctrl_utilisateurtitre, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ctrl_utilisateurok = DialogResult.Yes Then
            'Ok
            'on lance RenumeroterBlocs avec le pas par défaut. Il est définit dans la fonction ChargeOptions.
            Dim txt_RenumBloc As String
            txt_RenumBloc = tbProgrammeISO.Text

            iCodeRetour = RenumBlocs(txt_RenumBloc, iPasRenumerotation)
            ' The textbox is replaced only when RenumBlocs returns 0; any other return leaves the
            ' program untouched. Setting Text marks the document modified through TextChanged.
            If iCodeRetour = 0 Then 'code erreur 0 dans RENUM. Tout s'est bien passé.
                tbProgrammeISO.Text = txt_RenumBloc
            End If
        End If

    End Sub

    Private Sub AlignerCommentaires()
        Dim ctrl_utilisateurok As DialogResult
        Dim txt_ctrl_utilisateur As String
        Dim ctrl_utilisateurtitre As String
        Dim iCodeRetour As Integer

        txt_ctrl_utilisateur = "Cette fonction va aligner les commentaires avec un écran de largeur " + CStr(iLargeurEcranISO) _
                                + " (valeur paramétrée dans les options)." + _
                                " Elle va également supprimer tous les doubles espaces." + sCRLF + _
                                "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme." + _
                                " Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." + sCRLF + _
                                "Souhaitez-vous continuer ?"
        ctrl_utilisateurtitre = "Alignement des commentaires"

        ctrl_utilisateurok = MessageBox.Show(txt_ctrl_utilisateur, ctrl_utilisateurtitre, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ctrl_utilisateurok = DialogResult.Yes Then
            'Ok
            'on lance ALIGN_COMM avec la largeur d'écran par défaut. Il est définite dans la fonction ChargeOptions.
            Dim txt_Align_Comm As String
            txt_Align_Comm = Replace(Replace(tbProgrammeISO.Text, sCRLF, sLF), sLF, sCRLF)

            iCodeRetour = AlignComm(txt_Align_Comm, iLargeurEcranISO)
            ' Same rule as for renumbering: only a return of 0 from AlignComm replaces the text.
            If iCodeRetour = 0 Then 'code erreur 0 dans AlignComm. Tout s'est bien passé.
                tbProgrammeISO.Text = txt_Align_Comm
            End If
        End If

    End Sub
    Private Sub AjouterPointVirgule()

        Dim ctrl_utilisateurok As DialogResult
        Dim txt_ctrl_utilisateur As String
        Dim ctrl_utilisateurtitre As String
        Dim iPos As Integer

        txt_ctrl_utilisateur = "Cette fonction va ajouter des points virgules à la fin de chaque ligne." + sCRLF + _
                                "Une fois cette opération effectuée, vous ne pourrez pas revenir en arrière et retrouver l'ancien état du programme." + _
                                " Il est vivement conseillé de sauvegarder votre programme avant de lancer cette fonction." + sCRLF + _
                                "Souhaitez-vous continuer ?"
        ctrl_utilisateurtitre = "Ajouter des ; en fin de ligne"

        Dim sProgramme As String
        Dim C_pgr As String
        Dim C_avant As String
        Dim C_avant2 As String

        ctrl_utilisateurok = MessageBox.Show(txt_ctrl_utilisateur, ctrl_utilisateurtitre, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ctrl_utilisateurok = DialogResult.Yes Then
            'Ok
            'Nettoyage dans un premier temps.
            Call NettoyerCodeISO()

            sProgramme = tbProgrammeISO.Text
            'Ajout des points virgules
            'on va lire caractère par caractère jusqu'à trouver un retour à la ligne caractérisé par (CR + LF). 
            'Le cas échéant, on ajoute un ;

            iPos = 1
            ' The body always runs once. On empty text nothing matches and the loop ends with the
            ' text unchanged.
            Do
                'caractère courant
                C_pgr = Mid(sProgramme, iPos, 1)

                'caractère précédent
                If iPos > 1 Then
                    C_avant = Mid(sProgramme, iPos - 1, 1)
                Else
                    C_avant = ""
                End If

                'caractère d'avant le précédent
                If iPos > 2 Then
                    C_avant2 = Mid(sProgramme, iPos - 2, 1)
                Else
                    C_avant2 = ""
                End If

                'selon le 1er caractère
                If C_pgr = sLF And C_avant = sCR Then
                    'c'est un retour de ligne, donc on peut ajouter un ";" sauf s'il y en a déjà un
                    'Si le caractère d'avant est un "%", c'est peine perdue on n'ajoute pas de point virgule
                    If C_avant2 = ";" Or C_avant2 = "%" Then
                    Else
                        'ajout ok, caractère d'avant pas un %
                        sProgramme = Microsoft.VisualBasic.Left(sProgramme, iPos - 2) + ";" + sCR + Mid(sProgramme, iPos)
                        ' The old CR was replaced by ";" plus CR, so the text grew by one
                        ' character and the LF moved one place right. Example: with "G1" CR LF
                        ' "G2", at position 4 the text becomes "G1;" CR LF "G2", the LF sits at 5,
                        ' and after the next increment the position is 6, the next "G".
                        iPos = iPos + 1
                        'On passe de 1 alors que l'on a ajouté 2 caractères à la chaine original.
                    End If

                ElseIf iPos = Len(sProgramme) And C_pgr <> sLF And C_pgr <> "%" And C_pgr <> ";" Then
                    'Si le dernier caractère est le % ou un ";", c'est peine perdu, on applique pas la substitution ";".
                    'Ajout ok, caractère d'avant pas un %
                    sProgramme = sProgramme + ";"

                Else

                    'pas la fin de ligne ou le dernier caractère : on passe son chemin
                End If

                iPos = iPos + 1

            Loop Until iPos > Len(sProgramme)

            'Alors ici on peut mettre le texte modifié dans la textbox
            tbProgrammeISO.Text = sProgramme

        End If

    End Sub
#End Region


End Class
