''' <summary>"Récupérer la maquette ouverte", through the SolidWorks stand-in.</summary>
Public Class ImportTests

    ''' <summary>Uses the menu while the described assembly is open (Nothing: none is).</summary>
    Private Shared Function Importe(f As Form, assemblage As String) As List(Of String)
        Environment.SetEnvironmentVariable("CALLANOR_SW_ASSEMBLY", If(assemblage Is Nothing, Nothing, Path.GetFullPath(assemblage)))
        Try
            Return Repond(DialogResult.OK, Sub() Clic(f, "RécupérerLaMaquetteOuverteToolStripMenuItem"))
        Finally
            Environment.SetEnvironmentVariable("CALLANOR_SW_ASSEMBLY", Nothing)
        End Try
    End Function

    <Fact>
    Public Sub ImporteLAssemblageOuvertPuisAucun()
        Dim f = Principale()
        ' After a larger assembly, one with no mate leaves none of its solids.
        Importe(f, "data/assemblage_regles.txt")
        Importe(f, "data/assemblage_sans_contrainte.txt")
        Assert.Equal(0, Champ(f, "nbsolides"))
        Importe(f, "data/assemblage.txt")
        Assert.Equal(3, Champ(f, "nbsolides"))
        Assert.Equal(2, Champ(f, "nbliaisons"))
        Dim s = Champ(f, "Solides"), l = Champ(f, "Liaisons")(0)
        Assert.Equal("Bati-1", s(0).nom) : Assert.True(s(0).fixe)
        Assert.Equal(255, CInt(s(1).r)) : Assert.Equal(0, CInt(s(1).g))
        Assert.Equal("Bati-1", s(l.s1).nom) : Assert.Equal("Bras-1", s(l.s2).nom)
        Assert.NotEqual(99, l.type)
        Assert.Equal(1.0, l.v1.z)
        ' Origins in millimetres, as a file opened gives them: the cylinders at (10, 20).
        Assert.Equal(10.0, l.o.x) : Assert.Equal(20.0, l.o.y)
        ' Carter-1, joined only by an in-place mate, is a solid of its own.
        Dim surPlace = Champ(f, "Liaisons")(1)
        Assert.Equal("Carter-1", s(surPlace.s1).nom) : Assert.Equal("Bati-1", s(surPlace.s2).nom)
        ' Ready for the schema, as a file opened.
        Assert.True(l.Symbole2D(0).Points2D.Length > 1)
        Dim textes = Importe(f, Nothing)
        Assert.Contains(textes, Function(t) t.Contains("Attention il n'y a pas d'assemblage Solidworks ouvert !"))
        Assert.Equal(0, Champ(f, "nbliaisons"))
    End Sub

    <Fact>
    Public Sub ReglesDeClassement_TypesNomsEtCouleurs()
        Dim f = Principale()
        Importe(f, "data/assemblage_regles.txt")
        Dim s = Champ(f, "Solides"), l = Champ(f, "Liaisons")
        ' Mates in the order searched; the suppressed one is left out.
        Assert.Equal(6, Champ(f, "nbliaisons"))
        ' Line-line: pivot glissant; cylinder-point: linéaire annulaire; sphere-sphere: rotule; plane-plane: appui plan;
        ' plane-cylinder tangent: pivot glissant; in place: encastrement.
        Assert.Equal({4, 9, 6, 7, 4, 0}, Enumerable.Range(0, 6).Select(Function(i) CInt(l(i).type)).ToArray())
        ' A sub-component counts as its top-level part and takes its parent's colour; names keep their spaces.
        Assert.Equal({"A", "B", "Sous", "Bras 2", "C", "Sous2", "D"}, Enumerable.Range(0, 7).Select(Function(i) CStr(s(i).nom)).ToArray())
        Assert.Equal(255, CInt(s(2).b)) : Assert.Equal(0, CInt(s(2).r))
        Assert.Equal("Sous", s(l(1).s1).nom) : Assert.Equal("Bras 2", s(l(1).s2).nom)
        ' An axis off the coordinate axes keeps its components.
        Assert.Equal({0.6, 0.8, 0.0}, {CDbl(l(1).v1.x), CDbl(l(1).v1.y), CDbl(l(1).v1.z)})
        ' The in-place mate leaves the tangent mate's axis (the cylinder's) as it was.
        Assert.Equal(1.0, l(4).v1.x)
        ' Its first piece, a sub-component whose parent has no colour, is grey; its second piece, D, is fixed and blue.
        Assert.Equal(140, CInt(s(5).r))
        Assert.True(s(6).fixe) : Assert.Equal(255, CInt(s(6).b))
    End Sub

End Class
