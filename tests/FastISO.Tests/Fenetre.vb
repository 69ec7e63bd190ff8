''' <summary>
''' Starts the main window as the program does, in a registry and documents folder of the tests'
''' own, with the About box, the machine choice and the options message answered.
''' </summary>
Public Module Fenetre

    Public ReadOnly Dossier As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "essais")
    Private pret As Boolean

    Private Sub Preparer()
        If pret Then Return
        Dim cle = Path.Combine(Dossier, "registry", "LocalMachine", "software", "sollenex", "fastiso")
        Directory.CreateDirectory(cle)
        Directory.CreateDirectory(Path.Combine(Dossier, "FastISO"))
        File.WriteAllText(Path.Combine(cle, "values.xml"),
            "<values>" & vbLf &
            "<value name=""RepertoireInstallation"" type=""string"">" & AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/</value>" & vbLf &
            "<value name=""RepertoireDocuments"" type=""string"">" & Dossier & "</value>" & vbLf &
            "</values>")
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Dossier, "registry"))
        pret = True
    End Sub

    ''' <summary>The main window, loaded with the machine of that name (the first one else).</summary>
    Public Function Demarrer(Optional machine As String = "Fraiseuse 3 axes") As frmFastISO
        Preparer()
        sNomMachine = machine
        sFichierMachine = ""
        blnTraceGraphique = False ' no simulation drawn yet in this new window
        Repondre(DialogResult.OK, CType(Sub(f) Ctl(Of Button)(f, "btnOk").PerformClick(), Action(Of Form)), DialogResult.OK)
        Dim fen As New frmFastISO
        fen.Show()
        Return fen
    End Function

    ''' <summary>A file of the tests' documents folder holding these lines.</summary>
    Public Function Programme(nom As String, ParamArray lignes() As String) As String
        Preparer()
        Dim chemin = Path.Combine(Dossier, "FastISO", nom)
        File.WriteAllText(chemin, String.Join(vbCrLf, lignes))
        Return chemin
    End Function

End Module
