Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the tests' windows on one UI thread and answers, in order, the modal windows that open
''' there (MessageBox, file and print dialogs, the program's own forms).
''' </summary>
Public Module Ui

    Private hote As Form
    Private ReadOnly reponses As New Queue(Of Object)
    Private minuteur As System.Windows.Forms.Timer
    Private dernier As Form
    ''' <summary>Text of each MessageBox seen, and of each window closed for want of an answer.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs a test's body on the UI thread; it fails when the body does or when answers are left over.</summary>
    Public Sub Sur(corps As Action)
        If hote Is Nothing Then
            Dim pret As New ManualResetEvent(False)
            Dim fil As New Thread(Sub()
                                      hote = New Form
                                      Dim h = hote.Handle
                                      minuteur = New System.Windows.Forms.Timer With {.Interval = 40}
                                      AddHandler minuteur.Tick, AddressOf Repondre_Tick
                                      minuteur.Start()
                                      pret.Set()
                                      Application.Run()
                                  End Sub)
            fil.SetApartmentState(ApartmentState.STA)
            fil.IsBackground = True
            fil.Start()
            pret.WaitOne()
        End If
        Dim erreur As Exception = Nothing
        hote.Invoke(Sub()
                        reponses.Clear()
                        Messages.Clear()
                        dernier = Nothing
                        Try
                            corps()
                            If reponses.Count > 0 Then Throw New Exception(reponses.Count & " answer(s) not used")
                        Catch ex As Exception
                            erreur = ex
                        Finally
                            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot hote).ToList()
                                f.Dispose()
                            Next
                        End Try
                    End Sub)
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
    End Sub

    ''' <summary>
    ''' Queues answers for the next modal windows: a DialogResult closes the window with it, a
    ''' String is typed into a file dialog before OK, an Action(Of Form) works the window itself.
    ''' </summary>
    Public Sub Repondre(ParamArray r() As Object)
        For Each x In r
            reponses.Enqueue(x)
        Next
    End Sub

    ''' <summary>The first control of that name in a window, at any depth.</summary>
    Public Function Ctl(Of T As Control)(f As Control, nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    Private Function Champ(o As Object, nom As String) As Object
        Dim t = o.GetType()
        Do Until t.GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(nom, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function

    Private Sub Repondre_Tick(sender As Object, e As EventArgs)
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse f Is dernier Then Return
        dernier = f
        Dim texte = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If texte IsNot Nothing Then Messages.Add(CStr(texte.GetValue(f)))
        If reponses.Count = 0 Then
            Messages.Add("unanswered: " & f.Text)
            f.DialogResult = DialogResult.Cancel
            Return
        End If
        Dim r = reponses.Dequeue()
        If TypeOf r Is DialogResult Then
            f.DialogResult = CType(r, DialogResult)
        ElseIf TypeOf r Is String Then
            Dim dlg = Champ(f, "owner")
            Champ(dlg, "fileNameComboBox").Text = CStr(r)
            Champ(dlg, "openSaveButton").PerformClick()
        Else
            CType(r, Action(Of Form))(f)
        End If
    End Sub

End Module
