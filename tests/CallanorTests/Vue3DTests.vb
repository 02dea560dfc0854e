Imports System.Threading

''' <summary>V1: "Voir le schéma 3D" and the viewer's triangles, through the DirectX stand-in.</summary>
Public Class Vue3DTests

    <Fact>
    Public Sub V1_VueOuverteManipuleePuisFermee()
        Dim f = Ouvert()
        Dim nombre As Integer, sommet As Object = Nothing, angle As Single, etat As Integer, titre As String = ""
        Dim ouvertures As Integer = 0
        Dim veilleur As New Thread(
            Sub()
                Dim premiere As Form = Nothing
                For essai = 1 To 100
                    Thread.Sleep(100)
                    Dim v = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.GetType().Name = "visionneuse" AndAlso o IsNot premiere)
                    If v Is Nothing Then Continue For
                    ouvertures += 1
                    If ouvertures = 2 Then
                        v.Invoke(Sub() v.Close())
                        Exit For
                    End If
                    premiere = v
                    v.Invoke(Sub()
                                 etat = Champ(f, "State_visio3D")
                                 titre = Champ(f, "VoirLeSchéma3DToolStripMenuItem").Text
                                 nombre = Champ(v, "nbretri")
                                 sommet = Champ(Champ(v, "device"), "Source").Data(0)
                                 AppelleSur(v, "OnKeyPress", New KeyPressEventArgs("z"c))
                                 angle = Champ(v, "anglesourisbeta")
                                 AppelleSur(v, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
                             End Sub)
                Next
            End Sub) With {.IsBackground = True}
        veilleur.Start()
        SurUI(Sub() Clic(f, "VoirLeSchéma3DToolStripMenuItem"))
        ' Escape ended the first view: the menu opens it again.
        SurUI(Sub() Clic(f, "VoirLeSchéma3DToolStripMenuItem"))
        veilleur.Join()
        Assert.Equal(2, ouvertures)
        Assert.Equal(2, etat)
        Assert.Equal("Cacher le schéma 3D", titre)
        ' Four joints and the rods between each solid's joints make triangles.
        Assert.True(nombre > 100)
        ' The first triangle is P1's, at the origin, in a solid's colour.
        Assert.InRange(CSng(sommet.X), -0.3F, 0.3F)
        Assert.Contains(CInt(sommet.Color), {&HFF0000, &HFF00})
        Assert.Equal(-0.1F, angle, 4)
        Assert.Equal(0, Champ(f, "State_visio3D"))
        Assert.Equal("Voir le schéma 3D", Champ(f, "VoirLeSchéma3DToolStripMenuItem").Text)
    End Sub

End Class
