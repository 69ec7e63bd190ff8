<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastBrut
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFastBrut))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbDimensionZ = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbDimensionY = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbDimensionX = New System.Windows.Forms.TextBox()
        Me.rbOrigineCentre = New System.Windows.Forms.RadioButton()
        Me.rbOrigineCoin = New System.Windows.Forms.RadioButton()
        Me.tbOrigineZPrismatique = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbOrigineYPrismatique = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbOrigineXPrismatique = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbBrutPrismatique = New System.Windows.Forms.RadioButton()
        Me.rbBrutCylindrique = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbHauteur = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbDiametre = New System.Windows.Forms.TextBox()
        Me.tbOrigineZCylindrique = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbOrigineYCylindrique = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbOrigineXCylindrique = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox2.Controls.Add(Me.tbDimensionZ)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.tbDimensionY)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.tbDimensionX)
        Me.GroupBox2.Controls.Add(Me.rbOrigineCentre)
        Me.GroupBox2.Controls.Add(Me.rbOrigineCoin)
        Me.GroupBox2.Controls.Add(Me.tbOrigineZPrismatique)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.tbOrigineYPrismatique)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.tbOrigineXPrismatique)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 86)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(378, 174)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Définition du Brut prismatique"
        '
        'tbDimensionZ
        '
        Me.tbDimensionZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDimensionZ.Location = New System.Drawing.Point(188, 134)
        Me.tbDimensionZ.Name = "tbDimensionZ"
        Me.tbDimensionZ.Size = New System.Drawing.Size(65, 20)
        Me.tbDimensionZ.TabIndex = 10
        Me.tbDimensionZ.Text = "10"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(31, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Dimension du brut suivant Z = "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(32, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(151, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Dimension du brut suivant Y = "
        '
        'tbDimensionY
        '
        Me.tbDimensionY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDimensionY.Location = New System.Drawing.Point(188, 111)
        Me.tbDimensionY.Name = "tbDimensionY"
        Me.tbDimensionY.Size = New System.Drawing.Size(65, 20)
        Me.tbDimensionY.TabIndex = 9
        Me.tbDimensionY.Text = "10"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(32, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(151, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Dimension du brut suivant X = "
        '
        'tbDimensionX
        '
        Me.tbDimensionX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDimensionX.Location = New System.Drawing.Point(188, 88)
        Me.tbDimensionX.Name = "tbDimensionX"
        Me.tbDimensionX.Size = New System.Drawing.Size(65, 20)
        Me.tbDimensionX.TabIndex = 8
        Me.tbDimensionX.Text = "10"
        '
        'rbOrigineCentre
        '
        Me.rbOrigineCentre.AutoSize = True
        Me.rbOrigineCentre.Checked = True
        Me.rbOrigineCentre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOrigineCentre.Location = New System.Drawing.Point(15, 42)
        Me.rbOrigineCentre.Name = "rbOrigineCentre"
        Me.rbOrigineCentre.Size = New System.Drawing.Size(193, 17)
        Me.rbOrigineCentre.TabIndex = 3
        Me.rbOrigineCentre.TabStop = True
        Me.rbOrigineCentre.Text = "Origine au centre du brut et en haut"
        Me.rbOrigineCentre.UseVisualStyleBackColor = True
        '
        'rbOrigineCoin
        '
        Me.rbOrigineCoin.AutoSize = True
        Me.rbOrigineCoin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOrigineCoin.Location = New System.Drawing.Point(15, 60)
        Me.rbOrigineCoin.Name = "rbOrigineCoin"
        Me.rbOrigineCoin.Size = New System.Drawing.Size(247, 17)
        Me.rbOrigineCoin.TabIndex = 4
        Me.rbOrigineCoin.Text = "Origine du brut au coin supérieur gauche avant"
        Me.rbOrigineCoin.UseVisualStyleBackColor = True
        '
        'tbOrigineZPrismatique
        '
        Me.tbOrigineZPrismatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineZPrismatique.Location = New System.Drawing.Point(287, 65)
        Me.tbOrigineZPrismatique.Name = "tbOrigineZPrismatique"
        Me.tbOrigineZPrismatique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineZPrismatique.TabIndex = 7
        Me.tbOrigineZPrismatique.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(260, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Z = "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(261, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Y = "
        '
        'tbOrigineYPrismatique
        '
        Me.tbOrigineYPrismatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineYPrismatique.Location = New System.Drawing.Point(287, 42)
        Me.tbOrigineYPrismatique.Name = "tbOrigineYPrismatique"
        Me.tbOrigineYPrismatique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineYPrismatique.TabIndex = 6
        Me.tbOrigineYPrismatique.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(261, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "X = "
        '
        'tbOrigineXPrismatique
        '
        Me.tbOrigineXPrismatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineXPrismatique.Location = New System.Drawing.Point(287, 19)
        Me.tbOrigineXPrismatique.Name = "tbOrigineXPrismatique"
        Me.tbOrigineXPrismatique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineXPrismatique.TabIndex = 5
        Me.tbOrigineXPrismatique.Text = "0"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(227, 14)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Indiquer les coordonnées de l'origine du brut :"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox1.Controls.Add(Me.rbBrutPrismatique)
        Me.GroupBox1.Controls.Add(Me.rbBrutCylindrique)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 68)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Forme du Brut"
        '
        'rbBrutPrismatique
        '
        Me.rbBrutPrismatique.AutoSize = True
        Me.rbBrutPrismatique.Checked = True
        Me.rbBrutPrismatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBrutPrismatique.Location = New System.Drawing.Point(62, 30)
        Me.rbBrutPrismatique.Name = "rbBrutPrismatique"
        Me.rbBrutPrismatique.Size = New System.Drawing.Size(100, 17)
        Me.rbBrutPrismatique.TabIndex = 1
        Me.rbBrutPrismatique.TabStop = True
        Me.rbBrutPrismatique.Text = "Brut prismatique"
        Me.rbBrutPrismatique.UseVisualStyleBackColor = True
        '
        'rbBrutCylindrique
        '
        Me.rbBrutCylindrique.AutoSize = True
        Me.rbBrutCylindrique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBrutCylindrique.Location = New System.Drawing.Point(207, 30)
        Me.rbBrutCylindrique.Name = "rbBrutCylindrique"
        Me.rbBrutCylindrique.Size = New System.Drawing.Size(97, 17)
        Me.rbBrutCylindrique.TabIndex = 2
        Me.rbBrutCylindrique.Text = "Brut cylindrique"
        Me.rbBrutCylindrique.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.tbHauteur)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.tbDiametre)
        Me.GroupBox3.Controls.Add(Me.tbOrigineZCylindrique)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.tbOrigineYCylindrique)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.tbOrigineXCylindrique)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 268)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(378, 151)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Définition du Brut cylindrique"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(31, 45)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(163, 35)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Origine du brut au centre du brut et au dessus"
        '
        'tbHauteur
        '
        Me.tbHauteur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbHauteur.Location = New System.Drawing.Point(175, 119)
        Me.tbHauteur.Name = "tbHauteur"
        Me.tbHauteur.Size = New System.Drawing.Size(65, 20)
        Me.tbHauteur.TabIndex = 15
        Me.tbHauteur.Text = "10"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Hauteur du brut suivant Z = "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(19, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Diamètre du brut (plan XY) = "
        '
        'tbDiametre
        '
        Me.tbDiametre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbDiametre.Location = New System.Drawing.Point(175, 94)
        Me.tbDiametre.Name = "tbDiametre"
        Me.tbDiametre.Size = New System.Drawing.Size(65, 20)
        Me.tbDiametre.TabIndex = 14
        Me.tbDiametre.Text = "10"
        '
        'tbOrigineZCylindrique
        '
        Me.tbOrigineZCylindrique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineZCylindrique.Location = New System.Drawing.Point(271, 65)
        Me.tbOrigineZCylindrique.Name = "tbOrigineZCylindrique"
        Me.tbOrigineZCylindrique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineZCylindrique.TabIndex = 13
        Me.tbOrigineZCylindrique.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(244, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Z = "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(245, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Y = "
        '
        'tbOrigineYCylindrique
        '
        Me.tbOrigineYCylindrique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineYCylindrique.Location = New System.Drawing.Point(271, 42)
        Me.tbOrigineYCylindrique.Name = "tbOrigineYCylindrique"
        Me.tbOrigineYCylindrique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineYCylindrique.TabIndex = 12
        Me.tbOrigineYCylindrique.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(245, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "X = "
        '
        'tbOrigineXCylindrique
        '
        Me.tbOrigineXCylindrique.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbOrigineXCylindrique.Location = New System.Drawing.Point(271, 19)
        Me.tbOrigineXCylindrique.Name = "tbOrigineXCylindrique"
        Me.tbOrigineXCylindrique.Size = New System.Drawing.Size(65, 20)
        Me.tbOrigineXCylindrique.TabIndex = 11
        Me.tbOrigineXCylindrique.Text = "0"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(13, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(365, 17)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Indiquer les coordonnées de l'origine du brut :"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(315, 427)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 17
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAnnuler
        '
        Me.btnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnuler.Location = New System.Drawing.Point(225, 427)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btnAnnuler.TabIndex = 16
        Me.btnAnnuler.Text = "Annuler"
        Me.btnAnnuler.UseVisualStyleBackColor = True
        '
        'frmFastBrut
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Wheat
        Me.CancelButton = Me.btnAnnuler
        Me.ClientSize = New System.Drawing.Size(402, 462)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFastBrut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Définir le Brut"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbOrigineZPrismatique As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbOrigineYPrismatique As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbOrigineXPrismatique As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbDimensionZ As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbDimensionY As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbDimensionX As System.Windows.Forms.TextBox
    Friend WithEvents rbOrigineCentre As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrigineCoin As System.Windows.Forms.RadioButton
    Friend WithEvents rbBrutPrismatique As System.Windows.Forms.RadioButton
    Friend WithEvents rbBrutCylindrique As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbHauteur As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbDiametre As System.Windows.Forms.TextBox
    Friend WithEvents tbOrigineZCylindrique As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbOrigineYCylindrique As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbOrigineXCylindrique As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAnnuler As System.Windows.Forms.Button
End Class
