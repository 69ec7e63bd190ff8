<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFastSaisieValeur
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
        Me.lblSaisie = New System.Windows.Forms.Label()
        Me.tbSaisie = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblAide = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblSaisie
        '
        Me.lblSaisie.Location = New System.Drawing.Point(12, 9)
        Me.lblSaisie.Name = "lblSaisie"
        Me.lblSaisie.Size = New System.Drawing.Size(300, 90)
        '
        'tbSaisie
        '
        Me.tbSaisie.Location = New System.Drawing.Point(12, 105)
        Me.tbSaisie.Name = "tbSaisie"
        Me.tbSaisie.Size = New System.Drawing.Size(300, 20)
        Me.tbSaisie.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Location = New System.Drawing.Point(237, 135)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'lblAide
        '
        Me.lblAide.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblAide.Location = New System.Drawing.Point(12, 165)
        Me.lblAide.Name = "lblAide"
        Me.lblAide.Size = New System.Drawing.Size(300, 40)
        '
        'frmFastSaisieValeur
        '
        Me.AcceptButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(324, 215)
        Me.Controls.Add(Me.lblSaisie)
        Me.Controls.Add(Me.tbSaisie)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblAide)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFastSaisieValeur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FastISO : saisie de la valeur"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSaisie As System.Windows.Forms.Label
    Friend WithEvents tbSaisie As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblAide As System.Windows.Forms.Label
End Class
