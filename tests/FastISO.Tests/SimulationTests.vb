''' <summary>
''' Simuler draws into a Bitmap through the window's Public g; pixels are read where the path of a
''' known program must lie, through the scale and origin that TracerGraphique leaves in the window.
''' </summary>
Public Class SimulationTests

    ''' <summary>Runs a body on a fresh main window, putting back the simulation values after.</summary>
    Private Sub Essai(corps As Action(Of frmFastISO))
        ' Tool 1's radius is saved here because several tests set sngOutils(1, 1) = 2. The Finally
        ' puts this saved value back, whereas zoom, plane and view shifts go back to fixed values
        ' (100, "XY", 0, 0), not to what they held before.
        Dim rayon = sngOutils(1, 1)
        Try
            ' Sur runs the body on the shared UI thread and rethrows its failure here, so the
            ' Finally still runs and the next test starts from the same globals.
            Sur(Sub()
                    Dim fen = Demarrer()
                    corps(fen)
                End Sub)
        Finally
            iZoom = 100 : sPlanSimulation = "XY"
            iPositionZoomHorizontal = 0 : iPositionZoomVertical = 0
            sngOutils(1, 1) = rayon
        End Try
    End Sub

    ''' <summary>Types the program, answers Yes to the unsaved warning (then the given messages) and simulates into a new image.</summary>
    Private Function Simuler(fen As frmFastISO, anime As Boolean, lignes() As String, ParamArray messages() As Object) As Bitmap
        ' Lines are joined with CRLF; a caller wanting other line ends passes one string already
        ' joined, as the LF test does.
        fen.tbProgrammeISO.Text = String.Join(vbCrLf, lignes)
        ' A fixed 520 × 520 image; Trace skips any pixel that falls outside it.
        Dim bmp As New Bitmap(520, 520)
        ' Pointing the window's g at this image makes the click below draw into bmp, which is what
        ' the pixel checks then read.
        fen.g = Graphics.FromImage(bmp)
        ' Ui's timer uses answers in queue order, so Yes must be queued before the extra messages:
        ' the unsaved warning is the first modal window to open.
        Repondre(DialogResult.Yes)
        ' An Object() passed to a ParamArray is spread, so each element becomes its own answer for
        ' the modal windows that follow the warning, such as DialogResult.OK for an error message.
        Repondre(messages)
        ' PerformClick returns only after the handler, and any modal window it opens, has
        ' finished, so bmp holds the whole drawing on return.
        If anime Then fen.btnSimulerPasAPas.PerformClick() Else fen.btnSimuler.PerformClick()
        Return bmp
    End Function

    ''' <summary>True when a pixel within 2 px of (x ; y) mm is near that colour.</summary>
    Private Function Trace(fen As frmFastISO, bmp As Bitmap, x As Single, y As Single, c As Color) As Boolean
        ' Millimetres become pixels through the scale and origin read at call time, with y flipped
        ' because image rows grow downward; with sngXO = 100, sngYO = 300 and sngEchelle = 4, (10
        ' ; 5) mm lands on pixel (140 ; 280).
        Dim px = CInt(fen.sngXO + x * fen.sngEchelle), py = CInt(fen.sngYO - y * fen.sngEchelle)
        For a = px - 2 To px + 2
            For b = py - 2 To py + 2
                ' GetPixel throws outside the image, so window positions off its edges are skipped
                ' rather than read.
                If a < 0 Or b < 0 Or a >= bmp.Width Or b >= bmp.Height Then Continue For
                Dim p = bmp.GetPixel(a, b)
                ' The sum of channel differences must stay under 90, and CInt keeps Byte
                ' arithmetic from overflowing on negative differences; for Blue (0, 0, 255), a
                ' pixel (30, 30, 230) gives 85 and matches.
                If Math.Abs(CInt(p.R) - c.R) + Math.Abs(CInt(p.G) - c.G) + Math.Abs(CInt(p.B) - c.B) < 90 Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' Counts pixels whose colour is exactly c, with none of Trace's tolerance.
    ''' </summary>
    Private Function Compte(bmp As Bitmap, c As Color) As Integer
        Dim n = 0
        For a = 0 To bmp.Width - 1
            For b = 0 To bmp.Height - 1
                ' ToArgb compares the colour values alone; Color equality also compares the name,
                ' so a pixel from GetPixel would never equal Color.Blue.
                If bmp.GetPixel(a, b).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub Simulate_DrawsMovesArcsByROrIJIncrementalMovesAndLabels()
        Essai(Sub(fen)
                  Dim bmp = Simuler(fen, False, {"G0 X0 Y0", "G1 X20 Y0 (7", "G3 X30 Y10 I0 J10", "G2 X40 Y20 R10", "G91 G1 X-10 Y5"})
                  ' The first G1 runs from (0 ; 0) to (20 ; 0), and (10 ; 0) is its midpoint.
                  Assert.True(Trace(fen, bmp, 10, 0, Color.Blue))
                  ' G3 round (20 ; 10) from (20 ; 0): the lower right quarter, not its mirror
                  Assert.True(Trace(fen, bmp, 27.07, 2.93, Color.Blue))
                  ' (22.93 ; 7.07) lies on the circle of radius 10 round (30 ; 0), the other arc
                  ' joining the same ends, so it must stay undrawn.
                  Assert.False(Trace(fen, bmp, 22.93, 7.07, Color.Blue))
                  ' G2 R10 from (30 ; 10) to (40 ; 20): the shorter clockwise arc, round (40 ; 10)
                  Assert.True(Trace(fen, bmp, 32.93, 17.07, Color.Blue))
                  ' (37.07 ; 12.93) lies on the circle round (30 ; 20), the other centre 10 mm
                  ' from both ends, so this checks that centre was not chosen.
                  Assert.False(Trace(fen, bmp, 37.07, 12.93, Color.Blue))
                  ' G91: X-10 Y5 from (40 ; 20)
                  Assert.True(Trace(fen, bmp, 35, 22.5, Color.Blue))
                  Assert.True(Trace(fen, bmp, 0, 15, Color.Black))
                  Assert.True(Compte(bmp, Color.DarkMagenta) > 0)
              End Sub)
    End Sub

    <Fact>
    Public Sub Simulate_LfLineEnds_ReadsEachLineWhole()
        Essai(Sub(fen)
                  ' The single element means no CRLF is added, so the text holds LF line ends
                  ' only.
                  Dim bmp = Simuler(fen, False, {String.Join(vbLf, {"N10 G0 X0 Y0", "N20 G1 X30 Y20", "N30 G1 X30 Y0"})})
                  ' (15 ; 10) is the midpoint of the move to (30 ; 20) and (30 ; 10) that of the
                  ' move down to (30 ; 0), so both the second and third blocks must have been
                  ' read.
                  Assert.True(Trace(fen, bmp, 15, 10, Color.Blue))
                  Assert.True(Trace(fen, bmp, 30, 10, Color.Blue))
              End Sub)
    End Sub

    <Fact>
    Public Sub Simulate_ReportsArcErrorsNamingTheBlock()
        Essai(Sub(fen)
                  ' R5 cannot join (0 ; 0) to (20 ; 0) because the ends are 20 mm apart, more than
                  ' the 10 mm diameter; OK answers the error box that follows the unsaved warning.
                  Dim bmp = Simuler(fen, False, {"G0 X0 Y0", "G2 X20 Y0 R5", "G1 X30 Y0"}, DialogResult.OK)
                  Assert.Contains("Aucun arc de rayon 5 ne joint le début et la fin de G2 X20 Y0 R5.", Messages)
                  ' (25 ; 0) lies on the last move whether it starts from (0 ; 0) or (20 ; 0), so
                  ' this shows only that the simulation goes on past the failed arc.
                  Assert.True(Trace(fen, bmp, 25, 0, Color.Blue))
                  Simuler(fen, False, {"G0 X0 Y0", "G3 X20 Y0"}, DialogResult.OK)
                  ' Messages is cleared only when Sur starts, so it still holds the first run's
                  ' text; the predicate looks for the second error among all of them.
                  Assert.Contains(Messages, Function(m) m.Contains("G3 X20 Y0") And m.Contains("sans spécifier de rayon R ou de centre I,J"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Simulate_G41PathIsOffsetByTheToolRadius()
        Essai(Sub(fen)
                  ' Sets the radius the compensated program reads through D1 to 2 mm; Essai
                  ' restores it.
                  sngOutils(1, 1) = 2
                  ' The rectangle runs counter-clockwise from (0 ; 0), so G41 puts the offset path
                  ' inside it.
                  Dim bmp = Simuler(fen, False, {"G0 X-10 Y-10", "G1 G41 D1 X0 Y0", "G1 X30 Y0", "G1 X30 Y20", "G1 X0 Y20", "G1 G40 X-10 Y30"})
                  Assert.True(Trace(fen, bmp, 15, 0, Color.Blue))
                  ' Left of the path: inside the counter-clockwise rectangle, 2 mm from each side
                  Assert.True(Trace(fen, bmp, 15, 2, Color.Green))
                  Assert.True(Trace(fen, bmp, 28, 10, Color.Green))
                  Assert.True(Trace(fen, bmp, 15, 18, Color.Green))
                  ' Points 2 mm outside the bottom and right sides must stay free of green.
                  Assert.False(Trace(fen, bmp, 15, -2, Color.Green))
                  Assert.False(Trace(fen, bmp, 32, 10, Color.Green))
                  ' Arcs whose centres are level: the second arc's offset starts at their junction,
                  ' for an S of two tangent arcs (inside the second) and two concentric halves (outside)
                  bmp = Simuler(fen, False, {"G0 X-10 Y-10", "G1 G41 D1 X-10 Y0", "G2 X10 Y0 I10 J0", "G3 X30 Y0 I10 J0", "G1 G40 X30 Y-10"})
                  Assert.True(Trace(fen, bmp, 20, -8, Color.Green))
                  ' Both arcs are clockwise round (0 ; 0), so both offsets lie outside at radius
                  ' 12; (0 ; 12) is the top of the second one's.
                  bmp = Simuler(fen, False, {"G0 X20 Y-10", "G1 G41 D1 X10 Y0", "G2 X-10 Y0 I-10 J0", "G2 X10 Y0 I10 J0", "G1 G40 X20 Y10"})
                  Assert.True(Trace(fen, bmp, 0, 12, Color.Green))
                  ' A D whose radius is 0 puts the compensated path back on the profile
                  fen.cbTraceOutil.Checked = False
                  bmp = Simuler(fen, False, {"G0 X-10 Y-10", "G1 G41 D1 X0 Y0", "G1 D2 X30 Y0", "G1 X30 Y20", "G1 G40 X20 Y30"})
                  ' (15 ; 2) is where the bottom side's offset would lie if D1's 2 mm still
                  ' applied after D2.
                  Assert.False(Trace(fen, bmp, 15, 2, Color.Green))
              End Sub)
    End Sub

    <Fact>
    Public Sub SimulateAnimated_MovesTheToolAlongThePath()
        Essai(Sub(fen)
                  sngOutils(1, 1) = 2
                  Dim prog = {"G0 X0 Y-5", "G1 G41 D1 X0 Y0", "G1 X10 Y0", "G3 X20 Y10 I0 J10", "G1 X20 Y15", "G1 G40 X25 Y20"}
                  Dim bmp = Simuler(fen, False, prog)
                  ' The plain simulation draws no orange, so any orange later comes from the
                  ' step-by-step run.
                  Assert.Equal(0, Compte(bmp, Color.Orange))
                  bmp = Simuler(fen, True, prog)
                  ' The tool (radius 2) swept along the offset path: y = 2, then the arc of radius 8
                  ' round (10 ; 10)
                  Assert.True(Trace(fen, bmp, 5, 3.5, Color.Orange))
                  Assert.True(Trace(fen, bmp, 5, 0.5, Color.Orange))
                  Assert.False(Trace(fen, bmp, 5, 5, Color.Orange))
                  ' Round (10 ; 10) the swept band runs from radius 6 to 10: (14.95 ; 5.05) is 7
                  ' mm from the centre and inside it, while (12.83 ; 7.17) is only 4 mm away and
                  ' outside.
                  Assert.True(Trace(fen, bmp, 14.95, 5.05, Color.Orange))
                  Assert.False(Trace(fen, bmp, 12.83, 7.17, Color.Orange))
                  ' G42 round the outside corner of two arcs whose offsets do not meet: below B
                  bmp = Simuler(fen, True, {"G0 X-10 Y-8", "G1 G42 D1 X-10 Y0", "G2 X0 Y0 I5 J-2", "G2 X10 Y0 I5 J-2", "G1 G40 X10 Y-8"})
                  Assert.True(Trace(fen, bmp, 0, -4, Color.Orange))
                  Assert.False(Trace(fen, bmp, 0, 4, Color.Orange))
              End Sub)
    End Sub

    <Fact>
    Public Sub DefineStock_DrawsItsOutlineWhenShown()
        Try
            Essai(Sub(fen)
                      fen.tbProgrammeISO.Text = "G0 X0 Y0"
                      ' The answer is queued before the menu click because the click blocks while
                      ' the stock window is open; the action fills that window and closes it with
                      ' OK.
                      Repondre(CType(Sub(f)
                                         Ctl(Of RadioButton)(f, "rbOrigineCoin").Checked = True
                                         Ctl(Of TextBox)(f, "tbOrigineXPrismatique").Text = "-5"
                                         Ctl(Of TextBox)(f, "tbOrigineYPrismatique").Text = "-5"
                                         Ctl(Of TextBox)(f, "tbDimensionX").Text = "40"
                                         Ctl(Of TextBox)(f, "tbDimensionY").Text = "30"
                                         Ctl(Of Button)(f, "btnOk").PerformClick()
                                     End Sub, Action(Of Form)))
                      fen.mnuDefinirLeBrut.PerformClick()
                      fen.cbAfficherLeBrut.Checked = True
                      ' Stock from (-5 ; -5) to (35 ; 25): grey outline, light grey inside
                      Dim bmp = Simuler(fen, False, {"G0 X0 Y0", "G1 X20 Y10"})
                      ' With the corner at (-5 ; -5), a 40 × 30 stock ends at (35 ; 25): (15 ; 25)
                      ' is on the top edge, (35 ; 10) is on the right one and (30 ; 20) is inside.
                      Assert.True(Trace(fen, bmp, 15, 25, Color.Gray))
                      Assert.True(Trace(fen, bmp, 35, 10, Color.Gray))
                      Assert.True(Trace(fen, bmp, 30, 20, Color.LightGray))
                      Repondre(CType(Sub(f)
                                         Ctl(Of RadioButton)(f, "rbBrutCylindrique").Checked = True
                                         Ctl(Of TextBox)(f, "tbDiametre").Text = "50"
                                         Ctl(Of Button)(f, "btnOk").PerformClick()
                                     End Sub, Action(Of Form)))
                      ' The same window is opened here through the button rather than the menu.
                      fen.btnDefinirBrut.PerformClick()
                      bmp = Simuler(fen, False, {"G0 X0 Y0", "G1 X20 Y10"})
                      ' A diameter of 50 gives a circle of radius 25 round (0 ; 0); at 45° its
                      ' points sit at 25 / √2 ≈ 17.68 on each axis.
                      Assert.True(Trace(fen, bmp, 0, 25, Color.Gray))
                      Assert.True(Trace(fen, bmp, -17.68, -17.68, Color.Gray))
                      fen.cbAfficherLeBrut.Checked = False
                      bmp = Simuler(fen, False, {"G0 X0 Y0", "G1 X20 Y10"})
                      ' Hidden stock leaves no pixel of exactly that grey.
                      Assert.Equal(0, Compte(bmp, Color.Gray))
                      ' A fractional value shown, then kept by OK whatever the decimal separator
                      sngHauteur = 2.5
                      ' OK is pressed without editing, so the value must come back from what the
                      ' window showed.
                      Repondre(CType(Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick(), Action(Of Form)))
                      fen.btnDefinirBrut.PerformClick()
                      Assert.Equal(2.5F, sngHauteur)
                  End Sub)
        Finally
            ' These stock globals are shared with other tests, so they are reset even when Essai
            ' rethrows a failure.
            blnBrutPrismatique = True : blnBrutCylindrique = False : blnOrigineCentre = True : blnOrigineCoin = False
            sngOrigineXPrismatique = 0 : sngOrigineYPrismatique = 0 : sngOrigineZPrismatique = 0
            sngDimensionX = 0 : sngDimensionY = 0 : sngDimensionZ = 0
            sngOrigineXCylindrique = 0 : sngOrigineYCylindrique = 0 : sngOrigineZCylindrique = 0
            sngDiametre = 0 : sngHauteur = 0
        End Try
    End Sub

    <Fact>
    Public Sub ZoomAndViewMoves_ScaleAndShiftTheDrawing()
        Essai(Sub(fen)
                  Dim bmp = Simuler(fen, False, {"G0 X0 Y0", "G1 X20 Y10"})
                  ' Baseline scale and origin at zoom 100 after one simulation, against which
                  ' every click below is measured.
                  Dim ech = fen.sngEchelle, xo = fen.sngXO, yo = fen.sngYO
                  fen.btnZoomPlus.PerformClick()
                  Assert.Equal("110", fen.tbZoom.Text)
                  ' Each zoom click moves the zoom by 10 and the scale follows the zoom ratio: 110
                  ' gives 1.1 times the baseline, and two clicks down from there give 90 and 0.9
                  ' times.
                  Assert.Equal(ech * 1.1, fen.sngEchelle, 3)
                  Assert.True(Trace(fen, bmp, 10, 5, Color.Blue))
                  fen.btnZoomMoins.PerformClick()
                  fen.btnZoomMoins.PerformClick()
                  Assert.Equal(ech * 0.9, fen.sngEchelle, 3)
                  fen.tbZoom.Text = "395"
                  ' From 395, one click up gives 400, not 405, and a scale four times the
                  ' baseline.
                  fen.btnZoomPlus.PerformClick()
                  Assert.Equal(400, iZoom)
                  Assert.Equal(ech * 4, fen.sngEchelle, 3)
                  fen.btnZoom100.PerformClick()
                  Assert.Equal(ech, fen.sngEchelle, 3)
                  ' Each pan click shifts the origin by 20 px, with right lowering sngXO and up
                  ' raising sngYO; the centre button puts both back.
                  fen.btnPosZoomDroite.PerformClick()
                  Assert.Equal(xo - 20, fen.sngXO, 3)
                  fen.btnPosZoomGauche.PerformClick()
                  fen.btnPosZoomGauche.PerformClick()
                  Assert.Equal(xo + 20, fen.sngXO, 3)
                  fen.btnPosZoomHaut.PerformClick()
                  Assert.Equal(yo + 20, fen.sngYO, 3)
                  Assert.True(Trace(fen, bmp, 10, 5, Color.Blue))
                  fen.btnPosZoomBas.PerformClick()
                  fen.btnPosZoomBas.PerformClick()
                  Assert.Equal(yo - 20, fen.sngYO, 3)
                  fen.btnPosZoomCentre.PerformClick()
                  Assert.Equal(xo, fen.sngXO, 3)
                  Assert.Equal(yo, fen.sngYO, 3)
              End Sub)
    End Sub

    <Fact>
    Public Sub Planes_FirstMoveStartsFromThePlanesStartPoint()
        Try
            Essai(Sub(fen)
                      sngXDepartSimulation = 10 : sngYDepartSimulation = 40 : sngZDepartSimulation = 5
                      Dim prog = {"N10 G1 X30 Z-2", "N20 G1 X40 Y50", "N30 G1 Z0"}
                      ' From the start point (10 ; 40 ; 5) the first block ends at (30 ; 40 ; -2),
                      ' so its midpoint is (20 ; 40) in XY, (20 ; 1.5) in XZ and (40 ; 1.5) in YZ,
                      ' where Y stays 40.
                      Assert.True(Trace(fen, Simuler(fen, False, prog), 20, 40, Color.Blue))
                      fen.rbXZ.Checked = True
                      Assert.True(Trace(fen, Simuler(fen, False, prog), 20, 1.5, Color.Blue))
                      fen.rbYZ.Checked = True
                      Assert.True(Trace(fen, Simuler(fen, False, prog), 40, 1.5, Color.Blue))
                  End Sub)
        Finally
            sngXDepartSimulation = 0 : sngYDepartSimulation = 0 : sngZDepartSimulation = 0
        End Try
    End Sub

    <Fact>
    Public Sub PlanesAndTraces_ShowTheChosenAxesAndOutlines()
        Essai(Sub(fen)
                  sngOutils(1, 1) = 2
                  ' The midpoint checks below expect the move to start from (0 ; 0 ; 5): (5 ; 10)
                  ' in XY, (5 ; -2.5) in XZ and (10 ; -2.5) in YZ.
                  Dim prog = {"G0 Z5", "G1 D1 X10 Y20 Z-10"}
                  Dim bmp = Simuler(fen, False, prog)
                  Assert.True(Trace(fen, bmp, 5, 10, Color.Blue))
                  ' Tool outline (radius 2) round the end point
                  Assert.True(Trace(fen, bmp, 10, 22, Color.Green))
                  fen.cbTraceOutil.Checked = False
                  bmp = Simuler(fen, False, prog)
                  Assert.False(Trace(fen, bmp, 10, 22, Color.Green))
                  fen.rbXZ.Checked = True
                  ' Changing the plane alone leaves every pixel exactly white before any new
                  ' simulation.
                  Assert.Equal(bmp.Width * bmp.Height, Compte(bmp, Color.White))
                  Assert.False(fen.cbTraceCRO.Checked)
                  bmp = Simuler(fen, False, prog)
                  Assert.True(Trace(fen, bmp, 5, -2.5, Color.Blue))
                  fen.rbYZ.Checked = True
                  bmp = Simuler(fen, False, prog)
                  Assert.True(Trace(fen, bmp, 10, -2.5, Color.Blue))
                  fen.rbXY.Checked = True
                  ' Choosing XY again sets the global plane back to "XY".
                  Assert.Equal("XY", sPlanSimulation)
              End Sub)
    End Sub

End Class
