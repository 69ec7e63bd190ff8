<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGravISO
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGravISO))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblIntervalleCaractere_mm = New System.Windows.Forms.Label()
        Me.lblHauteurCaractere_mm = New System.Windows.Forms.Label()
        Me.lblLargeurCaractere_mm = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblIntervalleCaractereUnites = New System.Windows.Forms.Label()
        Me.lblHauteurCaractereUnites = New System.Windows.Forms.Label()
        Me.lblLargeurCaractereUnites = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnChangerEchelle = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEchelle_mm = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblListeCaracteresDisponibles = New System.Windows.Forms.Label()
        Me.btnChoisirPolice = New System.Windows.Forms.Button()
        Me.lblNomFichierPolice = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbTexteAGraver = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbDecalageNon = New System.Windows.Forms.RadioButton()
        Me.rbDecalageTexte = New System.Windows.Forms.RadioButton()
        Me.rbDecalageLettre = New System.Windows.Forms.RadioButton()
        Me.tbSyntaxeDecalage = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tbZPlanRemontee = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tbProfondeurGravure = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tbZ = New System.Windows.Forms.TextBox()
        Me.cbPointApproche = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbY = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tbX = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbProgrammeGravure = New System.Windows.Forms.TextBox()
        Me.btnGraver = New System.Windows.Forms.Button()
        Me.btnCollerDansFastISO = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btnQuitter = New System.Windows.Forms.Button()
        Me.dlgFichierOuvrir = New System.Windows.Forms.OpenFileDialog()
        Me.cbNumeroterLignes = New System.Windows.Forms.CheckBox()
        Me.tbIntervalleCaractere_mm = New System.Windows.Forms.TextBox()
        Me.cbForcerPointDecimal = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox1.Controls.Add(Me.tbIntervalleCaractere_mm)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.lblIntervalleCaractere_mm)
        Me.GroupBox1.Controls.Add(Me.lblHauteurCaractere_mm)
        Me.GroupBox1.Controls.Add(Me.lblLargeurCaractere_mm)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblIntervalleCaractereUnites)
        Me.GroupBox1.Controls.Add(Me.lblHauteurCaractereUnites)
        Me.GroupBox1.Controls.Add(Me.lblLargeurCaractereUnites)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.btnChangerEchelle)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblEchelle_mm)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblListeCaracteresDisponibles)
        Me.GroupBox1.Controls.Add(Me.btnChoisirPolice)
        Me.GroupBox1.Controls.Add(Me.lblNomFichierPolice)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(642, 189)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Police de caractères à graver"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(578, 153)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(26, 13)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "mm."
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(578, 130)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(26, 13)
        Me.Label18.TabIndex = 24
        Me.Label18.Text = "mm."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(578, 109)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(26, 13)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "mm."
        '
        'lblIntervalleCaractere_mm
        '
        Me.lblIntervalleCaractere_mm.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblIntervalleCaractere_mm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIntervalleCaractere_mm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntervalleCaractere_mm.Location = New System.Drawing.Point(575, 23)
        Me.lblIntervalleCaractere_mm.Name = "lblIntervalleCaractere_mm"
        Me.lblIntervalleCaractere_mm.Size = New System.Drawing.Size(49, 18)
        Me.lblIntervalleCaractere_mm.TabIndex = 22
        '
        'lblHauteurCaractere_mm
        '
        Me.lblHauteurCaractere_mm.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblHauteurCaractere_mm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHauteurCaractere_mm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHauteurCaractere_mm.Location = New System.Drawing.Point(523, 129)
        Me.lblHauteurCaractere_mm.Name = "lblHauteurCaractere_mm"
        Me.lblHauteurCaractere_mm.Size = New System.Drawing.Size(49, 18)
        Me.lblHauteurCaractere_mm.TabIndex = 21
        '
        'lblLargeurCaractere_mm
        '
        Me.lblLargeurCaractere_mm.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblLargeurCaractere_mm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLargeurCaractere_mm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeurCaractere_mm.Location = New System.Drawing.Point(523, 106)
        Me.lblLargeurCaractere_mm.Name = "lblLargeurCaractere_mm"
        Me.lblLargeurCaractere_mm.Size = New System.Drawing.Size(49, 18)
        Me.lblLargeurCaractere_mm.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(473, 153)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "unités ="
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(473, 130)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "unités ="
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(473, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "unités ="
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(282, 155)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(133, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Intervalle entre les lettres ="
        '
        'lblIntervalleCaractereUnites
        '
        Me.lblIntervalleCaractereUnites.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblIntervalleCaractereUnites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIntervalleCaractereUnites.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntervalleCaractereUnites.Location = New System.Drawing.Point(418, 152)
        Me.lblIntervalleCaractereUnites.Name = "lblIntervalleCaractereUnites"
        Me.lblIntervalleCaractereUnites.Size = New System.Drawing.Size(49, 18)
        Me.lblIntervalleCaractereUnites.TabIndex = 15
        '
        'lblHauteurCaractereUnites
        '
        Me.lblHauteurCaractereUnites.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblHauteurCaractereUnites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHauteurCaractereUnites.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHauteurCaractereUnites.Location = New System.Drawing.Point(418, 129)
        Me.lblHauteurCaractereUnites.Name = "lblHauteurCaractereUnites"
        Me.lblHauteurCaractereUnites.Size = New System.Drawing.Size(49, 18)
        Me.lblHauteurCaractereUnites.TabIndex = 14
        '
        'lblLargeurCaractereUnites
        '
        Me.lblLargeurCaractereUnites.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblLargeurCaractereUnites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLargeurCaractereUnites.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLargeurCaractereUnites.Location = New System.Drawing.Point(418, 106)
        Me.lblLargeurCaractereUnites.Name = "lblLargeurCaractereUnites"
        Me.lblLargeurCaractereUnites.Size = New System.Drawing.Size(49, 18)
        Me.lblLargeurCaractereUnites.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(362, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Hauteur = "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(365, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Largeur = "
        '
        'btnChangerEchelle
        '
        Me.btnChangerEchelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChangerEchelle.Location = New System.Drawing.Point(113, 150)
        Me.btnChangerEchelle.Name = "btnChangerEchelle"
        Me.btnChangerEchelle.Size = New System.Drawing.Size(126, 23)
        Me.btnChangerEchelle.TabIndex = 10
        Me.btnChangerEchelle.Text = "Changer d'échelle"
        Me.btnChangerEchelle.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(213, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "mm."
        '
        'lblEchelle_mm
        '
        Me.lblEchelle_mm.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblEchelle_mm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEchelle_mm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEchelle_mm.Location = New System.Drawing.Point(161, 127)
        Me.lblEchelle_mm.Name = "lblEchelle_mm"
        Me.lblEchelle_mm.Size = New System.Drawing.Size(49, 20)
        Me.lblEchelle_mm.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(113, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "1 unité = "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(50, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Echelle :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(36, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Dimensions des caractères :"
        '
        'lblListeCaracteresDisponibles
        '
        Me.lblListeCaracteresDisponibles.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblListeCaracteresDisponibles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListeCaracteresDisponibles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblListeCaracteresDisponibles.Location = New System.Drawing.Point(138, 51)
        Me.lblListeCaracteresDisponibles.Name = "lblListeCaracteresDisponibles"
        Me.lblListeCaracteresDisponibles.Size = New System.Drawing.Size(486, 47)
        Me.lblListeCaracteresDisponibles.TabIndex = 4
        '
        'btnChoisirPolice
        '
        Me.btnChoisirPolice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChoisirPolice.Location = New System.Drawing.Point(432, 22)
        Me.btnChoisirPolice.Name = "btnChoisirPolice"
        Me.btnChoisirPolice.Size = New System.Drawing.Size(126, 23)
        Me.btnChoisirPolice.TabIndex = 3
        Me.btnChoisirPolice.Text = "Choisir la police"
        Me.btnChoisirPolice.UseVisualStyleBackColor = True
        '
        'lblNomFichierPolice
        '
        Me.lblNomFichierPolice.BackColor = System.Drawing.Color.PapayaWhip
        Me.lblNomFichierPolice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNomFichierPolice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomFichierPolice.Location = New System.Drawing.Point(101, 23)
        Me.lblNomFichierPolice.Name = "lblNomFichierPolice"
        Me.lblNomFichierPolice.Size = New System.Drawing.Size(325, 20)
        Me.lblNomFichierPolice.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Caractères disponibles :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Police chargée :"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox2.Controls.Add(Me.tbTexteAGraver)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 202)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(642, 52)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Texte à graver"
        '
        'tbTexteAGraver
        '
        Me.tbTexteAGraver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTexteAGraver.Location = New System.Drawing.Point(18, 19)
        Me.tbTexteAGraver.Name = "tbTexteAGraver"
        Me.tbTexteAGraver.Size = New System.Drawing.Size(606, 20)
        Me.tbTexteAGraver.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox3.Controls.Add(Me.rbDecalageNon)
        Me.GroupBox3.Controls.Add(Me.rbDecalageTexte)
        Me.GroupBox3.Controls.Add(Me.rbDecalageLettre)
        Me.GroupBox3.Controls.Add(Me.tbSyntaxeDecalage)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.tbZPlanRemontee)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.tbProfondeurGravure)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.tbZ)
        Me.GroupBox3.Controls.Add(Me.cbPointApproche)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.tbY)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.tbX)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 255)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(278, 270)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Paramètres"
        '
        'rbDecalageNon
        '
        Me.rbDecalageNon.AutoSize = True
        Me.rbDecalageNon.Checked = True
        Me.rbDecalageNon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDecalageNon.Location = New System.Drawing.Point(19, 247)
        Me.rbDecalageNon.Name = "rbDecalageNon"
        Me.rbDecalageNon.Size = New System.Drawing.Size(250, 17)
        Me.rbDecalageNon.TabIndex = 23
        Me.rbDecalageNon.TabStop = True
        Me.rbDecalageNon.Text = "Ne pas utiliser de décalage d'origine programmé"
        Me.rbDecalageNon.UseVisualStyleBackColor = True
        '
        'rbDecalageTexte
        '
        Me.rbDecalageTexte.AutoSize = True
        Me.rbDecalageTexte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDecalageTexte.Location = New System.Drawing.Point(19, 228)
        Me.rbDecalageTexte.Name = "rbDecalageTexte"
        Me.rbDecalageTexte.Size = New System.Drawing.Size(247, 17)
        Me.rbDecalageTexte.TabIndex = 22
        Me.rbDecalageTexte.Text = "Effectuer un unique décalage pour tout le texte"
        Me.rbDecalageTexte.UseVisualStyleBackColor = True
        '
        'rbDecalageLettre
        '
        Me.rbDecalageLettre.AutoSize = True
        Me.rbDecalageLettre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDecalageLettre.Location = New System.Drawing.Point(19, 209)
        Me.rbDecalageLettre.Name = "rbDecalageLettre"
        Me.rbDecalageLettre.Size = New System.Drawing.Size(219, 17)
        Me.rbDecalageLettre.TabIndex = 21
        Me.rbDecalageLettre.Text = "Effectuer un décalage pour chaque lettre"
        Me.rbDecalageLettre.UseVisualStyleBackColor = True
        '
        'tbSyntaxeDecalage
        '
        Me.tbSyntaxeDecalage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbSyntaxeDecalage.Location = New System.Drawing.Point(172, 189)
        Me.tbSyntaxeDecalage.Name = "tbSyntaxeDecalage"
        Me.tbSyntaxeDecalage.Size = New System.Drawing.Size(65, 20)
        Me.tbSyntaxeDecalage.TabIndex = 20
        Me.tbSyntaxeDecalage.Text = "G59"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(11, 192)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(156, 13)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Décalage d'origine programmé :"
        '
        'tbZPlanRemontee
        '
        Me.tbZPlanRemontee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbZPlanRemontee.Location = New System.Drawing.Point(186, 164)
        Me.tbZPlanRemontee.Name = "tbZPlanRemontee"
        Me.tbZPlanRemontee.Size = New System.Drawing.Size(65, 20)
        Me.tbZPlanRemontee.TabIndex = 18
        Me.tbZPlanRemontee.Text = "0"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(33, 167)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(151, 13)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Altitude du plan de remontée ="
        '
        'tbProfondeurGravure
        '
        Me.tbProfondeurGravure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbProfondeurGravure.Location = New System.Drawing.Point(186, 139)
        Me.tbProfondeurGravure.Name = "tbProfondeurGravure"
        Me.tbProfondeurGravure.Size = New System.Drawing.Size(65, 20)
        Me.tbProfondeurGravure.TabIndex = 16
        Me.tbProfondeurGravure.Text = "0"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(52, 142)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(133, 13)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Profondeur de la gravure ="
        '
        'tbZ
        '
        Me.tbZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbZ.Location = New System.Drawing.Point(186, 114)
        Me.tbZ.Name = "tbZ"
        Me.tbZ.Size = New System.Drawing.Size(65, 20)
        Me.tbZ.TabIndex = 14
        Me.tbZ.Text = "0"
        '
        'cbPointApproche
        '
        Me.cbPointApproche.AutoSize = True
        Me.cbPointApproche.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPointApproche.Location = New System.Drawing.Point(14, 88)
        Me.cbPointApproche.Name = "cbPointApproche"
        Me.cbPointApproche.Size = New System.Drawing.Size(179, 17)
        Me.cbPointApproche.TabIndex = 13
        Me.cbPointApproche.Text = "Programmer un point d'approche"
        Me.cbPointApproche.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(12, 117)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(173, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Altitude de la surface à graver : Z ="
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(134, 61)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Y = "
        '
        'tbY
        '
        Me.tbY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbY.Location = New System.Drawing.Point(160, 58)
        Me.tbY.Name = "tbY"
        Me.tbY.Size = New System.Drawing.Size(65, 20)
        Me.tbY.TabIndex = 11
        Me.tbY.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(37, 61)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "X = "
        '
        'tbX
        '
        Me.tbX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbX.Location = New System.Drawing.Point(63, 58)
        Me.tbX.Name = "tbX"
        Me.tbX.Size = New System.Drawing.Size(65, 20)
        Me.tbX.TabIndex = 10
        Me.tbX.Text = "0"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(203, 29)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Coordonnées du coin inférieur gauche de la première lettre du texte à graver :"
        '
        'tbProgrammeGravure
        '
        Me.tbProgrammeGravure.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbProgrammeGravure.Location = New System.Drawing.Point(296, 261)
        Me.tbProgrammeGravure.Multiline = True
        Me.tbProgrammeGravure.Name = "tbProgrammeGravure"
        Me.tbProgrammeGravure.ReadOnly = False
        Me.tbProgrammeGravure.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbProgrammeGravure.Size = New System.Drawing.Size(240, 304)
        Me.tbProgrammeGravure.TabIndex = 7
        '
        'btnGraver
        '
        Me.btnGraver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGraver.Location = New System.Drawing.Point(554, 276)
        Me.btnGraver.Name = "btnGraver"
        Me.btnGraver.Size = New System.Drawing.Size(100, 23)
        Me.btnGraver.TabIndex = 8
        Me.btnGraver.Text = "Graver"
        Me.btnGraver.UseVisualStyleBackColor = True
        '
        'btnCollerDansFastISO
        '
        Me.btnCollerDansFastISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCollerDansFastISO.Location = New System.Drawing.Point(554, 316)
        Me.btnCollerDansFastISO.Name = "btnCollerDansFastISO"
        Me.btnCollerDansFastISO.Size = New System.Drawing.Size(100, 44)
        Me.btnCollerDansFastISO.TabIndex = 9
        Me.btnCollerDansFastISO.Text = "Coller dans FastISO"
        Me.btnCollerDansFastISO.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(554, 369)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 66)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Vous pouvez modifier le programme ici avant de le coller dans FastISO"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnQuitter
        '
        Me.btnQuitter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuitter.Location = New System.Drawing.Point(554, 496)
        Me.btnQuitter.Name = "btnQuitter"
        Me.btnQuitter.Size = New System.Drawing.Size(100, 23)
        Me.btnQuitter.TabIndex = 11
        Me.btnQuitter.Text = "Quitter"
        Me.btnQuitter.UseVisualStyleBackColor = True
        '
        'dlgFichierOuvrir
        '
        Me.dlgFichierOuvrir.FileName = "OpenFileDialog1"
        '
        'cbNumeroterLignes
        '
        Me.cbNumeroterLignes.AutoSize = True
        Me.cbNumeroterLignes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNumeroterLignes.Location = New System.Drawing.Point(26, 531)
        Me.cbNumeroterLignes.Name = "cbNumeroterLignes"
        Me.cbNumeroterLignes.Size = New System.Drawing.Size(121, 17)
        Me.cbNumeroterLignes.TabIndex = 14
        Me.cbNumeroterLignes.Text = "Numéroter les lignes"
        Me.cbNumeroterLignes.UseVisualStyleBackColor = True
        '
        'tbIntervalleCaractere_mm
        '
        Me.tbIntervalleCaractere_mm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbIntervalleCaractere_mm.Location = New System.Drawing.Point(523, 152)
        Me.tbIntervalleCaractere_mm.Name = "tbIntervalleCaractere_mm"
        Me.tbIntervalleCaractere_mm.Size = New System.Drawing.Size(49, 20)
        Me.tbIntervalleCaractere_mm.TabIndex = 26
        '
        'cbForcerPointDecimal
        '
        Me.cbForcerPointDecimal.AutoSize = True
        Me.cbForcerPointDecimal.Checked = True
        Me.cbForcerPointDecimal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbForcerPointDecimal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbForcerPointDecimal.Location = New System.Drawing.Point(26, 548)
        Me.cbForcerPointDecimal.Name = "cbForcerPointDecimal"
        Me.cbForcerPointDecimal.Size = New System.Drawing.Size(263, 17)
        Me.cbForcerPointDecimal.TabIndex = 15
        Me.cbForcerPointDecimal.Text = "Forcer le point décimal à la fin des valeurs entières"
        Me.cbForcerPointDecimal.UseVisualStyleBackColor = True
        '
        'frmGravISO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Wheat
        Me.ClientSize = New System.Drawing.Size(668, 577)
        Me.Controls.Add(Me.cbForcerPointDecimal)
        Me.Controls.Add(Me.cbNumeroterLignes)
        Me.Controls.Add(Me.btnQuitter)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.btnCollerDansFastISO)
        Me.Controls.Add(Me.btnGraver)
        Me.Controls.Add(Me.tbProgrammeGravure)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGravISO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GravISO"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNomFichierPolice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblIntervalleCaractere_mm As System.Windows.Forms.Label
    Friend WithEvents lblHauteurCaractere_mm As System.Windows.Forms.Label
    Friend WithEvents lblLargeurCaractere_mm As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblIntervalleCaractereUnites As System.Windows.Forms.Label
    Friend WithEvents lblHauteurCaractereUnites As System.Windows.Forms.Label
    Friend WithEvents lblLargeurCaractereUnites As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnChangerEchelle As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblEchelle_mm As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblListeCaracteresDisponibles As System.Windows.Forms.Label
    Friend WithEvents btnChoisirPolice As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbTexteAGraver As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rbDecalageNon As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecalageTexte As System.Windows.Forms.RadioButton
    Friend WithEvents rbDecalageLettre As System.Windows.Forms.RadioButton
    Friend WithEvents tbSyntaxeDecalage As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents tbZPlanRemontee As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tbProfondeurGravure As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tbZ As System.Windows.Forms.TextBox
    Friend WithEvents cbPointApproche As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbY As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbX As System.Windows.Forms.TextBox
    Friend WithEvents tbProgrammeGravure As System.Windows.Forms.TextBox
    Friend WithEvents btnGraver As System.Windows.Forms.Button
    Friend WithEvents btnCollerDansFastISO As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnQuitter As System.Windows.Forms.Button
    Friend WithEvents dlgFichierOuvrir As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbNumeroterLignes As System.Windows.Forms.CheckBox
    Friend WithEvents tbIntervalleCaractere_mm As System.Windows.Forms.TextBox
    Friend WithEvents cbForcerPointDecimal As System.Windows.Forms.CheckBox
End Class
