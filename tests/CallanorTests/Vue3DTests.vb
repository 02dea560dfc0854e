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

    <Fact>
    Public Sub Triangles_EmplacementsCouleursEtTampon()
        Dim f = Ouvert("data/quatre_solides.xml")
        Dim v As New EditeurCallanor.viewerdirect3d.visionneuse
        Try
            Assert.True(v.InitializeGraphics())
            Dim n As Integer = Champ(v, "nbretri"), sommets As Array = Champ(v, "vertexBuffer").Data
            ' D, in slot 4, holds L1's anchor and its two linked points.
            Assert.Equal("3", CStr(Champ(v, "listenbliaisonsolide")(4)))
            ' L1's v2 along z alone and the vertical rod from Q1 to Q2 give no NaN.
            For k = 0 To 3 * n - 1
                Assert.False(Single.IsNaN(sommets(k).X) Or Single.IsNaN(sommets(k).Y) Or Single.IsNaN(sommets(k).Z), "sommet " & k)
            Next
        Finally
            v.Dispose()
        End Try
        ' Seventy joints of type 5, the largest, and their rods fit in the buffer.
        Dim liaisons As Array = Champ(f, "Liaisons")
        For i = 0 To 69
            Dim l = liaisons(0) : l.type = 5 : liaisons(i) = l
        Next
        FixeChamp(f.GetType(), f, "nbliaisons", 70)
        Dim w As New EditeurCallanor.viewerdirect3d.visionneuse
        Try
            Assert.True(w.InitializeGraphics())
            Assert.True(Champ(w, "nbretri") > 33333)
        Finally
            w.Dispose()
        End Try
    End Sub

End Class
