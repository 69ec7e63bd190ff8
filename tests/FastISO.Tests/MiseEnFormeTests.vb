''' <summary>
''' The "Mise en forme du code" tools, each through its menu item on a program typed into the
''' window, then the rules they rest on.
''' </summary>
Public Class MiseEnFormeTests
    Implements IDisposable

    ''' <summary>
    ''' Boxed once as Object so they can be passed straight into the Object ParamArray of Outil and
    ''' Verifier.
    ''' </summary>
    Private ReadOnly Y As Object = DialogResult.Yes
    Private ReadOnly OK As Object = DialogResult.OK
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this captures the settings as they
    ''' were before New overwrites them; Dispose puts them back after each test.
    ''' </summary>
    Private ReadOnly sauve As Object() = {iPasRenumerotation, iLargeurEcranISO, iNumPointDepart, blnPointsXYZ, blnNettoyageAuto, blnForcerMajuscules}

    Public Sub New()
        ' Fixed settings that the expected texts rely on: renumbering by tens, a 20-character line
        ' width for aligned comments, points counted from 1, no Z-only points, clean-up asked for
        ' rather than automatic, and upper case forced.
        iPasRenumerotation = 10 : iLargeurEcranISO = 20 : iNumPointDepart = 1
        blnPointsXYZ = False : blnNettoyageAuto = False : blnForcerMajuscules = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        iPasRenumerotation = sauve(0) : iLargeurEcranISO = sauve(1) : iNumPointDepart = sauve(2)
        blnPointsXYZ = sauve(3) : blnNettoyageAuto = sauve(4) : blnForcerMajuscules = sauve(5)
    End Sub

    Private Shared Function L(ParamArray lignes() As String) As String
        ' Lines are joined with CRLF and get no final line break, matching the program text the
        ' tools return.
        Return String.Join(vbCrLf, lignes)
    End Function

    ''' <summary>Types the program, clicks the tool with these answers and returns the new text.</summary>
    Private Shared Function Outil(fen As frmFastISO, menu As ToolStripMenuItem, texte As String, ParamArray reponses() As Object) As String
        fen.tbProgrammeISO.Text = texte
        ' Cleared so that each assertion sees only the messages raised by this tool.
        Messages.Clear()
        ' Answers are queued before the click because the tool asks its questions during
        ' PerformClick.
        Repondre(reponses)
        menu.PerformClick()
        Return fen.tbProgrammeISO.Text
    End Function

    ''' <summary>
    ''' The menu is given as a function of the window because the window only exists once Demarrer
    ''' runs inside Sur.
    ''' </summary>
    Private Shared Sub Verifier(menu As Func(Of frmFastISO, ToolStripMenuItem), avant As String, apres As String, ParamArray reponses() As Object)
        Sur(Sub()
                Dim fen = Demarrer()
                Assert.Equal(apres, Outil(fen, menu(fen), avant, reponses))
            End Sub)
    End Sub

    <Fact>
    Public Sub RenumberBlocks_RenumbersBlocksAndTheirReferences()
        ' N5, N7 and N9 become N10, N20 and N30 with the step of 10, and the reference in G79 N5
        ' follows its block to N10; the lines without N stay unnumbered.
        Verifier(Function(f) f.mnuOutilsRenumeroterBlocs, L("%", "N5 G0 X0", "N7 G1 X10", "N9 G79 N5", "M30"),
                 L("%", "N10 G0 X0", "N20 G1 X10", "N30 G79 N10", "M30"), Y)
    End Sub

    <Fact>
    Public Sub DeleteBlockNumbers_RemovesThem()
        Verifier(Function(f) f.mnuSupprimerNumerosBlocs, L("N10 G0 X0", "N20 G1 X5;"), L("G0 X0", "G1 X5;"), Y)
    End Sub

    <Fact>
    Public Sub NumberPoints_NumbersEachNewPoint()
        ' A point repeated as-is, like the last X20 Y10, gets no number, and each number goes
        ' before the line's semicolon.
        Verifier(Function(f) f.mnuOutilsNumeroterPoints, L("G0 X10 Y5", "G1 X20 Y5;", "G1 X20 Y10;", "G1 X20 Y10;"),
                 L("G0 X10 Y5(1)", "G1 X20 Y5(2);", "G1 X20 Y10(3);", "G1 X20 Y10;"), Y, Y)
    End Sub

    <Fact>
    Public Sub RenumberPoints_RenumbersExistingPoints()
        ' Existing numbers 7 and 9 are replaced from the starting number 1, and the comment-only
        ' line is skipped.
        Verifier(Function(f) f.mnuOutilsRenumeroterPoints, L("G1 X10(7);", "(PROFIL)", "G1 Y4(9);"),
                 L("G1 X10(1);", "(PROFIL)", "G1 Y4(2);"), Y, Y)
    End Sub

    <Fact>
    Public Sub AlignComments_PutsCommentsAtTheRightEdge()
        ' With a width of 20, "G0 X10" (6 characters) plus 11 spaces plus "(A)" (3) fills exactly
        ' 20; double spaces are collapsed first, and a line already too long keeps one space
        ' before its comment.
        Verifier(Function(f) f.mnuOutilsAlignerCommentaires, L("G0  X10 (A)", "(ENTETE  1)", "G1 X5 (TROP LONG  ICI)"),
                 L("G0 X10" & Space(11) & "(A)", "(ENTETE 1)", "G1 X5 (TROP LONG ICI)"), Y)
    End Sub

    <Fact>
    Public Sub AlignComments_LfLineEnds_KeepEveryCharacter()
        ' LF input comes back with CRLF, and "G0 X10" (6) plus 4 spaces plus "(approche)" (10)
        ' again makes 20.
        Verifier(Function(f) f.mnuOutilsAlignerCommentaires, "G0 X10 (approche)" & vbLf & "G2 X5 Y5 I0 J0",
                 L("G0 X10" & Space(4) & "(approche)", "G2 X5 Y5 I0 J0"), Y)
    End Sub

    <Fact>
    Public Sub AddSemicolons_EndsEachLine()
        ' The "%" line gets no semicolon, and a line that already ends with one keeps a single
        ' semicolon.
        Verifier(Function(f) f.mnuAjouterPointVirgule, L("%", "G0 X0", "G1 X5;", "M30"), L("%", "G0 X0;", "G1 X5;", "M30;"), Y, Y)
    End Sub

    <Fact>
    Public Sub DeleteSemicolons_RemovesLineEnds()
        ' Only a semicolon that ends a line is removed; the one between X1 and Y2 stays.
        Verifier(Function(f) f.mnuSupprimerPointVirgule, L("G0 X0;", "X1;Y2;", "M30;"), L("G0 X0", "X1;Y2", "M30"), Y)
    End Sub

    <Fact>
    Public Sub MmToMicrons_MultipliesCoordinates()
        ' Coordinates and R are multiplied by 1000 (X1.5 becomes X1500), while the feed F100 is
        ' left as it is.
        Verifier(Function(f) f.mnuConvertir_mm_micron, L("G1 X1.5 Y-2 F100;", "G2 X0.25 Y3 R1.25;"),
                 L("G1 X1500 Y-2000 F100;", "G2 X250 Y3000 R1250;"), Y)
    End Sub

    <Fact>
    Public Sub MicronsToMm_DividesCoordinates()
        Verifier(Function(f) f.mnuConvertir_micron_mm, L("G1 X1500 Y-2000 F100;", "G1 Z-250;"), L("G1 X1.5 Y-2 F100;", "G1 Z-0.25;"), Y)
    End Sub

    <Fact>
    Public Sub AddPointToMm_MarksWholeValues()
        ' Whole X and Y values gain a trailing point, Z0 stays as it is, and the X5 inside the
        ' comment is not touched.
        Verifier(Function(f) f.mnuAjouter_Point_Coordonnees_Mm, L("G1 X10 Y2.5 Z0 (X5)", "G1 X-3 Y20"),
                 L("G1 X10. Y2.5 Z0 (X5)", "G1 X-3. Y20."), Y)
    End Sub

    <Fact>
    Public Sub CleanCode_RemovesForbiddenCharsAndTrailingSpacesAndUppercases()
        Sur(Sub()
                Dim fen = Demarrer()
                ' Yes answers the clean-up question and OK closes its report, which is therefore
                ' Messages(1); é is listed by its code 233.
                Assert.Equal(L("G0 X10", "(commentaire) X", "M30"),
                             Outil(fen, fen.mnuOutilsNettoyerCodeISO, L("g0 x10é  ", "(commentaire) x", "m30"), Y, OK))
                Assert.Equal(L("Nettoyage effectué !", "", "Des caractères interdits ont été trouvés : ", "Codes ASCII :  233 (é)",
                               "Des espaces ont été supprimés en fin de ligne.", "Le code ISO a été forcé en majuscules."), Messages(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Tools_AnsweredNo_LeaveTheText()
        Sur(Sub()
                Dim fen = Demarrer()
                ' Each tool answered No must leave the lowercase, oddly spaced text exactly as
                ' typed and record only its question.
                For Each m In {fen.mnuOutilsRenumeroterBlocs, fen.mnuSupprimerNumerosBlocs, fen.mnuOutilsNumeroterPoints,
                               fen.mnuOutilsRenumeroterPoints, fen.mnuOutilsAlignerCommentaires, fen.mnuAjouterPointVirgule,
                               fen.mnuSupprimerPointVirgule, fen.mnuConvertir_mm_micron, fen.mnuConvertir_micron_mm,
                               fen.mnuAjouter_Point_Coordonnees_Mm, fen.mnuOutilsNettoyerCodeISO}
                    Assert.Equal(L("n5 g0  x1(3)  ;", "%"), Outil(fen, m, L("n5 g0  x1(3)  ;", "%"), DialogResult.No))
                    Assert.Single(Messages)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub RenumberBlocks_LowercaseBlocksCommentsAndUnknownReferences()
        Sur(Sub()
                Dim fen = Demarrer()
                Assert.Equal(L("N10 G0 X0", "N20 G79 N10 (N10)", "G79 N99"),
                             Outil(fen, fen.mnuOutilsRenumeroterBlocs, L("N5 G0 X0", "  n7 G79 N5 (N5)", "G79 N99"), Y, OK))
                Assert.Equal("Correspondance de blocs non trouvée. La renumérotation ne sera pas complète", Messages(1))
                ' Empty lines, the first one included, stay empty and get no number
                Assert.Equal(L("", "N10 G0 X0", "", "N20 G79 N10"), Outil(fen, fen.mnuOutilsRenumeroterBlocs, L("", "N5 G0 X0", "", "N7 G79 N5"), Y))
                Assert.Single(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteBlockNumbers_KeepsCommentsAndWhatFollowsTheNumber()
        ' Only the number itself is removed: "N30;" keeps its semicolon and "N40G1" keeps the G1
        ' written against it.
        Verifier(Function(f) f.mnuSupprimerNumerosBlocs, L("N10 G0 X0 (N30)", "N30;", "N40G1 X5"), L("G0 X0 (N30)", ";", "G1 X5"), Y)
    End Sub

    <Fact>
    Public Sub Points_ZOnlyWithTheOptionAndOnTheCleanedProgram()
        Sur(Sub()
                Dim fen = Demarrer()
                Dim p = L("G1 X0 Y0", "G1 Z-2", "G1 Z-2")
                ' A line that moves only Z is numbered only once blnPointsXYZ is set, and the
                ' repeated Z-2 line never is.
                Assert.Equal(L("G1 X0 Y0(1)", "G1 Z-2", "G1 Z-2"), Outil(fen, fen.mnuOutilsNumeroterPoints, p, Y, Y))
                blnPointsXYZ = True
                Assert.Equal(L("G1 X0 Y0(1)", "G1 Z-2(2)", "G1 Z-2"), Outil(fen, fen.mnuOutilsNumeroterPoints, p, Y, Y))
                ' The tools number the program as the clean-up leaves it.
                Assert.Equal("G1 X10(1)", Outil(fen, fen.mnuOutilsNumeroterPoints, "g1 x10", Y, Y, OK))
                Assert.Equal("G1 X10(1)", Outil(fen, fen.mnuOutilsRenumeroterPoints, "g1 x10(5)", Y, Y, OK))
            End Sub)
    End Sub

    <Fact>
    Public Sub Semicolons_PercentLinesExistingOnesAndInnerOnes()
        Sur(Sub()
                Dim fen = Demarrer()
                ' Both "%" lines are left without a semicolon.
                Assert.Equal(L("%", "G0 X0;", "M30;", "%"), Outil(fen, fen.mnuAjouterPointVirgule, L("%", "G0 X0;", "M30", "%"), Y, Y))
                ' Removing semicolons keeps the LF line breaks as they were.
                Assert.Equal("X1;Y2" & vbLf & "M30", Outil(fen, fen.mnuSupprimerPointVirgule, "X1;Y2;" & vbLf & "M30;", Y))
            End Sub)
    End Sub

    <Fact>
    Public Sub Conversions_KeepCommentsAndReachTheEndOfTheProgram()
        Sur(Sub()
                Dim fen = Demarrer()
                ' Text in parentheses is never converted, and the Z-0.5 after a comment in the
                ' middle of the line still is.
                Dim mm = L("N10 G0 X10 Y20 (APPROCHE)", "N20 G1 X30 (FIN) Z-0.5")
                Dim microns = L("N10 G0 X10000 Y20000 (APPROCHE)", "N20 G1 X30000 (FIN) Z-500")
                Assert.Equal(microns, Outil(fen, fen.mnuConvertir_mm_micron, mm, Y))
                Assert.Equal(mm, Outil(fen, fen.mnuConvertir_micron_mm, microns, Y))
                ' Z-0 gains a point while Y0 stays as it is, and the order of the words is kept.
                Assert.Equal("G1 Z-0. Y0 X1.", Outil(fen, fen.mnuAjouter_Point_Coordonnees_Mm, "G1 Z-0 Y0 X1", Y))
            End Sub)
    End Sub

    <Fact>
    Public Sub CleanCode_Options_CommentsAndLineBreaks()
        Sur(Sub()
                Dim fen = Demarrer()
                ' With automatic clean-up on, no question is asked, so only the OK for the report
                ' is queued.
                blnNettoyageAuto = True
                ' An unclosed "(" protects the rest of its line only; a lone LF gets its CR.
                Assert.Equal(L("G0 (note x", "X1"), Outil(fen, fen.mnuOutilsNettoyerCodeISO, vbCrLf & "g0 (note x" & vbLf & "x1", OK))
                Assert.Equal(L("Nettoyage effectué !", "", "Le code ISO a été forcé en majuscules."), Messages.Single())
                ' A forbidden first character removed leaves a line break first
                Assert.Equal(L("", "G0 X1"), Outil(fen, fen.mnuOutilsNettoyerCodeISO, "é" & vbCrLf & "g0 x1", OK))
                blnForcerMajuscules = False
                ' With automatic clean-up and forced upper case both off, nothing is asked and the
                ' text comes back unchanged.
                Assert.Equal("g0 x1", Outil(fen, fen.mnuOutilsNettoyerCodeISO, "g0 x1"))
                Assert.Empty(Messages)
            End Sub)
    End Sub

End Class
