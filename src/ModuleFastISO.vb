''' <summary>
''' Valeurs partagées par toutes les fenêtres de FastISO (options, machine, simulation, brut,
''' profil IGES, commandes) et primitives de tracé en millimètres.
''' Un point (x ; y) en mm arrive à l'écran en (xo + x * échelle ; yo - y * échelle) : Y vers le haut.
''' </summary>
Module ModuleFastISO

    ' Fins de ligne
    Public sCR As String = Chr(13)
    Public sLF As String = Chr(10)
    Public sCRLF As String = Chr(13) & Chr(10)

    ' Répertoires et machine
    Public sRepertoireInstallation As String = ""
    Public sRepertoireDocuments As String = ""
    Public sFichierMachine As String = ""
    Public sNomMachine As String = ""
    Public sArgumentLigneCommande As String = ""

    ' Options
    Public iPasRenumerotation As Integer = 10
    Public iLargeurEcranISO As Integer = 60
    Public iNumPointDepart As Integer = 1
    Public blnPointsXYZ As Boolean = False
    Public blnNettoyageAuto As Boolean = False
    Public blnForcerMajuscules As Boolean = True
    Public blnInterdireSegmentsNuls As Boolean = False
    Public blnProfilIgesR As Boolean = False
    Public blnIJabsolu As Boolean = False
    ' Caractères conservés par NettoyerCodeISO
    Public sListeCarAutorises As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789 .,;:+-*/=()[]<>%#$@_'!?&"

    ' Simulation
    Public sPlanSimulation As String = "XY"
    Public iZoom As Integer = 100
    Public iPositionZoomHorizontal As Integer = 0
    Public iPositionZoomVertical As Integer = 0
    Public blnTraceGraphique As Boolean = False
    Public sngXDepartSimulation As Single = 0
    Public sngYDepartSimulation As Single = 0
    Public sngZDepartSimulation As Single = 0
    ' Correcteurs d'outils : sngOutils(D, 1) est le rayon du correcteur D (D1 à D99)
    Public sngOutils(99, 1) As Single

    ' Brut
    Public blnBrutPrismatique As Boolean = True
    Public blnBrutCylindrique As Boolean = False
    Public blnOrigineCentre As Boolean = True
    Public blnOrigineCoin As Boolean = False
    Public sngOrigineXPrismatique As Single = 0
    Public sngOrigineYPrismatique As Single = 0
    Public sngOrigineZPrismatique As Single = 0
    Public sngDimensionX As Single = 0
    Public sngDimensionY As Single = 0
    Public sngDimensionZ As Single = 0
    Public sngOrigineXCylindrique As Single = 0
    Public sngOrigineYCylindrique As Single = 0
    Public sngOrigineZCylindrique As Single = 0
    Public sngDiametre As Single = 0
    Public sngHauteur As Single = 0

    ' Profil IGES : éléments numérotés à partir de 1, colonnes 0 à 6
    Public sngProfil(1000, 6) As Single
    Public iNombreElements As Integer = 0
    Public sProfilIGES As String = ""
    Public sNumElementDepartIGES As String = ""
    Public sPointDepartIGES As String = ""

    ' Commandes
    Public sAide As String = ""
    Public sVariable As String = ""
    Public sA As String = ""
    Public sB As String = ""
    Public sC As String = ""
    Public sD As String = ""
    Public sE As String = ""
    Public sF As String = ""

    ' Programmes rendus à l'éditeur
    Public sProgrammeISO As String = ""
    Public sProgrammeGravISO As String = ""
    Public sProgrammeTailleISO As String = ""

    ' Stylos, brosses et police
    Public PinceauNoirFin As New Pen(Color.Black, 1)
    Public PinceauOutilAnime As New Pen(Color.Orange, 1)
    Public PinceauBleuFinPointille As New Pen(Color.Blue, 1)
    Public PinceauBleuGrasPointille As New Pen(Color.Blue, 2)
    Public BrosseNoire As New SolidBrush(Color.Black)
    Public BrosseRouge As New SolidBrush(Color.Red)
    Public BrosseBrut As New SolidBrush(Color.LightGray)
    Public PoliceArial9Gras As New Font("Arial", 9, FontStyle.Bold)

    ''' <summary>Coordonnée écrite dans le programme : 3 décimales, point décimal.</summary>
    Public Function Formatte(ByVal sngValeur As Single) As String
        Return Math.Round(CDec(sngValeur), 3).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Angle en radians (0 à 2π) du point (x ; y) vu du centre (xc ; yc).</summary>
    Public Function Arctan(ByVal sngXC As Single, ByVal sngYC As Single, ByVal sngX As Single, ByVal sngY As Single) As Single
        Dim dAngle As Double = Math.Atan2(sngY - sngYC, sngX - sngXC)
        If dAngle < 0 Then dAngle += 2 * Math.PI
        Return CSng(dAngle)
    End Function

    Public Sub TracerSegment(ByVal g As Graphics, ByVal p As Pen, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        g.DrawLine(p, xo + x1 * ech, yo - y1 * ech, xo + x2 * ech, yo - y2 * ech)
    End Sub

    ''' <summary>Cercle de centre (x ; y) et de rayon r en mm.</summary>
    Public Sub TracerCercle(ByVal g As Graphics, ByVal p As Pen, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal x As Single, ByVal y As Single, ByVal r As Single)
        TracerCercle_px(g, p, xo, yo, ech, x, y, r * ech)
    End Sub

    ''' <summary>Cercle de centre (x ; y) en mm et de rayon r en pixels.</summary>
    Public Sub TracerCercle_px(ByVal g As Graphics, ByVal p As Pen, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal x As Single, ByVal y As Single, ByVal r As Single)
        g.DrawEllipse(p, xo + x * ech - r, yo - y * ech - r, 2 * r, 2 * r)
    End Sub

    ''' <summary>Secteur plein de r pixels, angles en degrés dans le sens trigonométrique.</summary>
    Public Sub RemplirSecteur_px(ByVal g As Graphics, ByVal b As Brush, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal x As Single, ByVal y As Single, ByVal r As Single, ByVal sngAngleDebut As Single, ByVal sngAngleFin As Single)
        g.FillPie(b, xo + x * ech - r, yo - y * ech - r, 2 * r, 2 * r, -sngAngleFin, sngAngleFin - sngAngleDebut)
    End Sub

    Public Sub RemplirRectangle(ByVal g As Graphics, ByVal b As Brush, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal xMin As Single, ByVal yMin As Single, ByVal xMax As Single, ByVal yMax As Single)
        g.FillRectangle(b, xo + xMin * ech, yo - yMax * ech, (xMax - xMin) * ech, (yMax - yMin) * ech)
    End Sub

    ''' <summary>Texte écrit en (x ; y) mm, décalé de (dx ; dy) pixels.</summary>
    Public Sub TracerTexte(ByVal g As Graphics, ByVal sTexte As String, ByVal f As Font, ByVal b As Brush, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single, ByVal x As Single, ByVal y As Single, ByVal dx As Single, ByVal dy As Single)
        g.DrawString(sTexte, f, b, xo + x * ech + dx, yo - y * ech + dy)
    End Sub

    ''' <summary>
    ''' Arc de A à B, "HORAIRE" ou "TRIGO". Avec r = 0 le centre est C ; avec r > 0 le centre se
    ''' déduit de A, B et r (le plus petit arc). Sans arc de rayon r joignant A et B, un message
    ''' nomme sEtiquette et rien n'est tracé.
    ''' </summary>
    Public Sub TracerArcCercle(ByVal g As Graphics, ByVal p As Pen, ByVal sSens As String, ByVal xo As Single, ByVal yo As Single, ByVal ech As Single,
                               ByVal xA As Single, ByVal yA As Single, ByVal xB As Single, ByVal yB As Single, ByVal xC As Single, ByVal yC As Single,
                               ByVal r As Single, ByVal sEtiquette As String)
        Dim dRayon As Double
        If r > 0 Then
            Dim dx As Double = xB - xA, dy As Double = yB - yA
            Dim dCorde As Double = Math.Sqrt(dx * dx + dy * dy)
            If dCorde = 0 Or dCorde > 2 * r * 1.0001 Then
                MessageBox.Show("Aucun arc de rayon " & r & " ne joint le début et la fin de " & sEtiquette & ".", "Simulation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim dH As Double = Math.Sqrt(Math.Max(0, r * r - dCorde * dCorde / 4))
            ' Le centre est à gauche de AB pour le sens trigo, à droite pour l'horaire (plus petit arc)
            Dim dSigne As Double = If(sSens = "TRIGO", 1, -1)
            xC = CSng((xA + xB) / 2 - dSigne * dy / dCorde * dH)
            yC = CSng((yA + yB) / 2 + dSigne * dx / dCorde * dH)
            dRayon = r
        Else
            dRayon = Math.Sqrt((xA - xC) ^ 2 + (yA - yC) ^ 2)
        End If
        If dRayon = 0 Then Exit Sub

        ' Angles écran (Y vers le bas) : l'angle trigonométrique a change de signe
        Dim dDebut As Double = Arctan(xC, yC, xA, yA) * 180 / Math.PI
        Dim dFin As Double = Arctan(xC, yC, xB, yB) * 180 / Math.PI
        Dim dBalayage As Double = dFin - dDebut
        If sSens = "TRIGO" Then
            If dBalayage <= 0 Then dBalayage += 360
        Else
            If dBalayage >= 0 Then dBalayage -= 360
        End If
        Dim dPx As Double = dRayon * ech
        g.DrawArc(p, CSng(xo + xC * ech - dPx), CSng(yo - yC * ech - dPx), CSng(2 * dPx), CSng(2 * dPx), CSng(-dDebut), CSng(-dBalayage))
    End Sub

End Module
