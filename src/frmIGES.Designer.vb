<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIGES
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIGES))
        Me.rtbProfilIGES = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbPointAouB = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbNumElement = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCodeISOProfilIGES = New System.Windows.Forms.Button()
        Me.pbGraphiqueIGES = New System.Windows.Forms.PictureBox()
        Me.btnTracerProfil = New System.Windows.Forms.Button()
        Me.btnAnnuler = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbGraphiqueIGES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbProfilIGES
        '
        Me.rtbProfilIGES.BackColor = System.Drawing.Color.LightGray
        Me.rtbProfilIGES.Location = New System.Drawing.Point(8, 28)
        Me.rtbProfilIGES.Name = "rtbProfilIGES"
        Me.rtbProfilIGES.Size = New System.Drawing.Size(541, 613)
        Me.rtbProfilIGES.TabIndex = 6
        Me.rtbProfilIGES.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Profil IGES importé :"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Moccasin
        Me.GroupBox1.Controls.Add(Me.cmbPointAouB)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tbNumElement)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(562, 520)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(510, 92)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Par quel élément doit-on commencer ?"
        '
        'cmbPointAouB
        '
        Me.cmbPointAouB.FormattingEnabled = True
        Me.cmbPointAouB.Items.AddRange(New Object() {"A", "B"})
        Me.cmbPointAouB.Location = New System.Drawing.Point(459, 66)
        Me.cmbPointAouB.Name = "cmbPointAouB"
        Me.cmbPointAouB.Size = New System.Drawing.Size(35, 24)
        Me.cmbPointAouB.TabIndex = 14
        Me.cmbPointAouB.Text = "A"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(290, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(184, 34)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Si c'est de A vers B, sélectionnez A. Si c'est de B vers A, sélectionnez B."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(273, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(205, 20)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Dans quel sens faut-il parcourir le profil ?"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(282, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(170, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Point A ou B de l'élément spécifié :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(19, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Segment ou arc de cercle n°"
        '
        'tbNumElement
        '
        Me.tbNumElement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbNumElement.Location = New System.Drawing.Point(167, 49)
        Me.tbNumElement.Name = "tbNumElement"
        Me.tbNumElement.Size = New System.Drawing.Size(40, 20)
        Me.tbNumElement.TabIndex = 10
        Me.tbNumElement.Text = "1"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(209, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Spécifiez le numéro de l'élément de départ :"
        '
        'btnCodeISOProfilIGES
        '
        Me.btnCodeISOProfilIGES.Location = New System.Drawing.Point(779, 615)
        Me.btnCodeISOProfilIGES.Name = "btnCodeISOProfilIGES"
        Me.btnCodeISOProfilIGES.Size = New System.Drawing.Size(191, 26)
        Me.btnCodeISOProfilIGES.TabIndex = 10
        Me.btnCodeISOProfilIGES.Text = "Générer le code ISO dans FastISO"
        Me.btnCodeISOProfilIGES.UseVisualStyleBackColor = True
        '
        'pbGraphiqueIGES
        '
        Me.pbGraphiqueIGES.BackColor = System.Drawing.Color.White
        Me.pbGraphiqueIGES.Location = New System.Drawing.Point(562, 35)
        Me.pbGraphiqueIGES.Name = "pbGraphiqueIGES"
        Me.pbGraphiqueIGES.Size = New System.Drawing.Size(480, 480)
        Me.pbGraphiqueIGES.TabIndex = 35
        Me.pbGraphiqueIGES.TabStop = False
        '
        'btnTracerProfil
        '
        Me.btnTracerProfil.Location = New System.Drawing.Point(578, 3)
        Me.btnTracerProfil.Name = "btnTracerProfil"
        Me.btnTracerProfil.Size = New System.Drawing.Size(117, 26)
        Me.btnTracerProfil.TabIndex = 36
        Me.btnTracerProfil.Text = "Tracer le profil"
        Me.btnTracerProfil.UseVisualStyleBackColor = True
        '
        'btnAnnuler
        '
        Me.btnAnnuler.Location = New System.Drawing.Point(562, 615)
        Me.btnAnnuler.Name = "btnAnnuler"
        Me.btnAnnuler.Size = New System.Drawing.Size(191, 26)
        Me.btnAnnuler.TabIndex = 37
        Me.btnAnnuler.Text = "Annuler"
        Me.btnAnnuler.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(720, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(335, 26)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "N'oubliez de préciser préalablement dans les options si les arcs de cercle doivent" & _
    " être décrits par R ou par I J."
        '
        'frmIGES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Wheat
        Me.ClientSize = New System.Drawing.Size(1065, 644)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAnnuler)
        Me.Controls.Add(Me.btnTracerProfil)
        Me.Controls.Add(Me.btnCodeISOProfilIGES)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rtbProfilIGES)
        Me.Controls.Add(Me.pbGraphiqueIGES)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmIGES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profil IGES"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbGraphiqueIGES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbProfilIGES As System.Windows.Forms.RichTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbNumElement As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCodeISOProfilIGES As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbPointAouB As System.Windows.Forms.ComboBox
    Friend WithEvents pbGraphiqueIGES As System.Windows.Forms.PictureBox
    Friend WithEvents btnTracerProfil As Button
    Friend WithEvents btnAnnuler As Button
    Friend WithEvents Label3 As Label
End Class
