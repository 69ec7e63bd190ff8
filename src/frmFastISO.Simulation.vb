' Parses the ISO program typed in tbProgrammeISO into a table of block rows, then draws the
' programmed profile to scale on the form's graphics surface g, with optional stock, tool circles
' and the tool-centre path under radius compensation G41/G42. TracerGraphique makes two passes
' over the program. The first pass reads the text line by line and carries modal state (G90/G91,
' motion code, previous coordinates) from row to row in sngParamBloc. The second pass sizes the
' view from that table, remaps the columns to the simulation plane and then walks the rows again
' to draw each move. Each block's compensated path is built from its start A, its end B and the
' next block's end C, and the tool-centre point reached so far is carried between blocks in
' sngXSimC/sngYSimC. Most program errors are reported in message boxes while the pass carries on,
' but a null segment stops all drawing after the canvas is cleared.
Option Explicit On

Imports System.Math
Imports System.Threading
Imports System.Drawing.Drawing2D


Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form


#Region "Tracer géométrie outil sur profil nominal ISO et CRO"

    ''' <summary>
    ''' Builds the whole picture from nothing on each call: the block table and every working
    ''' variable are local, so nothing from an earlier call survives except the form-level settings
    ''' it reads (plane, zoom, pan, stock, tool table, tick boxes). When blnSimulAnime is True the
    ''' same pass also moves the animated tool along each compensated piece before its static trace
    ''' appears, and shows each block's text under the drawing area with a short pause. When it is
    ''' False only the static trace is drawn.
    ''' </summary>
    Private Sub TracerGraphique(ByVal blnSimulAnime As Boolean)
        ' Raised before any parsing, so it is set even when the program yields no usable row or
        ' when a null segment stops the drawing.
        blnTraceGraphique = True

        '***************************************
        'Déclaration des variables spécifiques
        '***************************************

        'Table des blocs et de leurs paramètres
        '**************************************
        Dim sBlocs(10000) As String
        ' Row 0 is a seed row holding the start point and G90 mode, so the previous-row
        ' lookups on the first block have something to read. Rows 1 to nblignes hold the
        ' parsed blocks. Columns are addressed through the iCol names below. The table holds
        ' at most 10000 block rows.
        Dim sngParamBloc(10000, 12) As Single
        ' Column indices into sngParamBloc. Column 0 is left at 0 on move rows and set to -1 on
        ' rows that carry only a D corrector, which the drawing step then skips. iColX, iColY,
        ' iColI and iColJ are reassigned once the view is sized so that they point at the two axes
        ' of the simulation plane, which means they name fixed X/Y columns during parsing and
        ' plane columns during drawing.
        Dim iColXISO As Integer = 0
        ' Motion code stored as 0 for a rapid, 1 for linear interpolation (G92 is also stored as
        ' 1), 2 for a clockwise arc and 3 for a counter-clockwise arc.
        Dim iColCodeG As Integer = 1
        Dim iColX As Integer = 2
        Dim iColY As Integer = 3
        Dim iColZ As Integer = 4
        Dim iColI As Integer = 5
        Dim iColJ As Integer = 6
        Dim iColK As Integer = 7
        ' Radius read after R; 0 means the row had no R and any arc on it is defined by its I,J
        ' centre. The value is never negative, because the R reader does not collect a minus sign.
        Dim iColRCircInterp As Integer = 8
        ' 40, 41 or 42 when the row programs a change of radius correction, 0 when it programs
        ' none. The drawing loop reads it both for the current row and, one row ahead, to spot the
        ' block just before a G40.
        Dim iColCorrectionRayonD As Integer = 9
        ' Corrector number read after D, or -1 when the row has no D or the D has no digits; -1
        ' means the current tool radius stays as it was.
        Dim iColD As Integer = 10
        ' Number made of the digits that open the row's parenthesised comment, or -1; it is
        ' written next to the block's end point on the drawing.
        Dim iColNumeroBloc As Integer = 11
        ' Holds 90 or 91, the absolute or incremental mode recorded on the row, copied from the
        ' row above when the line names neither code.
        Dim iColPlanRectiligneProchainBloc As Integer = 12
        ' Row 1 adds its offsets to these values in G91 mode, and I/J on row 1 are made absolute
        ' against them, exactly as later rows use the row above.
        sngParamBloc(0, iColX) = sngXDepartSimulation
        sngParamBloc(0, iColY) = sngYDepartSimulation
        sngParamBloc(0, iColZ) = sngZDepartSimulation
        sngParamBloc(0, iColPlanRectiligneProchainBloc) = 90

        Dim sProgISO As String
        ' nbblocs is the number of source lines and t walks them; i counts only the rows kept in
        ' the table, so it lags t whenever a line holds neither a coordinate nor a D. At the end
        ' of the parse i is one past the last stored row.
        Dim nbblocs, nblignes, i, t As Integer
        ' Scratch strings for the character-by-character readers; sChaineDLigne holds the block
        ' number last read from a comment.
        Dim sCar, sBloc, sNumLigneAChanger, sNumLigneProposee As String
        Dim sChaineDLigne As String = ""
        ' Index of the first row that programs X (likewise Y and Z), 0 while none has. The drawing
        ' loop compares each row index with these to decide whether that row's coordinate is a
        ' real programmed value or a placeholder to be replaced by the start point.
        Dim iNumBlocI_X_Arrivee As Integer
        Dim iNumBlocJ_Y_Arrivee As Integer
        Dim iNumBlocK_Z_Arrivee As Integer

        'Points de début de bloc, point d'arrivée et centre d'arc
        '********************************************************
        Dim sngXDebutBloc As Single = sngXDepartSimulation
        Dim sngYDebutBloc As Single = sngYDepartSimulation
        Dim sngZDebutBloc As Single = 0
        ' End point B of the current block in the plane's horizontal and vertical columns.
        Dim sngXcalc, sngYcalc As Single
        ' Arc centre in plane coordinates, either read from the row's I,J columns or rebuilt from
        ' the two end points and R.
        Dim sngXCentre, sngYCentre As Single
        ' Arc radius, shared by the bounding pass and the compensation branches and recomputed
        ' before each use.
        Dim sngRayon As Single = 0
        ' Extent of the view in millimetres. The scale and the pixel position of the part origin
        ' are both derived from these, and the axes are drawn from minimum to maximum.
        Dim sngXMini, sngYMini, sngZMini, sngXMaxi, sngYMaxi, sngZMaxi As Single

        'Types de déplacement du bloc courant (I) et du bloc suivant (J)
        '****************************************************************
        Dim bG0I, bG1I, bG2I, bG3I, bG0J, bG1J, bG2J, bG3J As Boolean
        ' bG40Suivant is True when the next row programs G40, which makes the current block end on
        ' its own offset point. blnArretTraitementRayon is raised by a failed radius check and
        ' makes the compensation branch skip drawing for the current block only.
        Dim bG40Suivant, blnArretTraitementRayon As Boolean
        ' Raised per row when I, J or R appear; they exist only for the arc syntax check and are
        ' reset before each row is read.
        Dim blnPresenceI, blnPresenceJ, blnPresenceR As Boolean
        ' Lowered by the null segment check; when False nothing is drawn after the canvas is
        ' cleared.
        Dim blnContinuerTraitement As Boolean

        'Etat de la correction de rayon G40-G41-G42
        '******************************************
        Dim bG40 As Boolean = True
        Dim bG41 As Boolean = False
        Dim bG42 As Boolean = False
        Dim bActivationCRO As Boolean = False
        Dim bAnnulationCRO As Boolean = False
        ' sngCorrectionD is the current D number and sngRD its tool radius, both modal from the
        ' row that set them. sngRDOpourMiniMaxi is the largest radius of any D found in the
        ' program and serves only to widen the view.
        Dim sngCorrectionD, sngRD, sngRDOpourMiniMaxi As Single
        ' bAucunCorrecteurD stays True until a row with D is met in program order.
        ' bCroToutDroitOuPasExploitable, once True, stops the tool-centre path for the rest of the
        ' drawing and also silences the repeated radius warnings that test it.
        Dim bAucunCorrecteurD, bCroToutDroitOuPasExploitable As Boolean
        ' Set by G90/G91 as lines are read and kept across lines, including lines that are not
        ' stored as rows; these flags, not the column 12 values, decide how coordinates and
        ' centres are read.
        Dim blnPositionnementPointAPointAbsolu As Boolean = True
        Dim blnPositionnementPointAPointIncremental As Boolean = False
        ' Ends the G-code scan of a line at the first recognised motion code, so later G words on
        ' the same line are not examined.
        Dim G1G2G3Traite As Boolean = False

        'Variables de calcul de la trajectoire du centre outil en CRO
        '************************************************************
        Dim sngDxAB, sngDyAB, sngDxBC, sngDyBC, sngAB, sngBC, sngDemiCorde As Single
        ' sngRapportAB and sngRapportBC are tool radius divided by segment length, so multiplying
        ' them by a segment's components gives a vector exactly sngRD long. sngPenteDroite and
        ' sngOrigineDroite hold the slope and intercept of an offset or radical line, and
        ' sngPenteDroite is also reused as the centre-offset factor when a centre is rebuilt from
        ' R.
        Dim sngRapportAB, sngRapportBC, sngPenteDroite, sngOrigineDroite As Single
        ' Coefficients and discriminant of the quadratic used for every line-circle and
        ' circle-circle intersection, the corner angle of a line-to-line join, and the next
        ' block's end point C.
        Dim sngAi, sngBi, sngCi, sngDelta, sngAlpha, sngXSuivant, sngYSuivant As Single
        ' Candidate intersection points; the numbered pairs 3 and 4 hold B and C moved along a
        ' segment's normal.
        Dim sngXI, sngYI, sngXI2, sngYI2, sngXI3, sngYI3, sngXI4, sngYI4 As Single
        ' sngXSimN/sngYSimN is the tool-centre point computed for the current block.
        ' sngXSimC/sngYSimC is the tool-centre point reached so far, where the next compensated
        ' piece starts; it begins at the simulation start point and every branch that draws a
        ' compensated piece moves it.
        Dim sngXSimN, sngYSimN As Single
        Dim sngXSimC As Single = sngXDepartSimulation
        Dim sngYSimC As Single = sngYDepartSimulation
        ' Centres and radii of the current and next arcs in the arc-to-arc join; the Corrige radii
        ' are the same radii moved out or in by the tool radius depending on which side of each
        ' arc the tool runs.
        Dim sngXCentre1, sngYCentre1, sngXCentre2, sngYCentre2 As Single
        Dim sngR1 As Single = 0
        Dim sngR2 As Single = 0
        Dim sngR1Corrige As Single = 0
        Dim sngR2Corrige As Single = 0
        ' Stock limits expressed in the plane's horizontal axis (X names) and vertical axis (Y
        ' names), whatever the plane.
        Dim sngXMiniBrut As Single = 0
        Dim sngXMaxiBrut As Single = 0
        Dim sngYMiniBrut As Single = 0
        Dim sngYMaxiBrut As Single = 0

        'déclaration des variables Pen et Color spécifiques 
        '(couleurs et style des traits et remplissage du TracerGraphique)
        '****************************************************************

        Dim penNoirMMPleine As New Pen(Color.Black, 1)
        Dim penVertMMPleine As New Pen(Color.Green, 1)
        Dim penBleuMMPointille As New Pen(Color.Blue, 1)
        ' Dotted so that rapid moves can be told apart from interpolated ones on the profile.
        penBleuMMPointille.DashStyle = Drawing2D.DashStyle.Dot
        Dim penBleuPixelPleine As New Pen(Color.Blue, 2)
        Dim penVertPixelPleine As New Pen(Color.Green, 2)
        Dim penKakiMMPleine As New Pen(Color.DarkKhaki, 2)
        Dim penGrisePixelBold As New Pen(Color.Gray, 4)
        Dim sbrosseBLack As New SolidBrush(Color.Black)
        Dim sbrosseRed As New SolidBrush(Color.Red)
        Dim sbrosseDarkMagenta As New SolidBrush(Color.DarkMagenta)
        Dim fontARial9Bold As New Font("Arial", 9, FontStyle.Bold)
        Dim penDeplacementRapide As New Pen(Color.Black, 1)
        Dim penDeplacementInterpolationLineaire As New Pen(Color.Black, 1)
        Dim penDeplacementInterpolationCirculaire As New Pen(Color.Black, 1)
        Dim penDeplacementInterpolationGeneral As New Pen(Color.Black, 1)

        ' Clearing the shared surface g first means a redraw never keeps the previous program's
        ' trace, even when this call ends up drawing nothing.
        g.Clear(Color.White)

        '***********************************************************************
        'Etape I : boucle d'exploitation du programme ISO : création de la table
        '***********************************************************************

        'on recherche les caractéristiques de déplacement rectiligne et les 
        'stocke dans une table sngParamBloc
        'On stocke ligne par ligne le programme ISO dans sBlocs
        '***********************************************************************
        sProgISO = Replace(Replace(tbProgrammeISO.Text, sCRLF, sLF), sLF, sCRLF)
        ' One more block is counted when the text does not end with sLF, so a last line without a
        ' line end still gets its own pass of the loop.
        nbblocs = CompteChaine(sProgISO, sLF)
        If Strings.Right(sProgISO, 1) <> sLF Then
            nbblocs = nbblocs + 1
        End If
        ' Row 0 is the seed row, so stored rows start at 1 and i only advances when a row is kept.
        i = 1
        ' 0 means no row has programmed the axis yet; each is set once, by the first row that
        ' does.
        iNumBlocI_X_Arrivee = 0
        iNumBlocJ_Y_Arrivee = 0
        iNumBlocK_Z_Arrivee = 0
        ' One pass per source line; blank lines, comment-only lines and lines without a coordinate
        ' or D pass through without adding a row.
        For t = 1 To nbblocs
            'On récupère le bloc dans sBloc
            'IsoleLigne permet d'extraire de chaîne de caractère ISO le texte compris
            'entre les codes LF (Line-Feed ou saut de ligne)
            '*******************************************************************
            sBloc = LTrim(IsoleLigne(sProgISO, nbblocs, t))
            'Numéro éventuel indiqué entre parenthèses
            '*****************************************
            Dim iPositionParenthese As Integer = InStr(sBloc, "(")
            If iPositionParenthese > 0 Then
                sNumLigneProposee = ""
                iPositionParenthese = iPositionParenthese + 1
                sNumLigneAChanger = Mid(sBloc, iPositionParenthese, 1)
                ' The vbNullString test is what ends the loop at the end of the line: InStr
                ' returns 1 when asked to find an empty string, so the digit test alone would
                ' accept the empty character read past the last one.
                Do While InStr("0123456789", sNumLigneAChanger) > 0 And sNumLigneAChanger <> vbNullString
                    sNumLigneProposee = sNumLigneProposee & sNumLigneAChanger
                    iPositionParenthese = iPositionParenthese + 1
                    If iPositionParenthese <= Len(sBloc) Then
                        sNumLigneAChanger = Mid(sBloc, iPositionParenthese, 1)
                    Else
                        sNumLigneAChanger = ""
                    End If
                Loop
                If sNumLigneProposee <> vbNullString Then
                    sChaineDLigne = CStr(Val(sNumLigneProposee))
                Else
                    sChaineDLigne = vbNullString
                End If
            End If
            'On supprime les commentaires des blocs lus : à partir du code "("
            '*****************************************************************
            Dim iPositionParenthese2 As Integer = InStr(sBloc, "(")
            If iPositionParenthese2 > 0 Then
                If iPositionParenthese2 = 1 Then
                    sBloc = vbNullString
                ElseIf InStr(sBloc, ")") = 0 Then

                End If
                sBloc = Mid(sBloc, 1, iPositionParenthese2 - 1)
            End If
            ' Checked on every line before the coordinate test, so G90 or G91 alone on a line
            ' still switches the mode used to read the following lines. G90 is tested first and
            ' wins when a line holds both.
            If InStr(sBloc, "G90") > 0 Then
                sngParamBloc(i, iColPlanRectiligneProchainBloc) = 90
                blnPositionnementPointAPointAbsolu = True
                blnPositionnementPointAPointIncremental = False
            ElseIf InStr(sBloc, "G91") > 0 Then
                sngParamBloc(i, iColPlanRectiligneProchainBloc) = 91
                blnPositionnementPointAPointAbsolu = False
                blnPositionnementPointAPointIncremental = True
            Else
                ' Neither code on the line: the row keeps the mode of the row above.
                sngParamBloc(i, iColPlanRectiligneProchainBloc) = sngParamBloc(i - 1, iColPlanRectiligneProchainBloc)
            End If
            'On identifie les différents types de déplacement
            '*************************************************
            If InStr(sBloc, "X") > 0 Or InStr(sBloc, "Y") > 0 Or InStr(sBloc, "Z") > 0 Then
                Dim iPositionCodeG As Integer = InStr(sBloc, "G")
                'Recherche du code G de déplacement
                '**********************************
                If iPositionCodeG > 0 Then
                    ' The scan restarts at the first character and visits every "G" in turn,
                    ' because the motion code may follow other G words: for "G90 G01 X10" the G at
                    ' position 1 reads "90", matches nothing and copies the previous code, then
                    ' the G at position 5 reads "01" and stores 1.
                    iPositionCodeG = 1
                    G1G2G3Traite = False
                    Do
                        ' Moves to the next G at or after the current position; the loop below
                        ' steps past it so the same G is not read twice.
                        iPositionCodeG = InStr(iPositionCodeG, sBloc, "G")
                        'La commande Val() convertit une chaine texte qui contient un chiffre
                        'en valeur numérique (ex :  "02"-> Val = 2)
                        'on stocke dans la table la valeur du code G
                        '********************************************
                        'G00
                        '********************************************
                        If Mid(sBloc, iPositionCodeG + 1, 2) = "00" Or Mid(sBloc, iPositionCodeG + 1, 1) = "0" And InStr("0123456789", Mid(sBloc, iPositionCodeG + 2, 1)) = 0 Then
                            sngParamBloc(i, iColCodeG) = 0
                            G1G2G3Traite = True
                            '********************************************
                            'G01
                            '********************************************
                        ElseIf Mid(sBloc, iPositionCodeG + 1, 2) = "01" Or Mid(sBloc, iPositionCodeG + 1, 1) = "1" And InStr("0123456789", Mid(sBloc, iPositionCodeG + 2, 1)) = 0 Then
                            sngParamBloc(i, iColCodeG) = 1
                            G1G2G3Traite = True
                            '********************************************
                            'G02
                            '********************************************
                        ElseIf Mid(sBloc, iPositionCodeG + 1, 2) = "02" Or Mid(sBloc, iPositionCodeG + 1, 1) = "2" And InStr("0123456789", Mid(sBloc, iPositionCodeG + 2, 1)) = 0 Then
                            sngParamBloc(i, iColCodeG) = 2
                            G1G2G3Traite = True
                            '********************************************
                            'G03
                            '********************************************
                        ElseIf Mid(sBloc, iPositionCodeG + 1, 2) = "03" Or Mid(sBloc, iPositionCodeG + 1, 1) = "3" And InStr("0123456789", Mid(sBloc, iPositionCodeG + 2, 1)) = 0 Then
                            sngParamBloc(i, iColCodeG) = 3
                            G1G2G3Traite = True
                            '**************************************************************
                            'Code spécifique G92 : Déplacement en interpolation
                            'linéaire en vitesse d'avance. Il s'agit d'un G1 spécifique
                            '**************************************************************
                        ElseIf Mid(sBloc, iPositionCodeG + 1, 2) = "92" Then
                            sngParamBloc(i, iColCodeG) = 1
                            G1G2G3Traite = True
                        Else
                            ' A G code other than 0 to 3 or 92 leaves the previous block's
                            ' motion code in place, which makes the motion mode modal. On the
                            ' first row this reads the seed row, whose code is 0, so a program
                            ' that starts without G0 to G3 is drawn as rapid moves.
                            sngParamBloc(i, iColCodeG) = sngParamBloc(i - 1, iColCodeG) 'on prend l'ancienne 
                        End If
                        ' Steps past this G so that the next InStr finds the following one.
                        iPositionCodeG = iPositionCodeG + 1
                    Loop While InStr(iPositionCodeG, sBloc, "G") > 0 And G1G2G3Traite = False
                Else
                    sngParamBloc(i, iColCodeG) = sngParamBloc(i - 1, iColCodeG) 'on prend l'ancienne
                End If

                'On récupère la valeur de la coordonnée X à l'arrivée
                '******************************************************
                'On recherche le code "X" dans la ligne programme ISO
                'La commande InStr renvoie la position du code "X" dans
                'la ligne (0 si pas trouvé)
                '********************************************************
                Dim iPositionCodeX As Integer = InStr(sBloc, "X")
                If iPositionCodeX > 0 Then 'Code "X" trouvé, on a bien une programmation en X
                    Dim sValAValider As String = ""
                    iPositionCodeX = iPositionCodeX + 1
                    sCar = Mid(sBloc, iPositionCodeX, 1)
                    ' As for the block number, the vbNullString test is what stops this loop at
                    ' the end of the line.
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeX = iPositionCodeX + 1
                        If iPositionCodeX <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeX, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    'Il peut arriver que ce soit un déplacement incrémental
                    If blnPositionnementPointAPointIncremental = True Then
                        sngParamBloc(i, iColX) = sngParamBloc(i - 1, iColX) + Val(sValAValider) 'on ajoute le déplacement spécifié en X à la position actuelle en X
                    Else 'en absolu
                        sngParamBloc(i, iColX) = Val(sValAValider)
                    End If
                    ' Records only the first row that programs X; later rows leave it unchanged.
                    If iNumBlocI_X_Arrivee = 0 Then
                        iNumBlocI_X_Arrivee = i
                    End If
                Else 'il n'y a pas de déplacement programmé en X
                    ' An axis missing from the row keeps the value of the row above; on row 1 it
                    ' is 0 rather than the seed value.
                    If i > 1 Then
                        sngParamBloc(i, iColX) = sngParamBloc(i - 1, iColX)
                    Else
                        sngParamBloc(i, iColX) = 0
                    End If
                End If

                'On récupère la valeur de la coordonnée Y à l'arrivée
                '********************************************************
                Dim iPositionCodeY As Integer = InStr(sBloc, "Y")

                ' Y is read, made incremental and carried exactly like X.
                If iPositionCodeY > 0 Then 'Code "Y" trouvé, on a bien une programmation en Y
                    Dim sValAValider As String = ""
                    iPositionCodeY = iPositionCodeY + 1
                    sCar = Mid(sBloc, iPositionCodeY, 1)
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeY = iPositionCodeY + 1
                        If iPositionCodeY <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeY, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    'Il peut arriver que ce soit un déplacement incrémental
                    If blnPositionnementPointAPointIncremental = True Then
                        sngParamBloc(i, iColY) = sngParamBloc(i - 1, iColY) + Val(sValAValider)
                    Else 'en absolu
                        sngParamBloc(i, iColY) = Val(sValAValider)
                    End If
                    If iNumBlocJ_Y_Arrivee = 0 Then
                        iNumBlocJ_Y_Arrivee = i
                    End If

                Else 'il n'y a pas de déplacement programmé en Y
                    If i > 1 Then
                        sngParamBloc(i, iColY) = sngParamBloc(i - 1, iColY)
                    Else
                        sngParamBloc(i, iColY) = 0
                    End If
                End If

                'On récupère la valeur de la coordonnée Z à l'arrivée
                '********************************************************
                Dim iPositionCodeZ As Integer = InStr(sBloc, "Z")

                ' Z is read, made incremental and carried exactly like X.
                If iPositionCodeZ > 0 Then 'Code "Z" trouvé, on a bien une programmation en Z
                    Dim sValAValider As String = ""
                    iPositionCodeZ = iPositionCodeZ + 1
                    sCar = Mid(sBloc, iPositionCodeZ, 1)
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeZ = iPositionCodeZ + 1
                        If iPositionCodeZ <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeZ, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    'Il peut arriver que ce soit un déplacement incrémental
                    If blnPositionnementPointAPointIncremental = True Then
                        sngParamBloc(i, iColZ) = sngParamBloc(i - 1, iColZ) + Val(sValAValider)
                    Else 'en absolu
                        sngParamBloc(i, iColZ) = Val(sValAValider)
                    End If
                    If iNumBlocK_Z_Arrivee = 0 Then
                        iNumBlocK_Z_Arrivee = i
                    End If
                Else 'il n'y a pas de déplacement programmé en Z
                    If i > 1 Then
                        sngParamBloc(i, iColZ) = sngParamBloc(i - 1, iColZ)
                    Else
                        sngParamBloc(i, iColZ) = 0
                    End If
                End If

                'On récupère les coordonnées du centre de l'arc de cercle
                '*********************************************************
                blnPresenceI = False
                Dim iPositionCodeI As Integer = InStr(sBloc, "I")
                If iPositionCodeI > 0 Then
                    blnPresenceI = True
                    Dim sValAValider As String = ""
                    iPositionCodeI = iPositionCodeI + 1
                    sCar = Mid(sBloc, iPositionCodeI, 1)
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeI = iPositionCodeI + 1
                        If iPositionCodeI <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeI, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    If blnIJabsolu = False Or blnPositionnementPointAPointIncremental = True Then
                        sngParamBloc(i, iColI) = sngParamBloc(i - 1, iColX) + Val(sValAValider)
                    Else
                        sngParamBloc(i, iColI) = Val(sValAValider)
                    End If
                End If

                blnPresenceJ = False
                Dim iPositionCodeJ As Integer = InStr(sBloc, "J")
                ' J follows the same rule as I, against the start point's Y.
                If iPositionCodeJ > 0 Then
                    blnPresenceJ = True
                    Dim sValAValider As String = ""
                    iPositionCodeJ = iPositionCodeJ + 1
                    sCar = Mid(sBloc, iPositionCodeJ, 1)
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeJ = iPositionCodeJ + 1
                        If iPositionCodeJ <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeJ, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    If blnIJabsolu = False Or blnPositionnementPointAPointIncremental = True Then
                        sngParamBloc(i, iColJ) = sngParamBloc(i - 1, iColY) + Val(sValAValider)
                    Else
                        sngParamBloc(i, iColJ) = Val(sValAValider)
                    End If
                End If

                ' K is stored as read, with no offset from the start point and no G91 handling.
                Dim iPositionCodeK As Integer = InStr(sBloc, "K")
                If iPositionCodeK > 0 Then
                    Dim sValAValider As String = ""
                    iPositionCodeK = iPositionCodeK + 1
                    sCar = Mid(sBloc, iPositionCodeK, 1)
                    Do While InStr("0123456789.-", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeK = iPositionCodeK + 1
                        If iPositionCodeK <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeK, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    sngParamBloc(i, iColK) = Val(sValAValider)
                End If

                ' Only digits and "." are collected after R, so "R-5" reads as 0 and the arc then
                ' falls back to its I,J centre.
                blnPresenceR = False
                'R : rayon de l'arc de cercle
                '****************************
                Dim iPositionCodeR As Integer = InStr(sBloc, "R")
                If iPositionCodeR > 0 Then
                    blnPresenceR = True
                    Dim sValAValider As String = ""
                    iPositionCodeR = iPositionCodeR + 1
                    sCar = Mid(sBloc, iPositionCodeR, 1)
                    Do While InStr("0123456789.", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeR = iPositionCodeR + 1
                        If iPositionCodeR <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeR, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    sngParamBloc(i, iColRCircInterp) = Val(sValAValider)
                End If

                'RECHERCHE DES COMMANDES DES CORRECTIONS DE RAYON
                '*************************************************
                If InStr(sBloc, "G41") > 0 Then
                    sngParamBloc(i, iColCorrectionRayonD) = 41
                End If
                If InStr(sBloc, "G42") > 0 Then
                    sngParamBloc(i, iColCorrectionRayonD) = 42
                End If
                If InStr(sBloc, "G40") > 0 Then
                    sngParamBloc(i, iColCorrectionRayonD) = 40
                End If

                'RECHERCHE DES COMMANDES DES CORRECTEURS D'OUTIL
                '************************************************
                Dim iPositionCodeD As Integer = InStr(sBloc, "D")
                If iPositionCodeD > 0 Then
                    Dim sValAValider As String = ""
                    iPositionCodeD = iPositionCodeD + 1
                    sCar = Mid(sBloc, iPositionCodeD, 1)
                    Do While InStr("0123456789", sCar) > 0 And sCar <> vbNullString
                        sValAValider = sValAValider & sCar
                        iPositionCodeD = iPositionCodeD + 1
                        If iPositionCodeD <= Len(sBloc) Then
                            sCar = Mid(sBloc, iPositionCodeD, 1)
                        Else
                            sCar = vbNullString
                        End If
                    Loop
                    If sValAValider <> vbNullString Then
                        sngParamBloc(i, iColD) = Val(sValAValider)
                    Else
                        MessageBox.Show("ERREUR dans votre programme !" & vbCr &
                        "Bloc :" & vbCr &
                        "       " & sBloc & vbCr &
                        "Un correcteur d'outil a été programmé (D)" & vbCr &
                        "sans spécifier de numéro." & vbCr &
                        "Corrigez votre programme." & vbCr,
                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
                        sngParamBloc(i, iColD) = -1
                    End If
                Else
                    sngParamBloc(i, iColD) = -1
                End If

                ' The block number currently held in sChaineDLigne is attached to this row, or -1
                ' when it is empty.
                If sChaineDLigne <> vbNullString Then
                    sngParamBloc(i, iColNumeroBloc) = Val(sChaineDLigne)
                Else
                    sngParamBloc(i, iColNumeroBloc) = -1
                End If

                'Vérification syntaxe bloc
                'R ou I,J doivent être présents si la ligne de code programme définit
                'une opération circulaire G2 (sens horaire) ou G3 (sens trigo).
                'Un message d'alerte est lancé si cela n'est pas le cas.
                '**********************************************************************
                If sngParamBloc(i, iColCodeG) = 2 Or sngParamBloc(i, iColCodeG) = 3 Then
                    If blnPresenceI = False Or blnPresenceJ = False Then
                        If blnPresenceR = False Then
                            MessageBox.Show("ERREUR dans votre programme !" & vbCr &
                            "Bloc :" & vbCr &
                            "       " & sBloc & vbCr &
                            "Une interpolation circulaire a été programmée" & vbCr &
                            "(G2 ou G3) sans spécifier de rayon R ou de centre I,J." & vbCr &
                            "Corrigez votre programme." & vbCr,
                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
                'on copie la ligne de programme ISO lue (en sBloc) dans la table sBlocs(i) :
                '***************************************************************************
                sBlocs(i) = sBloc
                'on incrémente le pointeur de ligne du programme de 1
                '*****************************************************
                i = i + 1

                '*******************************************
                'GESTION DES BLOCS NE CONTENANT QU'UN CORRECTEUR D
                '*******************************************
            ElseIf InStr(sBloc, "D") > 0 Then
                ' -1 in column 0 makes the null segment check and the drawing step skip the row,
                ' while the corrector lookup at the top of the drawing loop still reads its D.
                sngParamBloc(i, iColXISO) = -1
                ' The coordinates repeat the row above so that bounds, null-segment comparisons
                ' and next-row lookups stay on the profile.
                sngParamBloc(i, iColX) = sngParamBloc(i - 1, iColX)
                sngParamBloc(i, iColY) = sngParamBloc(i - 1, iColY)
                sngParamBloc(i, iColZ) = sngParamBloc(i - 1, iColZ)
                Dim iPositionCodeD As Integer = InStr(sBloc, "D")
                Dim sValAValider As String = ""
                iPositionCodeD = iPositionCodeD + 1
                sCar = Mid(sBloc, iPositionCodeD, 1)
                Do While InStr("0123456789", sCar) > 0 And sCar <> vbNullString
                    sValAValider = sValAValider & sCar
                    iPositionCodeD = iPositionCodeD + 1
                    If iPositionCodeD <= Len(sBloc) Then
                        sCar = Mid(sBloc, iPositionCodeD, 1)
                    Else
                        sCar = vbNullString
                    End If
                Loop
                ' Same rule as on move rows: D without digits is reported and leaves -1.
                If sValAValider <> vbNullString Then
                    sngParamBloc(i, iColD) = Val(sValAValider)
                Else
                    MessageBox.Show("ERREUR dans votre programme !" & vbCr &
                        "Bloc :" & vbCr &
                        "       " & sBloc & vbCr &
                        "Un correcteur d'outil D a été programmé" & vbCr &
                        "sans spécifier de numéro." & vbCr &
                        "Corrigez votre programme." & vbCr,
                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
                    sngParamBloc(i, iColD) = -1
                End If
                sBlocs(i) = sBloc
                i = i + 1
            End If
        Next t
        'On récupère le nombre de lignes de code programme exploitables
        '***************************************************************
        nblignes = i - 1

        '*********************************************************************************************************
        'Etape II : simulation graphique : tracé en échelle réduite de la trajectoire de l'outil sur le profil ISO
        '*********************************************************************************************************

        If i > 1 Then

            ' Reached only when at least one row was stored; a program that is empty or made only
            ' of comments leaves the canvas blank after the clear.
            blnContinuerTraitement = True
            'Avant de traiter le tracé, on effectue une vérification de la géométrie
            'Si aucun problème dans cette vérification, c'est Ok pour continuer,
            'sinon, arrêt de la simulation.
            If blnInterdireSegmentsNuls = True Then
                ' Each null row gets its own message before drawing is abandoned. A move that
                ' follows a D-only row is compared with that row's copied coordinates, which are
                ' those of the move before it.
                For i = 2 To nblignes 'On démarre à 2 car ligne 1 : c'est la position de départ du profil
                    ' D-only rows repeat the previous point on purpose and so are excluded from
                    ' the check.
                    If sngParamBloc(i, iColXISO) <> -1 Then 'si déplacement
                        'Vérification que les segments programmés ne sont pas nuls
                        If sngParamBloc(i, iColX) = sngParamBloc(i - 1, iColX) And
                            sngParamBloc(i, iColY) = sngParamBloc(i - 1, iColY) And
                            sngParamBloc(i, iColZ) = sngParamBloc(i - 1, iColZ) Then
                            MessageBox.Show("ERREUR dans la géométrie !!!" & vbCr &
                                "Bloc :" & vbCr &
                                "       " & sBlocs(i) & vbCr &
                                "Les coordonnées du point de départ (définie dans" & vbCr &
                                "le bloc précédent - ou avant) sont identiques au" & vbCr &
                                "point d'arrivée (définies dans ce bloc)." & vbCr &
                                "Il ne faut pas programmer de segment nul !" & vbCr &
                                "Corrigez votre programme." & vbCr,
                                "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            blnContinuerTraitement = False
                        End If
                    End If
                Next
            End If

            ' Everything from sizing the view to the last block is skipped when the null segment
            ' check failed.
            If blnContinuerTraitement = True Then
                'On recherche les coordonnées sngXMini, sngXMAxi, sngYMini, sngYMAxi
                'des limites extrèmes de la trajectoire d'outil en interpolation 
                'pour les transposer en coordonnées pixels
                '*****************************************************************
                sngXMini = 0
                sngYMini = 0
                sngZMini = 0
                sngXMaxi = 0
                sngYMaxi = 0
                sngZMaxi = 0

                ' Bounds come from end points only, read from the fixed X, Y and Z columns because
                ' the plane remap has not happened yet. Lines use the end point itself; arcs are
                ' widened by one radius on each side of the end point, on all three axes, rather
                ' than by the arc's actual extent.
                For i = 1 To nblignes
                    'Les valeurs sauvegardées dans la table sngParamBloc sont :
                    '******************************************************************
                    '0 pour déplacement rapide
                    '1 pour déplacement en interpolation linéaire
                    '2 pour déplacement circulaire horaire
                    '3 pour déplacement circulaire trigo
                    If sngParamBloc(i, iColCodeG) = 0 Or sngParamBloc(i, iColCodeG) = 1 Then
                        If sngParamBloc(i, iColX) < sngXMini Then sngXMini = sngParamBloc(i, iColX)
                        If sngParamBloc(i, iColY) < sngYMini Then sngYMini = sngParamBloc(i, iColY)
                        If sngParamBloc(i, iColZ) < sngZMini Then sngZMini = sngParamBloc(i, iColZ)
                        If sngParamBloc(i, iColX) > sngXMaxi Then sngXMaxi = sngParamBloc(i, iColX)
                        If sngParamBloc(i, iColY) > sngYMaxi Then sngYMaxi = sngParamBloc(i, iColY)
                        If sngParamBloc(i, iColZ) > sngZMaxi Then sngZMaxi = sngParamBloc(i, iColZ)
                    ElseIf sngParamBloc(i, iColCodeG) = 2 Or sngParamBloc(i, iColCodeG) = 3 Then
                        'Code spécifique pour interpolation circulaire horaire G2 ou trigo G3
                        If sngParamBloc(i, iColRCircInterp) = 0 Then
                            ' Without R the radius is the distance from the end point to the
                            ' stored centre: end 10,0 with centre 0,0 gives 10, so the box reaches
                            ' 0 to 20 in X and -10 to 10 in Y.
                            sngRayon = 0
                            sngRayon = Sqrt((sngParamBloc(i, iColX) - sngParamBloc(i, iColI)) ^ 2 +
                                         (sngParamBloc(i, iColY) - sngParamBloc(i, iColJ)) ^ 2)
                        Else
                            sngRayon = sngParamBloc(i, iColRCircInterp)
                        End If
                        If sngParamBloc(i, iColX) - sngRayon < sngXMini Then sngXMini = sngParamBloc(i, iColX) - sngRayon
                        If sngParamBloc(i, iColY) - sngRayon < sngYMini Then sngYMini = sngParamBloc(i, iColY) - sngRayon
                        If sngParamBloc(i, iColZ) - sngRayon < sngZMini Then sngZMini = sngParamBloc(i, iColZ) - sngRayon
                        If sngParamBloc(i, iColX) + sngRayon > sngXMaxi Then sngXMaxi = sngParamBloc(i, iColX) + sngRayon
                        If sngParamBloc(i, iColY) + sngRayon > sngYMaxi Then sngYMaxi = sngParamBloc(i, iColY) + sngRayon
                        If sngParamBloc(i, iColZ) + sngRayon > sngZMaxi Then sngZMaxi = sngParamBloc(i, iColZ) + sngRayon
                    End If
                Next

                'reprise des valeurs de définition des outils pour prise des valeurs
                'de sngXMini, sngXMAxi, sngYMini, sngYMAxi en cas de rayon d'outil
                'pouvant dépasser le profil programmé
                '******************************************************************
                sngRDOpourMiniMaxi = 0
                For i = 1 To nblignes
                    If sngParamBloc(i, iColD) <> -1 Then
                        sngCorrectionD = sngParamBloc(i, iColD)
                        If sngOutils(CInt(sngCorrectionD), 1) <> 0 Then
                            If sngOutils(CInt(sngCorrectionD), 1) > sngRDOpourMiniMaxi Then
                                sngRDOpourMiniMaxi = sngOutils(CInt(sngCorrectionD), 1)
                            End If
                        End If
                    End If
                Next
                sngXMini = sngXMini - (sngRDOpourMiniMaxi * 1.5)
                sngYMini = sngYMini - (sngRDOpourMiniMaxi * 1.5)
                sngXMaxi = sngXMaxi + (sngRDOpourMiniMaxi * 1.5)
                sngYMaxi = sngYMaxi + (sngRDOpourMiniMaxi * 1.5)

                'BRUT : calcul de la Limite du brut et redimensionnement Min-Maxi
                '******************************************************************
                If cbAfficherLeBrut.Checked = True Then
                    sngXMiniBrut = 0 : sngXMaxiBrut = 0 : sngYMiniBrut = 0 : sngYMaxiBrut = 0
                    ' The stock is expressed in the plane's own horizontal and vertical axes: X
                    ' and Y in XY, X and Z in XZ, Y and Z in YZ.
                    If sPlanSimulation = "XY" Then
                        '*******************************************
                        If blnBrutPrismatique = True Then
                            ' With blnOrigineCentre the stock origin is its centre, otherwise its
                            ' lower corner, so the limits are either origin plus or minus half the
                            ' size, or origin plus the full size.
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineXPrismatique - (sngDimensionX / 2)
                                sngXMaxiBrut = sngOrigineXPrismatique + (sngDimensionX / 2)
                                sngYMiniBrut = sngOrigineYPrismatique - (sngDimensionY / 2)
                                sngYMaxiBrut = sngOrigineYPrismatique + (sngDimensionY / 2)
                            Else
                                sngXMiniBrut = sngOrigineXPrismatique
                                sngXMaxiBrut = sngOrigineXPrismatique + sngDimensionX
                                sngYMiniBrut = sngOrigineYPrismatique
                                sngYMaxiBrut = sngOrigineYPrismatique + sngDimensionY
                            End If
                        Else
                            ' A cylinder is bounded by its diameter around its origin on both axes
                            ' of the XY plane.
                            sngXMiniBrut = sngOrigineXCylindrique - (sngDiametre / 2)
                            sngXMaxiBrut = sngOrigineXCylindrique + (sngDiametre / 2)
                            sngYMiniBrut = sngOrigineYCylindrique - (sngDiametre / 2)
                            sngYMaxiBrut = sngOrigineYCylindrique + (sngDiametre / 2)
                        End If
                        '*******************************************
                    ElseIf sPlanSimulation = "XZ" Then
                        '*******************************************
                        If blnBrutPrismatique = True Then
                            ' Seen in XZ, centred stock reaches half its Z size below the Z origin
                            ' and corner-origin stock its full Z size.
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineXPrismatique - (sngDimensionX / 2)
                                sngXMaxiBrut = sngOrigineXPrismatique + (sngDimensionX / 2)
                                sngYMiniBrut = sngOrigineZPrismatique - (sngDimensionZ / 2)
                                sngYMaxiBrut = sngOrigineZPrismatique
                            Else
                                sngXMiniBrut = sngOrigineXPrismatique
                                sngXMaxiBrut = sngOrigineXPrismatique + sngDimensionX
                                sngYMiniBrut = sngOrigineZPrismatique - sngDimensionZ
                                sngYMaxiBrut = sngOrigineZPrismatique
                            End If
                        Else
                            ' A cylinder seen from the side spans its diameter across and its
                            ' height downward from the Z origin.
                            sngXMiniBrut = sngOrigineXCylindrique - (sngDiametre / 2)
                            sngXMaxiBrut = sngOrigineXCylindrique + (sngDiametre / 2)
                            sngYMiniBrut = sngOrigineZCylindrique - sngHauteur
                            sngYMaxiBrut = sngOrigineZCylindrique
                        End If
                    ElseIf sPlanSimulation = "YZ" Then
                        '*******************************************
                        If blnBrutPrismatique = True Then
                            ' YZ uses the same rules as XZ with the stock's Y range across.
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineYPrismatique - (sngDimensionY / 2)
                                sngXMaxiBrut = sngOrigineYPrismatique + (sngDimensionY / 2)
                                sngYMiniBrut = sngOrigineZPrismatique - (sngDimensionZ / 2)
                                sngYMaxiBrut = sngOrigineZPrismatique
                            Else
                                sngXMiniBrut = sngOrigineYPrismatique
                                sngXMaxiBrut = sngOrigineYPrismatique + sngDimensionY
                                sngYMiniBrut = sngOrigineZPrismatique - sngDimensionZ
                                sngYMaxiBrut = sngOrigineZPrismatique
                            End If
                        Else
                            sngXMiniBrut = sngOrigineYCylindrique - (sngDiametre / 2)
                            sngXMaxiBrut = sngOrigineYCylindrique + (sngDiametre / 2)
                            sngYMiniBrut = sngOrigineZCylindrique - sngHauteur
                            sngYMaxiBrut = sngOrigineZCylindrique
                        End If
                    End If
                    'On étend les mini-maxi trouvés pour la pièce en cours de simulation
                    'aux limites de la pièce brute.
                    If sngXMiniBrut < sngXMini Then sngXMini = sngXMiniBrut
                    If sngXMaxiBrut > sngXMaxi Then sngXMaxi = sngXMaxiBrut
                    If sngYMiniBrut < sngYMini Then sngYMini = sngYMiniBrut
                    If sngYMaxiBrut > sngYMaxi Then sngYMaxi = sngYMaxiBrut

                End If

                'on vérifie une dimension minimale à mettre à l'échelle en mm (ici 10mm)
                'On vérifie d'abord l'écart en X. Si écartX < 10 mm, on ajuste : 
                '****************************************************************
                If sngXMaxi - sngXMini < 10 Then
                    sngXMaxi = (sngXMaxi - sngXMini) / 2 + 5
                    sngXMini = sngXMaxi - 10
                End If
                If sngYMaxi - sngYMini < 10 Then
                    sngYMaxi = (sngYMaxi - sngYMini) / 2 + 5
                    sngYMini = sngYMaxi - 10
                End If
                If sngZMaxi - sngZMini < 10 Then
                    sngZMaxi = (sngZMaxi - sngZMini) / 2 + 5
                    sngZMini = sngZMaxi - 10
                End If

                'On calcule la dimension à mettre à l'échelle pour la paramétrer 
                'comme taille globale
                '******************************************************************
                If sPlanSimulation = "XY" Then
                    sngDimensionTraceMM = Math.Max(sngXMaxi - sngXMini, sngYMaxi - sngYMini)
                ElseIf sPlanSimulation = "XZ" Then
                    sngDimensionTraceMM = Math.Max(sngXMaxi - sngXMini, sngZMaxi - sngZMini)
                ElseIf sPlanSimulation = "YZ" Then
                    sngDimensionTraceMM = Math.Max(sngYMaxi - sngYMini, sngZMaxi - sngZMini)
                End If
                'on détermine l'échelle à appliquer pour tracer la pièce
                '(on met environ 95% de la dimension maxi à l'échelle)
                'en intégrant le facteur de zoom
                '********************************************************************
                sngEchelle = ((iZoom / 100) * sngDimensionTracePixels) /
                             (sngDimensionTraceMM * 1.05)

                'Détermination des coordonnées du point O de la pièce
                '*******************************************************************************
                If sPlanSimulation = "XY" Then
                    sngXO = sngDimensionTracePixels * 0.05 / 2 + sngDimensionTracePixels * Abs(sngXMini) / (sngXMaxi - sngXMini) + iPositionZoomHorizontal
                    sngYO = sngDimensionTracePixels - sngDimensionTracePixels * Abs(sngYMini) / (sngYMaxi - sngYMini) - iPositionZoomVertical
                ElseIf sPlanSimulation = "XZ" Then
                    sngXO = sngDimensionTracePixels * 0.05 / 2 + sngDimensionTracePixels * Abs(sngXMini) / (sngXMaxi - sngXMini) + iPositionZoomHorizontal
                    sngYO = sngDimensionTracePixels - sngDimensionTracePixels * Abs(sngZMini) / (sngZMaxi - sngZMini) - iPositionZoomVertical
                ElseIf sPlanSimulation = "YZ" Then
                    sngXO = sngDimensionTracePixels * 0.05 / 2 + sngDimensionTracePixels * Abs(sngYMini) / (sngYMaxi - sngYMini) + iPositionZoomHorizontal
                    sngYO = sngDimensionTracePixels - sngDimensionTracePixels * Abs(sngZMini) / (sngZMaxi - sngZMini) - iPositionZoomVertical
                End If

                'tracé du brut de la pièce dans le plan de simulation
                'on trace la pièce brute seulement si l'option "brut" est cochée
                '***********************************************
                If cbAfficherLeBrut.Checked = True Then
                    ' Grey, 4 pixels wide, used only for the stock outline.
                    penDeplacementInterpolationGeneral = penGrisePixelBold
                    'trace du carré ou rectangle
                    If sPlanSimulation = "XY" Then
                        If blnBrutPrismatique = True Then
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineXPrismatique - (sngDimensionX / 2)
                                sngXMaxiBrut = sngOrigineXPrismatique + (sngDimensionX / 2)
                                sngYMiniBrut = sngOrigineYPrismatique - (sngDimensionY / 2)
                                sngYMaxiBrut = sngOrigineYPrismatique + (sngDimensionY / 2)
                            Else
                                sngXMiniBrut = sngOrigineXPrismatique
                                sngXMaxiBrut = sngOrigineXPrismatique + sngDimensionX
                                sngYMiniBrut = sngOrigineYPrismatique
                                sngYMaxiBrut = sngOrigineYPrismatique + sngDimensionY
                            End If
                            'remplissage du brut puis tracé de ses 4 côtés
                            RemplirRectangle(g, BrosseBrut, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMiniBrut, sngXMaxiBrut, sngYMaxiBrut)
                            TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMiniBrut, sngXMiniBrut, sngYMaxiBrut)
                            TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMaxiBrut)
                            TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMiniBrut)
                            TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMiniBrut, sngXMiniBrut, sngYMiniBrut)
                        Else
                            ' A cylindrical stock in XY is drawn as its outline circle only,
                            ' without the fill given to prismatic stock.
                            TracerCercle(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle,
                                          sngOrigineXCylindrique, sngOrigineYCylindrique, sngDiametre / 2)
                        End If
                        'trace du carré ou rectangle 
                        '****************************
                    ElseIf sPlanSimulation = "XZ" Then
                        If blnBrutPrismatique = True Then
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineXPrismatique - (sngDimensionX / 2)
                                sngXMaxiBrut = sngOrigineXPrismatique + (sngDimensionX / 2)
                                sngYMiniBrut = sngOrigineZPrismatique - (sngDimensionZ / 2)
                                sngYMaxiBrut = sngOrigineZPrismatique
                            Else
                                sngXMiniBrut = sngOrigineXPrismatique
                                sngXMaxiBrut = sngOrigineXPrismatique + sngDimensionX
                                sngYMiniBrut = sngOrigineZPrismatique - sngDimensionZ
                                sngYMaxiBrut = sngOrigineZPrismatique
                            End If
                        Else
                            'diamètre
                            sngXMiniBrut = sngOrigineXCylindrique - (sngDiametre / 2)
                            sngXMaxiBrut = sngOrigineXCylindrique + (sngDiametre / 2)
                            sngYMiniBrut = sngOrigineZCylindrique - sngHauteur
                            sngYMaxiBrut = sngOrigineZCylindrique
                        End If
                        ' In XZ and YZ the stock is drawn as a four-sided outline, for prismatic
                        ' and cylindrical stock alike, and is not filled.
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMiniBrut, sngXMiniBrut, sngYMaxiBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMaxiBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMiniBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMiniBrut, sngXMiniBrut, sngYMiniBrut)
                    ElseIf sPlanSimulation = "YZ" Then
                        If blnBrutPrismatique = True Then
                            If blnOrigineCentre = True Then
                                sngXMiniBrut = sngOrigineYPrismatique - (sngDimensionY / 2)
                                sngXMaxiBrut = sngOrigineYPrismatique + (sngDimensionY / 2)
                                sngYMiniBrut = sngOrigineZPrismatique - (sngDimensionZ / 2)
                                sngYMaxiBrut = sngOrigineZPrismatique
                            Else
                                sngXMiniBrut = sngOrigineYPrismatique
                                sngXMaxiBrut = sngOrigineYPrismatique + sngDimensionY
                                sngYMiniBrut = sngOrigineZPrismatique - sngDimensionZ
                                sngYMaxiBrut = sngOrigineZPrismatique
                            End If
                        Else
                            sngXMiniBrut = sngOrigineYCylindrique - (sngDiametre / 2)
                            sngXMaxiBrut = sngOrigineYCylindrique + (sngDiametre / 2)
                            sngYMiniBrut = sngOrigineZCylindrique - sngHauteur
                            sngYMaxiBrut = sngOrigineZCylindrique
                        End If
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMiniBrut, sngXMiniBrut, sngYMaxiBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMiniBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMaxiBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMaxiBrut, sngXMaxiBrut, sngYMiniBrut)
                        TracerSegment(g, penDeplacementInterpolationGeneral, sngXO, sngYO, sngEchelle, sngXMaxiBrut, sngYMiniBrut, sngXMiniBrut, sngYMiniBrut)
                    End If
                End If 'brut


                'On trace les axes X-Y-Z en MM
                '***********************************************************************************
                If sPlanSimulation = "XY" Then '--------------------------------------------------------
                    ' Each axis runs from the view's minimum to its maximum through the origin, is
                    ' finished by a filled sector at its positive end that acts as the arrowhead,
                    ' and is labelled in red 1 mm off that end.
                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                   sngXMini, 0, sngXMaxi, 0)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                      sngXMaxi, 0, 20, 160, 200)
                    TracerTexte(g, "X", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                                 sngXMaxi - 1, -1, 0, 0)

                    ' The vertical axis follows the same pattern, its label placed half a
                    ' millimetre past its end.
                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                     0, sngYMini, 0, sngYMaxi)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                      0, sngYMaxi, 20, 250, 290)
                    TracerTexte(g, "Y", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                                 1, sngYMaxi + 0.5, 0, 0)

                ElseIf sPlanSimulation = "XZ" Then '--------------------------------------------------------
                    'on trace les axes X et Z en MM
                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                    sngXMini, 0, sngXMaxi, 0)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                      sngXMaxi, 0, 20, 160, 200)
                    TracerTexte(g, "X", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                                sngXMaxi - 1, -1, 0, 0)

                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                      0, sngZMini, 0, sngZMaxi)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                      0, sngZMaxi, 20, 250, 290)
                    TracerTexte(g, "Z", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                               1, sngZMaxi + 0.5, 0, 0)
                ElseIf sPlanSimulation = "YZ" Then '--------------------------------------------------------
                    'on trace les axes Y et Z en MM
                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                    sngYMini, 0, sngYMaxi, 0)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                     sngYMaxi, 0, 20, 160, 200)
                    TracerTexte(g, "Y", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                                sngYMaxi - 1, -1, 0, 0)

                    TracerSegment(g, penNoirMMPleine, sngXO, sngYO, sngEchelle,
                                      0, sngZMini, 0, sngZMaxi)
                    RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle,
                                      0, sngZMaxi, 20, 250, 290)
                    TracerTexte(g, "Z", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                               1, sngZMaxi + 0.5, 0, 0)
                End If

                'Trace du centre des axes (origine pièce)
                '*****************************************
                TracerCercle_px(g, penNoirMMPleine, sngXO, sngYO, sngEchelle, 0, 0, 12)
                RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle, 0, 0, 12, 0, 90)
                RemplirSecteur_px(g, sbrosseBLack, sngXO, sngYO, sngEchelle, 0, 0, 12, 180, 270)
                TracerTexte(g, "OP", fontARial9Bold, sbrosseRed, sngXO, sngYO, sngEchelle,
                                 1, -1, 0, 0)

                'Choix des colonnes selon le plan de simulation
                '**********************************************
                If sPlanSimulation = "XY" Then
                    iColX = 2
                    iColY = 3
                    iColI = 5
                    iColJ = 6
                ElseIf sPlanSimulation = "XZ" Then
                    iColX = 2
                    iColY = 4
                    iColI = 5
                    iColJ = 7
                ElseIf sPlanSimulation = "YZ" Then
                    iColX = 3
                    iColY = 4
                    iColI = 6
                    iColJ = 7
                End If

                'Initialisation des paramètres modaux
                '************************************
                sngXDebutBloc = sngParamBloc(0, iColX)
                sngYDebutBloc = sngParamBloc(0, iColY)
                sngZDebutBloc = sngZDepartSimulation
                bG40 = True
                bG41 = False
                bG42 = False
                ' Both flags start True; the first row whose state update runs either sets them
                ' for a G41, G42 or G40 change or clears them.
                bActivationCRO = True
                bAnnulationCRO = True
                ' No corrector is in force until a row carrying D is reached, so the tool radius
                ' starts at 0.
                sngCorrectionD = -1
                sngRD = 0
                bAucunCorrecteurD = True
                bCroToutDroitOuPasExploitable = False

                'Vérification qu'une correction de rayon G41/G42 dispose d'un correcteur D
                '*************************************************************************
                For i = 1 To nblignes
                    If sngParamBloc(i, iColD) <> -1 Then bAucunCorrecteurD = False
                    If (sngParamBloc(i, iColCorrectionRayonD) = 41 Or sngParamBloc(i, iColCorrectionRayonD) = 42) And bAucunCorrecteurD = True Then
                        MessageBox.Show("ERREUR dans la correction de rayon !!!" & vbCr &
                            "Bloc :" & vbCr &
                            "       " & sBlocs(i) & vbCr &
                            "Une correction de rayon d'outil a été programmée" & vbCr &
                            "(G41 ou G42) sans spécifier de correcteur D." & vbCr &
                            "Corrigez votre programme." & vbCr,
                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
                        bCroToutDroitOuPasExploitable = True
                    End If
                Next

                '************************************************************************
                'Algorithme de tracé du profil et de la CRO
                '************************************************************************
                For i = 1 To nblignes
                    'Rayon de l'outil correspondant au correcteur D
                    '**********************************************
                    If sngParamBloc(i, iColD) <> -1 Then
                        sngCorrectionD = sngParamBloc(i, iColD)
                        If sngOutils(CInt(sngCorrectionD), 1) <> 0 Then
                            sngRD = sngOutils(CInt(sngCorrectionD), 1)
                        Else
                            sngRD = 0
                            If blnTraceOutil = True And bCroToutDroitOuPasExploitable = False Then
                                MessageBox.Show("ERREUR dans les correcteurs !" & vbCr &
                                            "Vous avez coché la case «Tracé Øoutil sur profil» et spécifié" & vbCr &
                                            "pour le bloc :" & vbCr &
                                            "         " & sBlocs(i) & vbCr &
                                            "un correcteur d'outil : D" & sngCorrectionD & "." & vbCr &
                                            "Or le rayon trouvé dans la table des correcteurs d'outils" & vbCr &
                                            "qui correspond à ce correcteur D" & sngCorrectionD & " n'a pas été correctement" & vbCr &
                                            "spécifié (valeur nulle)." & vbCr &
                                            "Renseignez correctement la table des correcteurs d'outils :" & vbCr &
                                            "Menu -> Outils -> Correcteurs d'outils." & vbCr,
                                            "FastISO : ERREUR dans les correcteurs !",
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                bCroToutDroitOuPasExploitable = True
                                sngRD = 0
                            End If
                        End If
                    End If

                    ' Only move rows are drawn and advance the start point; D-only rows stop here.
                    If sngParamBloc(i, iColXISO) <> -1 Then 'si déplacement
                        ' Blocks that come before the first one programming X (likewise Y, Z),
                        ' or all of them when no block programs it, were given 0 or a carried
                        ' value at parse time. They are redrawn from the start point instead, so
                        ' the path does not jump to 0. Columns 2, 3 and 4 are X, Y and Z
                        ' whatever the simulation plane.
                        If iNumBlocI_X_Arrivee > i Or iNumBlocI_X_Arrivee = 0 Then
                            sngParamBloc(i, 2) = sngXDepartSimulation
                        End If
                        If iNumBlocJ_Y_Arrivee > i Or iNumBlocJ_Y_Arrivee = 0 Then
                            sngParamBloc(i, 3) = sngYDepartSimulation
                        End If
                        If iNumBlocK_Z_Arrivee > i Or iNumBlocK_Z_Arrivee = 0 Then
                            sngParamBloc(i, 4) = sngZDepartSimulation
                        End If

                        'Type de déplacement du bloc courant (I) et du bloc suivant (J)
                        '**************************************************************
                        bG0I = False : bG1I = False : bG2I = False : bG3I = False
                        bG0J = False : bG1J = False : bG2J = False : bG3J = False

                        ' Arcs are recognised only in the XY plane; in XZ and YZ every move,
                        ' whether rapid, linear or arc, is drawn and compensated as a straight
                        ' line to its end point.
                        If sPlanSimulation = "XY" Then
                            If sngParamBloc(i, iColCodeG) = 0 Then
                                bG0I = True
                            ElseIf sngParamBloc(i, iColCodeG) = 1 Then
                                bG1I = True
                            ElseIf sngParamBloc(i, iColCodeG) = 2 Then
                                bG2I = True
                            ElseIf sngParamBloc(i, iColCodeG) = 3 Then
                                bG3I = True
                            End If

                            ' The row after the last stored one is never written, so its code
                            ' reads 0 and the last block always sees a rapid as its next block.
                            If sngParamBloc(i + 1, iColCodeG) = 0 Then
                                bG0J = True
                            ElseIf sngParamBloc(i + 1, iColCodeG) = 1 Then
                                bG1J = True
                            ElseIf sngParamBloc(i + 1, iColCodeG) = 2 Then
                                bG2J = True
                            ElseIf sngParamBloc(i + 1, iColCodeG) = 3 Then
                                bG3J = True
                            End If
                        Else
                            bG1I = True 'hors plan XY, les déplacements sont tracés comme des G1
                            bG1J = True
                        End If

                        'Stylo : pointillé pour les déplacements rapides, plein en interpolation
                        If bG0I = True Then
                            penDeplacementRapide = penBleuMMPointille
                        ElseIf bG1I = True Or bG2I = True Or bG3I = True Then
                            penDeplacementRapide = penBleuPixelPleine
                        End If

                        'On trace le profil programmé
                        '*****************************
                        sngXcalc = sngParamBloc(i, iColX)
                        sngYcalc = sngParamBloc(i, iColY)
                        ' The arc calls pass either the I,J centre with radius 0, or centre 0,0
                        ' with the R radius, matching the two ways an arc can be programmed. G2
                        ' tests R <> 0 and G3 tests R > 0; since R is never negative, both split
                        ' the rows the same way.
                        If bG1I = True Or bG0I = True Then
                            TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle,
                                sngXDebutBloc, sngYDebutBloc, sngXcalc, sngYcalc)
                        ElseIf bG2I = True And sngParamBloc(i, iColRCircInterp) = 0 Then
                            sngXCentre = sngParamBloc(i, iColI)
                            sngYCentre = sngParamBloc(i, iColJ)
                            TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle,
                                sngXDebutBloc, sngYDebutBloc, sngXcalc, sngYcalc, sngXCentre, sngYCentre, 0, sBlocs(i))
                        ElseIf bG2I = True And sngParamBloc(i, iColRCircInterp) <> 0 Then
                            sngRayon = sngParamBloc(i, iColRCircInterp)
                            TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle,
                                sngXDebutBloc, sngYDebutBloc, sngXcalc, sngYcalc, 0, 0, sngRayon, sBlocs(i))
                        ElseIf bG3I = True And sngParamBloc(i, iColRCircInterp) = 0 Then
                            sngXCentre = sngParamBloc(i, iColI)
                            sngYCentre = sngParamBloc(i, iColJ)
                            TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle,
                                sngXDebutBloc, sngYDebutBloc, sngXcalc, sngYcalc, sngXCentre, sngYCentre, 0, sBlocs(i))
                        ElseIf bG3I = True And sngParamBloc(i, iColRCircInterp) > 0 Then
                            sngRayon = sngParamBloc(i, iColRCircInterp)
                            TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle,
                                sngXDebutBloc, sngYDebutBloc, sngXcalc, sngYcalc, 0, 0, sngRayon, sBlocs(i))
                        End If

                        'Numéro de bloc éventuel
                        If sngParamBloc(i, iColNumeroBloc) <> -1 Then
                            TracerTexte(g, sngParamBloc(i, iColNumeroBloc).ToString(), fontARial9Bold, sbrosseDarkMagenta,
                                sngXO, sngYO, sngEchelle, sngXcalc, sngYcalc, 0, 0)
                        End If

                        '*****************************************************
                        'Tracé de la trajectoire du centre outil en CRO
                        '*****************************************************
                        If bCroToutDroitOuPasExploitable = False And blnTraceCRO = True Then
                            'Gestion de l'état G40-G41-G42
                            '*****************************
                            If Not bG41 And Not bG42 And sngParamBloc(i, iColCorrectionRayonD) = 40 Then
                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                    "Bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Un G40 (annulation de correction de rayon d'outil) est" & vbCr &
                                    "spécifié dans ce bloc alors qu'aucune correction de rayon" & vbCr &
                                    "n'a été préalablement enclenchée (aucun G41 ou G42 trouvé" & vbCr &
                                    "plus haut). Corrigez votre programme." & vbCr,
                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            ElseIf bG41 And sngParamBloc(i, iColCorrectionRayonD) = 41 Then
                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                    "Bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Un G41 (correction de rayon d'outil à gauche) est" & vbCr &
                                    "spécifié dans ce bloc alors qu'on est déjà dans ce mode" & vbCr &
                                    "(un G41 a déjà été trouvé plus haut)." & vbCr &
                                    "Corrigez votre programme." & vbCr,
                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            ElseIf bG42 And sngParamBloc(i, iColCorrectionRayonD) = 42 Then
                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                    "Bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Un G42 (correction de rayon d'outil à droite) est" & vbCr &
                                    "spécifié dans ce bloc alors qu'on est déjà dans ce mode" & vbCr &
                                    "(un G42 a déjà été trouvé plus haut)." & vbCr &
                                    "Corrigez votre programme." & vbCr,
                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            ElseIf bG42 And sngParamBloc(i, iColCorrectionRayonD) = 41 Then
                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                    "Bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Un G41 (correction de rayon d'outil à gauche) est" & vbCr &
                                    "spécifié dans ce bloc alors qu'on est déjà dans le mode G42" & vbCr &
                                    "(un G42 a déjà été trouvé plus haut)." & vbCr &
                                    "Corrigez votre programme." & vbCr,
                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            ElseIf bG41 And sngParamBloc(i, iColCorrectionRayonD) = 42 Then
                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                    "Bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Un G42 (correction de rayon d'outil à droite) est" & vbCr &
                                    "spécifié dans ce bloc alors qu'on est déjà dans le mode G41" & vbCr &
                                    "(un G41 a déjà été trouvé plus haut)." & vbCr &
                                    "Corrigez votre programme." & vbCr,
                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                            ElseIf bG40 And sngParamBloc(i, iColCorrectionRayonD) = 41 Then
                                bG41 = True
                                bG40 = False
                                bActivationCRO = True
                                bAnnulationCRO = False
                            ElseIf bG40 And sngParamBloc(i, iColCorrectionRayonD) = 42 Then
                                bG42 = True
                                bG40 = False
                                bActivationCRO = True
                                bAnnulationCRO = False
                            ElseIf (bG41 Or bG42) And sngParamBloc(i, iColCorrectionRayonD) = 40 Then
                                bG40 = True
                                bG41 = False
                                bG42 = False
                                bActivationCRO = False
                                bAnnulationCRO = True
                            Else
                                ' A row without a valid change is an ordinary move in whatever
                                ' state is current.
                                bActivationCRO = False
                                bAnnulationCRO = False
                            End If
                            ' Looking one row ahead lets the block before a G40 end on its own
                            ' offset point instead of joining the next block.
                            If sngParamBloc(i + 1, iColCorrectionRayonD) = 40 Then
                                bG40Suivant = True
                            Else
                                bG40Suivant = False
                            End If

                            ' Under G41 or G42 the tool radius must not be 0; otherwise the path
                            ' is disabled for the rest of the drawing and the problem is reported
                            ' once. In G40 state this test fails and the branches below run, where
                            ' only the retract branch can match.
                            If (bG41 Or bG42) And sngRD = 0 And Not bCroToutDroitOuPasExploitable Then
                                MessageBox.Show("ERREUR dans les correcteurs !" & vbCr &
                                    "La case «Tracé trajectoire CRO» est cochée et il est spécifié" & vbCr &
                                    "dans votre programme un correcteur d'outil : D" & sngCorrectionD & vbCr &
                                    "pour le bloc :" & vbCr &
                                    "       " & sBlocs(i) & vbCr &
                                    "Or le rayon trouvé dans la table des correcteurs d'outils" & vbCr &
                                    "qui correspond à ce correcteur D" & sngCorrectionD & " n'a pas été correctement" & vbCr &
                                    "spécifié (vous avez laissé la valeur nulle)." & vbCr &
                                    "Renseignez correctement la table des correcteurs d'outils :" & vbCr &
                                    "Menu -> Outils -> Correcteurs d'outils." & vbCr,
                                    "FastISO : ERREUR dans les correcteurs !",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                bCroToutDroitOuPasExploitable = True
                                sngRD = 0
                            Else
                                ' Green pens for the compensated path and the tool circles, khaki
                                ' for the approach and retract lines.
                                penDeplacementRapide = penVertPixelPleine
                                penDeplacementInterpolationLineaire = penVertMMPleine
                                penDeplacementInterpolationCirculaire = penKakiMMPleine
                                'Point A (début de bloc), point B (fin de bloc), point C (fin du bloc suivant)
                                sngXSuivant = sngParamBloc(i + 1, iColX)
                                sngYSuivant = sngParamBloc(i + 1, iColY)
                                sngDxAB = sngXcalc - sngXDebutBloc
                                sngDyAB = sngYcalc - sngYDebutBloc
                                sngDxBC = sngXSuivant - sngXcalc
                                sngDyBC = sngYSuivant - sngYcalc
                                sngAB = Sqrt(sngDxAB ^ 2 + sngDyAB ^ 2)
                                sngBC = Sqrt(sngDxBC ^ 2 + sngDyBC ^ 2)
                                ' Offsets are built by scaling a segment's components: (-dy, dx)
                                ' times the ratio is the left normal of length sngRD and (dy, -dx)
                                ' the right one. AB = (10,0) with sngRD 2 gives a ratio of 0.2 and
                                ' a left offset of (0,2).
                                sngRapportAB = sngRD / sngAB
                                sngRapportBC = sngRD / sngBC

                                ' Approach: the activating G1 runs from the uncompensated start A
                                ' straight to B moved along the left (G41) or right (G42) normal
                                ' of BC, the start of the next compensated segment. B(10,0),
                                ' C(10,10) and sngRD 2 under G41 give (8,0). When the next block
                                ' is an arc, BC is its chord, not its tangent at B.
                                If (bG41 Or bG42) And bActivationCRO And bG1I Then
                                    '*****************************************
                                    'Approche : activation de la correction
                                    '*****************************************
                                    If bG41 = True Then
                                        sngXSimN = sngXcalc - sngRapportBC * sngDyBC
                                        sngYSimN = sngYcalc + sngRapportBC * sngDxBC
                                    Else
                                        sngXSimN = sngXcalc + sngRapportBC * sngDyBC
                                        sngYSimN = sngYcalc - sngRapportBC * sngDxBC
                                    End If
                                    ' The animated tool travels each piece before its static trace
                                    ' is drawn; the same order is used in every branch below.
                                    If blnSimulAnime = True Then TracerOutilAnime("droite", sngXDebutBloc, sngYDebutBloc, sngXSimN, sngYSimN, 0, 0, sngRD)
                                    TracerSegment(g, penDeplacementInterpolationCirculaire, sngXO, sngYO, sngEchelle, sngXDebutBloc, sngYDebutBloc, sngXSimN, sngYSimN)
                                    ' Tool circles are drawn at A and at the approach end so both
                                    ' tool positions show.
                                    TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXDebutBloc, sngYDebutBloc, sngRD)
                                    TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                    ' This point is where the next block's compensated piece
                                    ' begins.
                                    sngXSimC = sngXSimN
                                    sngYSimC = sngYSimN
                                ElseIf (bG41 Or bG42) And Not bActivationCRO And bG1I And bG1J And Not bG40Suivant Then
                                    '*****************************************
                                    'Enchaînement G1 - G1
                                    '*****************************************
                                    If sngDxAB * sngDyBC - sngDyAB * sngDxBC = 0 Then
                                        'segments alignés
                                        If bG41 = True Then
                                            ' Aligned segments: the point is B moved along AB's
                                            ' normal, with no corner to fill.
                                            sngXSimN = sngXcalc - sngRapportAB * sngDyAB
                                            sngYSimN = sngYcalc + sngRapportAB * sngDxAB
                                        Else
                                            sngXSimN = sngXcalc + sngRapportAB * sngDyAB
                                            sngYSimN = sngYcalc - sngRapportAB * sngDxAB
                                        End If
                                        If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                        TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                        TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        sngXSimC = sngXSimN
                                        sngYSimC = sngYSimN
                                    ElseIf sngDxAB * sngDyBC - sngDyAB * sngDxBC > 0 Then
                                        'virage à gauche
                                        If bG41 = True Then
                                            ' A left turn under G41 is an inside corner: the tool
                                            ' stops where the two offset lines cross, found by
                                            ' backing off from the offset B along AB by sngRD /
                                            ' tan(alpha / 2), alpha being the angle between the
                                            ' segments at B. A(0,0), B(10,0), C(10,10) and sngRD 2
                                            ' give alpha = pi/2, tan(pi/4) = 1 and the point
                                            ' (8,2).
                                            sngAlpha = Math.PI - Acos((sngDxAB * sngDxBC + sngDyAB * sngDyBC) / (sngAB * sngBC))
                                            sngXSimN = sngXcalc - sngRapportAB * (sngDxAB / Tan(sngAlpha / 2) + sngDyAB)
                                            sngYSimN = sngYcalc - sngRapportAB * (sngDyAB / Tan(sngAlpha / 2) - sngDxAB)
                                            If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                            TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                            sngXSimC = sngXSimN
                                            sngYSimC = sngYSimN
                                        Else
                                            ' A left turn under G42 is an outside corner: the tool
                                            ' reaches B offset right of AB, then rolls
                                            ' counter-clockwise round B at the tool radius to B
                                            ' offset right of BC. With the points above this runs
                                            ' from (10,-2) to (12,0).
                                            sngXSimN = sngXcalc + sngRapportAB * sngDyAB
                                            sngYSimN = sngYcalc - sngRapportAB * sngDxAB
                                            sngXI3 = sngXcalc + sngRapportBC * sngDyBC
                                            sngYI3 = sngYcalc - sngRapportBC * sngDxBC
                                            If blnSimulAnime = True Then
                                                TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                                TracerOutilAnime("arctrigo", sngXSimN, sngYSimN, sngXI3, sngYI3, sngXcalc, sngYcalc, sngRD)
                                            End If
                                            TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                            TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngXI3, sngYI3, sngXcalc, sngYcalc, 0, "Arc de cercle de raccordement pour la CRO")
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXI3, sngYI3, sngRD)
                                            ' The end of the rolling arc, not the corner, is where
                                            ' the next compensated segment starts.
                                            sngXSimC = sngXI3
                                            sngYSimC = sngYI3
                                        End If
                                    Else
                                        'virage à droite
                                        If bG41 = True Then
                                            ' A right turn under G41 is an outside corner, handled
                                            ' like the G42 left turn but with the left offsets of
                                            ' AB and BC and a clockwise roll round B.
                                            sngXSimN = sngXcalc - sngRapportAB * sngDyAB
                                            sngYSimN = sngYcalc + sngRapportAB * sngDxAB
                                            sngXI3 = sngXcalc - sngRapportBC * sngDyBC
                                            sngYI3 = sngYcalc + sngRapportBC * sngDxBC
                                            If blnSimulAnime = True Then
                                                TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                                TracerOutilAnime("archoraire", sngXSimN, sngYSimN, sngXI3, sngYI3, sngXcalc, sngYcalc, sngRD)
                                            End If
                                            TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                            TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngXI3, sngYI3, sngXcalc, sngYcalc, 0, "Arc de cercle de raccordement pour la CRO")
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXI3, sngYI3, sngRD)
                                            sngXSimC = sngXI3
                                            sngYSimC = sngYI3
                                        Else
                                            ' A right turn under G42 is an inside corner: the same
                                            ' construction as the G41 left turn with the normal
                                            ' taken on the right.
                                            sngAlpha = Math.PI - Acos((sngDxAB * sngDxBC + sngDyAB * sngDyBC) / (sngAB * sngBC))
                                            sngXSimN = sngXcalc - sngRapportAB * (sngDxAB / Tan(sngAlpha / 2) - sngDyAB)
                                            sngYSimN = sngYcalc - sngRapportAB * (sngDyAB / Tan(sngAlpha / 2) + sngDxAB)
                                            If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                            TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                            sngXSimC = sngXSimN
                                            sngYSimC = sngYSimN
                                        End If
                                    End If
                                ElseIf (bG41 Or bG42) And Not bActivationCRO And bG1I And (bG2J Or bG3J) Then
                                    '*****************************************
                                    'Enchaînement G1 - G2/G3
                                    '*****************************************
                                    blnArretTraitementRayon = False
                                    ' With R the centre is rebuilt from B, C and R; without R it
                                    ' is the next row's I,J and the radius is its distance from B.
                                    ' A radius within 0.00001 of the half chord is snapped to it
                                    ' so that a half circle is not lost to rounding.
                                    sngRayon = sngParamBloc(i + 1, iColRCircInterp)
                                    sngDemiCorde = sngBC / 2
                                    If sngRayon = 0 Then
                                        sngXCentre = sngParamBloc(i + 1, iColI)
                                        sngYCentre = sngParamBloc(i + 1, iColJ)
                                        sngRayon = Sqrt((sngXcalc - sngXCentre) ^ 2 + (sngYcalc - sngYCentre) ^ 2)
                                        If Abs(sngRayon - sngDemiCorde) < 0.00001 Then sngRayon = sngDemiCorde
                                    Else
                                        If Abs(sngRayon - sngDemiCorde) < 0.00001 Then sngRayon = sngDemiCorde
                                        ' An R shorter than the half chord cannot join B and C;
                                        ' this is reported with code E013 and the block's
                                        ' tool-centre drawing is skipped.
                                        If sngDemiCorde > sngRayon Then
                                            MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                "On se retrouve dans le cas où sngBC / 2 > sngR" & vbCr &
                                                "alors que cela aurait déjà dû être détecté." & vbCr &
                                                "On ne devrait pas trouver ce cas de figure ici." & vbCr &
                                                "Code erreur à communiquer au concepteur de FastISO : E013" & vbCr &
                                                "Contacter l'auteur pour lui signaler cette erreur. Merci.",
                                                "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                            blnArretTraitementRayon = True
                                        ElseIf sngDemiCorde = sngRayon Then
                                            sngXCentre = (sngXcalc + sngXSuivant) / 2
                                            sngYCentre = (sngYcalc + sngYSuivant) / 2
                                        Else
                                            ' Otherwise the centre sits off the chord midpoint by
                                            ' sqrt(R^2 - (BC/2)^2) along the chord's normal,
                                            ' divided here by the chord length so it can scale the
                                            ' chord vector. G2 takes the right normal and G3 the
                                            ' left, which gives the shorter of the two possible
                                            ' arcs. B(0,0), C(10,0) and R 13 give an offset of 12,
                                            ' a factor of 1.2 and a G2 centre at (5,-12).
                                            sngPenteDroite = Sqrt(sngRayon ^ 2 - (sngBC / 2) ^ 2) / Sqrt(sngDxBC ^ 2 + sngDyBC ^ 2)
                                            If bG2J = True Then
                                                sngXCentre = sngXcalc + sngDxBC / 2 + sngDyBC * sngPenteDroite
                                                sngYCentre = sngYcalc + sngDyBC / 2 - sngDxBC * sngPenteDroite
                                            Else
                                                sngXCentre = sngXcalc + sngDxBC / 2 - sngDyBC * sngPenteDroite
                                                sngYCentre = sngYcalc + sngDyBC / 2 + sngDxBC * sngPenteDroite
                                            End If
                                        End If
                                    End If
                                    ' G2 under G42 and G3 under G41 put the tool inside the arc,
                                    ' where the offset radius R - sngRD must stay positive; a tool
                                    ' radius at or above R stops the block's tool-centre drawing.
                                    If (bG2J And bG42 Or bG3J And bG41) And sngRD >= sngRayon Then
                                        MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                            "Bloc :" & vbCr &
                                            "       " & sBlocs(i) & vbCr &
                                            "Le rayon de l'outil est supérieur ou égal à celui de l'arc de" & vbCr &
                                            "cercle du profil. Le parcours du centre outil ne peut pas être calculé !" & vbCr &
                                            "Rayon de l'outil : " & sngRD & vbCr &
                                            "Rayon de l'arc de cercle du profil programmé : " & sngRayon & vbCr &
                                            "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                            "si cette erreur n'est pas justifiée : E014" & vbCr &
                                            "G1-G2G3_G2G42/G3G41_RO>R)." & vbCr &
                                            "Corrigez votre programme ou le Øoutil." & vbCr,
                                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                                        blnArretTraitementRayon = True
                                    End If
                                    If blnArretTraitementRayon = False Then
                                        ' AB is tangent to the arc at B when the vector from B to
                                        ' the centre is perpendicular to AB, tested through their
                                        ' dot product. The 0.1 tolerance applies to the unscaled
                                        ' product, so it is tighter in angle for longer segments
                                        ' and larger radii.
                                        If Abs(sngDxAB * (sngXCentre - sngXcalc) + sngDyAB * (sngYCentre - sngYcalc)) < 0.1 Then
                                            'arc tangent au segment
                                            If bG41 = True Then
                                                ' Tangent join: the offset line and the offset
                                                ' circle meet at B moved along AB's normal.
                                                sngXSimN = sngXcalc - sngRapportAB * sngDyAB
                                                sngYSimN = sngYcalc + sngRapportAB * sngDxAB
                                            Else
                                                sngXSimN = sngXcalc + sngRapportAB * sngDyAB
                                                sngYSimN = sngYcalc - sngRapportAB * sngDxAB
                                            End If
                                        Else
                                            'arc non tangent : intersection de la droite décalée et du cercle décalé
                                            If bG41 = True Then
                                                ' Non-tangent join: sngXI3 is B moved along AB's
                                                ' normal; the offset line of AB is taken through it
                                                ' and through sngXSimC, where the previous block
                                                ' left the tool.
                                                sngXI3 = sngXcalc - sngRapportAB * sngDyAB
                                                sngYI3 = sngYcalc + sngRapportAB * sngDxAB
                                            Else
                                                sngXI3 = sngXcalc + sngRapportAB * sngDyAB
                                                sngYI3 = sngYcalc - sngRapportAB * sngDxAB
                                            End If
                                            ' A vertical offset line x = c turns the circle
                                            ' equation into y^2 - 2*yc*y + (c - xc)^2 + yc^2 - r^2
                                            ' = 0, with r = R + sngRD when the tool runs outside
                                            ' the arc (G41 with G2, G42 with G3) and R - sngRD
                                            ' when it runs inside.
                                            If Abs(sngXI3 - sngXSimC) < 0.001 Then
                                                'droite verticale
                                                sngXSimN = sngXSimC
                                                sngAi = 1
                                                sngBi = -2 * sngYCentre
                                                If bG41 And bG2J Or bG42 And bG3J Then
                                                    sngCi = (sngXSimN - sngXCentre) ^ 2 + sngYCentre ^ 2 - (sngRayon + sngRD) ^ 2
                                                Else
                                                    sngCi = (sngXSimN - sngXCentre) ^ 2 + sngYCentre ^ 2 - (sngRayon - sngRD) ^ 2
                                                End If
                                                sngDelta = sngBi ^ 2 - 4 * sngAi * sngCi
                                                ' Of two crossings the one nearer B is kept. A
                                                ' discriminant that is not positive but within 0.001
                                                ' of zero is taken as a single tangent point;
                                                ' anything lower is reported.
                                                If sngDelta > 0 Then
                                                    sngYI = (-sngBi + Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngYI2 = (-sngBi - Sqrt(sngDelta)) / (2 * sngAi)
                                                    If Sqrt((sngXSimN - sngXcalc) ^ 2 + (sngYI - sngYcalc) ^ 2) < Sqrt((sngXSimN - sngXcalc) ^ 2 + (sngYI2 - sngYcalc) ^ 2) Then
                                                        sngYSimN = sngYI
                                                    Else
                                                        sngYSimN = sngYI2
                                                    End If
                                                ElseIf Abs(sngDelta) < 0.001 Then
                                                    sngYSimN = -sngBi / (2 * sngAi)
                                                Else
                                                    MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                                        "Bloc :" & vbCr &
                                                        "       " & sBlocs(i) & vbCr &
                                                        "Impossible de calculer la trajectoire du centre outil" & vbCr &
                                                        "entre ce bloc (G1) et le bloc suivant (G2)." & vbCr &
                                                        "Les coordonnées spécifiées dans votre programme ne" & vbCr &
                                                        "permettent pas mathématiquement de trouver de solution." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                                        "si cette erreur n'est pas justifiée : E001" & vbCr &
                                                        "G1-G2G3_arcnontangent_ABvertical_Delta<0" & vbCr &
                                                        "Delta = " & sngDelta & ")" & vbCr &
                                                        "Corrigez votre programme." & vbCr,
                                                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                            Else
                                                ' Otherwise the offset line is y = m*x + b through
                                                ' sngXSimC and sngXI3; putting it into the circle
                                                ' equation gives (1 + m^2)x^2 - 2(xc + m(yc - b))x +
                                                ' xc^2 + (yc - b)^2 - r^2 = 0, with r chosen as in
                                                ' the vertical case.
                                                sngPenteDroite = (sngYI3 - sngYSimC) / (sngXI3 - sngXSimC)
                                                sngOrigineDroite = sngYI3 - sngPenteDroite * sngXI3
                                                sngAi = 1 + sngPenteDroite ^ 2
                                                sngBi = -2 * (sngXCentre + sngPenteDroite * (sngYCentre - sngOrigineDroite))
                                                If bG41 And bG2J Or bG42 And bG3J Then
                                                    sngCi = sngXCentre ^ 2 + (sngYCentre - sngOrigineDroite) ^ 2 - (sngRayon + sngRD) ^ 2
                                                Else
                                                    sngCi = sngXCentre ^ 2 + (sngYCentre - sngOrigineDroite) ^ 2 - (sngRayon - sngRD) ^ 2
                                                End If
                                                sngDelta = sngBi ^ 2 - 4 * sngAi * sngCi
                                                ' Both roots are mapped back onto the line and the
                                                ' crossing nearer B is kept.
                                                If sngDelta > 0 Then
                                                    sngXI = (-sngBi + Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngXI2 = (-sngBi - Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngYI = sngPenteDroite * sngXI + sngOrigineDroite
                                                    sngYI2 = sngPenteDroite * sngXI2 + sngOrigineDroite
                                                    If Sqrt((sngXI - sngXcalc) ^ 2 + (sngYI - sngYcalc) ^ 2) < Sqrt((sngXI2 - sngXcalc) ^ 2 + (sngYI2 - sngYcalc) ^ 2) Then
                                                        sngXSimN = sngXI
                                                        sngYSimN = sngYI
                                                    Else
                                                        sngXSimN = sngXI2
                                                        sngYSimN = sngYI2
                                                    End If
                                                ElseIf Abs(sngDelta) < 0.001 Then
                                                    sngXSimN = -sngBi / (2 * sngAi)
                                                    sngYSimN = sngPenteDroite * sngXSimN + sngOrigineDroite
                                                Else
                                                    MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                                        "Bloc :" & vbCr &
                                                        "       " & sBlocs(i) & vbCr &
                                                        "Impossible de calculer la trajectoire du centre outil" & vbCr &
                                                        "entre ce bloc (G1) et le bloc suivant (G2)." & vbCr &
                                                        "Les coordonnées spécifiées dans votre programme ne" & vbCr &
                                                        "permettent pas mathématiquement de trouver de solution." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                                        "si cette erreur n'est pas justifiée : E002" & vbCr &
                                                        "G1-G2G3_arcnontangent_ABnonvertical_Delta<0)" & vbCr &
                                                        "(Delta = " & sngDelta & ")" & vbCr &
                                                        "Corrigez votre programme." & vbCr,
                                                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                            End If
                                        End If
                                        ' The compensated segment runs from where the previous
                                        ' block left the tool to the point found, and a tool
                                        ' circle marks the new position.
                                        If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                        TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                        TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        sngXSimC = sngXSimN
                                        sngYSimC = sngYSimN
                                    End If
                                ElseIf (bG41 Or bG42) And Not bActivationCRO And (bG2I Or bG3I) And bG1J Then
                                    '*****************************************
                                    'Enchaînement G2/G3 - G1
                                    '*****************************************
                                    blnArretTraitementRayon = False
                                    ' Same snapping and R-based centre construction as for the
                                    ' next arc above, applied to chord AB with the current row's
                                    ' G2/G3 choosing the side; a radius taken from I,J is measured
                                    ' from B.
                                    sngRayon = sngParamBloc(i, iColRCircInterp)
                                    sngDemiCorde = sngAB / 2
                                    If sngRayon = 0 Then
                                        sngXCentre = sngParamBloc(i, iColI)
                                        sngYCentre = sngParamBloc(i, iColJ)
                                        sngRayon = Sqrt((sngXcalc - sngXCentre) ^ 2 + (sngYcalc - sngYCentre) ^ 2)
                                        If Abs(sngRayon - sngDemiCorde) < 0.00001 Then sngRayon = sngDemiCorde
                                    Else
                                        If Abs(sngRayon - sngDemiCorde) < 0.00001 Then sngRayon = sngDemiCorde
                                        If sngDemiCorde > sngRayon Then
                                            MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                "On se retrouve dans le cas où sngAB / 2 > sngR" & vbCr &
                                                "alors que cela aurait déjà dû être détecté." & vbCr &
                                                "On ne devrait pas trouver ce cas de figure ici." & vbCr &
                                                "Code erreur à communiquer au concepteur de FastISO : E015" & vbCr &
                                                "Contacter l'auteur pour lui signaler cette erreur. Merci.",
                                                "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                            blnArretTraitementRayon = True
                                        ElseIf sngDemiCorde = sngRayon Then
                                            sngXCentre = (sngXDebutBloc + sngXcalc) / 2
                                            sngYCentre = (sngYDebutBloc + sngYcalc) / 2
                                        Else
                                            sngPenteDroite = Sqrt(sngRayon ^ 2 - (sngAB / 2) ^ 2) / Sqrt(sngDxAB ^ 2 + sngDyAB ^ 2)
                                            If bG2I = True Then
                                                sngXCentre = sngXDebutBloc + sngDxAB / 2 + sngDyAB * sngPenteDroite
                                                sngYCentre = sngYDebutBloc + sngDyAB / 2 - sngDxAB * sngPenteDroite
                                            Else
                                                sngXCentre = sngXDebutBloc + sngDxAB / 2 - sngDyAB * sngPenteDroite
                                                sngYCentre = sngYDebutBloc + sngDyAB / 2 + sngDxAB * sngPenteDroite
                                            End If
                                        End If
                                    End If
                                    ' Inside-arc check for the current arc, with the same rule as
                                    ' for the next arc in the line-to-arc case.
                                    If (bG2I And bG42 Or bG3I And bG41) And sngRD >= sngRayon Then
                                        MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                            "Bloc :" & vbCr &
                                            "       " & sBlocs(i) & vbCr &
                                            "Le rayon de l'outil est supérieur ou égal à celui de l'arc de" & vbCr &
                                            "cercle du profil. Le parcours d'outil ne peut pas être calculé !" & vbCr &
                                            "Rayon de l'outil : " & sngRD & vbCr &
                                            "Rayon de l'arc de cercle du profil programmé : " & sngRayon & vbCr &
                                            "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                            "si cette erreur n'est pas justifiée : E003" & vbCr &
                                            "G2G3-G1_G2G42/G3G41_RO>R)" & vbCr &
                                            "Corrigez votre programme ou le Øoutil." & vbCr,
                                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                                        blnArretTraitementRayon = True
                                    End If
                                    If blnArretTraitementRayon = False Then
                                        ' BC is tangent to the arc at B when it is perpendicular
                                        ' to the vector from B to the centre, with the same
                                        ' unscaled 0.1 tolerance.
                                        If Abs(sngDxBC * (sngXCentre - sngXcalc) + sngDyBC * (sngYCentre - sngYcalc)) < 0.1 Then
                                            'segment tangent à l'arc
                                            If bG41 = True Then
                                                ' Tangent join: B moved along BC's normal is on both
                                                ' the offset arc and the offset line.
                                                sngXSimN = sngXcalc - sngRapportBC * sngDyBC
                                                sngYSimN = sngYcalc + sngRapportBC * sngDxBC
                                            Else
                                                sngXSimN = sngXcalc + sngRapportBC * sngDyBC
                                                sngYSimN = sngYcalc - sngRapportBC * sngDxBC
                                            End If
                                        Else
                                            'segment non tangent : intersection du cercle décalé et de la droite décalée
                                            If bG41 = True Then
                                                ' The offset line of BC is taken through B and C
                                                ' both moved along BC's normal, so unlike the
                                                ' line-to-arc case it does not depend on where the
                                                ' tool currently is.
                                                sngXI3 = sngXcalc - sngRapportBC * sngDyBC
                                                sngYI3 = sngYcalc + sngRapportBC * sngDxBC
                                                sngXI4 = sngXSuivant - sngRapportBC * sngDyBC
                                                sngYI4 = sngYSuivant + sngRapportBC * sngDxBC
                                            Else
                                                sngXI3 = sngXcalc + sngRapportBC * sngDyBC
                                                sngYI3 = sngYcalc - sngRapportBC * sngDxBC
                                                sngXI4 = sngXSuivant + sngRapportBC * sngDyBC
                                                sngYI4 = sngYSuivant - sngRapportBC * sngDxBC
                                            End If
                                            ' Vertical offset line: the same quadratic in y as in
                                            ' the line-to-arc case, with R + sngRD for G41 with G2
                                            ' or G42 with G3, and R - sngRD for G41 with G3 or G42
                                            ' with G2.
                                            If Abs(sngXI3 - sngXI4) < 0.001 Then
                                                'droite verticale
                                                sngXSimN = sngXI3
                                                sngAi = 1
                                                sngBi = -2 * sngYCentre
                                                If bG41 And bG3I Or bG42 And bG2I Then
                                                    sngCi = (sngXSimN - sngXCentre) ^ 2 + sngYCentre ^ 2 - (sngRayon - sngRD) ^ 2
                                                ElseIf bG42 And bG3I Or bG41 And bG2I Then
                                                    sngCi = (sngXSimN - sngXCentre) ^ 2 + sngYCentre ^ 2 - (sngRayon + sngRD) ^ 2
                                                Else
                                                    MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                        "Cas de figure qui ne devrait jamais se produire..." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO : E003bis" & vbCr &
                                                        "(G41 ET G3) ou (G42 ET G2) / (G42 ET G2) ou (G41 ET G3)" & vbCr &
                                                        "Contacter l'auteur pour la lui signaler. Merci.",
                                                        "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                                sngDelta = sngBi ^ 2 - 4 * sngAi * sngCi
                                                ' Two crossings: the one nearer B is kept, as for
                                                ' the line-to-arc join.
                                                If sngDelta > 0 Then
                                                    sngYI = (-sngBi + Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngYI2 = (-sngBi - Sqrt(sngDelta)) / (2 * sngAi)
                                                    If Sqrt((sngXSimN - sngXcalc) ^ 2 + (sngYI - sngYcalc) ^ 2) < Sqrt((sngXSimN - sngXcalc) ^ 2 + (sngYI2 - sngYcalc) ^ 2) Then
                                                        sngYSimN = sngYI
                                                    Else
                                                        sngYSimN = sngYI2
                                                    End If
                                                ElseIf Abs(sngDelta) < 0.001 Then
                                                    sngYSimN = -sngBi / (2 * sngAi)
                                                Else
                                                    MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                                        "Bloc :" & vbCr &
                                                        "       " & sBlocs(i) & vbCr &
                                                        "Impossible de calculer la trajectoire du centre outil" & vbCr &
                                                        "entre ce bloc (G1) et le bloc suivant (G2)." & vbCr &
                                                        "Les coordonnées spécifiées dans votre programme ne" & vbCr &
                                                        "permettent pas mathématiquement de trouver de solution." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                                        "si cette erreur n'est pas justifiée : E004" & vbCr &
                                                        "G2G3-G1_arcnontangent_BCvertical_Delta<0)" & vbCr &
                                                        "(Delta = " & sngDelta & ")" & vbCr &
                                                        "Corrigez votre programme." & vbCr,
                                                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                            Else
                                                ' Non-vertical offset line through the two offset
                                                ' points, solved with the same substitution as in
                                                ' the line-to-arc case.
                                                sngPenteDroite = (sngYI3 - sngYI4) / (sngXI3 - sngXI4)
                                                sngOrigineDroite = sngYI3 - sngPenteDroite * sngXI3
                                                sngAi = 1 + sngPenteDroite ^ 2
                                                sngBi = -2 * (sngXCentre + sngPenteDroite * (sngYCentre - sngOrigineDroite))
                                                If bG41 And bG2I Or bG42 And bG3I Then
                                                    sngCi = sngXCentre ^ 2 + (sngYCentre - sngOrigineDroite) ^ 2 - (sngRayon + sngRD) ^ 2
                                                ElseIf bG42 And bG2I Or bG41 And bG3I Then
                                                    sngCi = sngXCentre ^ 2 + (sngYCentre - sngOrigineDroite) ^ 2 - (sngRayon - sngRD) ^ 2
                                                Else
                                                    MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                        "Cas de figure qui ne devrait jamais se produire..." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO : E004bis" & vbCr &
                                                        "(G41 ET G2) ou (G42 ET G3) / (G42 ET G2) ou (G41 ET G3)" & vbCr &
                                                        "Contacter l'auteur pour la lui signaler. Merci.",
                                                        "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                                sngDelta = sngBi ^ 2 - 4 * sngAi * sngCi
                                                ' The roots are mapped back onto the line and the
                                                ' crossing nearer B is kept.
                                                If sngDelta > 0 Then
                                                    sngXI = (-sngBi + Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngXI2 = (-sngBi - Sqrt(sngDelta)) / (2 * sngAi)
                                                    sngYI = sngPenteDroite * sngXI + sngOrigineDroite
                                                    sngYI2 = sngPenteDroite * sngXI2 + sngOrigineDroite
                                                    If Sqrt((sngXI - sngXcalc) ^ 2 + (sngYI - sngYcalc) ^ 2) < Sqrt((sngXI2 - sngXcalc) ^ 2 + (sngYI2 - sngYcalc) ^ 2) Then
                                                        sngXSimN = sngXI
                                                        sngYSimN = sngYI
                                                    Else
                                                        sngXSimN = sngXI2
                                                        sngYSimN = sngYI2
                                                    End If
                                                ElseIf Abs(sngDelta) < 0.001 Then
                                                    sngXSimN = -sngBi / (2 * sngAi)
                                                    sngYSimN = sngPenteDroite * sngXSimN + sngOrigineDroite
                                                Else
                                                    MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                                        "Bloc :" & vbCr &
                                                        "       " & sBlocs(i) & vbCr &
                                                        "Impossible de calculer la trajectoire du centre outil" & vbCr &
                                                        "entre ce bloc (G2) et le bloc suivant (G1)." & vbCr &
                                                        "Les coordonnées spécifiées dans votre programme ne" & vbCr &
                                                        "permettent pas mathématiquement de trouver de solution." & vbCr &
                                                        "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                                        "si cette erreur n'est pas justifiée : E005" & vbCr &
                                                        "G2G3-G1_arcnontangent_BCnonvertical_Delta<0)" & vbCr &
                                                        "(Delta = " & sngDelta & ")" & vbCr &
                                                        "Corrigez votre programme." & vbCr,
                                                        "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                                        MessageBoxIcon.Exclamation)
                                                End If
                                            End If
                                        End If
                                        ' The compensated arc runs round the programmed centre in
                                        ' the programmed direction, from sngXSimC to the point
                                        ' found, and a tool circle is drawn at its end.
                                        If bG2I = True Then
                                            If blnSimulAnime = True Then TracerOutilAnime("archoraire", sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre, sngYCentre, sngRD)
                                            TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre, sngYCentre, 0, "Arc de cercle en CRO")
                                        Else
                                            If blnSimulAnime = True Then TracerOutilAnime("arctrigo", sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre, sngYCentre, sngRD)
                                            TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre, sngYCentre, 0, "Arc de cercle en CRO")
                                        End If
                                        TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        sngXSimC = sngXSimN
                                        sngYSimC = sngYSimN
                                    End If
                                ElseIf (bG41 Or bG42) And Not bActivationCRO And (bG2I Or bG3I) And (bG2J Or bG3J) Then
                                    '*****************************************
                                    'Enchaînement G2/G3 - G2/G3
                                    '*****************************************
                                    blnArretTraitementRayon = False
                                    'Centre et rayon de l'arc du bloc courant
                                    sngR1 = sngParamBloc(i, iColRCircInterp)
                                    ' Arc to arc. Without R the current centre is read from I,J
                                    ' and the radius measured from B; with R the centre is rebuilt
                                    ' from A, B and R as above, here without the near-equal snap,
                                    ' so the half-circle case needs an exact match.
                                    If sngR1 = 0 Then
                                        sngXCentre1 = sngParamBloc(i, iColI)
                                        sngYCentre1 = sngParamBloc(i, iColJ)
                                        sngR1 = Sqrt((sngXcalc - sngXCentre1) ^ 2 + (sngYcalc - sngYCentre1) ^ 2)
                                    Else
                                        If sngAB / 2 > sngR1 Then
                                            MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                "Distance entre point de départ et point." & vbCr &
                                                "d'arrivée > au rayon." & vbCr &
                                                "(Code erreur à communiquer au concepteur de FastISO : E006" & vbCr &
                                                "G2G3-G2G3_Calcul-R1)." & vbCr &
                                                "On ne devrait pas trouver ce type d'erreur ici." & vbCr &
                                                "Contacter l'auteur pour la lui signaler. Merci.",
                                                "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                            blnArretTraitementRayon = True
                                        ElseIf sngAB / 2 = sngR1 Then
                                            sngXCentre1 = (sngXDebutBloc + sngXcalc) / 2
                                            sngYCentre1 = (sngYDebutBloc + sngYcalc) / 2
                                        Else
                                            sngPenteDroite = Sqrt(sngR1 ^ 2 - (sngAB / 2) ^ 2) / Sqrt(sngDxAB ^ 2 + sngDyAB ^ 2)
                                            If bG2I = True Then
                                                sngXCentre1 = sngXDebutBloc + sngDxAB / 2 + sngDyAB * sngPenteDroite
                                                sngYCentre1 = sngYDebutBloc + sngDyAB / 2 - sngDxAB * sngPenteDroite
                                            Else
                                                sngXCentre1 = sngXDebutBloc + sngDxAB / 2 - sngDyAB * sngPenteDroite
                                                sngYCentre1 = sngYDebutBloc + sngDyAB / 2 + sngDxAB * sngPenteDroite
                                            End If
                                        End If
                                    End If
                                    'Centre et rayon de l'arc du bloc suivant
                                    sngR2 = sngParamBloc(i + 1, iColRCircInterp)
                                    ' Same construction for the next arc on chord BC, taking G2/G3
                                    ' from the next row.
                                    If sngR2 = 0 Then
                                        sngXCentre2 = sngParamBloc(i + 1, iColI)
                                        sngYCentre2 = sngParamBloc(i + 1, iColJ)
                                        sngR2 = Sqrt((sngXcalc - sngXCentre2) ^ 2 + (sngYcalc - sngYCentre2) ^ 2)
                                    Else
                                        If sngBC / 2 > sngR2 Then
                                            MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                                "Distance entre point de départ et point." & vbCr &
                                                "d'arrivée > au rayon." & vbCr &
                                                "(Code erreur à communiquer au concepteur de FastISO : E007" & vbCr &
                                                "G2G3-G2G3_Calcul-R2)." & vbCr &
                                                "On ne devrait pas trouver ce type d'erreur ici." & vbCr &
                                                "Contacter l'auteur pour la lui signaler. Merci.",
                                                "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                            blnArretTraitementRayon = True
                                        ElseIf sngBC / 2 = sngR2 Then
                                            sngXCentre2 = (sngXcalc + sngXSuivant) / 2
                                            sngYCentre2 = (sngYcalc + sngYSuivant) / 2
                                        Else
                                            sngPenteDroite = Sqrt(sngR2 ^ 2 - (sngBC / 2) ^ 2) / Sqrt(sngDxBC ^ 2 + sngDyBC ^ 2)
                                            If bG2J = True Then
                                                sngXCentre2 = sngXcalc + sngDxBC / 2 + sngDyBC * sngPenteDroite
                                                sngYCentre2 = sngYcalc + sngDyBC / 2 - sngDxBC * sngPenteDroite
                                            Else
                                                sngXCentre2 = sngXcalc + sngDxBC / 2 - sngDyBC * sngPenteDroite
                                                sngYCentre2 = sngYcalc + sngDyBC / 2 + sngDxBC * sngPenteDroite
                                            End If
                                        End If
                                    End If
                                    ' Each arc with the tool on its inside must have a radius
                                    ' larger than the tool's; either failure stops this block's
                                    ' tool-centre drawing.
                                    If (bG2I And bG42 Or bG3I And bG41) And sngRD >= sngR1 Then
                                        MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                            "Bloc :" & vbCr &
                                            "       " & sBlocs(i) & vbCr &
                                            "Le rayon de l'outil est supérieur ou égal à celui de l'arc de" & vbCr &
                                            "cercle du profil. Le parcours d'outil ne peut pas être calculé !" & vbCr &
                                            "Rayon de l'outil : " & sngRD & vbCr &
                                            "Rayon de l'arc de cercle du profil programmé : " & sngR1 & vbCr &
                                            "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                            "si cette erreur n'est pas justifiée : E008" & vbCr &
                                            "G2G3-G2G3Actuel_G2G42/G3G41_RO>R)." & vbCr &
                                            "Corrigez votre programme ou le Øoutil." & vbCr,
                                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                                        blnArretTraitementRayon = True
                                    End If
                                    If (bG2J And bG42 Or bG3J And bG41) And sngRD >= sngR2 Then
                                        MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                            "Bloc :" & vbCr &
                                            "       " & sBlocs(i) & vbCr &
                                            "Le rayon de l'outil est supérieur ou égal à celui de l'arc de" & vbCr &
                                            "cercle du profil. Le parcours d'outil ne peut pas être calculé !" & vbCr &
                                            "Rayon de l'outil spécifié : " & sngRD & vbCr &
                                            "Rayon de l'arc de cercle du profil programmé : " & sngR2 & vbCr &
                                            "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                            "si cette erreur n'est pas justifiée : E009" & vbCr &
                                            "G2G3-G2G3-Suivant_G2G42/G3G41_RO>R)." & vbCr &
                                            "Corrigez votre programme ou le Øoutil." & vbCr,
                                            "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                                        blnArretTraitementRayon = True
                                    End If
                                    'Rayons des arcs décalés de la valeur du rayon d'outil
                                    If bG2I And bG2J And bG41 Or bG3I And bG3J And bG42 Then
                                        sngR1Corrige = sngR1 + sngRD
                                        sngR2Corrige = sngR2 + sngRD
                                    ElseIf bG2I And bG2J And bG42 Or bG3I And bG3J And bG41 Then
                                        sngR1Corrige = sngR1 - sngRD
                                        sngR2Corrige = sngR2 - sngRD
                                    ElseIf bG2I And bG3J And bG41 Or bG3I And bG2J And bG42 Then
                                        sngR1Corrige = sngR1 + sngRD
                                        sngR2Corrige = sngR2 - sngRD
                                    ElseIf bG2I And bG3J And bG42 Or bG3I And bG2J And bG41 Then
                                        sngR1Corrige = sngR1 - sngRD
                                        sngR2Corrige = sngR2 + sngRD
                                    Else
                                        MessageBox.Show("ERREUR dans FastISO." & vbCr &
                                            "Cas de figure non répertorié." & vbCr &
                                            "(Code erreur à communiquer au concepteur de FastISO : E010" & vbCr &
                                            "G2G3-G2G3_G41G42_R+-R0." & vbCr &
                                            "On ne devrait pas trouver ce type d'erreur ici." & vbCr &
                                            "Contacter l'auteur pour la lui signaler. Merci.",
                                            "ERREUR dans la programmation de FastISO", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                                        blnArretTraitementRayon = True
                                    End If
                                    If blnArretTraitementRayon = False Then
                                        ' If the centres are farther apart than the sum of the
                                        ' offset radii, the offset circles do not meet. B is
                                        ' then projected radially onto each offset circle, and
                                        ' the tool rolls round B at the tool radius between
                                        ' the two projections, clockwise under G41 and
                                        ' counter-clockwise under G42, as at an outside corner
                                        ' between lines. For example, centre 0,0, R1 =
                                        ' 10, B at 10,0 and a corrected radius of 12 give the
                                        ' first point 12,0.
                                        If Sqrt((sngXCentre2 - sngXCentre1) ^ 2 + (sngYCentre2 - sngYCentre1) ^ 2) > sngR1Corrige + sngR2Corrige Then
                                            'les arcs décalés ne se coupent pas : raccordement autour du point B
                                            sngXI = sngXCentre1 + (sngXcalc - sngXCentre1) * sngR1Corrige / sngR1
                                            sngYI = sngYCentre1 + (sngYcalc - sngYCentre1) * sngR1Corrige / sngR1
                                            sngXI2 = sngXCentre2 + (sngXcalc - sngXCentre2) * sngR2Corrige / sngR2
                                            sngYI2 = sngYCentre2 + (sngYcalc - sngYCentre2) * sngR2Corrige / sngR2
                                            If bG2I = True Then
                                                If blnSimulAnime = True Then TracerOutilAnime("archoraire", sngXSimC, sngYSimC, sngXI, sngYI, sngXCentre1, sngYCentre1, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXI, sngYI, sngXCentre1, sngYCentre1, 0, "Arc de cercle en CRO")
                                                If blnSimulAnime = True Then TracerOutilAnime(If(bG41, "archoraire", "arctrigo"), sngXI, sngYI, sngXI2, sngYI2, sngXcalc, sngYcalc, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, If(bG41, "HORAIRE", "TRIGO"), sngXO, sngYO, sngEchelle, sngXI, sngYI, sngXI2, sngYI2, sngXcalc, sngYcalc, 0, "Arc de cercle en CRO")
                                            Else
                                                If blnSimulAnime = True Then TracerOutilAnime("arctrigo", sngXSimC, sngYSimC, sngXI, sngYI, sngXCentre1, sngYCentre1, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXI, sngYI, sngXCentre1, sngYCentre1, 0, "Arc de cercle en CRO")
                                                If blnSimulAnime = True Then TracerOutilAnime(If(bG41, "archoraire", "arctrigo"), sngXI, sngYI, sngXI2, sngYI2, sngXcalc, sngYcalc, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, If(bG41, "HORAIRE", "TRIGO"), sngXO, sngYO, sngEchelle, sngXI, sngYI, sngXI2, sngYI2, sngXcalc, sngYcalc, 0, "Arc de cercle en CRO")
                                            End If
                                            ' Tool circles mark both ends of the rolling arc,
                                            ' which becomes this block's end point.
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXI, sngYI, sngRD)
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXI2, sngYI2, sngRD)
                                            sngXSimN = sngXI2
                                            sngYSimN = sngYI2
                                        Else
                                            'intersection des deux arcs décalés
                                            If Abs(sngYCentre2 - sngYCentre1) < 0.001 Then
                                                ' Centres at the same height: the line through
                                                ' both crossings is vertical, at the x below, and
                                                ' the first offset circle is solved for y there.
                                                ' Concentric arcs meet where B projects onto it.
                                                If Abs(sngXCentre2 - sngXCentre1) < 0.001 Then
                                                    sngXI = sngXCentre1 + (sngXcalc - sngXCentre1) * sngR1Corrige / sngR1
                                                Else
                                                    ' With centres at the same height the crossings
                                                    ' share x = (R1c^2 - R2c^2 + xc2^2 - xc1^2) / (2(xc2
                                                    ' - xc1)): centres (0,0) and (10,0) with both offset
                                                    ' radii 6 give x = 100 / 20 = 5.
                                                    sngXI = (sngR1Corrige ^ 2 - sngR2Corrige ^ 2 + sngXCentre2 ^ 2 - sngXCentre1 ^ 2) / (2 * (sngXCentre2 - sngXCentre1))
                                                End If
                                                ' On the vertical line x = sngXI the first offset
                                                ' circle reads y^2 - 2*yc1*y + (sngXI - xc1)^2 +
                                                ' yc1^2 - R1c^2 = 0.
                                                sngAi = 1
                                                sngBi = -2 * sngYCentre1
                                                sngCi = (sngXI - sngXCentre1) ^ 2 + sngYCentre1 ^ 2 - sngR1Corrige ^ 2
                                            Else
                                                ' Subtracting the two circle equations leaves the
                                                ' line through both crossings, y = m*x + b with m =
                                                ' (xc1 - xc2) / (yc2 - yc1); putting it into the
                                                ' first offset circle gives the quadratic in x whose
                                                ' coefficients follow.
                                                sngPenteDroite = (sngXCentre1 - sngXCentre2) / (sngYCentre2 - sngYCentre1)
                                                sngOrigineDroite = (sngR1Corrige ^ 2 - sngR2Corrige ^ 2 + sngXCentre2 ^ 2 - sngXCentre1 ^ 2 + sngYCentre2 ^ 2 - sngYCentre1 ^ 2) / (2 * (sngYCentre2 - sngYCentre1))
                                                sngAi = 1 + sngPenteDroite ^ 2
                                                sngBi = -2 * sngXCentre1 + 2 * sngPenteDroite * sngOrigineDroite - 2 * sngPenteDroite * sngYCentre1
                                                sngCi = sngXCentre1 ^ 2 + sngYCentre1 ^ 2 + sngOrigineDroite ^ 2 - 2 * sngOrigineDroite * sngYCentre1 - sngR1Corrige ^ 2
                                            End If
                                            sngDelta = sngBi ^ 2 - 4 * sngAi * sngCi
                                            ' For same-height centres a discriminant down to
                                            ' -0.001 is accepted, so a rounding error on touching
                                            ' circles still yields a point.
                                            If Abs(sngYCentre2 - sngYCentre1) < 0.001 And sngDelta > -0.001 Then
                                                ' Of the two heights, the one on B's side of the
                                                ' centres is the crossing nearer B.
                                                sngXSimN = sngXI
                                                sngYSimN = (-sngBi + Sign(sngYcalc - sngYCentre1) * Sqrt(Abs(sngDelta))) / (2 * sngAi)
                                            ElseIf sngDelta > 0 Then
                                                ' Two crossings: both are mapped back onto the
                                                ' radical line and the one nearer B is kept.
                                                sngXI = (-sngBi + Sqrt(sngDelta)) / (2 * sngAi)
                                                sngXI2 = (-sngBi - Sqrt(sngDelta)) / (2 * sngAi)
                                                sngYI = sngPenteDroite * sngXI + sngOrigineDroite
                                                sngYI2 = sngPenteDroite * sngXI2 + sngOrigineDroite
                                                If Sqrt((sngXI - sngXcalc) ^ 2 + (sngYI - sngYcalc) ^ 2) < Sqrt((sngXI2 - sngXcalc) ^ 2 + (sngYI2 - sngYcalc) ^ 2) Then
                                                    sngXSimN = sngXI
                                                    sngYSimN = sngYI
                                                Else
                                                    sngXSimN = sngXI2
                                                    sngYSimN = sngYI2
                                                End If
                                            ElseIf Abs(sngDelta) < 0.001 Then
                                                ' Offset circles touching: a single crossing.
                                                sngXSimN = -sngBi / (2 * sngAi)
                                                sngYSimN = sngPenteDroite * sngXSimN + sngOrigineDroite
                                            Else
                                                MessageBox.Show("ERREUR dans votre programme !!!" & vbCr &
                                                    "Bloc :" & vbCr &
                                                    "       " & sBlocs(i) & vbCr &
                                                    "Impossible de calculer la trajectoire du centre outil" & vbCr &
                                                    "entre ce bloc (G" & sngParamBloc(i, iColCodeG) & ")et le bloc suivant (G" & sngParamBloc(i + 1, iColCodeG) & ")." & vbCr &
                                                    "Les coordonnées spécifiées dans votre programme ne" & vbCr &
                                                    "permettent pas mathématiquement de trouver de solution." & vbCr &
                                                    "(Code erreur à communiquer au concepteur de FastISO" & vbCr &
                                                    "si cette erreur n'est pas justifiée : E011" & vbCr &
                                                    "G2G3-G2G3_Delta<0_3)" & vbCr &
                                                    "(Delta = " & sngDelta & ")." & vbCr &
                                                    "Corrigez votre programme." & vbCr,
                                                    "FastISO : ERREUR dans votre programme ISO !", MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                                ' With no crossing the block ends at B itself, so
                                                ' the next block still starts from a defined point.
                                                sngXSimN = sngXcalc
                                                sngYSimN = sngYcalc
                                            End If
                                            ' The current block's compensated arc runs on its
                                            ' offset circle round the first centre, in the
                                            ' programmed direction, from sngXSimC to the crossing.
                                            If bG2I = True Then
                                                If blnSimulAnime = True Then TracerOutilAnime("archoraire", sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre1, sngYCentre1, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, "HORAIRE", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre1, sngYCentre1, 0, "Arc de cercle en CRO")
                                            Else
                                                If blnSimulAnime = True Then TracerOutilAnime("arctrigo", sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre1, sngYCentre1, sngRD)
                                                TracerArcCercle(g, penDeplacementRapide, "TRIGO", sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN, sngXCentre1, sngYCentre1, 0, "Arc de cercle en CRO")
                                            End If
                                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        End If
                                    End If
                                    ' The end reached in this case becomes the start of the next
                                    ' compensated piece.
                                    sngXSimC = sngXSimN
                                    sngYSimC = sngYSimN
                                ElseIf (bG41 Or bG42) And bG40Suivant And bG1I Then
                                    '*****************************************
                                    'Dernier bloc avant annulation de la correction
                                    '*****************************************
                                    If bG41 = True Then
                                        sngXSimN = sngXcalc - sngRapportAB * sngDyAB
                                        sngYSimN = sngYcalc + sngRapportAB * sngDxAB
                                        If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                        TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                        TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        sngXSimC = sngXSimN
                                        sngYSimC = sngYSimN
                                    Else
                                        sngXSimN = sngXcalc + sngRapportAB * sngDyAB
                                        sngYSimN = sngYcalc - sngRapportAB * sngDxAB
                                        If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXSimN, sngYSimN, 0, 0, sngRD)
                                        TracerSegment(g, penDeplacementRapide, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXSimN, sngYSimN)
                                        TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                        sngXSimC = sngXSimN
                                        sngYSimC = sngYSimN
                                    End If
                                ElseIf (bG41 Or bG42) And bG40Suivant And (bG2I Or bG3I) Then
                                    'arc de cercle avant annulation de la correction : pas de tracé
                                ElseIf bG40 And bAnnulationCRO And bG1I Then
                                    '*****************************************
                                    'Dégagement : annulation de la correction
                                    '*****************************************
                                    If blnSimulAnime = True Then TracerOutilAnime("droite", sngXSimC, sngYSimC, sngXcalc, sngYcalc, 0, 0, sngRD)
                                    TracerSegment(g, penDeplacementInterpolationCirculaire, sngXO, sngYO, sngEchelle, sngXSimC, sngYSimC, sngXcalc, sngYcalc)
                                    TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXSimN, sngYSimN, sngRD)
                                    TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXcalc, sngYcalc, sngRD)
                                End If
                            End If
                        End If

                        'Tracé de l'outil sur le profil hors correction de rayon
                        If blnTraceOutil = True And bG40 = True And sngRD <> 0 Then
                            TracerCercle(g, penDeplacementInterpolationLineaire, sngXO, sngYO, sngEchelle, sngXcalc, sngYcalc, sngRD)
                        End If

                        'Mise à jour du point de départ du bloc suivant
                        '**********************************************
                        sngXDebutBloc = sngXcalc
                        sngYDebutBloc = sngYcalc
                        ' In animation mode the block text is written in a strip under the square
                        ' drawing area, held for 4 ms, then blanked with a white rectangle so that
                        ' the next caption starts on a clean strip.
                        If blnSimulAnime = True Then
                            g.FillRectangle(Brushes.White, 20, sngDimensionTracePixels + 20, sngDimensionTracePixels - 20, 20)
                            g.DrawString("Bloc : " & sBlocs(i), fontARial9Bold, sbrosseRed, 20, sngDimensionTracePixels + 20)
                            Thread.Sleep(4)
                            g.FillRectangle(Brushes.White, 20, sngDimensionTracePixels + 20, sngDimensionTracePixels - 20, 20)
                        End If
                    End If
                Next
            End If
        End If

    End Sub

#End Region

End Class
