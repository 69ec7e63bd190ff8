''' <summary>
''' Drives the program's checker and the TailleISO generator through their windows and compares the
''' text they produce. Verifier queues an action that reads tbResultat and closes the window with OK
''' before the click opens it, because the Ui timer answers modal windows in queue order. Lignes
''' reduces that report to the comma-joined fault line numbers. Each test runs inside Sur on a
''' window from Demarrer, and Messages, filled by the Ui timer, holds every message box seen so they
''' can be compared.
''' </summary>
Public Class VerifTailleTests

    ''' <summary>Opens Vérifier through the given click and returns the text of its result box.</summary>
    Private Function Verifier(fen As frmFastISO, programme As String, clic As Action) As String
        ' Set only inside the queued action, so it stays Nothing if the window never opens.
        Dim resultat As String = Nothing
        fen.tbProgrammeISO.Text = programme
        Repondre(CType(Sub(f)
                           resultat = Ctl(Of TextBox)(f, "tbResultat").Text
                           Ctl(Of Button)(f, "btnOk").PerformClick()
                       End Sub, Action(Of Form)))
        ' The click blocks until the queued action closes the window with OK, so resultat is
        ' filled when it returns.
        clic()
        Return resultat
    End Function

    ''' <summary>The line numbers of the faults listed, in order.</summary>
    Private Function Lignes(resultat As String) As String
        ' Only lines split on CRLF and starting with "Ligne " count, and the second
        ' space-separated word is the number, so "Ligne 4 : ..." gives "4".
        Return String.Join(",", resultat.Split({vbCrLf}, StringSplitOptions.None).
                           Where(Function(l) l.StartsWith("Ligne ")).Select(Function(l) l.Split(" "c)(1)))
    End Function

    <Fact>
    Public Sub Verify_ListsEachFaultWithItsLine_OrSaysNoneWasFound()
        Sur(Sub()
                Dim fen = Demarrer()
                Dim resultat = Verifier(fen, String.Join(vbCrLf, "%", "G1 X10 Yé5", "G1 X20 (finition", "G2 X30 Y0",
                                                         "G1 G41 D Y10", "G3 X0 Y0 R5 D1 (fin)"),
                                        Sub() fen.mnuOutilsVerifierProgramme.PerformClick())
                Assert.Equal("2,3,4,5", Lignes(resultat))
                Assert.Contains("Ligne 2 : caractère interdit (é) : G1 X10 Yé5", resultat)
                Assert.Contains("Ligne 3 : parenthèse ouverte sans parenthèse fermante : G1 X20 (finition", resultat)
                Assert.Contains("Ligne 4 : interpolation circulaire (G2 ou G3) sans rayon R ni centre I,J : G2 X30 Y0", resultat)
                Assert.Contains("Ligne 5 : correcteur d'outil D sans numéro : G1 G41 D Y10", resultat)

                ' Here the checker is opened by its button, and both a line with D2 and a G2 with
                ' I5 J0 pass.
                resultat = Verifier(fen, "%" & vbCrLf & "G0 X0 Y0 D2" & vbCrLf & "G2 X10 Y0 I5 J0" & vbCrLf,
                                    Sub() fen.btnVérifier.PerformClick())
                Assert.Equal("Aucune erreur n'a été trouvée dans le programme.", resultat)
                Assert.Single(Messages) ' the start's options message
            End Sub)
    End Sub

    <Fact>
    Public Sub Verify_ReadsBlocksAsTheSimulationDoes()
        ' Blocks are read up to their first "(" after leading spaces; arcs are checked on moves
        ' only, through the first G0 to G3 of the block; only the first D is read.
        Sur(Sub()
                Dim fen = Demarrer()
                ' According to the assertions, the D inside a comment, a G2 block with no move,
                ' G20, a bare D after D1 and lower-case words raise no fault, while the tab after
                ' that D and the D followed by X do.
                Dim resultat = Verifier(fen, String.Join(vbCrLf,
                    "G1 X1 (D sans numero)",
                    "  D12 (ok)",
                    "G90 G02 X10 Y0 I5",
                    "G17 G3 X0 Y10 I0 J5",
                    "G20 X1 Y1",
                    "G2 (rayon a venir)",
                    "(a) G1 X1 (b",
                    "G1 X1 D1 D" & vbTab,
                    "G0 X5 DX",
                    "g1 x1 y2 (minuscules)"),
                    Sub() fen.mnuOutilsVerifierProgramme.PerformClick())
                Assert.Equal("3,7,8,9", Lignes(resultat))
                Assert.Contains("Ligne 8 : caractère interdit (" & vbTab & ")", resultat)
                Assert.Contains("Ligne 9 : correcteur", resultat)
            End Sub)
    End Sub

    <Fact>
    Public Sub TailleISO_AppendsOneGapPerTooth_AndRefusesNoTeeth()
        Sur(Sub()
                Dim fen = Demarrer()
                fen.tbProgrammeISO.Text = "%" & vbCrLf
                Repondre(CType(Sub(f)
                                   Ctl(Of TextBox)(f, "tbNombreDents").Text = "4"
                                   Ctl(Of TextBox)(f, "tbModule").Text = "2"
                                   Ctl(Of TextBox)(f, "tbLargeur").Text = "12.5"
                                   Ctl(Of TextBox)(f, "tbXDepart").Text = "-2"
                                   Ctl(Of TextBox)(f, "tbZSecurite").Text = "5"
                                   Ctl(Of Button)(f, "btnGenerer").PerformClick()
                                   Ctl(Of Button)(f, "btnCollerDansFastISO").PerformClick()
                               End Sub, Action(Of Form)))
                fen.mnuOutilsTailleISO.PerformClick()
                ' Four teeth give 360 / 4 = 90° steps; each tooth plunges to Z-4.5 (2.25 × m),
                ' cuts from X-2 to -2 + 12.5 = 10.5, then rises to the safety Z5.
                Dim attendu = "%" & vbCrLf & "(TailleISO : pignon Z = 4, module m = 2)" & vbCrLf
                For Each a In {"0", "90", "180", "270"}
                    attendu &= "G0 A" & a & vbCrLf & "G0 X-2 Z5" & vbCrLf & "G1 Z-4.5" & vbCrLf & "G1 X10.5" & vbCrLf & "G0 Z5" & vbCrLf
                Next
                ' The generated text is appended after the "%" line already in the editor.
                Assert.Equal(attendu, fen.tbProgrammeISO.Text)

                ' Z = 0, then m = 0: a message each and no program; Quitter then leaves the editor as it was.
                Dim genere As String = Nothing
                Repondre(CType(Sub(f)
                                   Ctl(Of TextBox)(f, "tbNombreDents").Text = "0"
                                   ' BeginInvoke posts the click, so the tick running this action
                                   ' returns before the error box opens. A later tick answers that
                                   ' box with the OK queued next, and the TailleISO window is then
                                   ' answered again.
                                   f.BeginInvoke(Sub() Ctl(Of Button)(f, "btnGenerer").PerformClick())
                               End Sub, Action(Of Form)), DialogResult.OK,
                         CType(Sub(f)
                                   Ctl(Of TextBox)(f, "tbNombreDents").Text = "4"
                                   Ctl(Of TextBox)(f, "tbModule").Text = "0"
                                   f.BeginInvoke(Sub() Ctl(Of Button)(f, "btnGenerer").PerformClick())
                               End Sub, Action(Of Form)), DialogResult.OK,
                         CType(Sub(f)
                                   genere = Ctl(Of TextBox)(f, "tbProgrammeTaille").Text
                                   Ctl(Of Button)(f, "btnQuitter").PerformClick()
                               End Sub, Action(Of Form)))
                fen.mnuOutilsTailleISO.PerformClick()
                ' Skip(1) passes over the message recorded before these two.
                Assert.Equal({"Le nombre de dents Z doit être au moins égal à 1.", "Le module m doit être supérieur à 0."}, Messages.Skip(1))
                ' After the two refused generations, the window's program box stays empty.
                Assert.Equal("", genere)
                ' Quitter leaves the editor with the text of the first generation.
                Assert.Equal(attendu, fen.tbProgrammeISO.Text)
            End Sub)
    End Sub

End Class
