''' <summary>
''' Drives the GravISO engraving tool end to end from the main window's menu, using a small test
''' font written by Police and a queue of answers for each window it opens. GravIso wraps the work
''' on the tool's form so it runs after the timer that found that form has returned, which lets the
''' tool's own file dialog, scale box and message boxes take the answers queued after it. Graver
''' fills every field the same way before clicking Graver, so the tests differ only in text,
''' origin-shift mode, font and the answers given. They cover the three origin-shift modes, the
''' checks made before engraving, a faulty font line reported in the error window, and the shipped
''' Baton font.
''' </summary>
Public Class GravIsoTests

    ''' <summary>Une police d'essai de 4 x 6 unités, intervalle 2 : D avec un arc horaire, C avec un arc trigonométrique.</summary>
    Private Function Police(nom As String, ParamArray lignes() As String) As String
        ' Extra lines go after the two glyphs, so a test can add a faulty glyph without disturbing
        ' D and C.
        Return Programme(nom, {"4", "6", "2", "D X0Y0-X0Y4-X0Y0R2H#", "C X2Y4-X2Y0R2T#"}.Concat(lignes).ToArray())
    End Function

    ''' <summary>
    ''' Travaille la fenêtre GravISO hors du minuteur qui l'a trouvée, pour que ses propres fenêtres
    ''' modales (fichier, échelle, messages) reçoivent les réponses suivantes.
    ''' </summary>
    Private Function GravIso(travail As Action(Of Form)) As Action(Of Form)
        ' BeginInvoke needs a Delegate, and a lambda has no delegate type of its own, hence the
        ' cast to MethodInvoker; the call only queues the work, so the answering code that found
        ' the form returns before any click runs.
        Return Sub(g) g.BeginInvoke(CType(Sub() travail(g), MethodInvoker))
    End Function

    ''' <summary>Répond à la boîte de saisie de l'échelle par cette valeur.</summary>
    Private Function Echelle(valeur As String) As Action(Of Form)
        Return Sub(f)
                   ' First() throws if the box shows no TextBox, so this answer only suits a
                   ' window with at least one text field.
                   f.Controls.OfType(Of TextBox)().First().Text = valeur
                   ' The accept button closes the box with the typed value, as pressing Enter
                   ' would.
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Choisit la police, l'échelle, le texte, l'origine X10 Y20, Z0, profondeur 0.2, remontée 2, puis Graver.</summary>
    Private Sub Graver(f As Form, texte As String, decalage As String)
        ' The font button opens the file dialog and the scale button opens the scale box, so the
        ' font path must be queued before the Echelle answer.
        Ctl(Of Button)(f, "btnChoisirPolice").PerformClick()
        Ctl(Of Button)(f, "btnChangerEchelle").PerformClick()
        Ctl(Of TextBox)(f, "tbTexteAGraver").Text = texte
        Ctl(Of TextBox)(f, "tbX").Text = "10"
        Ctl(Of TextBox)(f, "tbY").Text = "20"
        Ctl(Of TextBox)(f, "tbProfondeurGravure").Text = "0.2"
        Ctl(Of TextBox)(f, "tbZPlanRemontee").Text = "2"
        ' The caller passes the name of the origin-shift radio button to select.
        Ctl(Of RadioButton)(f, decalage).Checked = True
        Ctl(Of Button)(f, "btnGraver").PerformClick()
    End Sub

    <Fact>
    Public Sub GravIso_EngravesTwoLettersWithEachOriginShiftAndPastesThemAtTheEnd()
        Dim chemin = Police("gravure.grv")
        Dim entete = "( GRAVISO )|( TEXTE : DC )|"
        ' Worked example at scale 0.5: the D's X0Y4 becomes Y2. and its R2 becomes R1. In letter
        ' mode each letter gets its own G59, and C sits at X13 = 10 + (4 + 2) × 0.5 with its X2
        ' written as X1. In text mode there is one G59 and C's X2 becomes 1 + 3 = X4. Without a
        ' shift the coordinates are absolute (X14 Y22), and block numbers run by tens. "|" stands
        ' for a line break.
        Dim attendu = {
            entete & "( GRAVURE )|( D )|G59 X10. Y20.|G1 X0. Y0.|G1 Z-0.2|G1 X0. Y2.|G2 X0. Y0. R1.|G1 Z2.|" &
                "( C )|G59 X13. Y20.|G1 X1. Y2.|G1 Z-0.2|G3 X1. Y0. R1.|G1 Z2.|( FIN GRAVURE )|",
            entete & "( DECALAGE D ORIGINE )|G59 X10. Y20.|( GRAVURE )|( D )|G1 X0. Y0.|G1 Z-0.2|G1 X0. Y2.|G2 X0. Y0. R1.|G1 Z2.|" &
                "( C )|G1 X4. Y2.|G1 Z-0.2|G3 X4. Y0. R1.|G1 Z2.|( FIN GRAVURE )|",
            entete & "( POINT D APPROCHE )|N10 G0 X10. Y20. Z100.|N20 G0 Z7.|N30 G1 Z2.|( GRAVURE )|( D )|" &
                "N40 G1 X10. Y20.|N50 G1 Z-0.2|N60 G1 X10. Y22.|N70 G2 X10. Y20. R1.|N80 G1 Z2.|" &
                "( C )|N90 G1 X14. Y22.|N100 G1 Z-0.2|N110 G3 X14. Y20. R1.|N120 G1 Z2.|( FIN GRAVURE )|"}
        ' The index into this array matches the index into attendu; only index 2 also turns on the
        ' approach point and block numbering.
        Dim choix = {"rbDecalageLettre", "rbDecalageTexte", "rbDecalageNon"}
        Sur(Sub()
                Dim fen = Demarrer()
                ' The program is never reset inside the loop, so each pass appends to the previous
                ' ones and the expected text is built up the same way.
                Dim programme = "%" & vbCrLf
                fen.tbProgrammeISO.Text = programme
                For i = 0 To 2
                    Dim mode = choix(i)
                    ' Sans décalage : avec le point d'approche (G0) et les numéros de blocs
                    Dim approche = (i = 2)
                    ' Answers in order: the work on the tool's form, the font path for the file
                    ' dialog, the scale, then OK and Yes for the two messages that follow the
                    ' engraving.
                    Repondre(GravIso(Sub(f)
                                         Ctl(Of CheckBox)(f, "cbPointApproche").Checked = approche
                                         Ctl(Of CheckBox)(f, "cbNumeroterLignes").Checked = approche
                                         Graver(f, "DC", mode)
                                         Ctl(Of Button)(f, "btnCollerDansFastISO").PerformClick()
                                     End Sub), chemin, Echelle("0.5"), DialogResult.OK, DialogResult.Yes)
                    fen.mnuOutilsGravISO.PerformClick()
                    ' Each pass's expected block is appended with "|" turned into CRLF, because
                    ' the paste adds the engraving after whatever the program already holds.
                    programme &= attendu(i).Replace("|", vbCrLf)
                    Assert.Equal(programme, fen.tbProgrammeISO.Text)
                    ' The message before last is read because one more message is shown after the
                    ' engraving report.
                    Assert.Equal("Gravure terminée.", Messages(Messages.Count - 2))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub GravIso_FaultyFontLineOpensTheErrorWindowAndQuitterAsksFirst()
        ' The extra glyph has Z where the second point's Y should be, so the font fails to load
        ' for letter E.
        Dim chemin = Police("fautive.grv", "E X0Y0-X4Z0#")
        Dim nom = "", description = "", localisation = ""
        Sur(Sub()
                Dim fen = Demarrer()
                fen.tbProgrammeISO.Text = "%" & vbCrLf
                ' Answers in order: the work, the font path, the scale, the error window's action,
                ' No to the first Quitter question, then Yes to the second.
                Repondre(GravIso(Sub(f)
                                     Graver(f, "DE", "rbDecalageNon")
                                     Ctl(Of Button)(f, "btnQuitter").PerformClick()
                                     ' Quitter is clicked twice: the first question is answered No
                                     ' and the tool stays open, the second is answered Yes; the
                                     ' count of two asserted below depends on both clicks.
                                     Ctl(Of Button)(f, "btnQuitter").PerformClick()
                                 End Sub), chemin, Echelle("0.5"),
                         CType(Sub(e)
                                   nom = Ctl(Of Label)(e, "lblNomFichierPolice").Text
                                   description = Ctl(Of Label)(e, "lblDescriptionErreur").Text
                                   localisation = Ctl(Of TextBox)(e, "tbLocalisationErreur").Text
                                   Ctl(Of Button)(e, "btnOk").PerformClick()
                               End Sub, Action(Of Form)), DialogResult.No, DialogResult.Yes)
                fen.mnuOutilsGravISO.PerformClick()
                ' Nothing was pasted, so the program still holds only the "%" line.
                Assert.Equal("%" & vbCrLf, fen.tbProgrammeISO.Text)
                Assert.DoesNotContain("Gravure terminée.", Messages)
                Assert.Equal(2, Messages.Where(Function(m) m.StartsWith("Vous allez quitter GravIso")).Count())
            End Sub)
        ' The error window's texts are copied into locals by the answer above and checked here,
        ' once Sur has returned.
        Assert.Equal(chemin, nom)
        ' Character 10 of "E X0Y0-X4Z0#" is the Z: E, space, X, 0, Y, 0, -, X, 4, then Z.
        Assert.StartsWith("Erreur [16] Ligne < E > caractère <10> : Y manquant.", description)
        Dim lignes = localisation.Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal("E X0Y0-X4Z0#", lignes(1))
        Assert.Equal("12345678901234567890123456789012345678901234567890", lignes(3))
        Assert.Equal("         1         2         3         4         5", lignes(4))
    End Sub

    <Fact>
    Public Sub GravIso_AsksForFontScaleAndTextBeforeEngraving()
        ' Answers in click order: OK to the missing-font message, the path for the font dialog, OK
        ' to the missing-scale message, "0" to the scale box, OK to the rejected-value message,
        ' "0.5" to the scale box, OK to the missing-text message, and Yes to quit.
        Dim chemin = Police("police.grv")
        Sur(Sub()
                Dim fen = Demarrer()
                Repondre(GravIso(Sub(f)
                                     Ctl(Of Button)(f, "btnGraver").PerformClick()
                                     Ctl(Of Button)(f, "btnChoisirPolice").PerformClick()
                                     Ctl(Of Button)(f, "btnGraver").PerformClick()
                                     Ctl(Of Button)(f, "btnChangerEchelle").PerformClick()
                                     Ctl(Of Button)(f, "btnChangerEchelle").PerformClick()
                                     Ctl(Of Button)(f, "btnGraver").PerformClick()
                                     Ctl(Of Button)(f, "btnQuitter").PerformClick()
                                 End Sub), DialogResult.OK, chemin, DialogResult.OK, Echelle("0"), DialogResult.OK,
                         Echelle("0.5"), DialogResult.OK, DialogResult.Yes)
                fen.mnuOutilsGravISO.PerformClick()
                ' Skip(1) leaves out the first recorded message, which comes before this sequence.
                Assert.Equal({"Il faut choisir une police !", "Il faut saisir une échelle !",
                              "La valeur saisie n'est pas correcte.", "Il faut saisir un texte à graver !"},
                             Messages.Skip(1).Take(4))
                ' No engraving was pasted, so the program stays empty.
                Assert.Equal("", fen.tbProgrammeISO.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub GravIso_ShippedFontEngravesEveryCharacter()
        ' Thirty-seven characters, including the space, are engraved from the shipped font at
        ' scale 1 with one origin shift per letter.
        Dim texte = "ABCDEFGHIJKLMNOPQRSTUVWXYZ 0123456789"
        Dim caracteres = ""
        Sur(Sub()
                Dim fen = Demarrer()
                Repondre(GravIso(Sub(f)
                                     Graver(f, texte, "rbDecalageLettre")
                                     caracteres = Ctl(Of Label)(f, "lblListeCaracteresDisponibles").Text
                                     Ctl(Of Button)(f, "btnCollerDansFastISO").PerformClick()
                                 End Sub), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Gravure", "Baton.grv"),
                         Echelle("1"), DialogResult.OK, DialogResult.Yes)
                fen.mnuOutilsGravISO.PerformClick()
                Dim prog = fen.tbProgrammeISO.Text
                Assert.Contains("Gravure terminée.", Messages)
                Assert.Contains("(ESPACE)", prog)
                Assert.Contains("G2 X", prog)
                Assert.Contains("G3 X", prog)
                ' The trailing 9 is the 37th character, and its G59 X226. lies 216 = 36 × 6 past
                ' the origin X10.
                Assert.EndsWith("( 9 )" & vbCrLf & "G59 X226. Y20." & vbCrLf & "G1 X0. Y0." & vbCrLf & "G1 Z-0.2" & vbCrLf &
                                "G1 X2. Y0." & vbCrLf & "G3 X4. Y2. R2." & vbCrLf & "G1 X4. Y4." & vbCrLf & "G3 X0. Y4. R2." & vbCrLf &
                                "G3 X2. Y2. R2." & vbCrLf & "G3 X4. Y4. R2." & vbCrLf & "G1 Z2." & vbCrLf & "( FIN GRAVURE )" & vbCrLf, prog)
            End Sub)
        ' The label lists the font's characters with the space first, whereas the text to engrave
        ' has the space between Z and 0.
        Assert.Equal(" ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789", caracteres)
    End Sub

End Class
