''' <summary>
''' Fenêtre d'erreur de GravIso : Graver y place le nom du fichier police, les messages d'erreur
''' et la ligne fautive suivie d'une règle des colonnes (police à chasse fixe pour qu'elle tombe
''' sous les caractères). Le bouton Ok la ferme (DialogResult.OK).
''' </summary>
Public Class frmGravIsoErreur

End Class
