Public Class frmFastSaisieValeur
    Inherits System.Windows.Forms.Form
    Friend WithEvents lblSaisie As New Label
    Friend WithEvents tbSaisie As New TextBox
End Class
