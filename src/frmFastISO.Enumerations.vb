Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#Region "Declaration des enum"
    'enumaration des boutons apparaissant dans la barre d'outils
    'Le nombre alloué est l'index de l'image de la ressource
    Private Enum enumBoutons
        Nouveau = 0
        Ouvrir = 1
        ''' <summary>
        ''' Values skip 2, 4 and 6 because each must match its image's index in the resource, not
        ''' its position in this list. Renumbering a member points it at a different image.
        ''' </summary>
        Enregistrer = 3
        Imprimer = 5
        Couper = 7
        Copier = 8
        Coller = 9
    End Enum
    Private Enum enumZones
        Etat
        Taille
        DateHeure
        DateSysteme
        HeureSysteme
    End Enum
#End Region

#End Region
End Class
