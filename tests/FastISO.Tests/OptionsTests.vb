''' <summary>
''' Options, tool correctors, the internal help and the About box.
''' </summary>
Public Class OptionsTests

    Private Shared Function Clic(bouton As String, ParamArray saisies() As String) As Action(Of Form)
        ' saisies: control name, then its text, in pairs
        Return Sub(f)
                   ' Pairs are read two by two; an odd count would make k + 1 run past the end of
                   ' the array.
                   For k = 0 To saisies.Length - 1 Step 2
                       Ctl(Of TextBox)(f, saisies(k)).Text = saisies(k + 1)
                   Next
                   Ctl(Of Button)(f, bouton).PerformClick()
               End Sub
    End Function

    ''' <summary>Runs Simuler (the program unsaved, so its warning is answered Yes) into a bitmap of ours.</summary>
    Private Shared Function Simuler(fen As frmFastISO) As Bitmap
        ' A fixed plane, zoom and position keep the mapping from millimetres to pixels that Trace
        ' relies on.
        sPlanSimulation = "XY" : iZoom = 100 : iPositionZoomHorizontal = 0 : iPositionZoomVertical = 0
        Dim bmp As New Bitmap(fen.pbGraphique.Width, fen.pbGraphique.Height)
        ' The drawing goes into the test's own bitmap so that its pixels can be read back
        ' afterwards.
        fen.g = Graphics.FromImage(bmp)
        Repondre(DialogResult.Yes)
        fen.btnSimuler.PerformClick()
        Return bmp
    End Function

    ''' <summary>True when a pixel of that colour lies within 2 px of the point (x ; y) mm of the drawing.</summary>
    Private Shared Function Trace(fen As frmFastISO, bmp As Bitmap, x As Single, y As Single, c As Color) As Boolean
        ' Millimetres map to pixels through the origin and scale, with Y reversed because pixel
        ' rows grow downward; with scale 2 and origin (100 ; 300), the point (20 ; 40) lands on
        ' pixel (140 ; 220).
        Dim px = CInt(fen.sngXO + x * fen.sngEchelle), py = CInt(fen.sngYO - y * fen.sngEchelle)
        ' The 5 × 5 search absorbs rounding; GetPixel throws if the window reaches outside the
        ' bitmap, so the point must lie at least 2 px inside it.
        For i = -2 To 2
            For j = -2 To 2
                If bmp.GetPixel(px + i, py + j).ToArgb() = c.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub Options_SetRenumberingStepAndSimulationStart_AnnulerLeavesThem()
        ' The global settings changed here are saved first and restored in the Finally below.
        Dim pas = iPasRenumerotation, x = sngXDepartSimulation, y = sngYDepartSimulation, z = sngZDepartSimulation
        Sur(Sub()
                Dim fen = Demarrer()
                Try
                    ' With a step of 5, blocks N10 and N20 become N5 and N10.
                    Dim renumerote = "N5 G1 X40 Y40" & vbCrLf & "N10 G1 X40 Y0"
                    fen.tbProgrammeISO.Text = "N10 G1 X40 Y40" & vbCrLf & "N20 G1 X40 Y0"
                    Repondre(Clic("btnOk", "tbPasRenumerotation", "5", "tbXDepartSimulation", "0", "tbYDepartSimulation", "40"))
                    fen.mnuOutilsOptions.PerformClick()
                    Repondre(DialogResult.Yes)
                    fen.mnuOutilsRenumeroterBlocs.PerformClick()
                    Assert.Equal(renumerote, fen.tbProgrammeISO.Text)
                    Assert.Contains("par pas de 5 ", Messages.Last())
                    ' From (0 ; 40) the first block is horizontal; from (0 ; 0) it would be the diagonal.
                    Dim bmp = Simuler(fen)
                    ' From the start (0 ; 40), G1 X40 Y40 is a horizontal line through (20 ; 40);
                    ' from (0 ; 0) it would have been the diagonal through (20 ; 20).
                    Assert.True(Trace(fen, bmp, 20, 40, Color.Blue))
                    Assert.False(Trace(fen, bmp, 20, 20, Color.Blue))

                    ' Opened this time from the toolbar button and closed with Annuler, so the
                    ' step stays 5 and the start stays (0 ; 40), as the unchanged text and trace
                    ' below show.
                    Repondre(Clic("btnAnnuler", "tbPasRenumerotation", "100", "tbXDepartSimulation", "40", "tbYDepartSimulation", "0"))
                    fen.btnOptions.PerformClick()
                    Repondre(DialogResult.Yes)
                    fen.mnuOutilsRenumeroterBlocs.PerformClick()
                    Assert.Equal(renumerote, fen.tbProgrammeISO.Text)
                    bmp = Simuler(fen)
                    Assert.True(Trace(fen, bmp, 20, 40, Color.Blue))
                Finally
                    iPasRenumerotation = pas : sngXDepartSimulation = x : sngYDepartSimulation = y : sngZDepartSimulation = z
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Options_ShowsEveryOptionAndOkWritesEachBackToItsOwn()
        Dim avant = {iPasRenumerotation, iLargeurEcranISO, iNumPointDepart}
        Dim drapeaux = {blnPointsXYZ, blnNettoyageAuto, blnForcerMajuscules, blnInterdireSegmentsNuls, blnProfilIgesR, blnIJabsolu}
        Dim depart = {sngXDepartSimulation, sngYDepartSimulation, sngZDepartSimulation}
        Dim cases = {"cbPointsXYZ", "cbNettoyageAuto", "cbForcerMajuscules", "cbInterdireSegmentsNuls", "cbProfilIgesR", "cbIJabsolu"}
        Dim vu As New List(Of String)
        Sur(Sub()
                Dim fen = Demarrer()
                Try
                    iPasRenumerotation = 7 : iLargeurEcranISO = 44 : iNumPointDepart = 3
                    blnPointsXYZ = True : blnNettoyageAuto = False : blnForcerMajuscules = True
                    blnInterdireSegmentsNuls = False : blnProfilIgesR = True : blnIJabsolu = False
                    sngXDepartSimulation = 2.5 : sngYDepartSimulation = -1.5 : sngZDepartSimulation = 12.25
                    Repondre(CType(Sub(f)
                                       ' Text fields are read in this order and checkboxes in the
                                       ' order of cases, which gives the order of the expected
                                       ' list.
                                       For Each n In {"tbPasRenumerotation", "tbLargeurEcranISO", "tbNumPointDepart", "tbXDepartSimulation", "tbYDepartSimulation", "tbZDepartSimulation"}
                                           vu.Add(Ctl(Of TextBox)(f, n).Text)
                                       Next
                                       For Each n In cases
                                           vu.Add(CStr(Ctl(Of CheckBox)(f, n).Checked))
                                           ' Every checkbox is inverted, so OK must write each one
                                           ' back to its own setting for the flags to come out
                                           ' inverted.
                                           Ctl(Of CheckBox)(f, n).Checked = Not Ctl(Of CheckBox)(f, n).Checked
                                       Next
                                       Ctl(Of Button)(f, "btnOk").PerformClick()
                                   End Sub, Action(Of Form)))
                    fen.mnuOutilsOptions.PerformClick()
                    Assert.Equal({"7", "44", "3", "2.5", "-1.5", "12.25", "True", "False", "True", "False", "True", "False"}, vu)
                    Assert.Equal({7, 44, 3}, {iPasRenumerotation, iLargeurEcranISO, iNumPointDepart})
                    Assert.Equal({2.5F, -1.5F, 12.25F}, {sngXDepartSimulation, sngYDepartSimulation, sngZDepartSimulation})
                    Assert.Equal({False, True, False, True, False, True}, {blnPointsXYZ, blnNettoyageAuto, blnForcerMajuscules, blnInterdireSegmentsNuls, blnProfilIgesR, blnIJabsolu})
                Finally
                    iPasRenumerotation = avant(0) : iLargeurEcranISO = avant(1) : iNumPointDepart = avant(2)
                    blnPointsXYZ = drapeaux(0) : blnNettoyageAuto = drapeaux(1) : blnForcerMajuscules = drapeaux(2)
                    blnInterdireSegmentsNuls = drapeaux(3) : blnProfilIgesR = drapeaux(4) : blnIJabsolu = drapeaux(5)
                    sngXDepartSimulation = depart(0) : sngYDepartSimulation = depart(1) : sngZDepartSimulation = depart(2)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Correcteurs_D1RadiusMovesTheG41Path_AnnulerLeavesIt()
        Dim r = sngOutils(1, 1), x = sngXDepartSimulation, y = sngYDepartSimulation
        Dim affiche As New List(Of String)
        Dim saisir = Function(bouton As String, rayon As String) CType(Sub(f)
                                                                            Dim dgv = Ctl(Of DataGridView)(f, "dgvCorrecteurs")
                                                                            affiche.Add(dgv.Rows(0).Cells(0).Value & "=" & dgv.Rows(0).Cells(1).Value)
                                                                            dgv.Rows(0).Cells(1).Value = rayon
                                                                            Ctl(Of Button)(f, bouton).PerformClick()
                                                                        End Sub, Action(Of Form))
        Sur(Sub()
                Dim fen = Demarrer()
                Try
                    sngOutils(1, 1) = 0 : sngXDepartSimulation = 0 : sngYDepartSimulation = 0
                    ' G41 on (10 ; 0)-(40 ; 0): the tool centre runs at Y = the D1 radius
                    fen.tbProgrammeISO.Text = "G1 G41 D1 X10 Y0" & vbCrLf & "G1 X40 Y0" & vbCrLf & "G1 X40 Y40" & vbCrLf & "G1 G40 X50 Y50"
                    Repondre(saisir("btnOk", "5"))
                    fen.mnuOutilsCorrecteurs.PerformClick()
                    Dim bmp = Simuler(fen)
                    ' A radius of 5 puts the green trace through (25 ; 5), and nothing green is
                    ' found at Y10.
                    Assert.True(Trace(fen, bmp, 25, 5, Color.Green))
                    Assert.False(Trace(fen, bmp, 25, 10, Color.Green))

                    Repondre(saisir("btnOk", "10"))
                    fen.btnCorrecteursOutils.PerformClick()
                    bmp = Simuler(fen)
                    Assert.True(Trace(fen, bmp, 25, 10, Color.Green))
                    Assert.False(Trace(fen, bmp, 25, 5, Color.Green))

                    ' Annuler discards the radius 2 typed into the grid, so D1 keeps 10.
                    Repondre(saisir("btnAnnuler", "2"))
                    fen.mnuOutilsCorrecteurs.PerformClick()
                    Assert.Equal(10, sngOutils(1, 1))
                    ' Each time the window opens it shows the radius as left by the previous step:
                    ' 0, then 5, then 10.
                    Assert.Equal({"D1=0", "D1=5", "D1=10"}, affiche)
                    Assert.DoesNotContain(Messages, Function(m) m.StartsWith("ERREUR"))
                Finally
                    sngOutils(1, 1) = r : sngXDepartSimulation = x : sngYDepartSimulation = y
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub AideInterne_ShowsTheInstalledPage_QuitterAideHidesIt()
        Sur(Sub()
                Dim fen = Demarrer()
                ' Mono's WebBrowser (no engine) keeps no Url: the page is checked where Aide points it
                Dim page = sRepertoireInstallation & "Aide/fastiso.htm"
                Assert.Contains("Simuler", File.ReadAllText(page))
                fen.mnuAideInterne.PerformClick()
                Assert.True(fen.wbAide.Visible And fen.btnQuitterAide.Visible)
                fen.btnQuitterAide.PerformClick()
                Assert.False(fen.wbAide.Visible Or fen.btnQuitterAide.Visible)
                ' The toolbar's help item brings the page back after Quitter Aide hid it.
                fen.tslAide.PerformClick()
                Assert.True(fen.wbAide.Visible And fen.btnQuitterAide.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub APropos_ShowsVersionAndFolders_AtStartAndFromTheMenu()
        Sur(Sub()
                ' Called for the setup it does before the test; this window is not used.
                Demarrer() ' prépare le registre des essais
                Dim textes As New List(Of String)
                Dim lire = CType(Sub(f)
                                     textes.Add(String.Join(" | ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                     Ctl(Of Button)(f, "btnOk").PerformClick()
                                 End Sub, Action(Of Form))
                ' The start as Demarrer makes it, the About box read instead of answered OK
                sNomMachine = "Fraiseuse 3 axes" : sFichierMachine = ""
                ' Answers for the windows that a new frmFastISO shows at start, with the About box
                ' read by lire instead of being closed straight away.
                Repondre(lire, CType(Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick(), Action(Of Form)), DialogResult.OK)
                Dim fen As New frmFastISO
                fen.Show()
                Repondre(lire)
                fen.mnuAideAPropos.PerformClick()
                ' One text comes from the About box shown at start and one from the menu.
                Assert.Equal(2, textes.Count)
                For Each t In textes
                    ' Each text must carry the version line and the installation and documents
                    ' folders.
                    Assert.Contains("FastISO v3.35 version du 01/05/2022", t)
                    Assert.Contains("installation : " & sRepertoireInstallation, t)
                    Assert.Contains("documents : " & sRepertoireDocuments, t)
                Next
            End Sub)
    End Sub

End Class
