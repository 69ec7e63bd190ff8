''' <summary>
''' Insérer un profil IGES: a small file of lines (110) and arcs (100), chained from the chosen element
''' into G1/G2/G3 blocks appended to the program, with arcs in R, absolute I/J or relative I/J.
''' </summary>
Public Class IgesTests

    ''' <summary>An 80-column parameter record: data, DE pointer in columns 65-72, "P" in column 73.</summary>
    Private Function P(donnees As String, de As Integer, n As Integer) As String
        Return donnees.PadRight(64) & CStr(de).PadLeft(8) & "P" & CStr(n).PadLeft(7)
    End Function

    ''' <summary>The IGES window's answer: draw once when asked, noting the list shown and the scale
    ''' times the profile's 50 mm over the drawing size; then start at that element and end.</summary>
    Private Function Choisir(element As String, point As String, Optional vu As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(f)
                   If vu IsNot Nothing Then
                       Dim iges = CType(f, frmIGES)
                       iges.btnTracerProfil.PerformClick()
                       vu.Add(iges.rtbProfilIGES.Text)
                       vu.Add(Math.Round(iges.sngEchelle * 50 / iges.sngDimensionTracePixels, 3).ToString())
                   End If
                   Ctl(Of TextBox)(f, "tbNumElement").Text = element
                   Ctl(Of ComboBox)(f, "cmbPointAouB").Text = point
                   Ctl(Of Button)(f, "btnCodeISOProfilIGES").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub InsertIgesProfile_ChainsLinesAndArcsIntoBlocks()
        ' 1: line (0 ; 0)-(20 ; 0); 2: arc round (20 ; 10) from (20 ; 0) to (30 ; 10);
        ' 3: arc round (40 ; 10) from (40 ; 20) to (30 ; 10), on two records; 4: line (50 ; 20)-(40 ; 20);
        ' then a blank line after the terminate record
        Dim fichier = Programme("profil.igs",
            P("110,0.,0.,0.,20.,0.,0.;", 1, 1),
            P("100,0.,20.,10.,20.,0.,30.,10.;", 3, 2),
            P("100,0.,40.,10.,40.,20.,", 5, 3),
            P("30.,10.;", 5, 4),
            P("110,50.,20.,0.,40.,20.,0.;", 7, 5),
            "S      1G      1D      8P      5".PadRight(72) & "T      1", "", "")
        Dim r = blnProfilIgesR, abs = blnIJabsolu
        Try
            Sur(Sub()
                    Dim fen = Demarrer()
                    fen.tbProgrammeISO.Text = "%" & vbCrLf
                    Dim vu As New List(Of String)
                    blnProfilIgesR = True
                    Repondre(fichier, Choisir("1", "A", vu))
                    fen.mnuOutilsIGES.PerformClick()
                    Assert.Equal("%" & vbCrLf & "G1 X0 Y0" & vbCrLf & "G1 X20 Y0" & vbCrLf & "G3 X30 Y10 R10" & vbCrLf &
                                 "G2 X40 Y20 R10" & vbCrLf & "G1 X50 Y20" & vbCrLf, fen.tbProgrammeISO.Text)
                    Assert.Contains("Elément n°3 : Arc de cercle ACB : A(40 ; 20) B(30 ; 10) C(40 ; 10)", vu(0))
                    Assert.Equal("1", vu(1))

                    blnProfilIgesR = False : blnIJabsolu = True
                    fen.tbProgrammeISO.Text = ""
                    Repondre(fichier, Choisir("1", "A"))
                    fen.mnuOutilsIGES.PerformClick()
                    Assert.Equal("G1 X0 Y0" & vbCrLf & "G1 X20 Y0" & vbCrLf & "G3 X30 Y10 I20 J10" & vbCrLf &
                                 "G2 X40 Y20 I40 J10" & vbCrLf & "G1 X50 Y20" & vbCrLf, fen.tbProgrammeISO.Text)

                    ' Relative I/J, from the other end: element 4 from its A
                    blnIJabsolu = False
                    fen.tbProgrammeISO.Text = ""
                    Repondre(fichier, Choisir("4", "A"))
                    fen.mnuOutilsIGES.PerformClick()
                    Assert.Equal("G1 X50 Y20" & vbCrLf & "G1 X40 Y20" & vbCrLf & "G3 X30 Y10 I0 J-10" & vbCrLf &
                                 "G2 X20 Y0 I-10 J0" & vbCrLf & "G1 X0 Y0" & vbCrLf, fen.tbProgrammeISO.Text)

                    ' Annuler adds nothing
                    fen.tbProgrammeISO.Text = "%"
                    Repondre(fichier, CType(Sub(f) Ctl(Of Button)(f, "btnAnnuler").PerformClick(), Action(Of Form)))
                    fen.mnuOutilsIGES.PerformClick()
                    Assert.Equal("%", fen.tbProgrammeISO.Text)
                End Sub)
        Finally
            blnProfilIgesR = r : blnIJabsolu = abs
            sNumElementDepartIGES = "" : sPointDepartIGES = ""
        End Try
    End Sub

End Class
