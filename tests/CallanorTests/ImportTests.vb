''' <summary>I1: "Récupérer la maquette ouverte", through the SolidWorks stand-in.</summary>
Public Class ImportTests

    <Fact>
    Public Sub I1_ImporteLAssemblageOuvertPuisAucun()
        Dim f = Principale()
        Environment.SetEnvironmentVariable("CALLANOR_SW_ASSEMBLY", Path.GetFullPath("data/assemblage.txt"))
        Try
            Repond(DialogResult.OK, Sub() Clic(f, "RécupérerLaMaquetteOuverteToolStripMenuItem"))
            Assert.Equal(2, Champ(f, "nbsolides"))
            Assert.Equal(1, Champ(f, "nbliaisons"))
            Dim s = Champ(f, "Solides"), l = Champ(f, "Liaisons")(0)
            Assert.Equal("Bati-1", s(0).nom) : Assert.True(s(0).fixe)
            Assert.Equal(255, CInt(s(1).r)) : Assert.Equal(0, CInt(s(1).g))
            Assert.Equal("Bati-1", s(l.s1).nom) : Assert.Equal("Bras-1", s(l.s2).nom)
            Assert.NotEqual(99, l.type)
            Assert.Equal(1.0, l.v1.z)
            ' Origins in millimetres, as a file opened gives them: the cylinders at (10, 20).
            Assert.Equal(10.0, l.o.x) : Assert.Equal(20.0, l.o.y)
            ' Ready for the schema, as a file opened.
            Assert.True(l.Symbole2D(0).Points2D.Length > 1)
        Finally
            Environment.SetEnvironmentVariable("CALLANOR_SW_ASSEMBLY", Nothing)
        End Try
        Dim textes = Repond(DialogResult.OK, Sub() Clic(f, "RécupérerLaMaquetteOuverteToolStripMenuItem"))
        Assert.Contains(textes, Function(t) t.Contains("Attention il n'y a pas d'assemblage Solidworks ouvert !"))
        Assert.Equal(0, Champ(f, "nbliaisons"))
    End Sub

End Class
