Imports System.Threading

''' <summary>
''' Exercises the File, Edit and Help commands from the menus, the toolbar and the context menu.
''' Before each click that opens dialogs, the test gives Repondre their answers, and it checks the
''' texts shown through Messages.
''' </summary>
Public Class FichierTests

    ''' <summary>
    ''' This is the opening of the unsaved-changes warning. The two vbCr leave a blank line before
    ''' the rest of the message.
    ''' </summary>
    Private Const NonSauve As String = "Attention ! Le programme courant n'a pas été sauvegardé." & vbCr & vbCr

    ''' <summary>Clicks the OK button of the page setup or print dialog, as the user does.</summary>
    Private Shared ReadOnly Valider As Action(Of Form) = Sub(f) CType(f.AcceptButton, Button).PerformClick()

    ''' <summary>A path of the tests' documents folder where no file is left.</summary>
    Private Shared Function Libre(nom As String) As String
        ' Deleting first means any file found there afterwards can only have been written by the
        ' window during the test.
        Dim chemin = Path.Combine(Dossier, "FastISO", nom)
        File.Delete(chemin)
        Return chemin
    End Function

    ''' <summary>Waits, letting the window work, until the condition holds or the seconds run out.</summary>
    Private Shared Function Attendre(condition As Func(Of Boolean), secondes As Integer) As Boolean
        Dim fin = Date.Now.AddSeconds(secondes)
        ' DoEvents lets the window's timers and messages run between checks, and the 50 ms pause
        ' keeps the loop from spinning.
        Do Until condition() OrElse Date.Now > fin
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        ' The condition is tested once more after the deadline, so a condition that became true
        ' during the last pause still counts.
        Return condition()
    End Function

    ''' <summary>The text of a PDF page by page (pdftotext), or Nothing while the file is not complete.</summary>
    Private Shared Function Pages(pdf As String) As String()
        ' The "-" argument makes pdftotext write to standard output, and -layout keeps each line's
        ' spacing.
        Dim outil As New Diagnostics.Process With {.StartInfo = New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}}
        outil.Start()
        ' Reading the output to its end before WaitForExit stops a full output pipe from holding
        ' the tool.
        Dim texte = outil.StandardOutput.ReadToEnd()
        outil.WaitForExit()
        ' pdftotext ends every page with a form feed, ChrW(12), so two pages split into three
        ' parts, the last one empty. A nonzero exit, as while the PDF is still being written,
        ' returns Nothing, and Attendre then tries again.
        Return If(outil.ExitCode = 0, texte.Split(ChrW(12)), Nothing)
    End Function

    <Fact>
    Public Sub New_AsksBeforeLosingChangesThenEmptiesTheProgram()
        Sur(Sub()
                Dim fen = Demarrer()
                ' New is disabled while the program is empty and unchanged.
                Assert.False(fen.mnuFichierNouveau.Enabled)
                fen.tbProgrammeISO.Text = "G0 X1"
                ' Yes to the question about creating a new program, then No to the unsaved
                ' warning, keeps the text.
                Repondre(DialogResult.Yes, DialogResult.No)
                fen.mnuFichierNouveau.PerformClick()
                Assert.Equal("G0 X1", fen.tbProgrammeISO.Text)
                Repondre(DialogResult.Yes, DialogResult.Yes)
                fen.tsbNouveau.PerformClick()
                Assert.Equal("", fen.tbProgrammeISO.Text)
                Assert.Equal("Aucun programme ouvert ou saisi", fen.tsslEtatDocument.Text)
                Assert.False(fen.mnuFichierEnregistrer.Enabled)
                ' There are five messages: one from starting the window, two from the refused New
                ' and two from this one. So items (3) and (4) are this New's question and warning,
                ' in that order.
                Assert.Equal(5, Messages.Count)
                Assert.Equal("Créer un nouveau programme ISO ?", Messages(3))
                Assert.StartsWith(NonSauve, Messages(4))
            End Sub)
    End Sub

    <Fact>
    Public Sub Open_LoadsTheFileAndCleansItWhenAutoCleanIsOn()
        Dim a = Programme("ouvrir.cn", "%", "N10 G0 X0 Y0")
        ' This program is in lower case with trailing spaces, which is what the automatic cleaning
        ' has to fix.
        Dim b = Programme("sale.cn", "n10 g1 x5   ", "N20 G0 Z5 (fin)")
        Sur(Sub()
                Dim fen = Demarrer()
                Repondre(a)
                fen.mnuFichierOuvrir.PerformClick()
                Assert.Equal("%" & vbCrLf & "N10 G0 X0 Y0", fen.tbProgrammeISO.Text)
                Assert.Equal("ouvrir.cn - FastISO", fen.Text)
                Assert.Equal("Programme " & a, fen.tsslEtatDocument.Text)
                Assert.False(fen.mnuFichierEnregistrer.Enabled)
                fen.tbProgrammeISO.AppendText(vbCrLf & "M30")
                ' blnNettoyageAuto is shared state, so the finally block turns it off again even
                ' when an assertion fails.
                blnNettoyageAuto = True
                Try
                    ' No to the unsaved warning stops the open, so the appended M30 stays.
                    Repondre(DialogResult.No)
                    fen.tsbOuvrir.PerformClick()
                    Assert.EndsWith("M30", fen.tbProgrammeISO.Text)
                    ' The answers are Yes to the warning, then the file to open, then OK on the
                    ' cleaning report.
                    Repondre(DialogResult.Yes, b, DialogResult.OK)
                    fen.tsbOuvrir.PerformClick()
                Finally
                    blnNettoyageAuto = False
                End Try
                ' After cleaning, the text is in upper case, the trailing spaces are gone and the
                ' comment (fin) is kept.
                Assert.Equal("N10 G1 X5" & vbCrLf & "N20 G0 Z5 (fin)", fen.tbProgrammeISO.Text)
                Assert.StartsWith("Nettoyage effectué !", Messages.Last())
            End Sub)
    End Sub

    <Fact>
    Public Sub Save_GoesToSaveAsUntilTheProgramHasAFile()
        Dim chemin = Libre("enregistrer.cn")
        Sur(Sub()
                Dim fen = Demarrer()
                fen.tbProgrammeISO.Text = "G0 X1"
                Repondre(chemin)
                ' The program has no file yet, so Save behaves as Save As and uses the name given
                ' to Repondre.
                fen.mnuFichierEnregistrer.PerformClick()
                Assert.Equal("G0 X1", File.ReadAllText(chemin))
                Assert.Equal("Programme " & chemin, fen.tsslEtatDocument.Text)
                ' Just after saving, Save is disabled. The AppendText below enables it again, and
                ' the second click depends on that.
                Assert.False(fen.tsbEnregistrer.Enabled)
                fen.tbProgrammeISO.AppendText(vbCrLf & "M30")
                ' This time no answer is set up: the file name is now known, so Save writes
                ' without asking.
                fen.tsbEnregistrer.PerformClick()
                Assert.Equal("G0 X1" & vbCrLf & "M30", File.ReadAllText(chemin))
                Assert.Equal("Programme " & chemin, fen.tsslEtatDocument.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_WritesTheProgramUnderTheNewName()
        Dim a = Programme("source.cn", "G0 X1")
        Dim b = Libre("copie.cn")
        Sur(Sub()
                Dim fen = Demarrer()
                Repondre(a)
                fen.mnuFichierOuvrir.PerformClick()
                fen.tbProgrammeISO.AppendText(vbCrLf & "M30")
                Repondre(b)
                fen.mnuFichierEnregistrerSous.PerformClick()
                Assert.Equal("G0 X1" & vbCrLf & "M30", File.ReadAllText(b))
                ' The file that was opened stays unchanged; only the new name receives the
                ' appended M30.
                Assert.Equal("G0 X1", File.ReadAllText(a))
                Assert.Equal("copie.cn - FastISO", fen.Text)
                Assert.Equal("Programme " & b, fen.tsslEtatDocument.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_RefusesAnUnsavedProgramAndPrintsTheFilePageByPage()
        ' The PDF printer's A4 page, less the 1.5 inch top and bottom margins, holds 52 lines of
        ' Arial 10 (1/6 inch apart): 53 lines make two pages.
        Dim chemin = Programme("imprimer.cn", Enumerable.Range(1, 53).Select(Function(i) "N" & (i * 10) & " G1 X" & i).ToArray())
        ' The PDF is searched for in the user's PDF folder. The files already there are noted
        ' first, so only the new PDF is taken and deleted.
        Dim sortie = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim avant = If(Directory.Exists(sortie), Directory.GetFiles(sortie), {})
        Dim pdf As String = Nothing
        Try
            Sur(Sub()
                    Dim fen = Demarrer()
                    fen.tbProgrammeISO.Text = "G0 X1"
                    ' An unsaved program is refused with a single message, answered with OK.
                    Repondre(DialogResult.OK)
                    fen.mnuFichierImprimer.PerformClick()
                    Assert.Equal(NonSauve & "Vous devez l'enregistrer avant d'imprimer.", Messages.Last())
                    ' The answers are Yes to the unsaved warning, then the file to open, then the
                    ' AcceptButton of the page setup dialog and of the print dialog.
                    Repondre(DialogResult.Yes, chemin, Valider, Valider)
                    fen.tsbOuvrir.PerformClick()
                    fen.tsbImprimer.PerformClick()
                    ' The PDF appears only some time after the print, so the folder is polled for
                    ' up to 30 seconds.
                    Assert.True(Attendre(Function()
                                             pdf = If(Directory.Exists(sortie), Directory.GetFiles(sortie, "*.pdf").Except(avant).FirstOrDefault(), Nothing)
                                             Return pdf IsNot Nothing
                                         End Function, 30), "no PDF in " & sortie)
                End Sub)
            Dim texte As String() = Nothing
            Assert.True(Attendre(Function()
                                     texte = Pages(pdf)
                                     Return texte IsNot Nothing
                                 End Function, 10))
            ' 53 lines at 52 per page make two pages, plus the empty part after the final form
            ' feed.
            Assert.Equal(3, texte.Length)
            Assert.StartsWith("N10 G1 X1" & vbLf, texte(0).TrimStart())
            ' The second page holds only the 53rd line.
            Assert.Equal("N530 G1 X53", texte(1).Trim())
        Finally
            ' Only the PDF that this test produced is removed.
            If pdf IsNot Nothing Then File.Delete(pdf)
        End Try
    End Sub

    <Fact>
    Public Sub Quit_AsksForConfirmationAndWarnsOfUnsavedChanges()
        Sur(Sub()
                Dim fen = Demarrer()
                ' No to the quit confirmation keeps the window open.
                Repondre(DialogResult.No)
                fen.mnuFichierQuitter.PerformClick()
                Assert.True(fen.Visible)
                fen.tbProgrammeISO.Text = "G0 X1"
                ' Yes to quitting, then No to the unsaved warning, also keeps the window.
                Repondre(DialogResult.Yes, DialogResult.No)
                fen.btnQuitter.PerformClick()
                Assert.True(fen.Visible)
                Assert.StartsWith(NonSauve, Messages.Last())
                Repondre(DialogResult.Yes, DialogResult.Yes)
                ' Closing the window directly asks the same two questions, and two Yes answers let
                ' it close and be disposed.
                fen.Close()
                Assert.True(fen.IsDisposed)
                ' The quit question is second from last and the unsaved warning is last.
                Assert.Equal("Vous allez quitter FastISO. Ok ?", Messages(Messages.Count - 2))
            End Sub)
    End Sub

    <Fact>
    Public Sub StatusBar_ShowsStateSizeDateAndTheClock()
        Dim chemin = Programme("etat.cn", "G0 X1", "M30")
        Sur(Sub()
                Dim fen = Demarrer()
                fen.tbProgrammeISO.Text = "G0"
                Assert.Equal("Nouveau programme (modifié)", fen.tsslEtatDocument.Text)
                ' The size is the length of the text: "G0" gives 2, "G0 X1" plus CR LF plus "M30"
                ' gives 5 + 2 + 3 = 10, and the appended "!" makes 11.
                Assert.Equal("Taille 2 octets", fen.tsslTailleProgramme.Text)
                Repondre(DialogResult.Yes, chemin)
                fen.mnuFichierOuvrir.PerformClick()
                Assert.Equal("Programme " & chemin, fen.tsslEtatDocument.Text)
                Assert.Equal("Taille 10 octets", fen.tsslTailleProgramme.Text)
                ' The date shown is the file's last write time, in the default format of the
                ' current culture.
                Assert.Equal("Mis à jour " & File.GetLastWriteTime(chemin).ToString(), fen.tsslDateHeureDocument.Text)
                fen.tbProgrammeISO.AppendText("!")
                Assert.Equal("Programme " & chemin & " (modifié)", fen.tsslEtatDocument.Text)
                Assert.Equal("Taille 11 octets", fen.tsslTailleProgramme.Text)
                ' The clock labels update by themselves, so the test waits up to 3 seconds for
                ' today's date to appear.
                Assert.True(Attendre(Function() fen.tsslDateSysteme.Text = Date.Now.ToString("dd/MM/yyyy"), 3))
                Assert.Matches("^\d\d:\d\d:\d\d$", fen.tsslHeureSysteme.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub CutCopyPaste_FromTheMenuTheToolbarAndTheContextMenu()
        Sur(Sub()
                Dim fen = Demarrer()
                Dim tb = fen.tbProgrammeISO
                ' The text box's context menu is mcEdition, whose items are clicked directly
                ' below.
                Assert.Same(fen.mcEdition, tb.ContextMenuStrip)
                tb.Text = "G0 X1 Y2"
                tb.Select(0, 3)
                fen.mnuEditionCopier.PerformClick()
                Assert.Equal("G0 ", Clipboard.GetText())
                tb.Select(3, 3)
                fen.tsbCouper.PerformClick()
                Assert.Equal("G0 Y2", tb.Text)
                Assert.Equal("X1 ", Clipboard.GetText())
                tb.Select(0, 0)
                ' With an empty selection the paste asks nothing and inserts "X1 " at the caret.
                fen.mcEditionColler.PerformClick()
                Assert.Equal("X1 G0 Y2", tb.Text)
                tb.Select(0, 2)
                Repondre(DialogResult.No)
                ' No to "replace the selection?" pastes after the selection and keeps it: "X1"
                ' stays and "X1 " follows it.
                fen.tsbColler.PerformClick()
                Assert.Equal("X1X1  G0 Y2", tb.Text)
                tb.Select(0, 4)
                Repondre(DialogResult.Yes)
                ' Yes replaces the four selected characters, X1X1, with the clipboard text "X1 ".
                fen.mnuEditionColler.PerformClick()
                Assert.Equal("X1   G0 Y2", tb.Text)
                tb.Select(0, 2)
                fen.mcEditionCouper.PerformClick()
                tb.Select(6, 2)
                fen.mnuEditionCouper.PerformClick()
                ' The first cut removes the leading "X1" and leaves "   G0 Y2", so "Y2" now sits
                ' at position 6.
                Assert.Equal("   G0 ", tb.Text)
                tb.Select(3, 1)
                fen.mcEditionCopier.PerformClick()
                Assert.Equal("G", Clipboard.GetText())
                tb.Select(4, 1)
                fen.tsbCopier.PerformClick()
                Assert.Equal("0", Clipboard.GetText())
                ' Only the two pastes over a selection asked the question. Skip(1) passes over the
                ' message from starting the window.
                Assert.Equal({"Remplacer la sélection ?", "Remplacer la sélection ?"}, Messages.Skip(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Find_SaysTheFunctionIsNotYetAvailable()
        Sur(Sub()
                Dim fen = Demarrer()
                fen.tbProgrammeISO.Text = "G0 X1"
                Repondre(DialogResult.OK)
                fen.mnuEditionChercher.PerformClick()
                ' Find answers with the same message whatever the program holds.
                Assert.Equal("Cette fonction n'est pas encore disponible...", Messages.Last())
            End Sub)
    End Sub

    <Fact>
    Public Sub OnlineHelp_HandsTheAddressToTheSystemBrowser()
        ' Under Mono the address goes to xdg-open, found on PATH: a stand-in of the tests' own
        ' folder writes down what it is given.
        Dim dossierOutil = Path.Combine(Dossier, "navigateur")
        Dim adresse = Path.Combine(dossierOutil, "adresse.txt")
        Directory.CreateDirectory(dossierOutil)
        File.Delete(adresse)
        Dim outil = Path.Combine(dossierOutil, "xdg-open")
        ' The script writes its first argument into adresse.txt, so the test can read back exactly
        ' what the window passed on.
        File.WriteAllText(outil, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & adresse & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & outil & """").WaitForExit()
        Dim chemins = Environment.GetEnvironmentVariable("PATH")
        ' The test folder is put first on PATH so that this xdg-open is found before any other.
        ' The finally block restores the old PATH.
        Environment.SetEnvironmentVariable("PATH", dossierOutil & ":" & chemins)
        Try
            Sur(Sub()
                    Dim fen = Demarrer()
                    fen.mnuAideEnLigne.PerformClick()
                    ' The file is written by another process, so the test waits up to 10 seconds,
                    ' and also until the file is non-empty, before reading it.
                    Assert.True(Attendre(Function() File.Exists(adresse) AndAlso File.ReadAllText(adresse).Length > 0, 10))
                End Sub)
            Assert.Equal("http://www.ecole.example/fastiso/aide/fastiso.htm" & vbLf, File.ReadAllText(adresse))
        Finally
            Environment.SetEnvironmentVariable("PATH", chemins)
        End Try
    End Sub

End Class
