''' <summary>
''' Shows the imported profile and returns the chosen start element and direction through the shared
''' variables sNumElementDepartIGES and sPointDepartIGES.
''' </summary>
Public Class frmIGES

    ''' <summary>
    ''' Scale and origin from the last trace; they stay at their defaults until the profile is
    ''' drawn.
    ''' </summary>
    Public sngDimensionTraceMM As Single
    Public sngDimensionTracePixels As Single
    Public sngEchelle As Single
    Public sngXO As Single = 0
    Public sngYO As Single = 0
    Public g As System.Drawing.Graphics

    Private Sub frmIGES_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' sProfilIGES must be filled before the form is shown.
        rtbProfilIGES.Text = sProfilIGES

    End Sub

    Private Sub btnTracerProfil_Click(sender As Object, e As EventArgs) Handles btnTracerProfil.Click

        Dim i As Integer
        ' Extents start at 0, so the origin always falls inside the drawing and both axes can pass
        ' through it.
        Dim sngXPlusGrand As Single = 0
        Dim sngYPlusGrand As Single = 0
        Dim sngXPlusPetit As Single = 0
        Dim sngYPlusPetit As Single = 0
        Dim sngRayonArcCercle As Single
        Dim sngCercleMinX As Single
        Dim sngCercleMaxX As Single
        Dim sngCercleMinY As Single
        Dim sngCercleMaxY As Single
        Dim sngX As Single
        Dim sngY As Single
        Dim iCompteurCouleurs As Integer = 0
        Dim iEcritureDuDessousDuTrait As Integer = 1
        Dim p = New Pen(Color.Blue, 2)
        Dim SolidBrushColor = New SolidBrush(Color.Black)

        'On efface le tout précédent
        g = Me.pbGraphiqueIGES.CreateGraphics()
        ' CreateGraphics does not persist: a repaint of the picture box erases the trace until the
        ' button is pressed again.
        g.Clear(Color.White)

        'On trouve les objets les plus à gauche, les plus à droite, les plus en haut et les plus en bas.
        'Le code pour le déterminer est iso par rapport à la fonction de renumérotation du prog principal
        'et c'est un peu lourd, alors c'est dupliqué...

        For i = 1 To iNombreElements 'boucle sur les éléments

            ' Columns of sngProfil: 0 is the type (1 segment, 2 arc), 1-2 point A, 3-4 point B,
            ' 5-6 arc centre.
            If sngProfil(i, 1) < sngXPlusPetit Then
                sngXPlusPetit = sngProfil(i, 1)
            ElseIf sngProfil(i, 1) > sngXPlusGrand Then
                sngXPlusGrand = sngProfil(i, 1)
            End If

            If sngProfil(i, 3) < sngXPlusPetit Then
                sngXPlusPetit = sngProfil(i, 3)
            ElseIf sngProfil(i, 3) > sngXPlusGrand Then
                sngXPlusGrand = sngProfil(i, 3)
            End If

            If sngProfil(i, 2) < sngYPlusPetit Then
                sngYPlusPetit = sngProfil(i, 2)
            ElseIf sngProfil(i, 2) > sngYPlusGrand Then
                sngYPlusGrand = sngProfil(i, 2)
            End If

            If sngProfil(i, 4) < sngYPlusPetit Then
                sngYPlusPetit = sngProfil(i, 4)
            ElseIf sngProfil(i, 4) > sngYPlusGrand Then
                sngYPlusGrand = sngProfil(i, 4)
            End If

            'Pour les arcs de cercle on considère un rectangle circonscrit au cercle et délimité par les 
            'axes verticaux et horizontaux du cercle
            If sngProfil(i, 0) = 2 Then

                'Gestion des coordonnées du centre de l'arc de cercle
                If sngProfil(i, 5) < sngXPlusPetit Then
                    sngXPlusPetit = sngProfil(i, 5)
                ElseIf sngProfil(i, 5) > sngXPlusGrand Then
                    sngXPlusGrand = sngProfil(i, 5)
                End If

                If sngProfil(i, 6) < sngYPlusPetit Then
                    sngYPlusPetit = sngProfil(i, 6)
                ElseIf sngProfil(i, 6) > sngYPlusGrand Then
                    sngYPlusGrand = sngProfil(i, 6)
                End If

                'On calcule le rayon entre le centre et le point A
                sngRayonArcCercle = Math.Sqrt((sngProfil(i, 5) - sngProfil(i, 1)) ^ 2 + (sngProfil(i, 6) - sngProfil(i, 2)) ^ 2)

                'On calcule la porté maximale en X et en Y en "posant" un rectangle autour du cercle
                sngCercleMinX = sngProfil(i, 5) - sngRayonArcCercle 'Bord gauche
                sngCercleMaxX = sngProfil(i, 5) + sngRayonArcCercle 'Bord droit
                sngCercleMinY = sngProfil(i, 6) - sngRayonArcCercle          'Bord inférieur
                sngCercleMaxY = sngProfil(i, 6) + sngRayonArcCercle          'Bord supérieur

                'On pose le rectangle...
                If sngCercleMinX < sngXPlusPetit Then
                    sngXPlusPetit = sngCercleMinX
                End If
                If sngCercleMaxX > sngXPlusGrand Then
                    sngXPlusGrand = sngCercleMaxX
                End If

                If sngCercleMinY < sngYPlusPetit Then
                    sngYPlusPetit = sngCercleMinY
                End If
                If sngCercleMaxY > sngYPlusGrand Then
                    sngYPlusGrand = sngCercleMaxY
                End If

            End If

        Next i

        'On recherche la dimension maximale de la pièce à afficher...
        sngDimensionTraceMM = Math.Max(sngXPlusGrand - sngXPlusPetit, sngYPlusGrand - sngYPlusPetit)
        sngDimensionTracePixels = Math.Max(pbGraphiqueIGES.Width, pbGraphiqueIGES.Height) - 40          'On ne veut pas que la figure touche le bord, donc 40 pixels
        ' For example, 480 px gives 440 px; with a 110 mm extent the scale is 4 px per mm.
        ' A profile with no extent (no element) keeps 1 px per mm.
        sngEchelle = If(sngDimensionTraceMM > 0, sngDimensionTracePixels / sngDimensionTraceMM, 1)       'En pixels par mm

        ' 5% of the drawing size, halved, is left as a margin, then the share of the width lying
        ' left of zero. For example, 440 px with X from -10 to 100 gives 11 + 440 * 10 / 110 = 51
        ' px. With no width (every X at 0) that share is 0, and likewise for Y below.
        sngXO = (sngDimensionTracePixels * 0.05) / 2 + If(sngXPlusGrand > sngXPlusPetit, sngDimensionTracePixels * Math.Abs(sngXPlusPetit) / (sngXPlusGrand - sngXPlusPetit), 0)
        ' Screen Y grows downward, so the origin is measured up from the bottom, 20 px lower. For
        ' example, 440 px with Y from -20 to 90 gives 440 - 80 + 20 = 380 px.
        sngYO = sngDimensionTracePixels - If(sngYPlusGrand > sngYPlusPetit, sngDimensionTracePixels * Math.Abs(sngYPlusPetit) / (sngYPlusGrand - sngYPlusPetit), 0) + 20

        'On trace l'axe des X
        TracerSegment(g, PinceauNoirFin, sngXO, sngYO, sngEchelle, sngXPlusPetit, 0, sngXPlusGrand, 0)
        RemplirSecteur_px(g, BrosseNoire, sngXO, sngYO, sngEchelle, sngXPlusGrand, 0, 20, 160, 200)
        TracerTexte(g, "X", PoliceArial9Gras, BrosseRouge, sngXO, sngYO, sngEchelle, sngXPlusGrand - 1, -1, 0, 0)

        'On trace l'axe des Y
        TracerSegment(g, PinceauNoirFin, sngXO, sngYO, sngEchelle, 0, sngYPlusPetit, 0, sngYPlusGrand)
        RemplirSecteur_px(g, BrosseNoire, sngXO, sngYO, sngEchelle, 0, sngYPlusGrand, 20, 250, 290)
        TracerTexte(g, "Y", PoliceArial9Gras, BrosseRouge, sngXO, sngYO, sngEchelle, 1, sngYPlusGrand + 0.5, 0, 0)

        'On trace l'origine
        TracerCercle_px(g, PinceauNoirFin, sngXO, sngYO, sngEchelle, 0, 0, 12)
        RemplirSecteur_px(g, BrosseNoire, sngXO, sngYO, sngEchelle, 0, 0, 12, 0, 90)
        RemplirSecteur_px(g, BrosseNoire, sngXO, sngYO, sngEchelle, 0, 0, 12, 180, 270)


        'TRACE DES ELEMENTS
        iCompteurCouleurs = 0
        For i = 1 To iNombreElements 'boucle sur les éléments

            ' Flips between -1 and 1, starting at -1. Consecutive elements thus shift their A and
            ' B labels to opposite sides by 5, so labels at a shared endpoint do not overlap.
            iEcritureDuDessousDuTrait = -iEcritureDuDessousDuTrait

            'Détermine de façon cyclique la couleur s'y rapportant...
            iCompteurCouleurs = iCompteurCouleurs + 1
            ' The previous element's pen and brush are released before new ones are made.
            p.Dispose()
            SolidBrushColor.Dispose()
            If iCompteurCouleurs = 1 Then
                p = New Pen(Color.Blue, 2)
                SolidBrushColor = New SolidBrush(Color.Blue) 'La police sera de la même couleur générale que l'élément
            ElseIf iCompteurCouleurs = 2 Then
                p = New Pen(Color.Green, 2)
                SolidBrushColor = New SolidBrush(Color.Green)
            ElseIf iCompteurCouleurs = 3 Then
                p = New Pen(Color.DarkMagenta, 2)
                SolidBrushColor = New SolidBrush(Color.DarkMagenta)
            ElseIf iCompteurCouleurs = 4 Then
                p = New Pen(Color.Red, 2)
                SolidBrushColor = New SolidBrush(Color.Red)
            ElseIf iCompteurCouleurs = 5 Then
                p = New Pen(Color.Black, 2)
                SolidBrushColor = New SolidBrush(Color.Black)
                iCompteurCouleurs = 0
            Else
                iCompteurCouleurs = 0
            End If
            'Fin détermination de la couleur...

            'Traçage de l'élément...
            If sngProfil(i, 0) = 1 Then

                TracerSegment(g, p, sngXO, sngYO, sngEchelle, sngProfil(i, 1), sngProfil(i, 2), sngProfil(i, 3), sngProfil(i, 4))

                'Numérote l'axe
                sngX = (sngProfil(i, 1) + sngProfil(i, 3)) / 2
                sngY = (sngProfil(i, 2) + sngProfil(i, 4)) / 2
                ' The element number sits at the midpoint of A and B; for an arc this is the chord
                ' midpoint, not a point on the arc.
                TracerTexte(g, CStr(i), PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngX, sngY, 0, 0)
                TracerTexte(g, "A", PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngProfil(i, 1), sngProfil(i, 2), 5 * iEcritureDuDessousDuTrait, 0)
                TracerTexte(g, "B", PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngProfil(i, 3), sngProfil(i, 4), 5 * iEcritureDuDessousDuTrait, 0)

            ElseIf sngProfil(i, 0) = 2 Then

                TracerArcCercle(g, p, "TRIGO", sngXO, sngYO, sngEchelle, sngProfil(i, 1), sngProfil(i, 2), sngProfil(i, 3), sngProfil(i, 4), sngProfil(i, 5), sngProfil(i, 6), 0, "Elément n°" & CStr(i))

                'Numérote l'axe
                sngX = (sngProfil(i, 1) + sngProfil(i, 3)) / 2
                sngY = (sngProfil(i, 2) + sngProfil(i, 4)) / 2
                TracerTexte(g, CStr(i), PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngX, sngY, 0, 0)
                TracerTexte(g, "A", PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngProfil(i, 1), sngProfil(i, 2), 5 * iEcritureDuDessousDuTrait, 0)
                TracerTexte(g, "B", PoliceArial9Gras, SolidBrushColor, sngXO, sngYO, sngEchelle, sngProfil(i, 3), sngProfil(i, 4), 5 * iEcritureDuDessousDuTrait, 0)

            End If

        Next
        p.Dispose()
        SolidBrushColor.Dispose()
        g.Dispose()


    End Sub

    Private Sub btnCodeISOProfilIGES_Click(sender As Object, e As EventArgs) Handles btnCodeISOProfilIGES.Click

        ' The text is passed on as typed, without a check; the caller must parse it.
        sNumElementDepartIGES = tbNumElement.Text
        sPointDepartIGES = cmbPointAouB.Text

        Me.Close()

    End Sub

    Private Sub btnAnnuler_Click(sender As Object, e As EventArgs) Handles btnAnnuler.Click

        ' Empty strings tell the caller the user cancelled. Closing the window any other way
        ' leaves both values unchanged.
        sNumElementDepartIGES = ""
        sPointDepartIGES = ""

        Me.Close()

    End Sub

End Class
