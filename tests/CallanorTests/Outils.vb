Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers: members reached through reflection, and answers to modal dialogs.</summary>
Public Module Outils

    Private Const Tous As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance

    ''' <summary>A field or property (WithEvents controls are properties) of an object or a type.</summary>
    Public Function Champ(t As Type, cible As Object, nom As String) As Object
        Dim f = t.GetField(nom, Tous)
        If f IsNot Nothing Then Return f.GetValue(cible)
        Return t.GetProperty(nom, Tous).GetValue(cible)
    End Function

    Public Function Champ(cible As Object, nom As String) As Object
        Return Champ(cible.GetType(), cible, nom)
    End Function

    Public Sub FixeChamp(t As Type, cible As Object, nom As String, valeur As Object)
        t.GetField(nom, Tous).SetValue(cible, valeur)
    End Sub

    Public Function Appelle(t As Type, cible As Object, nom As String, ParamArray args As Object()) As Object
        Try
            Return t.GetMethod(nom, Tous).Invoke(cible, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function AppelleSur(cible As Object, nom As String, ParamArray args As Object()) As Object
        Return Appelle(cible.GetType(), cible, nom, args)
    End Function

    ''' <summary>The default instance of a form of the editor (My.Forms).</summary>
    Public Function Forme(nom As String) As Form
        Dim projet = Type.GetType("EditeurCallanor.My.MyProject, EditeurCallanor")
        Return Champ(Champ(projet, Nothing, "Forms"), nom)
    End Function

    ''' <summary>Runs action where the windows of the tests live (the test's own thread).</summary>
    Public Sub SurUI(action As Action)
        action()
    End Sub

    ''' <summary>The editor's main window, shown and loaded once.</summary>
    Public Function Principale() As Form
        Dim f As Form = Nothing
        SurUI(Sub()
                  f = Forme("MainForm")
                  ' Mono may stumble on a message a closed dialog left queued: the window is
                  ' shown all the same.
                  Try
                      If Not f.IsHandleCreated Then f.Show()
                  Catch ex As ArgumentException
                  End Try
              End Sub)
        Return f
    End Function

    ''' <summary>The main window with a script read, as LectureScript reads it.</summary>
    Public Function Ouvert(Optional fichier As String = "data/schema.xml") As Form
        Dim f = Principale()
        SurUI(Sub()
                  FixeChamp(f.GetType(), f, "fichierxml", Path.GetFullPath(fichier))
                  AppelleSur(f, "LectureScript")
              End Sub)
        Return f
    End Function

    Public Sub Clic(cible As Object, nom As String)
        Dim c = Champ(cible, nom)
        If TypeOf c Is ToolStripItem Then
            CType(c, ToolStripItem).PerformClick()
        ElseIf TypeOf c Is Button Then
            CType(c, Button).PerformClick()
        Else
            AppelleSur(c, "OnClick", EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Answers every modal window that opens while action runs: remplit (if given) runs on it
    ''' first. Returns the texts of the message boxes met.
    ''' </summary>
    Public Function Repond(reponse As DialogResult, action As Action, Optional remplit As Action(Of Form) = Nothing) As List(Of String)
        Dim textes As New List(Of String)
        Dim fini As Boolean = False
        Dim veilleur As New Thread(
            Sub()
                While Not fini
                    Thread.Sleep(100)
                    If fini Then Exit While
                    Dim ouvertes As Form() = {}
                    Try
                        ouvertes = Application.OpenForms.Cast(Of Form).ToArray()
                    Catch
                    End Try
                    For Each f As Form In ouvertes
                        If f.Modal AndAlso f.Visible Then
                            Try
                                ' BeginInvoke, then a bounded wait: a window that closes meanwhile must
                                ' not hold this thread, nor be answered twice.
                                Dim fait As New ManualResetEvent(False)
                                f.BeginInvoke(Sub()
                                             ' Mono's message box draws its text itself and keeps it in a private field.
                                             Dim m = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                             textes.Add(f.Text & ": " & If(m Is Nothing, "", m.GetValue(f)))
                                             Try
                                                 If remplit IsNot Nothing AndAlso m Is Nothing Then remplit(f)
                                             Catch ex As Exception
                                                 textes.Add("! " & ex.ToString())
                                             End Try
                                             Dim bouton = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = reponse)
                                             ' Mono's file dialogs answer OK through their Open or Save button.
                                             If bouton Is Nothing AndAlso reponse = DialogResult.OK Then bouton = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                                             If bouton IsNot Nothing Then bouton.PerformClick() Else f.DialogResult = reponse
                                             fait.Set()
                                         End Sub)
                                fait.WaitOne(5000)
                            Catch
                            End Try
                        End If
                    Next
                End While
            End Sub) With {.IsBackground = True}
        veilleur.Start()
        Try
            SurUI(action)
        Finally
            fini = True
            veilleur.Join(10000)
        End Try
        Return textes
    End Function

    Public Function Temporaire(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), "callanor_" & Guid.NewGuid().ToString("N") & extension)
    End Function

End Module
