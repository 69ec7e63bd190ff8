<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGravIsoErreur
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
        Me.lblNomFichierPolice = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDescriptionErreur = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbLocalisationErreur = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Police de caractères :"
        '
        'lblNomFichierPolice
        '
        Me.lblNomFichierPolice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNomFichierPolice.Location = New System.Drawing.Point(130, 10)
        Me.lblNomFichierPolice.Name = "lblNomFichierPolice"
        Me.lblNomFichierPolice.Size = New System.Drawing.Size(480, 20)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Erreurs relevées :"
        '
        'lblDescriptionErreur
        '
        Me.lblDescriptionErreur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescriptionErreur.Location = New System.Drawing.Point(12, 58)
        Me.lblDescriptionErreur.Name = "lblDescriptionErreur"
        Me.lblDescriptionErreur.Size = New System.Drawing.Size(598, 110)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Ligne de la police en erreur :"
        '
        'tbLocalisationErreur
        '
        Me.tbLocalisationErreur.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbLocalisationErreur.Location = New System.Drawing.Point(12, 196)
        Me.tbLocalisationErreur.Multiline = True
        Me.tbLocalisationErreur.Name = "tbLocalisationErreur"
        Me.tbLocalisationErreur.ReadOnly = True
        Me.tbLocalisationErreur.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbLocalisationErreur.Size = New System.Drawing.Size(598, 110)
        Me.tbLocalisationErreur.TabIndex = 1
        Me.tbLocalisationErreur.WordWrap = False
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(273, 316)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "Ok"
        '
        'frmGravIsoErreur
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(622, 351)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNomFichierPolice)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDescriptionErreur)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbLocalisationErreur)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGravIsoErreur"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "GravIso : erreur dans la police de caractères"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNomFichierPolice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDescriptionErreur As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbLocalisationErreur As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
