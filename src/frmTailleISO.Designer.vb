<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTailleISO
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNombreDents = New System.Windows.Forms.Label()
        Me.tbNombreDents = New System.Windows.Forms.TextBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.tbModule = New System.Windows.Forms.TextBox()
        Me.lblLargeur = New System.Windows.Forms.Label()
        Me.tbLargeur = New System.Windows.Forms.TextBox()
        Me.lblXDepart = New System.Windows.Forms.Label()
        Me.tbXDepart = New System.Windows.Forms.TextBox()
        Me.lblZSecurite = New System.Windows.Forms.Label()
        Me.tbZSecurite = New System.Windows.Forms.TextBox()
        Me.btnGenerer = New System.Windows.Forms.Button()
        Me.tbProgrammeTaille = New System.Windows.Forms.TextBox()
        Me.btnCollerDansFastISO = New System.Windows.Forms.Button()
        Me.btnQuitter = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNombreDents
        '
        Me.lblNombreDents.AutoSize = True
        Me.lblNombreDents.Location = New System.Drawing.Point(12, 18)
        Me.lblNombreDents.Name = "lblNombreDents"
        Me.lblNombreDents.Text = "Nombre de dents Z :"
        '
        'tbNombreDents
        '
        Me.tbNombreDents.Location = New System.Drawing.Point(150, 15)
        Me.tbNombreDents.Name = "tbNombreDents"
        Me.tbNombreDents.Size = New System.Drawing.Size(65, 20)
        Me.tbNombreDents.TabIndex = 0
        Me.tbNombreDents.Text = "20"
        '
        'lblModule
        '
        Me.lblModule.AutoSize = True
        Me.lblModule.Location = New System.Drawing.Point(12, 44)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Text = "Module m :"
        '
        'tbModule
        '
        Me.tbModule.Location = New System.Drawing.Point(150, 41)
        Me.tbModule.Name = "tbModule"
        Me.tbModule.Size = New System.Drawing.Size(65, 20)
        Me.tbModule.TabIndex = 1
        Me.tbModule.Text = "1"
        '
        'lblLargeur
        '
        Me.lblLargeur.AutoSize = True
        Me.lblLargeur.Location = New System.Drawing.Point(12, 70)
        Me.lblLargeur.Name = "lblLargeur"
        Me.lblLargeur.Text = "Largeur de denture :"
        '
        'tbLargeur
        '
        Me.tbLargeur.Location = New System.Drawing.Point(150, 67)
        Me.tbLargeur.Name = "tbLargeur"
        Me.tbLargeur.Size = New System.Drawing.Size(65, 20)
        Me.tbLargeur.TabIndex = 2
        Me.tbLargeur.Text = "10"
        '
        'lblXDepart
        '
        Me.lblXDepart.AutoSize = True
        Me.lblXDepart.Location = New System.Drawing.Point(12, 96)
        Me.lblXDepart.Name = "lblXDepart"
        Me.lblXDepart.Text = "X de début de taille :"
        '
        'tbXDepart
        '
        Me.tbXDepart.Location = New System.Drawing.Point(150, 93)
        Me.tbXDepart.Name = "tbXDepart"
        Me.tbXDepart.Size = New System.Drawing.Size(65, 20)
        Me.tbXDepart.TabIndex = 3
        Me.tbXDepart.Text = "0"
        '
        'lblZSecurite
        '
        Me.lblZSecurite.AutoSize = True
        Me.lblZSecurite.Location = New System.Drawing.Point(12, 122)
        Me.lblZSecurite.Name = "lblZSecurite"
        Me.lblZSecurite.Text = "Z de sécurité :"
        '
        'tbZSecurite
        '
        Me.tbZSecurite.Location = New System.Drawing.Point(150, 119)
        Me.tbZSecurite.Name = "tbZSecurite"
        Me.tbZSecurite.Size = New System.Drawing.Size(65, 20)
        Me.tbZSecurite.TabIndex = 4
        Me.tbZSecurite.Text = "5"
        '
        'btnGenerer
        '
        Me.btnGenerer.Location = New System.Drawing.Point(140, 148)
        Me.btnGenerer.Name = "btnGenerer"
        Me.btnGenerer.Size = New System.Drawing.Size(75, 23)
        Me.btnGenerer.TabIndex = 5
        Me.btnGenerer.Text = "Générer"
        Me.btnGenerer.UseVisualStyleBackColor = True
        '
        'tbProgrammeTaille
        '
        Me.tbProgrammeTaille.Location = New System.Drawing.Point(230, 15)
        Me.tbProgrammeTaille.Multiline = True
        Me.tbProgrammeTaille.Name = "tbProgrammeTaille"
        Me.tbProgrammeTaille.ReadOnly = True
        Me.tbProgrammeTaille.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbProgrammeTaille.Size = New System.Drawing.Size(240, 300)
        Me.tbProgrammeTaille.TabIndex = 6
        '
        'btnCollerDansFastISO
        '
        Me.btnCollerDansFastISO.Location = New System.Drawing.Point(12, 248)
        Me.btnCollerDansFastISO.Name = "btnCollerDansFastISO"
        Me.btnCollerDansFastISO.Size = New System.Drawing.Size(100, 44)
        Me.btnCollerDansFastISO.TabIndex = 7
        Me.btnCollerDansFastISO.Text = "Coller dans FastISO"
        Me.btnCollerDansFastISO.UseVisualStyleBackColor = True
        '
        'btnQuitter
        '
        Me.btnQuitter.Location = New System.Drawing.Point(118, 269)
        Me.btnQuitter.Name = "btnQuitter"
        Me.btnQuitter.Size = New System.Drawing.Size(100, 23)
        Me.btnQuitter.TabIndex = 8
        Me.btnQuitter.Text = "Quitter"
        Me.btnQuitter.UseVisualStyleBackColor = True
        '
        'frmTailleISO
        '
        Me.AcceptButton = Me.btnGenerer
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Wheat
        Me.CancelButton = Me.btnQuitter
        Me.ClientSize = New System.Drawing.Size(482, 327)
        Me.Controls.Add(Me.lblNombreDents)
        Me.Controls.Add(Me.tbNombreDents)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.tbModule)
        Me.Controls.Add(Me.lblLargeur)
        Me.Controls.Add(Me.tbLargeur)
        Me.Controls.Add(Me.lblXDepart)
        Me.Controls.Add(Me.tbXDepart)
        Me.Controls.Add(Me.lblZSecurite)
        Me.Controls.Add(Me.tbZSecurite)
        Me.Controls.Add(Me.btnGenerer)
        Me.Controls.Add(Me.tbProgrammeTaille)
        Me.Controls.Add(Me.btnCollerDansFastISO)
        Me.Controls.Add(Me.btnQuitter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTailleISO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TailleISO : taillage de pignons"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNombreDents As System.Windows.Forms.Label
    Friend WithEvents tbNombreDents As System.Windows.Forms.TextBox
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents tbModule As System.Windows.Forms.TextBox
    Friend WithEvents lblLargeur As System.Windows.Forms.Label
    Friend WithEvents tbLargeur As System.Windows.Forms.TextBox
    Friend WithEvents lblXDepart As System.Windows.Forms.Label
    Friend WithEvents tbXDepart As System.Windows.Forms.TextBox
    Friend WithEvents lblZSecurite As System.Windows.Forms.Label
    Friend WithEvents tbZSecurite As System.Windows.Forms.TextBox
    Friend WithEvents btnGenerer As System.Windows.Forms.Button
    Friend WithEvents tbProgrammeTaille As System.Windows.Forms.TextBox
    Friend WithEvents btnCollerDansFastISO As System.Windows.Forms.Button
    Friend WithEvents btnQuitter As System.Windows.Forms.Button
End Class
