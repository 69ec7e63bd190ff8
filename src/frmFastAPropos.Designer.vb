<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastAPropos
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
        Me.lblNom = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblRepertoireInstallation = New System.Windows.Forms.Label()
        Me.lblRepertoireDocuments = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNom
        '
        Me.lblNom.AutoSize = True
        Me.lblNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNom.Location = New System.Drawing.Point(12, 12)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Text = "FastISO"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(14, 45)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Text = "FastISO v3.35 version du 01/05/2022"
        '
        'lblRepertoireInstallation
        '
        Me.lblRepertoireInstallation.Location = New System.Drawing.Point(14, 75)
        Me.lblRepertoireInstallation.Name = "lblRepertoireInstallation"
        Me.lblRepertoireInstallation.Size = New System.Drawing.Size(420, 30)
        Me.lblRepertoireInstallation.Text = "Répertoire d'installation :"
        '
        'lblRepertoireDocuments
        '
        Me.lblRepertoireDocuments.Location = New System.Drawing.Point(14, 110)
        Me.lblRepertoireDocuments.Name = "lblRepertoireDocuments"
        Me.lblRepertoireDocuments.Size = New System.Drawing.Size(420, 30)
        Me.lblRepertoireDocuments.Text = "Répertoire des documents :"
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(359, 150)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        '
        'frmFastAPropos
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(446, 185)
        Me.Controls.Add(Me.lblNom)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblRepertoireInstallation)
        Me.Controls.Add(Me.lblRepertoireDocuments)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFastAPropos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "A propos de FastISO"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblRepertoireInstallation As System.Windows.Forms.Label
    Friend WithEvents lblRepertoireDocuments As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
