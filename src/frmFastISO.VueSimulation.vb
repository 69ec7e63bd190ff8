' Animates the simulated tool along straight moves and circular arcs, and handles the simulation
' view's controls for tool tracing, zoom, panning and projection plane. TracerOutilAnime steps
' along a segment or arc about every 0.1 unit. At each step it draws the tool outline through
' TracerCercle on the shared surface g, using the form's origin and scale, then pauses. The zoom
' and pan handlers only change the shared iZoom and offset fields and redraw through
' TracerGraphique(False), and they do nothing until blnTraceGraphique is true. Changing plane
' records it in sPlanSimulation and, once a graphic exists, resets zoom and offsets and clears the
' surface.
Imports System.Threading
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System
Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub TracerOutilAnime(ByVal sTrajectoire As String, ByVal sngX1 As Single, ByVal sngY1 As Single, ByVal sngX2 As Single, ByVal sngY2 As Single, ByVal sngI As Single, ByVal sngJ As Single, ByVal sngRO As Single)
        ' Draws the tool as a circle of radius sngRO at successive points from (sngX1, sngY1) to
        ' (sngX2, sngY2). sTrajectoire chooses a straight line or an arc about the centre (sngI,
        ' sngJ), and any other value only shows an error box.
        Dim i As Integer
        Dim sngX, sngY As Single
        Dim sngDistance As Single
        Dim sngTheta1 As Single, sngTheta2 As Single
        Dim sngRadius As Single
        Dim sngTheta As Single
        Dim sngResolution As Single = 0.1
        Dim iNombrePoints As Integer
        Dim pinceauOutilAfficheTrajectoire As Pen
        Dim iVitesseTraceOutil As Integer

        ' The pause blocks the calling thread once per point, so a 10-unit line (100 points) takes
        ' about 0.4 s.
        iVitesseTraceOutil = 4 'ceci est en millisecondes


        'Affichage de la trajectoire outil
        If cbAfficherLeBrut.Checked = True Then
            pinceauOutilAfficheTrajectoire = New Pen(Color.Red, 1)
        Else
            pinceauOutilAfficheTrajectoire = New Pen(Color.DarkKhaki, 1)
        End If

        'On teste d'abord si la trajectoire reçue demandée est une droite
        If sTrajectoire = "droite" Then
            ' Euclidean length of the move: (0,0) to (3,4) gives 5, which makes 50 points.
            sngDistance = Math.Sqrt((sngX2 - sngX1) ^ 2 + (sngY2 - sngY1) ^ 2)
            ' Assigning the Single to an Integer rounds it: a length of 10 at 0.1 gives 100
            ' points. Anything under 0.05 gives 0, the loop never runs, and the division by
            ' iNombrePoints is never reached.
            iNombrePoints = sngDistance / sngResolution
            ' Starting at 1 skips the start point, and i = iNombrePoints lands exactly on the end
            ' point.
            For i = 1 To iNombrePoints
                ' Linear interpolation between the end points: with 50 points, i = 25 gives (1.5,
                ' 2), the midpoint.
                sngX = sngX1 + (sngX2 - sngX1) / iNombrePoints * i
                sngY = sngY1 + (sngY2 - sngY1) / iNombrePoints * i
                TracerCercle(g, PinceauOutilAnime, sngXO, sngYO, sngEchelle, sngX, sngY, sngRO)

                Threading.Thread.Sleep(iVitesseTraceOutil)
            Next i

            'Maintenant qu'on traite les arcs de cercles, horaires et antitrigo
        ElseIf sTrajectoire = "archoraire" Or sTrajectoire = "arctrigo" Then
            ' The angles are taken about (sngI, sngJ), because the loop below rebuilds each point
            ' from that centre with Cos and Sin.
            sngTheta1 = Arctan(sngI, sngJ, sngX1, sngY1)
            sngTheta2 = Arctan(sngI, sngJ, sngX2, sngY2)
            If sTrajectoire = "archoraire" Then
                ' A clockwise arc sweeps with decreasing angle, so the start angle must be larger.
                ' With a start of 0 and an end of π/2, the start becomes 2π and the sweep is 3π/2.
                If sngTheta1 < sngTheta2 Then sngTheta1 = sngTheta1 + 2 * Math.PI
            ElseIf sTrajectoire = "arctrigo" Then
                ' A counter-clockwise arc needs the end angle above the start. Equal angles get no
                ' adjustment, so the sweep is zero and no point is drawn.
                If sngTheta1 > sngTheta2 Then sngTheta2 = sngTheta2 + 2 * Math.PI
            End If
            ' The radius comes from the start point only, and every drawn point lies on this
            ' circle. The last point matches (sngX2, sngY2) only when the end point is the same
            ' distance from the centre.
            sngRadius = Math.Sqrt((sngX1 - sngI) ^ 2 + (sngY1 - sngJ) ^ 2)
            ' Arc length is radius times swept angle: a radius of 5 and a sweep of π/2 give 7.854,
            ' which rounds to 79 points.
            sngDistance = sngRadius * Math.Abs(sngTheta2 - sngTheta1)
            iNombrePoints = sngDistance / sngResolution
            For i = 1 To iNombrePoints
                ' The angle moves in equal steps from sngTheta1 to sngTheta2, and i =
                ' iNombrePoints lands on the adjusted end angle.
                sngTheta = sngTheta1 + (sngTheta2 - sngTheta1) / iNombrePoints * i
                sngX = sngI + sngRadius * Math.Cos(sngTheta)
                sngY = sngJ + sngRadius * Math.Sin(sngTheta)
                TracerCercle(g, PinceauOutilAnime, sngXO, sngYO, sngEchelle, sngX, sngY, sngRO)
                Threading.Thread.Sleep(iVitesseTraceOutil)
            Next i
        Else
            ' Only the exact strings "droite", "archoraire" and "arctrigo" are handled. Any other
            ' value draws nothing and shows error code E016.
            MessageBox.Show("ERREUR dans FastISO." & ControlChars.Cr & _
                            "La sous-routine TracerOutilAnime() a été appelée" & ControlChars.Cr & _
                            "avec un mauvais paramètre : «" & ChrW(160) & sTrajectoire & " »." & ControlChars.Cr & _
                            "alors que seules les valeurs '" & _
                            "droite' ou 'arctrigo' ou 'archoraire'" & ControlChars.Cr & _
                            "sont autorisées." & ControlChars.Cr & _
                            "Contacter l'auteur pour lui signaler cette erreur. Merci.", _
                            "(Code erreur à communiquer : E016" & ControlChars.Cr & _
                            "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        pinceauOutilAfficheTrajectoire.Dispose()

    End Sub

    Private Sub cbTraceOutil_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTraceOutil.CheckedChanged
        ' Keeps blnTraceOutil equal to the check box state.
        If cbTraceOutil.Checked = True Then
            blnTraceOutil = True
        Else
            blnTraceOutil = False
        End If
    End Sub

    Private Sub cbTraceCRO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTraceCRO.CheckedChanged
        ' Keeps blnTraceCRO equal to the check box state.
        If cbTraceCRO.Checked = True Then blnTraceCRO = True Else blnTraceCRO = False
    End Sub

    Private Sub tbZoom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbZoom.TextChanged
        If blnTraceGraphique = True Then
            ' Val reads the leading number, so "150%" gives 150 and text with no leading digits
            ' gives 0. Unlike the buttons, this path applies no 0 to 400 limit.
            iZoom = Val(tbZoom.Text)
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnZoomPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomPlus.Click
        If blnTraceGraphique = True Then
            ' The zoom steps by 10 and is held at 400 at most.
            iZoom = iZoom + 10
            If iZoom > 400 Then iZoom = 400
            ' When the text actually changes, setting it raises tbZoom_TextChanged, which reparses
            ' it and redraws too. TracerGraphique then runs from both places.
            tbZoom.Text = iZoom
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnZoomMoins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomMoins.Click
        If blnTraceGraphique = True Then
            iZoom = iZoom - 10
            ' The zoom is held at 0 at least.
            If iZoom < 0 Then iZoom = 0
            tbZoom.Text = iZoom
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnZoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom100.Click
        If blnTraceGraphique = True Then
            iZoom = 100
            tbZoom.Text = iZoom
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnPosZoomDroite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosZoomDroite.Click
        If blnTraceGraphique = True Then
            ' The right button decreases the horizontal offset by 20, and the left button
            ' increases it.
            iPositionZoomHorizontal = iPositionZoomHorizontal - 20
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnPosZoomGauche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosZoomGauche.Click
        If blnTraceGraphique = True Then
            iPositionZoomHorizontal = iPositionZoomHorizontal + 20
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnPosZoomHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosZoomHaut.Click
        If blnTraceGraphique = True Then
            ' The up button decreases the vertical offset by 20, and the down button increases it.
            iPositionZoomVertical = iPositionZoomVertical - 20
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnPosZoomBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosZoomBas.Click
        If blnTraceGraphique = True Then
            iPositionZoomVertical = iPositionZoomVertical + 20
            TracerGraphique(False)
        End If
    End Sub

    Private Sub btnPosZoomCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPosZoomCentre.Click
        If blnTraceGraphique = True Then
            iPositionZoomHorizontal = 0
            iPositionZoomVertical = 0
            TracerGraphique(False)
        End If
    End Sub

    Private Sub rbXY_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbXY.CheckedChanged
        ' This handler runs on every change of Checked, including when the button is cleared, and
        ' it does not test Checked before writing the plane.
        sPlanSimulation = "XY"
        If blnTraceGraphique = True Then
            iPositionZoomHorizontal = 0
            iPositionZoomVertical = 0
            iZoom = 100
            g.Clear(Color.White)
        End If
    End Sub

    Private Sub rbXZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbXZ.CheckedChanged
        sPlanSimulation = "XZ"
        ' Tool and path tracing are switched off outside the XY plane. The flags are cleared
        ' directly as well, so they end up false even when a box was already unchecked and its
        ' handler does not fire.
        cbTraceOutil.Checked = False : blnTraceCRO = False
        cbTraceCRO.Checked = False : blnTraceOutil = False

        If blnTraceGraphique = True Then
            iPositionZoomHorizontal = 0
            iPositionZoomVertical = 0
            iZoom = 100
            ' Clears the drawing without redrawing, so the new plane stays blank until something
            ' calls TracerGraphique.
            g.Clear(Color.White)
        End If
    End Sub

    Private Sub rbYZ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbYZ.CheckedChanged
        sPlanSimulation = "YZ"
        cbTraceOutil.Checked = False : blnTraceCRO = False
        cbTraceCRO.Checked = False : blnTraceOutil = False

        If blnTraceGraphique = True Then
            iPositionZoomHorizontal = 0
            iPositionZoomVertical = 0
            iZoom = 100
            g.Clear(Color.White)
        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components container is released only on an explicit Dispose, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form's Dispose still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
