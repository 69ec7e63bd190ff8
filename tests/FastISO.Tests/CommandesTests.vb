''' <summary>
''' Drives the main window's command lists as a user would. Each test starts a window with Demarrer,
''' sets up the answers for the dialogs that the next step opens, selects an entry with Choisir, and
''' then checks the ISO text inserted, the questions asked and the messages shown. Entries that have
''' sub-entries fill the next list, down to four levels, and the other entries insert their block.
''' Saisir records each question and help text into Questions and Aides, so Questions(2) is the
''' third value asked in that test.
''' </summary>
Public Class CommandesTests

    ''' <summary>
    ''' These are instance fields, and xUnit builds a new instance of the class for each test, so
    ''' both lists start empty in every test.
    ''' </summary>
    Private ReadOnly Questions As New List(Of String)
    Private ReadOnly Aides As New List(Of String)

    ''' <summary>Answers the value dialog with this text, keeping its question in Questions.</summary>
    Private Function Saisir(valeur As String) As Action(Of Form)
        ' The returned action runs on the value dialog while it is shown. It reads both labels
        ' before typing, so a question is recorded even when its answer is then refused and the
        ' dialog comes back.
        Return Sub(f)
                   Questions.Add(Ctl(Of Label)(f, "lblSaisie").Text)
                   Aides.Add(Ctl(Of Label)(f, "lblAide").Text)
                   Ctl(Of TextBox)(f, "tbSaisie").Text = valeur
                   ' The click on OK is what hands the typed text to the window as the answer.
                   Ctl(Of Button)(f, "btnOk").PerformClick()
               End Sub
    End Function

    Private Sub Choisir(lb As ListBox, commande As String)
        ' Setting SelectedIndex raises SelectedIndexChanged as a user's click would, and that
        ' event is what makes the window act. IndexOf gives -1 for a missing entry, which only
        ' clears the selection; the assertions that follow then fail.
        lb.SelectedIndex = lb.Items.IndexOf(commande)
    End Sub

    <Fact>
    Public Sub ChangeMachine_ReloadsNameAndLists_AndACommandWithoutBlockSaysSo()
        ' The file sits in the Machines folder next to the test binaries, where the machine dialog
        ' finds it by the name Essai tour. The finally block deletes it again.
        Dim fichier = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Machines", "Essai tour.FMC")
        ' Only Essai, Macro, Mot, Ligne and Sans bloc are expected in the first list, so the other
        ' lines are not top-level entries. The block of Macro holds a single #, the block of Mot
        ' starts with the question X#/Cote X#, and Sans bloc has no block line.
        File.WriteAllText(fichier, "' Machine d'essai" & vbLf & "Essai" & vbLf & "|Sous-commande" & vbLf & "||||N G4 F1" & vbLf & "Macro" & vbLf &
                          "||||N G65 P#1" & vbLf & "Mot" & vbLf & "||||X#/Cote X# Y5" & vbLf & "Ligne" & vbLf & "||||N G1" & vbLf & "Sans bloc" & vbLf)
        Try
            Sur(Sub()
                    Dim fen = Demarrer()
                    ' A second-level list is opened first, so the checks below show that changing
                    ' machine returns to the first list and hides the second list and the back
                    ' button.
                    Choisir(fen.lbListeCommandes1, "Outil")
                    Repondre(CType(Sub(f)
                                       Ctl(Of ListBox)(f, "lbMachines").SelectedItem = "Essai tour"
                                       Ctl(Of Button)(f, "btnOk").PerformClick()
                                   End Sub, Action(Of Form)))
                    ' Changing machine goes through the dialog answered just above, then reloads
                    ' the machine name and the command lists.
                    fen.mnuFichierChangerMachine.PerformClick()
                    Assert.Equal("Essai tour", fen.lblMachine.Text)
                    Assert.Equal({"Essai", "Macro", "Mot", "Ligne", "Sans bloc"}, fen.lbListeCommandes1.Items.Cast(Of String))
                    Assert.True(fen.lbListeCommandes1.Visible)
                    Assert.False(fen.lbListeCommandes2.Visible)
                    Assert.False(fen.btnRemonter.Visible)
                    ' Messages is cleared so that the next assertion sees only the message about
                    ' the missing block.
                    Messages.Clear()
                    Repondre(DialogResult.OK)
                    Choisir(fen.lbListeCommandes1, "Sans bloc")
                    Assert.Equal({"Pas de bloc ISO pour cette commande !"}, Messages)
                    Assert.Equal("", fen.tbProgrammeISO.Text)
                    ' A # without its partner is reported once and nothing is inserted
                    Repondre(DialogResult.OK)
                    ' Macro's block N G65 P#1 has one # where two are needed, so the window
                    ' reports it and leaves the program empty.
                    Choisir(fen.lbListeCommandes1, "Macro")
                    Assert.StartsWith("Il doit y avoir deux # dans la ligne <N G65 P#1>", Messages.Last())
                    Assert.Equal("", fen.tbProgrammeISO.Text)
                    ' "/" to a question in the block's first word drops that word
                    Repondre(Saisir("/"))
                    Choisir(fen.lbListeCommandes1, "Mot")
                    Assert.Equal(" Y5", fen.tbProgrammeISO.Text)
                    ' A block whose only word repeats the last G1 keeps its number alone
                    fen.tbProgrammeISO.Text = "N10 G1 X5"
                    Choisir(fen.lbListeCommandes1, "Ligne")
                    Assert.Equal("N10 G1 X5" & vbCrLf & "N20   ", fen.tbProgrammeISO.Text)
                End Sub)
        Finally
            File.Delete(fichier)
        End Try
    End Sub

    <Fact>
    Public Sub CommandLists_GoDownFourLevelsAndBackUp()
        Sur(Sub()
                Dim fen = Demarrer()
                Choisir(fen.lbListeCommandes1, "Outil")
                Assert.Equal({"Changement d'outil", "Broche"}, fen.lbListeCommandes2.Items.Cast(Of String))
                Choisir(fen.lbListeCommandes2, "Broche")
                Assert.Equal({"Rotation", "Arrêt de la broche"}, fen.lbListeCommandes3.Items.Cast(Of String))
                Choisir(fen.lbListeCommandes3, "Rotation")
                Assert.Equal({"Sens horaire", "Sens anti-horaire"}, fen.lbListeCommandes4.Items.Cast(Of String))
                Assert.Equal("Rotation", fen.lblTitreListe.Text)
                ' At level 4 the level-3 list is hidden, and the title is the name of the entry
                ' chosen at level 3.
                Assert.True(fen.lbListeCommandes4.Visible And fen.btnRemonter.Visible And fen.btnAnnuler.Visible)
                Assert.False(fen.lbListeCommandes3.Visible)
                ' Back moves up one level and shows that level's list again with its own title.
                fen.btnRemonter.PerformClick()
                Assert.True(fen.lbListeCommandes3.Visible)
                Assert.False(fen.lbListeCommandes4.Visible)
                Assert.Equal("Broche", fen.lblTitreListe.Text)
                ' Cancel goes straight from level 3 to the first list and hides both buttons.
                fen.btnAnnuler.PerformClick()
                Assert.True(fen.lbListeCommandes1.Visible)
                Assert.False(fen.lbListeCommandes3.Visible Or fen.btnRemonter.Visible Or fen.btnAnnuler.Visible)
                Assert.Equal("Choix d'une commande", fen.lblTitreListe.Text)
                Choisir(fen.lbListeCommandes1, "Arrosage")
                Assert.True(fen.lbListeCommandes2.Visible)
                ' From level 2, Back also ends at the first list and hides the buttons, as Cancel
                ' does.
                fen.btnRemonter.PerformClick()
                Assert.True(fen.lbListeCommandes1.Visible)
                Assert.False(fen.lbListeCommandes2.Visible Or fen.btnRemonter.Visible Or fen.btnAnnuler.Visible)
                Assert.Equal("Choix d'une commande", fen.lblTitreListe.Text)
                ' A leaf at level 4, then at level 3, inserts its block and leaves its list shown
                Choisir(fen.lbListeCommandes1, "Outil")
                Choisir(fen.lbListeCommandes2, "Broche")
                Choisir(fen.lbListeCommandes3, "Rotation")
                ' The block of Sens horaire asks for the spindle speed, so the answer 1000 is set
                ' up before the leaf is chosen.
                Repondre(Saisir("1000"))
                Choisir(fen.lbListeCommandes4, "Sens horaire")
                Assert.True(fen.lbListeCommandes4.Visible)
                fen.btnRemonter.PerformClick()
                Choisir(fen.lbListeCommandes3, "Arrêt de la broche")
                Assert.True(fen.lbListeCommandes3.Visible)
                ' An empty program starts at N10. The block added after it gets N20, a step of 10.
                Assert.Equal("N10 S1000 M3" & vbCrLf & "N20 M5", fen.tbProgrammeISO.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub InsertingBlocks_NumbersAsksAndSubstitutes()
        ' The file jumps from N10 to N40, which leaves room for a block inserted after N10 to take
        ' N20 without renumbering N40.
        Dim chemin = Programme("n40.cn", "%", "N10 G90", "N40 S1000 M3")
        Sur(Sub()
                Dim fen = Demarrer()
                Repondre(chemin)
                fen.mnuFichierOuvrir.PerformClick()
                Messages.Clear()
                ' Out of range: refused with its message, asked again showing the refused value
                Dim relu As String = Nothing
                ' One question takes three answers: 150, then OK on the refusal message, then the
                ' second showing of the dialog. On that second showing relu captures the text
                ' still selected from the refused try, before 25 is typed.
                Repondre(Saisir("150"), DialogResult.OK,
                         CType(Sub(f)
                                   relu = Ctl(Of TextBox)(f, "tbSaisie").SelectedText
                                   Saisir("25")(f)
                               End Sub, Action(Of Form)))
                Choisir(fen.lbListeCommandes1, "Plan de dégagement")
                Assert.Equal({"Valeur incorrecte."}, Messages)
                Assert.Equal("150", relu)
                ' The question gives the prompt with its unit and, on a second line, the allowed
                ' range 0 to 100, which 150 is outside.
                Assert.Equal("Plan de dégagement (mm)" & vbCrLf & "( 0 <= valeur <= 100 )", Questions(0))
                ' Distinct leaves a single text, because the same help appears on both showings of
                ' the dialog.
                Assert.Equal({"Hauteur de l'outil au-dessus de la pièce pour les déplacements rapides"}, Aides.Distinct())
                ' $>A$ kept the answer for $A$; the repeated G0 is left out
                Choisir(fen.lbListeCommandes1, "Dégagement")
                ' The file's last number is N40, so the new blocks take N50 and N60. The second
                ' block reuses Z25 without asking again, and its G0, already in force, is left
                ' out, which leaves spaces in its place.
                Assert.Equal("%" & vbCrLf & "N10 G90" & vbCrLf & "N40 S1000 M3" & vbCrLf & "N50 G0 Z25" & vbCrLf & "N60    Z25", fen.tbProgrammeISO.Text)
                ' At the caret (end of the N10 line) the block follows that line's number
                fen.tbProgrammeISO.SelectionStart = Len("%" & vbCrLf & "N10 G90")
                Choisir(fen.lbListeCommandes1, "Arrosage")
                Choisir(fen.lbListeCommandes2, "Marche")
                Assert.StartsWith("%" & vbCrLf & "N10 G90" & vbCrLf & "N20 M8" & vbCrLf & "N40 S1000 M3" & vbCrLf, fen.tbProgrammeISO.Text)
                ' The caret goes back to the start and Cancel returns to the first list. The
                ' expected text then ends with the % line and a comment naming the file and
                ' today's date.
                fen.tbProgrammeISO.SelectionStart = 0
                fen.btnAnnuler.PerformClick()
                Choisir(fen.lbListeCommandes1, "Début de programme")
                Assert.EndsWith(vbCrLf & "%" & vbCrLf & "(n40.cn du " & Date.Now.ToString("dd/MM/yyyy") & ")", fen.tbProgrammeISO.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OptionalQuestion_SlashDropsTheWord_DoubleSlashDropsTheBlock()
        Sur(Sub()
                Dim fen = Demarrer()
                Messages.Clear()
                Choisir(fen.lbListeCommandes1, "Déplacements")
                ' The three answers are X = 10, Y = 5, and "/" for the optional feed, so no F word
                ' is written.
                Repondre(Saisir("10"), Saisir("5"), Saisir("/"))
                Choisir(fen.lbListeCommandes2, "Interpolation linéaire")
                Assert.Equal("N10 G1 X10 Y5", fen.tbProgrammeISO.Text)
                ' An optional question ends with the hint to type /.
                Assert.EndsWith(vbCrLf & "Si vous ne désirez pas spécifier de valeur, tapez /", Questions(2))
                Assert.StartsWith("Avance (mm/min)", Questions(2))
                ' Answering "//" to the first question drops the whole block: the program stays as
                ' it was and no message appears.
                Repondre(Saisir("//"))
                Choisir(fen.lbListeCommandes2, "Interpolation linéaire")
                Assert.Equal("N10 G1 X10 Y5", fen.tbProgrammeISO.Text)
                Assert.Empty(Messages)
            End Sub)
    End Sub

End Class
