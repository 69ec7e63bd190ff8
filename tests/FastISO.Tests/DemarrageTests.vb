Public Class DemarrageTests

    <Fact>
    Public Sub Start_LoadsMachineAndOpensTheProgramNamedOnTheCommandLine()
        ' Command() gives the test runner's own arguments: a file of that name makes them a program
        ' named on the command line, which the window opens; without it, the window stays new.
        Dim nom = Interaction.Command().Trim(""""c)
        Sur(Sub()
                Dim fen = Demarrer()
                Assert.Equal("Fraiseuse 3 axes", fen.lblMachine.Text)
                Assert.Contains("Début de programme", fen.lbListeCommandes1.Items.Cast(Of String))
                Assert.True(fen.lbListeCommandes1.Visible)
                Assert.Equal("", fen.tbProgrammeISO.Text)
                Assert.Equal("Aucun programme ouvert ou saisi", fen.tsslEtatDocument.Text)
                Assert.Single(Messages)
            End Sub)
        File.WriteAllText(nom, "%" & vbCrLf & "N10 G0 X0 Y0")
        Try
            Sur(Sub()
                    Dim fen = Demarrer()
                    Assert.Equal("%" & vbCrLf & "N10 G0 X0 Y0", fen.tbProgrammeISO.Text)
                    Assert.Equal("Programme " & nom, fen.tsslEtatDocument.Text)
                    Assert.StartsWith(nom & " - ", fen.Text)
                End Sub)
        Finally
            File.Delete(nom)
        End Try
    End Sub

End Class
