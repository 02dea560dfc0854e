Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Helpers: private members through reflection, and an answer to modal dialogs.</summary>
Public Module Outils

    Public Function Champ(t As Type, cible As Object, nom As String) As Object
        Return t.GetField(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance).GetValue(cible)
    End Function

    Public Sub FixeChamp(t As Type, cible As Object, nom As String, valeur As Object)
        t.GetField(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance).SetValue(cible, valeur)
    End Sub

    Public Function Appelle(t As Type, cible As Object, nom As String, ParamArray args As Object()) As Object
        Try
            Return t.GetMethod(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.Instance).Invoke(cible, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Answers every modal message box that opens while action runs, and returns their texts.
    ''' </summary>
    Public Function Repond(reponse As DialogResult, action As Action) As List(Of String)
        Dim textes As New List(Of String)
        Dim fini As Boolean = False
        Dim veilleur As New Thread(
            Sub()
                While Not fini
                    Thread.Sleep(100)
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If f.Modal AndAlso f.Visible Then
                            Try
                                f.Invoke(Sub()
                                             ' Mono's message box draws its text itself and keeps it in a private field.
                                             Dim m = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                             textes.Add(f.Text & ": " & If(m Is Nothing, "", m.GetValue(f)))
                                             f.DialogResult = reponse
                                         End Sub)
                            Catch
                            End Try
                        End If
                    Next
                End While
            End Sub) With {.IsBackground = True}
        veilleur.Start()
        Try
            action()
        Finally
            fini = True
        End Try
        Return textes
    End Function

End Module
