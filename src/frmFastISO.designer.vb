Partial Class frmFastISO
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFastISO))
        Me.mmMenuPrincipal = New System.Windows.Forms.MenuStrip()
        Me.mnuFichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFichierChangerMachine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFichierNouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFichierOuvrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFichierEnregistrer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFichierEnregistrerSous = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFichierImprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFichierQuitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditionCouper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditionCopier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditionColler = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditionChercher = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseEnFormeDuCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutilsRenumeroterBlocs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSupprimerNumerosBlocs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsNumeroterPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutilsRenumeroterPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsAlignerCommentaires = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAjouterPointVirgule = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSupprimerPointVirgule = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConvertir_mm_micron = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConvertir_micron_mm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAjouter_Point_Coordonnees_Mm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsNettoyerCodeISO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutils = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutilsCorrecteurs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDefinirLeBrut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsVerifierProgramme = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsGravISO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOutilsTailleISO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsIGES = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOutilsOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAideInterne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAideEnLigne = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAideAPropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbBarreOutils = New System.Windows.Forms.ToolStrip()
        Me.tsbNouveau = New System.Windows.Forms.ToolStripButton()
        Me.tsbOuvrir = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnregistrer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbImprimer = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCouper = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopier = New System.Windows.Forms.ToolStripButton()
        Me.tsbColler = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslAide = New System.Windows.Forms.ToolStripLabel()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.lblTitreListe = New System.Windows.Forms.Label()
        Me.lbListeCommandes1 = New System.Windows.Forms.ListBox()
        Me.btnRemonter = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.lbListeCommandes2 = New System.Windows.Forms.ListBox()
        Me.lbListeCommandes3 = New System.Windows.Forms.ListBox()
        Me.lbListeCommandes4 = New System.Windows.Forms.ListBox()
        Me.ssBarreEtat = New System.Windows.Forms.StatusStrip()
        Me.tsslEtatDocument = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTailleProgramme = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDateHeureDocument = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslDateSysteme = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslHeureSysteme = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pbGraphique = New System.Windows.Forms.PictureBox()
        Me.btnSimuler = New System.Windows.Forms.Button()
        Me.btnSimulerPasAPas = New System.Windows.Forms.Button()
        Me.cbTraceCRO = New System.Windows.Forms.CheckBox()
        Me.cbTraceOutil = New System.Windows.Forms.CheckBox()
        Me.btnQuitter = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnZoomPlus = New System.Windows.Forms.Button()
        Me.btnZoomMoins = New System.Windows.Forms.Button()
        Me.btnZoom100 = New System.Windows.Forms.Button()
        Me.tbZoom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnPosZoomGauche = New System.Windows.Forms.Button()
        Me.btnPosZoomHaut = New System.Windows.Forms.Button()
        Me.btnPosZoomDroite = New System.Windows.Forms.Button()
        Me.btnPosZoomBas = New System.Windows.Forms.Button()
        Me.btnPosZoomCentre = New System.Windows.Forms.Button()
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.dlgOuvrir = New System.Windows.Forms.OpenFileDialog()
        Me.dlgEnregistrer = New System.Windows.Forms.SaveFileDialog()
        Me.dlgImprimer = New System.Windows.Forms.PrintDialog()
        Me.dlgMiseEnPage = New System.Windows.Forms.PageSetupDialog()
        Me.mcEdition = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mcEditionCouper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mcEditionCopier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mcEditionColler = New System.Windows.Forms.ToolStripMenuItem()
        Me.hpAide = New System.Windows.Forms.HelpProvider()
        Me.btnCorrecteursOutils = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnVérifier = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbYZ = New System.Windows.Forms.RadioButton()
        Me.rbXZ = New System.Windows.Forms.RadioButton()
        Me.rbXY = New System.Windows.Forms.RadioButton()
        Me.btnDefinirBrut = New System.Windows.Forms.Button()
        Me.cbAfficherLeBrut = New System.Windows.Forms.CheckBox()
        Me.wbAide = New System.Windows.Forms.WebBrowser()
        Me.btnQuitterAide = New System.Windows.Forms.Button()
        Me.tbProgrammeISO = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.mmMenuPrincipal.SuspendLayout()
        Me.tbBarreOutils.SuspendLayout()
        Me.ssBarreEtat.SuspendLayout()
        CType(Me.pbGraphique, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mcEdition.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mmMenuPrincipal
        '
        Me.mmMenuPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichier, Me.mnuEdition, Me.MiseEnFormeDuCodeToolStripMenuItem, Me.mnuOutils, Me.mnuAide})
        Me.mmMenuPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.mmMenuPrincipal.Name = "mmMenuPrincipal"
        Me.mmMenuPrincipal.Size = New System.Drawing.Size(1080, 24)
        Me.mmMenuPrincipal.TabIndex = 0
        Me.mmMenuPrincipal.Text = "Menu Principal"
        '
        'mnuFichier
        '
        Me.mnuFichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichierChangerMachine, Me.ToolStripSeparator1, Me.mnuFichierNouveau, Me.mnuFichierOuvrir, Me.mnuFichierEnregistrer, Me.mnuFichierEnregistrerSous, Me.mnuFichierImprimer, Me.ToolStripSeparator2, Me.mnuFichierQuitter})
        Me.mnuFichier.Name = "mnuFichier"
        Me.mnuFichier.Size = New System.Drawing.Size(54, 20)
        Me.mnuFichier.Text = "Fichier"
        '
        'mnuFichierChangerMachine
        '
        Me.mnuFichierChangerMachine.Name = "mnuFichierChangerMachine"
        Me.mnuFichierChangerMachine.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierChangerMachine.Text = "Changer de machine..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'mnuFichierNouveau
        '
        Me.mnuFichierNouveau.Name = "mnuFichierNouveau"
        Me.mnuFichierNouveau.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierNouveau.Text = "Nouveau"
        '
        'mnuFichierOuvrir
        '
        Me.mnuFichierOuvrir.Name = "mnuFichierOuvrir"
        Me.mnuFichierOuvrir.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierOuvrir.Text = "Ouvrir..."
        '
        'mnuFichierEnregistrer
        '
        Me.mnuFichierEnregistrer.Name = "mnuFichierEnregistrer"
        Me.mnuFichierEnregistrer.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierEnregistrer.Text = "Enregistrer"
        '
        'mnuFichierEnregistrerSous
        '
        Me.mnuFichierEnregistrerSous.Name = "mnuFichierEnregistrerSous"
        Me.mnuFichierEnregistrerSous.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierEnregistrerSous.Text = "Enregistrer sous..."
        '
        'mnuFichierImprimer
        '
        Me.mnuFichierImprimer.Name = "mnuFichierImprimer"
        Me.mnuFichierImprimer.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierImprimer.Text = "Imprimer..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(190, 6)
        '
        'mnuFichierQuitter
        '
        Me.mnuFichierQuitter.Name = "mnuFichierQuitter"
        Me.mnuFichierQuitter.Size = New System.Drawing.Size(193, 22)
        Me.mnuFichierQuitter.Text = "Quitter"
        '
        'mnuEdition
        '
        Me.mnuEdition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditionCouper, Me.mnuEditionCopier, Me.mnuEditionColler, Me.ToolStripSeparator3, Me.mnuEditionChercher})
        Me.mnuEdition.Name = "mnuEdition"
        Me.mnuEdition.Size = New System.Drawing.Size(56, 20)
        Me.mnuEdition.Text = "Edition"
        '
        'mnuEditionCouper
        '
        Me.mnuEditionCouper.Name = "mnuEditionCouper"
        Me.mnuEditionCouper.Size = New System.Drawing.Size(122, 22)
        Me.mnuEditionCouper.Text = "Couper"
        '
        'mnuEditionCopier
        '
        Me.mnuEditionCopier.Name = "mnuEditionCopier"
        Me.mnuEditionCopier.Size = New System.Drawing.Size(122, 22)
        Me.mnuEditionCopier.Text = "Copier"
        '
        'mnuEditionColler
        '
        Me.mnuEditionColler.Name = "mnuEditionColler"
        Me.mnuEditionColler.Size = New System.Drawing.Size(122, 22)
        Me.mnuEditionColler.Text = "Coller"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(119, 6)
        '
        'mnuEditionChercher
        '
        Me.mnuEditionChercher.Name = "mnuEditionChercher"
        Me.mnuEditionChercher.Size = New System.Drawing.Size(122, 22)
        Me.mnuEditionChercher.Text = "Chercher"
        '
        'MiseEnFormeDuCodeToolStripMenuItem
        '
        Me.MiseEnFormeDuCodeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOutilsRenumeroterBlocs, Me.mnuSupprimerNumerosBlocs, Me.ToolStripSeparator9, Me.mnuOutilsNumeroterPoints, Me.mnuOutilsRenumeroterPoints, Me.ToolStripSeparator12, Me.mnuOutilsAlignerCommentaires, Me.ToolStripSeparator15, Me.mnuAjouterPointVirgule, Me.mnuSupprimerPointVirgule, Me.ToolStripSeparator13, Me.mnuConvertir_mm_micron, Me.mnuConvertir_micron_mm, Me.ToolStripSeparator17, Me.mnuAjouter_Point_Coordonnees_Mm, Me.ToolStripSeparator14, Me.mnuOutilsNettoyerCodeISO})
        Me.MiseEnFormeDuCodeToolStripMenuItem.Name = "MiseEnFormeDuCodeToolStripMenuItem"
        Me.MiseEnFormeDuCodeToolStripMenuItem.Size = New System.Drawing.Size(141, 20)
        Me.MiseEnFormeDuCodeToolStripMenuItem.Text = "Mise en forme du code"
        '
        'mnuOutilsRenumeroterBlocs
        '
        Me.mnuOutilsRenumeroterBlocs.Name = "mnuOutilsRenumeroterBlocs"
        Me.mnuOutilsRenumeroterBlocs.Size = New System.Drawing.Size(266, 22)
        Me.mnuOutilsRenumeroterBlocs.Text = "Renuméroter les blocs"
        '
        'mnuSupprimerNumerosBlocs
        '
        Me.mnuSupprimerNumerosBlocs.Name = "mnuSupprimerNumerosBlocs"
        Me.mnuSupprimerNumerosBlocs.Size = New System.Drawing.Size(266, 22)
        Me.mnuSupprimerNumerosBlocs.Text = "Supprimer les numéros de blocs"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOutilsNumeroterPoints
        '
        Me.mnuOutilsNumeroterPoints.Name = "mnuOutilsNumeroterPoints"
        Me.mnuOutilsNumeroterPoints.Size = New System.Drawing.Size(266, 22)
        Me.mnuOutilsNumeroterPoints.Text = "Numéroter les points"
        '
        'mnuOutilsRenumeroterPoints
        '
        Me.mnuOutilsRenumeroterPoints.Name = "mnuOutilsRenumeroterPoints"
        Me.mnuOutilsRenumeroterPoints.Size = New System.Drawing.Size(266, 22)
        Me.mnuOutilsRenumeroterPoints.Text = "Renuméroter les points"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOutilsAlignerCommentaires
        '
        Me.mnuOutilsAlignerCommentaires.Name = "mnuOutilsAlignerCommentaires"
        Me.mnuOutilsAlignerCommentaires.Size = New System.Drawing.Size(266, 22)
        Me.mnuOutilsAlignerCommentaires.Text = "Aligner les commentaires"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(263, 6)
        '
        'mnuAjouterPointVirgule
        '
        Me.mnuAjouterPointVirgule.Name = "mnuAjouterPointVirgule"
        Me.mnuAjouterPointVirgule.Size = New System.Drawing.Size(266, 22)
        Me.mnuAjouterPointVirgule.Text = "Ajouter des ; en fin de ligne"
        '
        'mnuSupprimerPointVirgule
        '
        Me.mnuSupprimerPointVirgule.Name = "mnuSupprimerPointVirgule"
        Me.mnuSupprimerPointVirgule.Size = New System.Drawing.Size(266, 22)
        Me.mnuSupprimerPointVirgule.Text = "Supprimer les ; en fin de ligne"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(263, 6)
        '
        'mnuConvertir_mm_micron
        '
        Me.mnuConvertir_mm_micron.Name = "mnuConvertir_mm_micron"
        Me.mnuConvertir_mm_micron.Size = New System.Drawing.Size(266, 22)
        Me.mnuConvertir_mm_micron.Text = "Convertir les mm en microns"
        '
        'mnuConvertir_micron_mm
        '
        Me.mnuConvertir_micron_mm.Name = "mnuConvertir_micron_mm"
        Me.mnuConvertir_micron_mm.Size = New System.Drawing.Size(266, 22)
        Me.mnuConvertir_micron_mm.Text = "Convertir les microns en mm"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(263, 6)
        '
        'mnuAjouter_Point_Coordonnees_Mm
        '
        Me.mnuAjouter_Point_Coordonnees_Mm.Name = "mnuAjouter_Point_Coordonnees_Mm"
        Me.mnuAjouter_Point_Coordonnees_Mm.Size = New System.Drawing.Size(266, 22)
        Me.mnuAjouter_Point_Coordonnees_Mm.Text = "Ajouter le . aux coordonnées en mm"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(263, 6)
        '
        'mnuOutilsNettoyerCodeISO
        '
        Me.mnuOutilsNettoyerCodeISO.Name = "mnuOutilsNettoyerCodeISO"
        Me.mnuOutilsNettoyerCodeISO.Size = New System.Drawing.Size(266, 22)
        Me.mnuOutilsNettoyerCodeISO.Text = "Nettoyer le code ISO"
        '
        'mnuOutils
        '
        Me.mnuOutils.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOutilsCorrecteurs, Me.ToolStripSeparator5, Me.mnuDefinirLeBrut, Me.ToolStripSeparator11, Me.mnuOutilsVerifierProgramme, Me.ToolStripSeparator4, Me.mnuOutilsGravISO, Me.mnuOutilsTailleISO, Me.ToolStripSeparator10, Me.mnuOutilsIGES, Me.ToolStripSeparator6, Me.mnuOutilsOptions})
        Me.mnuOutils.Name = "mnuOutils"
        Me.mnuOutils.Size = New System.Drawing.Size(50, 20)
        Me.mnuOutils.Text = "Outils"
        '
        'mnuOutilsCorrecteurs
        '
        Me.mnuOutilsCorrecteurs.Name = "mnuOutilsCorrecteurs"
        Me.mnuOutilsCorrecteurs.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsCorrecteurs.Text = "Correcteurs d'outils"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(243, 6)
        '
        'mnuDefinirLeBrut
        '
        Me.mnuDefinirLeBrut.Name = "mnuDefinirLeBrut"
        Me.mnuDefinirLeBrut.Size = New System.Drawing.Size(246, 22)
        Me.mnuDefinirLeBrut.Text = "Définir le brut"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(243, 6)
        '
        'mnuOutilsVerifierProgramme
        '
        Me.mnuOutilsVerifierProgramme.Name = "mnuOutilsVerifierProgramme"
        Me.mnuOutilsVerifierProgramme.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsVerifierProgramme.Text = "Vérifier la syntaxe du code ISO..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(243, 6)
        '
        'mnuOutilsGravISO
        '
        Me.mnuOutilsGravISO.Name = "mnuOutilsGravISO"
        Me.mnuOutilsGravISO.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsGravISO.Text = "GravISO : gravure de caractères..."
        '
        'mnuOutilsTailleISO
        '
        Me.mnuOutilsTailleISO.Name = "mnuOutilsTailleISO"
        Me.mnuOutilsTailleISO.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsTailleISO.Text = "TailleISO : taillage de pignons..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(243, 6)
        '
        'mnuOutilsIGES
        '
        Me.mnuOutilsIGES.Name = "mnuOutilsIGES"
        Me.mnuOutilsIGES.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsIGES.Text = "Insérer un profil IGES"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(243, 6)
        '
        'mnuOutilsOptions
        '
        Me.mnuOutilsOptions.Name = "mnuOutilsOptions"
        Me.mnuOutilsOptions.Size = New System.Drawing.Size(246, 22)
        Me.mnuOutilsOptions.Text = "Options"
        '
        'mnuAide
        '
        Me.mnuAide.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAideInterne, Me.mnuAideEnLigne, Me.mnuAideAPropos})
        Me.mnuAide.Name = "mnuAide"
        Me.mnuAide.Size = New System.Drawing.Size(24, 20)
        Me.mnuAide.Text = "?"
        '
        'mnuAideInterne
        '
        Me.mnuAideInterne.Name = "mnuAideInterne"
        Me.mnuAideInterne.Size = New System.Drawing.Size(189, 22)
        Me.mnuAideInterne.Text = "Aide interne"
        '
        'mnuAideEnLigne
        '
        Me.mnuAideEnLigne.Name = "mnuAideEnLigne"
        Me.mnuAideEnLigne.Size = New System.Drawing.Size(189, 22)
        Me.mnuAideEnLigne.Text = "Aide en ligne"
        '
        'mnuAideAPropos
        '
        Me.mnuAideAPropos.Name = "mnuAideAPropos"
        Me.mnuAideAPropos.Size = New System.Drawing.Size(189, 22)
        Me.mnuAideAPropos.Text = "A propos de FastISO..."
        '
        'tbBarreOutils
        '
        Me.tbBarreOutils.BackColor = System.Drawing.Color.Wheat
        Me.tbBarreOutils.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbBarreOutils.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNouveau, Me.tsbOuvrir, Me.tsbEnregistrer, Me.ToolStripSeparator7, Me.tsbImprimer, Me.ToolStripSeparator8, Me.tsbCouper, Me.tsbCopier, Me.tsbColler, Me.ToolStripSeparator16, Me.tslAide})
        Me.tbBarreOutils.Location = New System.Drawing.Point(0, 24)
        Me.tbBarreOutils.Name = "tbBarreOutils"
        Me.tbBarreOutils.Size = New System.Drawing.Size(1080, 25)
        Me.tbBarreOutils.TabIndex = 1
        Me.tbBarreOutils.Text = "Barre d'outils"
        '
        'tsbNouveau
        '
        Me.tsbNouveau.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNouveau.Image = CType(resources.GetObject("tsbNouveau.Image"), System.Drawing.Image)
        Me.tsbNouveau.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNouveau.Name = "tsbNouveau"
        Me.tsbNouveau.Size = New System.Drawing.Size(23, 22)
        Me.tsbNouveau.Text = "Nouveau"
        '
        'tsbOuvrir
        '
        Me.tsbOuvrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOuvrir.Image = CType(resources.GetObject("tsbOuvrir.Image"), System.Drawing.Image)
        Me.tsbOuvrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOuvrir.Name = "tsbOuvrir"
        Me.tsbOuvrir.Size = New System.Drawing.Size(23, 22)
        Me.tsbOuvrir.Text = "Ouvrir"
        '
        'tsbEnregistrer
        '
        Me.tsbEnregistrer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnregistrer.Image = CType(resources.GetObject("tsbEnregistrer.Image"), System.Drawing.Image)
        Me.tsbEnregistrer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnregistrer.Name = "tsbEnregistrer"
        Me.tsbEnregistrer.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnregistrer.Text = "Enregistrer"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbImprimer
        '
        Me.tsbImprimer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImprimer.Image = CType(resources.GetObject("tsbImprimer.Image"), System.Drawing.Image)
        Me.tsbImprimer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImprimer.Name = "tsbImprimer"
        Me.tsbImprimer.Size = New System.Drawing.Size(23, 22)
        Me.tsbImprimer.Text = "Imprimer"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCouper
        '
        Me.tsbCouper.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCouper.Image = CType(resources.GetObject("tsbCouper.Image"), System.Drawing.Image)
        Me.tsbCouper.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCouper.Name = "tsbCouper"
        Me.tsbCouper.Size = New System.Drawing.Size(23, 22)
        Me.tsbCouper.Text = "Couper"
        '
        'tsbCopier
        '
        Me.tsbCopier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopier.Image = CType(resources.GetObject("tsbCopier.Image"), System.Drawing.Image)
        Me.tsbCopier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopier.Name = "tsbCopier"
        Me.tsbCopier.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopier.Text = "Copier"
        '
        'tsbColler
        '
        Me.tsbColler.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbColler.Image = CType(resources.GetObject("tsbColler.Image"), System.Drawing.Image)
        Me.tsbColler.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbColler.Name = "tsbColler"
        Me.tsbColler.Size = New System.Drawing.Size(23, 22)
        Me.tsbColler.Text = "Coller"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tslAide
        '
        Me.tslAide.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslAide.Name = "tslAide"
        Me.tslAide.Size = New System.Drawing.Size(31, 22)
        Me.tslAide.Text = "Aide"
        '
        'lblMachine
        '
        Me.lblMachine.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblMachine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMachine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachine.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMachine.Location = New System.Drawing.Point(4, 59)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(230, 16)
        Me.lblMachine.TabIndex = 2
        Me.lblMachine.Text = "Nom machine"
        Me.lblMachine.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitreListe
        '
        Me.lblTitreListe.AutoSize = True
        Me.lblTitreListe.Location = New System.Drawing.Point(62, 84)
        Me.lblTitreListe.Name = "lblTitreListe"
        Me.lblTitreListe.Size = New System.Drawing.Size(117, 13)
        Me.lblTitreListe.TabIndex = 3
        Me.lblTitreListe.Text = "Choix d'une commande"
        '
        'lbListeCommandes1
        '
        Me.lbListeCommandes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListeCommandes1.FormattingEnabled = True
        Me.lbListeCommandes1.Location = New System.Drawing.Point(4, 101)
        Me.lbListeCommandes1.Name = "lbListeCommandes1"
        Me.lbListeCommandes1.Size = New System.Drawing.Size(230, 485)
        Me.lbListeCommandes1.TabIndex = 4
        '
        'btnRemonter
        '
        Me.btnRemonter.Location = New System.Drawing.Point(3, 589)
        Me.btnRemonter.Name = "btnRemonter"
        Me.btnRemonter.Size = New System.Drawing.Size(114, 38)
        Me.btnRemonter.TabIndex = 5
        Me.btnRemonter.Text = "Revenir au menu précédent"
        Me.btnRemonter.UseVisualStyleBackColor = True
        '
        'btnAnnuler
        '
        Me.btnAnnuler.Location = New System.Drawing.Point(121, 590)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(114, 38)
        Me.btnAnnuler.TabIndex = 6
        Me.btnAnnuler.Text = "Revenir au premier menu"
        Me.btnAnnuler.UseVisualStyleBackColor = True
        '
        'lbListeCommandes2
        '
        Me.lbListeCommandes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListeCommandes2.FormattingEnabled = True
        Me.lbListeCommandes2.Location = New System.Drawing.Point(4, 149)
        Me.lbListeCommandes2.Name = "lbListeCommandes2"
        Me.lbListeCommandes2.Size = New System.Drawing.Size(230, 30)
        Me.lbListeCommandes2.TabIndex = 7
        '
        'lbListeCommandes3
        '
        Me.lbListeCommandes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListeCommandes3.FormattingEnabled = True
        Me.lbListeCommandes3.Location = New System.Drawing.Point(4, 207)
        Me.lbListeCommandes3.Name = "lbListeCommandes3"
        Me.lbListeCommandes3.Size = New System.Drawing.Size(230, 30)
        Me.lbListeCommandes3.TabIndex = 8
        '
        'lbListeCommandes4
        '
        Me.lbListeCommandes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListeCommandes4.FormattingEnabled = True
        Me.lbListeCommandes4.Location = New System.Drawing.Point(4, 266)
        Me.lbListeCommandes4.Name = "lbListeCommandes4"
        Me.lbListeCommandes4.Size = New System.Drawing.Size(230, 30)
        Me.lbListeCommandes4.TabIndex = 9
        '
        'ssBarreEtat
        '
        Me.ssBarreEtat.BackColor = System.Drawing.Color.Wheat
        Me.ssBarreEtat.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssBarreEtat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslEtatDocument, Me.ToolStripStatusLabel4, Me.tsslTailleProgramme, Me.ToolStripStatusLabel5, Me.tsslDateHeureDocument, Me.ToolStripStatusLabel2, Me.tsslDateSysteme, Me.ToolStripStatusLabel3, Me.tsslHeureSysteme, Me.ToolStripStatusLabel1})
        Me.ssBarreEtat.Location = New System.Drawing.Point(0, 655)
        Me.ssBarreEtat.Name = "ssBarreEtat"
        Me.ssBarreEtat.Size = New System.Drawing.Size(1080, 22)
        Me.ssBarreEtat.TabIndex = 10
        Me.ssBarreEtat.Text = "Barre d'état"
        '
        'tsslEtatDocument
        '
        Me.tsslEtatDocument.Name = "tsslEtatDocument"
        Me.tsslEtatDocument.Size = New System.Drawing.Size(99, 17)
        Me.tsslEtatDocument.Text = "Etat du document"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel4.Text = "|"
        '
        'tsslTailleProgramme
        '
        Me.tsslTailleProgramme.Name = "tsslTailleProgramme"
        Me.tsslTailleProgramme.Size = New System.Drawing.Size(112, 17)
        Me.tsslTailleProgramme.Text = "Taille du programme"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel5.Text = "|"
        '
        'tsslDateHeureDocument
        '
        Me.tsslDateHeureDocument.Name = "tsslDateHeureDocument"
        Me.tsslDateHeureDocument.Size = New System.Drawing.Size(149, 17)
        Me.tsslDateHeureDocument.Text = "Date et heure du document"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = "|"
        '
        'tsslDateSysteme
        '
        Me.tsslDateSysteme.Name = "tsslDateSysteme"
        Me.tsslDateSysteme.Size = New System.Drawing.Size(74, 17)
        Me.tsslDateSysteme.Text = "Date système"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel3.Text = "|"
        '
        'tsslHeureSysteme
        '
        Me.tsslHeureSysteme.Name = "tsslHeureSysteme"
        Me.tsslHeureSysteme.Size = New System.Drawing.Size(81, 17)
        Me.tsslHeureSysteme.Text = "Heure système"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(249, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Programme ISO"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(750, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(127, 18)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Simulation graphique"
        '
        'pbGraphique
        '
        Me.pbGraphique.BackColor = System.Drawing.Color.White
        Me.pbGraphique.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbGraphique.Location = New System.Drawing.Point(594, 124)
        Me.pbGraphique.Name = "pbGraphique"
        Me.pbGraphique.Size = New System.Drawing.Size(480, 480)
        Me.pbGraphique.TabIndex = 14
        Me.pbGraphique.TabStop = False
        '
        'btnSimuler
        '
        Me.btnSimuler.Location = New System.Drawing.Point(843, 607)
        Me.btnSimuler.Name = "btnSimuler"
        Me.btnSimuler.Size = New System.Drawing.Size(65, 20)
        Me.btnSimuler.TabIndex = 15
        Me.btnSimuler.Text = "Simuler"
        Me.btnSimuler.UseVisualStyleBackColor = True
        '
        'btnSimulerPasAPas
        '
        Me.btnSimulerPasAPas.Location = New System.Drawing.Point(825, 629)
        Me.btnSimulerPasAPas.Name = "btnSimulerPasAPas"
        Me.btnSimulerPasAPas.Size = New System.Drawing.Size(104, 20)
        Me.btnSimulerPasAPas.TabIndex = 16
        Me.btnSimulerPasAPas.Text = "Simuler en animé"
        Me.btnSimulerPasAPas.UseVisualStyleBackColor = True
        '
        'cbTraceCRO
        '
        Me.cbTraceCRO.AutoSize = True
        Me.cbTraceCRO.Checked = True
        Me.cbTraceCRO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTraceCRO.Location = New System.Drawing.Point(939, 611)
        Me.cbTraceCRO.Name = "cbTraceCRO"
        Me.cbTraceCRO.Size = New System.Drawing.Size(129, 17)
        Me.cbTraceCRO.TabIndex = 17
        Me.cbTraceCRO.Text = "Tracé trajectoire CRO"
        Me.cbTraceCRO.UseVisualStyleBackColor = True
        '
        'cbTraceOutil
        '
        Me.cbTraceOutil.AutoSize = True
        Me.cbTraceOutil.Checked = True
        Me.cbTraceOutil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTraceOutil.Location = New System.Drawing.Point(939, 631)
        Me.cbTraceOutil.Name = "cbTraceOutil"
        Me.cbTraceOutil.Size = New System.Drawing.Size(126, 17)
        Me.cbTraceOutil.TabIndex = 18
        Me.cbTraceOutil.Text = "Tracé Øoutil sur profil"
        Me.cbTraceOutil.UseVisualStyleBackColor = True
        '
        'btnQuitter
        '
        Me.btnQuitter.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuitter.Location = New System.Drawing.Point(959, 656)
        Me.btnQuitter.Name = "btnQuitter"
        Me.btnQuitter.Size = New System.Drawing.Size(81, 20)
        Me.btnQuitter.TabIndex = 19
        Me.btnQuitter.Text = "Quitter"
        Me.btnQuitter.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(853, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Zoom :"
        '
        'btnZoomPlus
        '
        Me.btnZoomPlus.Location = New System.Drawing.Point(905, 36)
        Me.btnZoomPlus.Name = "btnZoomPlus"
        Me.btnZoomPlus.Size = New System.Drawing.Size(27, 24)
        Me.btnZoomPlus.TabIndex = 21
        Me.btnZoomPlus.Text = "+"
        Me.btnZoomPlus.UseVisualStyleBackColor = True
        '
        'btnZoomMoins
        '
        Me.btnZoomMoins.Location = New System.Drawing.Point(905, 82)
        Me.btnZoomMoins.Name = "btnZoomMoins"
        Me.btnZoomMoins.Size = New System.Drawing.Size(27, 24)
        Me.btnZoomMoins.TabIndex = 22
        Me.btnZoomMoins.Text = "-"
        Me.btnZoomMoins.UseVisualStyleBackColor = True
        '
        'btnZoom100
        '
        Me.btnZoom100.Location = New System.Drawing.Point(894, 59)
        Me.btnZoom100.Name = "btnZoom100"
        Me.btnZoom100.Size = New System.Drawing.Size(45, 24)
        Me.btnZoom100.TabIndex = 23
        Me.btnZoom100.Text = "100%"
        Me.btnZoom100.UseVisualStyleBackColor = True
        '
        'tbZoom
        '
        Me.tbZoom.Location = New System.Drawing.Point(942, 61)
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Size = New System.Drawing.Size(30, 20)
        Me.tbZoom.TabIndex = 25
        Me.tbZoom.Text = "100"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(972, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "%"
        '
        'btnPosZoomGauche
        '
        Me.btnPosZoomGauche.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPosZoomGauche.Location = New System.Drawing.Point(985, 57)
        Me.btnPosZoomGauche.Name = "btnPosZoomGauche"
        Me.btnPosZoomGauche.Size = New System.Drawing.Size(30, 30)
        Me.btnPosZoomGauche.TabIndex = 27
        Me.btnPosZoomGauche.Text = "ï"
        Me.btnPosZoomGauche.UseVisualStyleBackColor = True
        '
        'btnPosZoomHaut
        '
        Me.btnPosZoomHaut.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPosZoomHaut.Location = New System.Drawing.Point(1015, 27)
        Me.btnPosZoomHaut.Name = "btnPosZoomHaut"
        Me.btnPosZoomHaut.Size = New System.Drawing.Size(30, 30)
        Me.btnPosZoomHaut.TabIndex = 28
        Me.btnPosZoomHaut.Text = ChrW(&HF0F1)
        Me.btnPosZoomHaut.UseVisualStyleBackColor = True
        '
        'btnPosZoomDroite
        '
        Me.btnPosZoomDroite.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPosZoomDroite.Location = New System.Drawing.Point(1045, 57)
        Me.btnPosZoomDroite.Name = "btnPosZoomDroite"
        Me.btnPosZoomDroite.Size = New System.Drawing.Size(30, 30)
        Me.btnPosZoomDroite.TabIndex = 29
        Me.btnPosZoomDroite.Text = ChrW(&HF0F0)
        Me.btnPosZoomDroite.UseVisualStyleBackColor = True
        '
        'btnPosZoomBas
        '
        Me.btnPosZoomBas.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPosZoomBas.Location = New System.Drawing.Point(1015, 87)
        Me.btnPosZoomBas.Name = "btnPosZoomBas"
        Me.btnPosZoomBas.Size = New System.Drawing.Size(30, 30)
        Me.btnPosZoomBas.TabIndex = 30
        Me.btnPosZoomBas.Text = ChrW(&HF0F2)
        Me.btnPosZoomBas.UseVisualStyleBackColor = True
        '
        'btnPosZoomCentre
        '
        Me.btnPosZoomCentre.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnPosZoomCentre.Location = New System.Drawing.Point(1015, 57)
        Me.btnPosZoomCentre.Name = "btnPosZoomCentre"
        Me.btnPosZoomCentre.Size = New System.Drawing.Size(30, 30)
        Me.btnPosZoomCentre.TabIndex = 31
        Me.btnPosZoomCentre.Text = ChrW(&HF09F)
        Me.btnPosZoomCentre.UseVisualStyleBackColor = True
        '
        'tmrTimer
        '
        Me.tmrTimer.Enabled = True
        Me.tmrTimer.Interval = 1000
        '
        'dlgOuvrir
        '
        Me.dlgOuvrir.FileName = "OpenFileDialog1"
        '
        'dlgImprimer
        '
        Me.dlgImprimer.UseEXDialog = True
        '
        'mcEdition
        '
        Me.mcEdition.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mcEditionCouper, Me.mcEditionCopier, Me.mcEditionColler})
        Me.mcEdition.Name = "mcEdition"
        Me.mcEdition.Size = New System.Drawing.Size(114, 70)
        Me.mcEdition.Text = "Menu Contextuel"
        '
        'mcEditionCouper
        '
        Me.mcEditionCouper.Name = "mcEditionCouper"
        Me.mcEditionCouper.Size = New System.Drawing.Size(113, 22)
        Me.mcEditionCouper.Text = "Couper"
        '
        'mcEditionCopier
        '
        Me.mcEditionCopier.Name = "mcEditionCopier"
        Me.mcEditionCopier.Size = New System.Drawing.Size(113, 22)
        Me.mcEditionCopier.Text = "Copier"
        '
        'mcEditionColler
        '
        Me.mcEditionColler.Name = "mcEditionColler"
        Me.mcEditionColler.Size = New System.Drawing.Size(113, 22)
        Me.mcEditionColler.Text = "Coller"
        '
        'btnCorrecteursOutils
        '
        Me.btnCorrecteursOutils.Location = New System.Drawing.Point(604, 608)
        Me.btnCorrecteursOutils.Name = "btnCorrecteursOutils"
        Me.btnCorrecteursOutils.Size = New System.Drawing.Size(76, 40)
        Me.btnCorrecteursOutils.TabIndex = 32
        Me.btnCorrecteursOutils.Text = "Correcteurs d'outils"
        Me.btnCorrecteursOutils.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(589, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(186, 95)
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'btnVérifier
        '
        Me.btnVérifier.Location = New System.Drawing.Point(367, 29)
        Me.btnVérifier.Name = "btnVérifier"
        Me.btnVérifier.Size = New System.Drawing.Size(174, 21)
        Me.btnVérifier.TabIndex = 34
        Me.btnVérifier.Text = "Vérifier la syntaxe du code ISO"
        Me.btnVérifier.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.rbYZ)
        Me.Panel1.Controls.Add(Me.rbXZ)
        Me.Panel1.Controls.Add(Me.rbXY)
        Me.Panel1.Location = New System.Drawing.Point(686, 608)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(134, 40)
        Me.Panel1.TabIndex = 35
        '
        'rbYZ
        '
        Me.rbYZ.AutoSize = True
        Me.rbYZ.Location = New System.Drawing.Point(91, 11)
        Me.rbYZ.Name = "rbYZ"
        Me.rbYZ.Size = New System.Drawing.Size(39, 17)
        Me.rbYZ.TabIndex = 2
        Me.rbYZ.Text = "YZ"
        Me.rbYZ.UseVisualStyleBackColor = True
        '
        'rbXZ
        '
        Me.rbXZ.AutoSize = True
        Me.rbXZ.Location = New System.Drawing.Point(49, 11)
        Me.rbXZ.Name = "rbXZ"
        Me.rbXZ.Size = New System.Drawing.Size(39, 17)
        Me.rbXZ.TabIndex = 1
        Me.rbXZ.Text = "XZ"
        Me.rbXZ.UseVisualStyleBackColor = True
        '
        'rbXY
        '
        Me.rbXY.AutoSize = True
        Me.rbXY.Checked = True
        Me.rbXY.Location = New System.Drawing.Point(7, 11)
        Me.rbXY.Name = "rbXY"
        Me.rbXY.Size = New System.Drawing.Size(39, 17)
        Me.rbXY.TabIndex = 0
        Me.rbXY.TabStop = True
        Me.rbXY.Text = "XY"
        Me.rbXY.UseVisualStyleBackColor = True
        '
        'btnDefinirBrut
        '
        Me.btnDefinirBrut.Location = New System.Drawing.Point(767, 104)
        Me.btnDefinirBrut.Name = "btnDefinirBrut"
        Me.btnDefinirBrut.Size = New System.Drawing.Size(79, 20)
        Me.btnDefinirBrut.TabIndex = 40
        Me.btnDefinirBrut.Text = "Définir le brut"
        Me.btnDefinirBrut.UseVisualStyleBackColor = True
        '
        'cbAfficherLeBrut
        '
        Me.cbAfficherLeBrut.AutoSize = True
        Me.cbAfficherLeBrut.Location = New System.Drawing.Point(852, 107)
        Me.cbAfficherLeBrut.Name = "cbAfficherLeBrut"
        Me.cbAfficherLeBrut.Size = New System.Drawing.Size(95, 17)
        Me.cbAfficherLeBrut.TabIndex = 41
        Me.cbAfficherLeBrut.Text = "Afficher le Brut"
        Me.cbAfficherLeBrut.UseVisualStyleBackColor = True
        '
        'wbAide
        '
        Me.wbAide.Location = New System.Drawing.Point(604, 66)
        Me.wbAide.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbAide.Name = "wbAide"
        Me.wbAide.Size = New System.Drawing.Size(109, 51)
        Me.wbAide.TabIndex = 43
        '
        'btnQuitterAide
        '
        Me.btnQuitterAide.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuitterAide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuitterAide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuitterAide.Location = New System.Drawing.Point(604, 87)
        Me.btnQuitterAide.Name = "btnQuitterAide"
        Me.btnQuitterAide.Size = New System.Drawing.Size(88, 31)
        Me.btnQuitterAide.TabIndex = 44
        Me.btnQuitterAide.Text = "Quitter l'aide"
        Me.btnQuitterAide.UseVisualStyleBackColor = True
        Me.btnQuitterAide.Visible = False
        '
        'tbProgrammeISO
        '
        Me.tbProgrammeISO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbProgrammeISO.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbProgrammeISO.Location = New System.Drawing.Point(237, 52)
        Me.tbProgrammeISO.ContextMenuStrip = Me.mcEdition
        Me.tbProgrammeISO.Multiline = True
        Me.tbProgrammeISO.Name = "tbProgrammeISO"
        Me.tbProgrammeISO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbProgrammeISO.Size = New System.Drawing.Size(352, 576)
        Me.tbProgrammeISO.TabIndex = 45
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(234, 632)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(203, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Définir le point de départ de la simulation :"
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(443, 629)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(129, 20)
        Me.btnOptions.TabIndex = 47
        Me.btnOptions.Text = "Accéder aux Options"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'frmFastISO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Wheat
        Me.CancelButton = Me.btnQuitter
        Me.ClientSize = New System.Drawing.Size(1080, 677)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnQuitterAide)
        Me.Controls.Add(Me.wbAide)
        Me.Controls.Add(Me.cbAfficherLeBrut)
        Me.Controls.Add(Me.btnDefinirBrut)
        Me.Controls.Add(Me.btnPosZoomHaut)
        Me.Controls.Add(Me.btnZoomPlus)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnVérifier)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.btnRemonter)
        Me.Controls.Add(Me.pbGraphique)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnCorrecteursOutils)
        Me.Controls.Add(Me.btnPosZoomCentre)
        Me.Controls.Add(Me.btnPosZoomBas)
        Me.Controls.Add(Me.btnPosZoomDroite)
        Me.Controls.Add(Me.btnPosZoomGauche)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbZoom)
        Me.Controls.Add(Me.btnZoom100)
        Me.Controls.Add(Me.btnZoomMoins)
        Me.Controls.Add(Me.btnQuitter)
        Me.Controls.Add(Me.cbTraceOutil)
        Me.Controls.Add(Me.cbTraceCRO)
        Me.Controls.Add(Me.btnSimulerPasAPas)
        Me.Controls.Add(Me.btnSimuler)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ssBarreEtat)
        Me.Controls.Add(Me.lbListeCommandes4)
        Me.Controls.Add(Me.lbListeCommandes3)
        Me.Controls.Add(Me.lbListeCommandes2)
        Me.Controls.Add(Me.lbListeCommandes1)
        Me.Controls.Add(Me.lblTitreListe)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.tbBarreOutils)
        Me.Controls.Add(Me.mmMenuPrincipal)
        Me.Controls.Add(Me.tbProgrammeISO)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mmMenuPrincipal
        Me.MaximizeBox = False
        Me.Name = "frmFastISO"
        Me.Text = "FastISO v3.35 version du 01/05/2022"
        Me.mmMenuPrincipal.ResumeLayout(False)
        Me.mmMenuPrincipal.PerformLayout()
        Me.tbBarreOutils.ResumeLayout(False)
        Me.tbBarreOutils.PerformLayout()
        Me.ssBarreEtat.ResumeLayout(False)
        Me.ssBarreEtat.PerformLayout()
        CType(Me.pbGraphique, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mcEdition.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
