<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastOptions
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbPasRenumerotation = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbLargeurEcranISO = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbNumPointDepart = New System.Windows.Forms.TextBox()
        Me.cbPointsXYZ = New System.Windows.Forms.CheckBox()
        Me.cbNettoyageAuto = New System.Windows.Forms.CheckBox()
        Me.cbForcerMajuscules = New System.Windows.Forms.CheckBox()
        Me.cbInterdireSegmentsNuls = New System.Windows.Forms.CheckBox()
        Me.cbProfilIgesR = New System.Windows.Forms.CheckBox()
        Me.cbIJabsolu = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbXDepartSimulation = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbYDepartSimulation = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbZDepartSimulation = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Pas de renumérotation des blocs :"
        '
        'tbPasRenumerotation
        '
        Me.tbPasRenumerotation.Location = New System.Drawing.Point(360, 15)
        Me.tbPasRenumerotation.Name = "tbPasRenumerotation"
        Me.tbPasRenumerotation.Size = New System.Drawing.Size(65, 20)
        Me.tbPasRenumerotation.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Largeur d'écran pour aligner les commentaires (caractères) :"
        '
        'tbLargeurEcranISO
        '
        Me.tbLargeurEcranISO.Location = New System.Drawing.Point(360, 41)
        Me.tbLargeurEcranISO.Name = "tbLargeurEcranISO"
        Me.tbLargeurEcranISO.Size = New System.Drawing.Size(65, 20)
        Me.tbLargeurEcranISO.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Numéro du premier point pour numéroter les points :"
        '
        'tbNumPointDepart
        '
        Me.tbNumPointDepart.Location = New System.Drawing.Point(360, 67)
        Me.tbNumPointDepart.Name = "tbNumPointDepart"
        Me.tbNumPointDepart.Size = New System.Drawing.Size(65, 20)
        Me.tbNumPointDepart.TabIndex = 2
        '
        'cbPointsXYZ
        '
        Me.cbPointsXYZ.AutoSize = True
        Me.cbPointsXYZ.Location = New System.Drawing.Point(12, 97)
        Me.cbPointsXYZ.Name = "cbPointsXYZ"
        Me.cbPointsXYZ.TabIndex = 3
        Me.cbPointsXYZ.Text = "Numéroter aussi les points programmés en Z (fraises de forme)"
        '
        'cbNettoyageAuto
        '
        Me.cbNettoyageAuto.AutoSize = True
        Me.cbNettoyageAuto.Location = New System.Drawing.Point(12, 121)
        Me.cbNettoyageAuto.Name = "cbNettoyageAuto"
        Me.cbNettoyageAuto.TabIndex = 4
        Me.cbNettoyageAuto.Text = "Nettoyer le code ISO à l'ouverture et à l'enregistrement"
        '
        'cbForcerMajuscules
        '
        Me.cbForcerMajuscules.AutoSize = True
        Me.cbForcerMajuscules.Location = New System.Drawing.Point(12, 145)
        Me.cbForcerMajuscules.Name = "cbForcerMajuscules"
        Me.cbForcerMajuscules.TabIndex = 5
        Me.cbForcerMajuscules.Text = "Forcer les majuscules au nettoyage du code ISO (hors commentaires)"
        '
        'cbInterdireSegmentsNuls
        '
        Me.cbInterdireSegmentsNuls.AutoSize = True
        Me.cbInterdireSegmentsNuls.Location = New System.Drawing.Point(12, 169)
        Me.cbInterdireSegmentsNuls.Name = "cbInterdireSegmentsNuls"
        Me.cbInterdireSegmentsNuls.TabIndex = 6
        Me.cbInterdireSegmentsNuls.Text = "Interdire les segments nuls dans la simulation"
        '
        'cbProfilIgesR
        '
        Me.cbProfilIgesR.AutoSize = True
        Me.cbProfilIgesR.Location = New System.Drawing.Point(12, 193)
        Me.cbProfilIgesR.Name = "cbProfilIgesR"
        Me.cbProfilIgesR.TabIndex = 7
        Me.cbProfilIgesR.Text = "Profil IGES : arcs programmés avec leur rayon R (sinon avec I et J)"
        '
        'cbIJabsolu
        '
        Me.cbIJabsolu.AutoSize = True
        Me.cbIJabsolu.Location = New System.Drawing.Point(12, 217)
        Me.cbIJabsolu.Name = "cbIJabsolu"
        Me.cbIJabsolu.TabIndex = 8
        Me.cbIJabsolu.Text = "I et J en coordonnées absolues (sinon relatives au début de l'arc)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "X = "
        '
        'tbXDepartSimulation
        '
        Me.tbXDepartSimulation.Location = New System.Drawing.Point(45, 22)
        Me.tbXDepartSimulation.Name = "tbXDepartSimulation"
        Me.tbXDepartSimulation.Size = New System.Drawing.Size(65, 20)
        Me.tbXDepartSimulation.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(145, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Y = "
        '
        'tbYDepartSimulation
        '
        Me.tbYDepartSimulation.Location = New System.Drawing.Point(175, 22)
        Me.tbYDepartSimulation.Name = "tbYDepartSimulation"
        Me.tbYDepartSimulation.Size = New System.Drawing.Size(65, 20)
        Me.tbYDepartSimulation.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(275, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Z = "
        '
        'tbZDepartSimulation
        '
        Me.tbZDepartSimulation.Location = New System.Drawing.Point(305, 22)
        Me.tbZDepartSimulation.Name = "tbZDepartSimulation"
        Me.tbZDepartSimulation.Size = New System.Drawing.Size(65, 20)
        Me.tbZDepartSimulation.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbXDepartSimulation)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.tbYDepartSimulation)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tbZDepartSimulation)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 247)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(413, 55)
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Point de départ de la simulation"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(269, 312)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "OK"
        '
        'btnAnnuler
        '
        Me.btnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnuler.Location = New System.Drawing.Point(350, 312)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btnAnnuler.TabIndex = 13
        Me.btnAnnuler.Text = "Annuler"
        '
        'frmFastOptions
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnAnnuler
        Me.ClientSize = New System.Drawing.Size(440, 347)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbPasRenumerotation)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tbLargeurEcranISO)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbNumPointDepart)
        Me.Controls.Add(Me.cbPointsXYZ)
        Me.Controls.Add(Me.cbNettoyageAuto)
        Me.Controls.Add(Me.cbForcerMajuscules)
        Me.Controls.Add(Me.cbInterdireSegmentsNuls)
        Me.Controls.Add(Me.cbProfilIgesR)
        Me.Controls.Add(Me.cbIJabsolu)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFastOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPasRenumerotation As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbLargeurEcranISO As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbNumPointDepart As System.Windows.Forms.TextBox
    Friend WithEvents cbPointsXYZ As System.Windows.Forms.CheckBox
    Friend WithEvents cbNettoyageAuto As System.Windows.Forms.CheckBox
    Friend WithEvents cbForcerMajuscules As System.Windows.Forms.CheckBox
    Friend WithEvents cbInterdireSegmentsNuls As System.Windows.Forms.CheckBox
    Friend WithEvents cbProfilIgesR As System.Windows.Forms.CheckBox
    Friend WithEvents cbIJabsolu As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbXDepartSimulation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbYDepartSimulation As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbZDepartSimulation As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAnnuler As System.Windows.Forms.Button
End Class
