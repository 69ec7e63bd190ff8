' Menu, toolbar and button handlers for the main ISO editor form, together with an IGES profile
' import and the readers of the machine file. Menus_Click routes every menu item to one routine by
' comparing the sender, and the toolbar buttons call the same routines directly.
' InsertionProfilIGES decodes line and arc entities into the shared sngProfil table and reads back
' a start element and start point once frmIGES closes. It then chains elements end to end and
' appends the resulting G-code to tbProgrammeISO. ChargeOptions and ChargeCommandes1 to 3 each
' reopen sFichierMachine; option lines begin with "§" and the depth of a command is given by its
' leading "|" characters. iNiveauCommandes tracks which command list is shown.
Option Explicit On
Imports System.IO


Partial Public Class frmFastISO

    ''' <summary>
    ''' Imports a 2D profile from an IGES file. Records in the parameter section (type 110 lines and
    ''' type 100 arcs) are stored as rows of sngProfil, and a readable list of them is built in
    ''' sProfilIGES. Once frmIGES closes, the chosen start element is written first. Each following
    ''' element is the first unused one sharing the current end point, and the walk stops when none
    ''' is left. Elements not connected to the chain are never output.
    ''' </summary>
    Private Sub InsertionProfilIGES()
    Dim sProfil As String
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim n As Integer
    Dim bCONT As Boolean
    Dim sDATA As String
    Dim iCodeElement As Integer
    Dim sngPointAX As Single
    Dim sngPointAY As Single
    Dim sngPointBX As Single
    Dim sngPointBY As Single
    Dim sngPointCX As Single
    Dim sngPointCY As Single
    Dim sngRayon As Single
    Dim bSensGeoSegment As Boolean
    Dim iElementDepart As Integer
    Dim iElement As Integer
    Dim sPointDepart As String
    Dim sProgrammeIGES As String
    Dim bRemontee As Boolean
    Dim bBoucleFerme As Boolean
    Dim sIGES() As String
    
    
    ' The shared open dialog is reconfigured on every call, so whatever filter or folder it held
    ' before is replaced.
    With Me.dlgOuvrir

        .CheckFileExists = True
        .InitialDirectory = sRepertoireDocuments

        .Filter = "Fichiers IGES (*.iges;*.igs)|*.iges;*.igs"

        .Multiselect = False

        .ShowReadOnly = False


        If .ShowDialog() = DialogResult.OK Then
            Dim myStream As StreamReader = New StreamReader(.FileName)
            sProfil = myStream.ReadToEnd()
            myStream.Close()

            ' j is the line count. Text ending without a line feed has one more line than it has
            ' feeds: "a" LF "b" gives one feed, so j becomes 2.
            j = CompteChaine(sProfil, sLF)

            If Microsoft.VisualBasic.Right(sProfil, 1) <> sLF Then
                j = j + 1
            End If


            ' Indices run from 0 to j. Slot 0 stays empty so that line numbers in the loop start
            ' at 1.
            ReDim sIGES(j)
            sProfilIGES = ""
            iElement = 0

            For i = 1 To j

                sIGES(i) = IsoleLigne(sProfil, j, i)

                ' IGES uses fixed 80-column records with the section letter in column 73. Only "P"
                ' (parameter data) records are decoded, and every other section is skipped.
                If Mid$(sIGES(i), 73, 1) = "P" Then

                    ' The entity type comes from the first three characters. CInt raises an error
                    ' if they are not numeric.
                    iCodeElement = CInt(Microsoft.VisualBasic.Left$(sIGES(i), 3))


                    ' Columns 5 to 70 are kept, dropping the three-digit type and the character
                    ' after it.
                    sDATA = RTrim(Mid$(sIGES(i), 5, 66))

                    ' A record continues on the following P lines whose columns 71-72 match this
                    ' line's. Their columns 1 to 70 are appended until a line differs or k reaches
                    ' j.
                    k = i + 1
                    bCONT = True

                    Do While ((k < j) And (bCONT))

                        If Mid$(IsoleLigne(sProfil, j, k), 73, 1) = "P" Then

                            If Mid$(IsoleLigne(sProfil, j, k), 71, 2) = Mid$(sIGES(i), 71, 2) Then
                                sDATA = sDATA & RTrim(Mid$(IsoleLigne(sProfil, j, k), 1, 70))
                                k = k + 1
                            Else
                                bCONT = False
                            End If
                        Else
                            bCONT = False
                        End If
                    Loop

                    i = k - 1

                    ' An IGES line entity lists X1,Y1,Z1,X2,Y2,Z2. The code reads X1 and Y1, skips
                    ' Z1, then reads X2 and Y2; Z2 is left unread.
                    If iCodeElement = 110 Then 'Entités LIGNES

                        n = InStr(sDATA, ",")

                        ' The slice keeps the trailing comma, but Val stops at it: "12.5," gives
                        ' 12.5. If no comma is found, n is 0, so the value read is 0 and sDATA is
                        ' left whole.
                        sngPointAX = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointAY = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")

                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointBX = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointBY = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        iElement = iElement + 1
                        ' Column 0 holds the kind of element: 1 for a segment, 2 for an arc, and
                        ' later -1 once it has been output. Columns 1-2 hold point A, 3-4 point B,
                        ' and 5-6 the centre C (arcs only).
                        sngProfil(iElement, 0) = 1 'Segment
                        sngProfil(iElement, 1) = sngPointAX
                        sngProfil(iElement, 2) = sngPointAY
                        sngProfil(iElement, 3) = sngPointBX
                        sngProfil(iElement, 4) = sngPointBY

                        sProfilIGES = sProfilIGES & "Elément n°" & iElement & " : Segment AB : A(" & sngPointAX & " ; " & sngPointAY & ") B(" & sngPointBX & " ;" & sngPointBY & ")" & sCRLF

                    ElseIf iCodeElement = 100 Then 'Entités ARC DE CERCLE

                        ' An IGES arc lists ZT, the centre X,Y, the start X,Y and the end X,Y. The
                        ' first field (ZT) is skipped, and the arc runs counter-clockwise from
                        ' start A to end B.
                        n = InStr(sDATA, ",")
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointCX = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointCY = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointAX = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointAY = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        n = InStr(sDATA, ",")
                        sngPointBX = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        ' The end Y is read up to a semicolon rather than a comma.
                        n = InStr(sDATA, ";")
                        sngPointBY = CSng(Val(Mid$(sDATA, 1, n)))
                        sDATA = Mid$(sDATA, n + 1)

                        iElement = iElement + 1
                        sngProfil(iElement, 0) = 2 'Arc de cercle
                        sngProfil(iElement, 1) = sngPointAX
                        sngProfil(iElement, 2) = sngPointAY
                        sngProfil(iElement, 3) = sngPointBX
                        sngProfil(iElement, 4) = sngPointBY
                        sngProfil(iElement, 5) = sngPointCX
                        sngProfil(iElement, 6) = sngPointCY

                        sProfilIGES = sProfilIGES & "Elément n°" & iElement & " : Arc de cercle ACB : A(" & sngPointAX & " ; " & sngPointAY & ") B(" & sngPointBX & " ; " & sngPointBY & ") C(" & sngPointCX & " ; " & sngPointCY & ")" & sCRLF

                    Else

                    End If

                End If
            Next i

            ' This count bounds the chaining search below and is set before frmIGES is shown.
            iNombreElements = iElement

            Dim fFRIGES As New frmIGES

            fFRIGES.ShowDialog()
            fFRIGES.Close()


            ' Generation only runs when both the start element number and the start point are
            ' non-empty after frmIGES closes.
            If sNumElementDepartIGES <> "" And sPointDepartIGES <> "" Then

                iElementDepart = CInt(Val(sNumElementDepartIGES))
                sPointDepart = sPointDepartIGES

                sProgrammeIGES = ""

                ' "A" walks the start element as stored. Any other value swaps A and B, and
                ' bSensGeoSegment records which way the element is being walked.
                If sPointDepart = "A" Then
                    sngPointAX = sngProfil(iElementDepart, 1)
                    sngPointAY = sngProfil(iElementDepart, 2)
                    sngPointBX = sngProfil(iElementDepart, 3)
                    sngPointBY = sngProfil(iElementDepart, 4)
                    bSensGeoSegment = True
                Else
                    sngPointAX = sngProfil(iElementDepart, 3)
                    sngPointAY = sngProfil(iElementDepart, 4)
                    sngPointBX = sngProfil(iElementDepart, 1)
                    sngPointBY = sngProfil(iElementDepart, 2)
                    bSensGeoSegment = False
                End If

                ' Emits a linear move to the start point first, then the move along the start
                ' element.
                sProgrammeIGES = sProgrammeIGES & "G1 X" & Formatte(sngPointAX) & " Y" & Formatte(sngPointAY) & sCRLF

                If sngProfil(iElementDepart, 0) = 1 Then
                    sProgrammeIGES = sProgrammeIGES & "G1 X" & Formatte(sngPointBX) & " Y" & Formatte(sngPointBY) & sCRLF
                ElseIf sngProfil(iElementDepart, 0) = 2 Then

                    ' Walking from the IGES start toward the end follows the counter-clockwise
                    ' sense, so it emits G3; walking backwards emits G2.
                    If bSensGeoSegment Then
                        sProgrammeIGES = sProgrammeIGES & "G3"
                    Else
                        sProgrammeIGES = sProgrammeIGES & "G2"
                    End If

                    sProgrammeIGES = sProgrammeIGES & " X" & Formatte(sngPointBX) & " Y" & Formatte(sngPointBY)

                    If blnProfilIgesR Then
                        
                        sngRayon = CSng(Math.Sqrt((sngPointBX - sngProfil(iElementDepart, 5)) ^ 2 + (sngPointBY - sngProfil(iElementDepart, 6)) ^ 2))
                        sProgrammeIGES = sProgrammeIGES & " R" & Formatte(sngRayon) & sCRLF
                    Else

                        If blnIJabsolu Then
                            sProgrammeIGES = sProgrammeIGES & " I" & Formatte(sngProfil(iElementDepart, 5)) & " J" & Formatte(sngProfil(iElementDepart, 6)) & sCRLF
                        Else
                            sProgrammeIGES = sProgrammeIGES & " I" & Formatte(sngProfil(iElementDepart, 5) - sngPointAX) & " J" & Formatte(sngProfil(iElementDepart, 6) - sngPointAY) & sCRLF
                        End If
                    End If
                End If

                ' Marks the element as used so that the search below never picks it again.
                sngProfil(iElementDepart, 0) = -1 'Elément inexistant

                ' The end of this move becomes the start point for the relative I/J of the next
                ' arc. B stays the point to be matched.
                sngPointAX = sngPointBX
                sngPointAY = sngPointBY

                bBoucleFerme = False

                ' Each pass scans from element 1 for the first unused element with an endpoint
                ' exactly equal, as a Single, to B. For example, with 1 = (0,0)-(10,0) and 2 =
                ' (10,5)-(10,0), starting at 1/A gives G1 X0 Y0 and G1 X10 Y0. Element 2 then
                ' matches at its B, is walked in reverse and gives G1 X10 Y5, and the next scan
                ' finds nothing.
                Do

                    i = 1
                    bRemontee = False

                    Do
                        If sngProfil(i, 0) <> -1 Then
                            ' A match at A means the element is walked forward and its B becomes
                            ' the new end point. A match at B reverses it, and A becomes the new
                            ' end point.
                            If sngProfil(i, 1) = sngPointBX And sngProfil(i, 2) = sngPointBY Then

                                bRemontee = True
                                iElement = i
                                sngPointBX = sngProfil(i, 3)
                                sngPointBY = sngProfil(i, 4)
                                bSensGeoSegment = True

                            ElseIf sngProfil(i, 3) = sngPointBX And sngProfil(i, 4) = sngPointBY Then

                                bRemontee = True
                                iElement = i
                                sngPointBX = sngProfil(i, 1)
                                sngPointBY = sngProfil(i, 2)
                                bSensGeoSegment = False
                            End If
                        End If
                        i = i + 1

                    Loop Until i > iNombreElements Or bRemontee

                    ' No unused element touches the current point, so the chain ends, whether the
                    ' profile is open or closed.
                    If Not bRemontee Then
                        bBoucleFerme = True
                    Else

                        ' Same output rules as for the start element, using the matched element's
                        ' centre and the current start point.
                        If sngProfil(iElement, 0) = 1 Then
                            sProgrammeIGES = sProgrammeIGES & "G1 X" & Formatte(sngPointBX) & " Y" & Formatte(sngPointBY) & sCRLF
                        ElseIf sngProfil(iElement, 0) = 2 Then

                            If bSensGeoSegment Then
                                sProgrammeIGES = sProgrammeIGES & "G3"
                            Else
                                sProgrammeIGES = sProgrammeIGES & "G2"
                            End If

                            sProgrammeIGES = sProgrammeIGES & " X" & Formatte(sngPointBX) & " Y" & Formatte(sngPointBY)

                            If blnProfilIgesR Then
                                sngRayon = CSng(Math.Sqrt((sngPointBX - sngProfil(iElement, 5)) ^ 2 + (sngPointBY - sngProfil(iElement, 6)) ^ 2))
                                sProgrammeIGES = sProgrammeIGES & " R" & Formatte(sngRayon) & sCRLF
                            Else
                                If blnIJabsolu Then
                                    sProgrammeIGES = sProgrammeIGES & " I" & Formatte(sngProfil(iElement, 5)) & " J" & Formatte(sngProfil(iElement, 6)) & sCRLF
                                Else
                                    sProgrammeIGES = sProgrammeIGES & " I" & Formatte(sngProfil(iElement, 5) - sngPointAX) & " J" & Formatte(sngProfil(iElement, 6) - sngPointAY) & sCRLF
                                End If
                            End If

                        End If

                        sngProfil(iElement, 0) = -1

                        sngPointAX = sngPointBX
                        sngPointAY = sngPointBY

                    End If


                Loop Until bBoucleFerme

                ' Appends to the existing program rather than replacing it.
                tbProgrammeISO.Text &= sProgrammeIGES

            End If

        End If

    End With

    End Sub

    ''' <summary>
    ''' Shows the options form modally and returns once the user has closed it.
    ''' </summary>
    Private Sub Options()

    Dim fFROption As New frmFastOptions

    fFROption.ShowDialog()
    fFROption.Close()

    End Sub

    ''' <summary>
    ''' Shows the about form modally.
    ''' </summary>
    Private Sub APropos()

    Dim fFRAPropos As New frmFastAPropos

    fFRAPropos.ShowDialog()
    fFRAPropos.Close()

    End Sub

    ''' <summary>
    ''' Shows the local help page in the embedded browser, placed over the form together with a
    ''' button that hides it again.
    ''' </summary>
    Private Sub Aide()

    Dim sRepAide As String

    sRepAide = sRepertoireInstallation & "/Aide/"
    sRepAide = Replace(sRepAide, "\", "/")
    sRepAide = "file:///" & Replace(sRepAide, "//", "/").TrimStart("/"c) ' un chemin absolu Unix commence déjà par /

    ' Fixed geometry: the browser covers the top-left 1100 by 674 area, with the quit button near
    ' its lower-right corner.
    wbAide.Location = New System.Drawing.Point(0, 0)
    wbAide.Width = 1100
    wbAide.Height = 674 

    btnQuitterAide.Location = New System.Drawing.Point(970, 634)
    btnQuitterAide.Width = 96
    btnQuitterAide.Height = 43

    wbAide.Visible = True
    btnQuitterAide.Visible = True

    wbAide.Navigate(New Uri(sRepAide & "fastiso.htm"))

    End Sub


    ''' <summary>
    ''' Only hides the browser and the button; the page stays loaded in the control.
    ''' </summary>
    Private Sub btnQuitterAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitterAide.Click
        btnQuitterAide.Visible = False
        wbAide.Visible = False
    End Sub

    Private Sub tslAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tslAide.Click
        Aide()
    End Sub

    ''' <summary>
    ''' One handler serves every listed menu item, dispatching on the identity of the sender.
    ''' Context-menu (mc) edit items share their routines with the main Edit menu. An item listed in
    ''' Handles but missing from the chain does nothing.
    ''' </summary>
    Private Sub Menus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcEditionCouper.Click, mcEditionCopier.Click, mcEditionColler.Click, mnuOutilsIGES.Click, mnuAideEnLigne.Click, mnuOutilsRenumeroterBlocs.Click, mnuSupprimerNumerosBlocs.Click, mnuOutilsNumeroterPoints.Click, mnuOutilsRenumeroterPoints.Click, mnuOutilsAlignerCommentaires.Click, mnuAjouterPointVirgule.Click, mnuSupprimerPointVirgule.Click, mnuConvertir_mm_micron.Click, mnuConvertir_micron_mm.Click, mnuAjouter_Point_Coordonnees_Mm.Click, mnuOutilsNettoyerCodeISO.Click, mnuFichierChangerMachine.Click, mnuFichierNouveau.Click, mnuFichierOuvrir.Click, mnuFichierEnregistrer.Click, mnuFichierEnregistrerSous.Click, mnuFichierImprimer.Click, mnuFichierQuitter.Click, mnuEditionCouper.Click, mnuEditionCopier.Click, mnuEditionColler.Click, mnuEditionChercher.Click, mnuOutilsCorrecteurs.Click, mnuDefinirLeBrut.Click, mnuOutilsVerifierProgramme.Click, mnuOutilsGravISO.Click, mnuOutilsTailleISO.Click, mnuOutilsOptions.Click, mnuAideInterne.Click, mnuAideAPropos.Click

        If sender Is mnuFichierChangerMachine Then
            ChoisirMachine()
        ElseIf sender Is mnuFichierNouveau Then
            FichierNouveau()
        ElseIf sender Is mnuFichierOuvrir Then
            FichierOuvrir()
        ElseIf sender Is mnuFichierEnregistrer Then
            FichierEnregistrer()
        ElseIf sender Is mnuFichierEnregistrerSous Then
            FichierEnregistrerSous()
        ElseIf sender Is mnuFichierImprimer Then
            FichierImprimer()
        ElseIf sender Is mnuFichierQuitter Then
            Me.Close()
        ElseIf sender Is mnuEditionCouper Or sender Is mcEditionCouper Then
            TexteCouper()
        ElseIf sender Is mnuEditionCopier Or sender Is mcEditionCopier Then
            TexteCopier()
        ElseIf sender Is mnuEditionColler Or sender Is mcEditionColler Then
            TexteColler()
        ElseIf sender Is mnuEditionChercher Then
            Chercher()
        ElseIf sender Is mnuOutilsRenumeroterBlocs Then
            RenumeroterBlocs()
        ElseIf sender Is mnuOutilsNumeroterPoints Then
            NumeroterPoints()
        ElseIf sender Is mnuOutilsRenumeroterPoints Then
            RenumeroterPoints()
        ElseIf sender Is mnuOutilsAlignerCommentaires Then
            AlignerCommentaires()
        ElseIf sender Is mnuAjouterPointVirgule Then
            AjouterPointVirgule()
        ElseIf sender Is mnuSupprimerPointVirgule Then
            SupprimerPointVirgule()
        ElseIf sender Is mnuSupprimerNumerosBlocs Then
            SupprimerNumerosBlocs()
        ElseIf sender Is mnuConvertir_mm_micron Then
            Convertir_mm_micron()
        ElseIf sender Is mnuConvertir_micron_mm Then
            Convertir_micron_mm()
        ElseIf sender Is mnuAjouter_Point_Coordonnees_Mm Then
            Ajouter_Point_Coordonnees_Mm()
        ElseIf sender Is mnuOutilsNettoyerCodeISO Then
            NettoyerCodeISO()
        ElseIf sender Is mnuOutilsCorrecteurs Then
            CorrecteursOutils()
        ElseIf sender Is mnuDefinirLeBrut Then
            DefinirLeBrut()
        ElseIf sender Is mnuOutilsVerifierProgramme Then
            VerifierProgramme()
        ElseIf sender Is mnuOutilsGravISO Then
            GravISO()
        ElseIf sender Is mnuOutilsTailleISO Then
            TailleISO()
        ElseIf sender Is mnuOutilsIGES Then
            InsertionProfilIGES()
        ElseIf sender Is mnuOutilsOptions Then
            Options()
        ElseIf sender Is mnuAideInterne Then
            Aide()
        ElseIf sender Is mnuAideEnLigne Then
            ' Sous Mono (Linux), Process.Start d'une adresse ne lance aucun navigateur : xdg-open la transmet.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", "http://www.ecole.example/fastiso/aide/fastiso.htm")
            Else
                System.Diagnostics.Process.Start("http://www.ecole.example/fastiso/aide/fastiso.htm")
            End If
        ElseIf sender Is mnuAideAPropos Then
            APropos()

        End If

    End Sub

    ''' <summary>
    ''' The toolbar buttons call the same routines as the matching File and Edit menu items.
    ''' </summary>
    Private Sub tsbNouveau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNouveau.Click
        FichierNouveau()
    End Sub

    Private Sub tsbOuvrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOuvrir.Click
        FichierOuvrir()
    End Sub

    Private Sub tsbEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEnregistrer.Click
        FichierEnregistrer()
    End Sub

    Private Sub tsbImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbImprimer.Click
        FichierImprimer()
    End Sub

    Private Sub tsbCouper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCouper.Click
        TexteCouper()
    End Sub

    Private Sub tsbCopier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopier.Click
        TexteCopier()
    End Sub

    Private Sub tsbColler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbColler.Click
        TexteColler()
    End Sub

    ''' <summary>
    ''' Returns the command cascade to level 1 from any depth. It shows only the first list, hides
    ''' both navigation buttons, and restores the list's standard position and size.
    ''' </summary>
    Private Sub btnAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnuler.Click

        iNiveauCommandes = 1
        lblTitreListe.Text = "Choix d'une commande"
        lbListeCommandes1.Show()
        lbListeCommandes2.Hide()
        lbListeCommandes3.Hide()
        lbListeCommandes4.Hide()
        btnAnnuler.Hide()
        btnRemonter.Hide()

        lbListeCommandes1.Focus()
        lbListeCommandes1.ClearSelected()

        lbListeCommandes1.Left = 8
        lbListeCommandes1.Top = 80
        lbListeCommandes1.Width = 224
        lbListeCommandes1.Height = 314


    End Sub

    ''' <summary>
    ''' Steps back exactly one level of the command cascade. At level 1 no branch matches and
    ''' nothing changes.
    ''' </summary>
    Private Sub btnRemonter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemonter.Click

        If iNiveauCommandes = 2 Then

            ' Back at the top level there is nothing further to go back to, so both navigation
            ' buttons are hidden.
            iNiveauCommandes = 1

            btnAnnuler.Hide()
            btnRemonter.Hide()

            lblTitreListe.Text = "Choix d'une commande"

            lbListeCommandes2.Hide()
            lbListeCommandes1.Show()

            lbListeCommandes1.Focus()
            lbListeCommandes1.ClearSelected()

            lbListeCommandes1.Left = 8
            lbListeCommandes1.Top = 80
            lbListeCommandes1.Width = 224
            lbListeCommandes1.Height = 314


        ElseIf iNiveauCommandes = 3 Then

            iNiveauCommandes = 2

            btnAnnuler.Show()
            btnRemonter.Show()

            ' The title is taken from sCommandeSelectionneePrecedente, whatever value it held when
            ' this level was left.
            lblTitreListe.Text = sCommandeSelectionneePrecedente

            lbListeCommandes3.Hide()
            lbListeCommandes2.Show()

            lbListeCommandes2.Focus()
            lbListeCommandes2.ClearSelected()

            lbListeCommandes2.Left = 8
            lbListeCommandes2.Top = 80
            lbListeCommandes2.Width = 224
            lbListeCommandes2.Height = 314


        ElseIf iNiveauCommandes = 4 Then

            iNiveauCommandes = 3

            btnAnnuler.Show()
            btnRemonter.Show()

            lblTitreListe.Text = sCommandeSelectionneePrecedente

            lbListeCommandes4.Hide()
            lbListeCommandes3.Show()

            lbListeCommandes3.Focus()
            lbListeCommandes3.ClearSelected()

            lbListeCommandes3.Left = 8
            lbListeCommandes3.Top = 80
            lbListeCommandes3.Width = 224
            lbListeCommandes3.Height = 314


        End If

    End Sub


    Private Sub btnVérifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVérifier.Click
        VerifierProgramme()
    End Sub

    Private Sub btnAlignerCommentaires_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AlignerCommentaires()
    End Sub

    Private Sub btnNumeroterPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NumeroterPoints()
    End Sub

    Private Sub btnRenumeroterPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RenumeroterPoints()
    End Sub

    Private Sub btnRenumeroterBlocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RenumeroterBlocs()
    End Sub

    ''' <summary>
    ''' When the document has unsaved changes (new or existing), the user is warned and must
    ''' confirm, with No as the default button. The step-by-step handler below follows the same
    ''' logic but passes True to TracerGraphique.
    ''' </summary>
    Private Sub btnSimuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimuler.Click
        Dim resReponse As DialogResult

        If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then

            resReponse = MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." & sCRLF & _
                                        "Il est conseillé de le sauvegarder avant de lancer la simulation, au cas où il y aurait un plantage..." & sCRLF & sCRLF & _
                                        "Etes-vous sûr de vouloir lancer la simulation sans avoir préalablement sauvegardé votre programme ?", _
                                        "Simulation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

            If resReponse = DialogResult.Yes Then
                TracerGraphique(False)
            End If

        Else

            TracerGraphique(False)

        End If
    End Sub


    Private Sub btnSimulerPasAPas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSimulerPasAPas.Click

        Dim resReponse As DialogResult

        If m_EtatDocEC = enumEtatDoc.NouveauModif Or m_EtatDocEC = enumEtatDoc.ExistantModif Then

            resReponse = MessageBox.Show("Attention ! Le programme courant n'a pas été sauvegardé." & sCRLF & _
                                        "Il est conseillé de le sauvegarder avant de lancer la simulation, au cas où il y aurait un plantage..." & sCRLF & sCRLF & _
                                        "Etes-vous sûr de vouloir lancer la simulation sans avoir préalablement sauvegardé votre programme ?", _
                                        "Simulation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

            If resReponse = DialogResult.Yes Then
                TracerGraphique(True)
            End If

        Else

            TracerGraphique(True)

        End If
    End Sub

    Private Sub btnQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitter.Click

        Me.Close()

    End Sub

    Private Sub btnCorrecteursOutils_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorrecteursOutils.Click
        CorrecteursOutils()
    End Sub

    Private Sub btnDefinirBrut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefinirBrut.Click
        DefinirLeBrut()
    End Sub

    Private Sub btnOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Options()
    End Sub

    ''' <summary>
    ''' Reads the machine file for option lines, which start with "§" after trimming. Names and
    ''' values are matched case-insensitively anywhere in the line. ProfilIgesR is tested before
    ''' IJabsolu, so a line naming both only sets ProfilIgesR. The function returns whether any "§"
    ''' line was seen, and flags missing from the file keep their previous values.
    ''' </summary>
    Private Function ChargeOptions() As Boolean

        Dim bIntroOptionsEffectuees As Boolean
        Dim MonFluxLecture As StreamReader
        Dim sLigne As String

        bIntroOptionsEffectuees = False

        MonFluxLecture = File.OpenText(sFichierMachine)
        sLigne = MonFluxLecture.ReadLine

        Do While sLigne IsNot Nothing

            sLigne = LTrim(RTrim(sLigne))

            If Microsoft.VisualBasic.Left$(sLigne, 1) = "§" Then

                bIntroOptionsEffectuees = True

                If InStr(UCase(sLigne), UCase("ProfilIgesR")) > 0 Then

                    ' Any occurrence of "true" makes the flag True and anything else makes it
                    ' False: "§ ProfilIgesR = true" gives True.
                    If InStr(UCase(sLigne), UCase("True")) > 0 Then
                        blnProfilIgesR = True
                    Else
                        blnProfilIgesR = False
                    End If

                ElseIf InStr(UCase(sLigne), UCase("IJabsolu")) > 0 Then

                    If InStr(UCase(sLigne), UCase("True")) > 0 Then
                        blnIJabsolu = True
                    Else
                        blnIJabsolu = False
                    End If

                End If


            End If

            sLigne = MonFluxLecture.ReadLine

        Loop

        MonFluxLecture.Close()

        Return bIntroOptionsEffectuees
    End Function

    ''' <summary>
    ''' Fills the first command list with the top-level lines of the machine file. Trimmed lines
    ''' starting with an apostrophe, "§" or "|" are left out. The "|" test alone already covers the
    ''' longer pipe prefixes. Items are appended without clearing the list first, and the function
    ''' returns how many were added.
    ''' </summary>
    Private Function ChargeCommandes1() As Integer

        Dim TexteLu As String
        Dim MonFluxLecture As StreamReader
        Dim iNombreLignes As Integer
        
        iNombreLignes = 0
        MonFluxLecture = File.OpenText(sFichierMachine)
        TexteLu = MonFluxLecture.ReadLine

        Do While TexteLu IsNot Nothing

            TexteLu = LTrim(RTrim(TexteLu))

            If Microsoft.VisualBasic.Left$(TexteLu, 1) <> "'" Then
                If Microsoft.VisualBasic.Left$(TexteLu, 1) <> "§" Then
                    If Microsoft.VisualBasic.Left$(TexteLu, 4) <> "||||" Then
                        If Microsoft.VisualBasic.Left$(TexteLu, 3) <> "|||" Then
                            If Microsoft.VisualBasic.Left$(TexteLu, 2) <> "||" Then
                                If Microsoft.VisualBasic.Left$(TexteLu, 1) <> "|" Then

                                    lbListeCommandes1.Items.Add(TexteLu)
                                    iNombreLignes = iNombreLignes + 1

                                End If
                            End If
                        End If
                    End If
                End If
            End If

            TexteLu = MonFluxLecture.ReadLine

        Loop

        MonFluxLecture.Close()

        Return iNombreLignes
    End Function

    ''' <summary>
    ''' Finds the first line exactly equal to sCommande1 (untrimmed), then lists the following lines
    ''' that start with exactly one "|", with the pipe removed. Deeper "||" lines are skipped but do
    ''' not end the block; the block ends at the first line without a leading "|". For example,
    ''' header "Perçage" followed by "|G81", "||P", "|G83" gives G81 and G83.
    ''' </summary>
    Private Function ChargeCommandes2(ByVal sCommande1 As String) As Integer

        Dim TexteLu As String
        Dim MonFluxLecture As StreamReader
        Dim iNombreLignes As Integer
        iNombreLignes = 0

        lbListeCommandes2.Items.Clear()

        MonFluxLecture = File.OpenText(sFichierMachine)
        TexteLu = MonFluxLecture.ReadLine

        Do Until TexteLu Is Nothing Or sCommande1 = TexteLu

            TexteLu = MonFluxLecture.ReadLine

        Loop

        If TexteLu IsNot Nothing Then

            TexteLu = MonFluxLecture.ReadLine

            Do

                If Microsoft.VisualBasic.Left$(TexteLu, 1) = "|" And Microsoft.VisualBasic.Left$(TexteLu, 2) <> "||" Then

                    lbListeCommandes2.Items.Add(Mid$(TexteLu, 2))
                    iNombreLignes = iNombreLignes + 1

                End If
                TexteLu = MonFluxLecture.ReadLine

            Loop While TexteLu IsNot Nothing And Microsoft.VisualBasic.Left$(TexteLu, 1) = "|"

        End If


        MonFluxLecture.Close()

        Return iNombreLignes
    End Function

    ''' <summary>
    ''' Finds the first line whose text after its first character equals sCommande2, so "|G81"
    ''' matches "G81". The search starts at the top of the file, so the first such line in the whole
    ''' file is used. The following lines starting with exactly "||" are listed with both pipes
    ''' removed, until a line without a leading "||" is reached.
    ''' </summary>
    Private Function ChargeCommandes3(ByVal sCommande2 As String) As Integer

        Dim TexteLu As String
        Dim MonFluxLecture As StreamReader
        Dim iNombreLignes As Integer
        
        iNombreLignes = 0

        lbListeCommandes3.Items.Clear()

        MonFluxLecture = File.OpenText(sFichierMachine)
        TexteLu = MonFluxLecture.ReadLine

        Do Until TexteLu Is Nothing Or sCommande2 = Mid$(TexteLu, 2)

            TexteLu = MonFluxLecture.ReadLine

        Loop

        If TexteLu IsNot Nothing Then

            TexteLu = MonFluxLecture.ReadLine

            Do

                If Microsoft.VisualBasic.Left$(TexteLu, 2) = "||" And Microsoft.VisualBasic.Left$(TexteLu, 3) <> "|||" Then

                    lbListeCommandes3.Items.Add(Mid$(TexteLu, 3))
                    iNombreLignes = iNombreLignes + 1

                End If
                TexteLu = MonFluxLecture.ReadLine

            Loop While TexteLu IsNot Nothing And Microsoft.VisualBasic.Left$(TexteLu, 2) = "||"

        End If


        MonFluxLecture.Close()

        Return iNombreLignes
    End Function


End Class
