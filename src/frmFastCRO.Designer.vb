<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastCRO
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
        Me.dgvCorrecteurs = New System.Windows.Forms.DataGridView()
        Me.colD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRayon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        CType(Me.dgvCorrecteurs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Rayon d'outil (mm) de chaque correcteur :"
        '
        'dgvCorrecteurs
        '
        Me.dgvCorrecteurs.AllowUserToAddRows = False
        Me.dgvCorrecteurs.AllowUserToDeleteRows = False
        Me.dgvCorrecteurs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colD, Me.colRayon})
        Me.dgvCorrecteurs.Location = New System.Drawing.Point(12, 30)
        Me.dgvCorrecteurs.Name = "dgvCorrecteurs"
        Me.dgvCorrecteurs.RowHeadersVisible = False
        Me.dgvCorrecteurs.Size = New System.Drawing.Size(230, 300)
        Me.dgvCorrecteurs.TabIndex = 0
        '
        'colD
        '
        Me.colD.HeaderText = "D"
        Me.colD.Name = "colD"
        Me.colD.ReadOnly = True
        Me.colD.Width = 60
        '
        'colRayon
        '
        Me.colRayon.HeaderText = "Rayon"
        Me.colRayon.Name = "colRayon"
        Me.colRayon.Width = 130
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(86, 340)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'btnAnnuler
        '
        Me.btnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnuler.Location = New System.Drawing.Point(167, 340)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(75, 23)
        Me.btnAnnuler.TabIndex = 2
        Me.btnAnnuler.Text = "Annuler"
        '
        'frmFastCRO
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnAnnuler
        Me.ClientSize = New System.Drawing.Size(254, 375)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvCorrecteurs)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnAnnuler)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFastCRO"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correcteurs d'outils"
        CType(Me.dgvCorrecteurs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvCorrecteurs As System.Windows.Forms.DataGridView
    Friend WithEvents colD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRayon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnAnnuler As System.Windows.Forms.Button
End Class
