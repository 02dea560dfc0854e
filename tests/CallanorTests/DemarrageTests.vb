''' <summary>The editor's start, and the script and symbol reading it rests on.</summary>
Public Class DemarrageTests

    <Fact>
    Public Sub DemarrageAvecFichier()
        Dim f = Principale()
        ' The script path is set as a field because InitialiseApplication reads it from there;
        ' schema.xml then gives three solids, four joints and a window title naming that path.
        FixeChamp(f.GetType(), f, "fichierxml", Path.GetFullPath("data/schema.xml"))
        AppelleSur(f, "InitialiseApplication")
        Assert.Equal(3, Champ(f, "nbsolides"))
        Assert.Equal(4, Champ(f, "nbliaisons"))
        Assert.Equal("Callanor : " & Path.GetFullPath("data/schema.xml"), f.Text)
        ' Symbols and colours are ready for the schema: pivot P1, layer 1 in Bras' colour.
        Dim l = Champ(f, "Liaisons")(0)
        Assert.Equal(Drawing.Color.FromArgb(255, 0, 255, 0), l.Symbole2D(0).Styles(1).pinceau.Color)
        Assert.True(l.Symbole2D(0).Points2D.Length > 1)
        Assert.Contains("Schéma", CType(Champ(f, "TabControl1"), TabControl).TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
        ' A missing script gets the code's message, and the editor starts on a new document.
        FixeChamp(f.GetType(), f, "fichierxml", Path.GetFullPath("data/absent.xml"))
        ' Answering OK closes the message box so the call can return, and the message text is
        ' collected in textes for the check below.
        Dim textes = Repond(DialogResult.OK, Sub() AppelleSur(f, "InitialiseApplication"))
        Assert.Contains(textes, Function(t) t.Contains("Problème d'ouverture du script."))
        ' nbsolides falls back to 0, so a failed read keeps no solid from the schema loaded just
        ' before.
        Assert.Equal(0, Champ(f, "nbsolides"))
    End Sub

    <Fact>
    Public Sub LectureScript_FormatIncompatibleLaisseLeDocument()
        Dim f = Ouvert()
        FixeChamp(f.GetType(), f, "fichierxml", Path.GetFullPath("data/autre.xml"))
        Dim textes = Repond(DialogResult.OK, Sub() AppelleSur(f, "LectureScript"))
        Assert.Contains(textes, Function(t) t.Contains("Ce fichier a un format qui n'est pas compatible avec cette version de Callanor."))
        ' The count stays at the three solids already open, so a script rejected for its format
        ' leaves the current document unchanged.
        Assert.Equal(3, Champ(f, "nbsolides"))
    End Sub

    <Fact>
    Public Sub LectureScript_SectionsTeteGrapheEtPointsLies()
        Dim f = Ouvert()
        Dim doc = Champ(f, "Doc_Prop")
        Assert.Equal("Bras de robot", doc.titre) : Assert.Equal("Anne", doc.auteur) : Assert.Equal("bras.iam", doc.Decade_Datas.fichier_cao)
        Dim solides = Champ(f, "Solides")
        Assert.Equal(60, solides(1).x_diagram)
        Assert.True(solides(0).fixe)
        ' Joint origins in mm, ends of traced lines tied to joints and attachment points, or free.
        Assert.Equal(100.0, Champ(f, "Liaisons")(1).o.x)
        Dim p = solides(1).PointsSolide
        ' indexliaison names the joint (0 is P1, 1 is G1) and indexpacc the attachment point on
        ' it, here 2; -1 marks an end tied to nothing.
        Assert.Equal(0, p(0).indexliaison) : Assert.Equal(2, p(0).indexpacc) : Assert.Equal(1, p(1).indexliaison)
        Assert.Equal(-1, solides(2).PointsSolide(0).indexliaison)
        Assert.Equal("Bras", Champ(f, "ListePointsLies").liste(0).nom_solide)
    End Sub

    <Fact>
    Public Sub TypeLiaison_DansLesDeuxSens()
        Dim f = Principale()
        ' With True, TypeLiaison maps a script code to a joint index (8 gives 4, unknown 3 gives
        ' 99); with False it maps back (11 gives 512, unknown 42 gives 0).
        Assert.Equal(4, AppelleSur(f, "TypeLiaison", 8, True))
        Assert.Equal(99, AppelleSur(f, "TypeLiaison", 3, True))
        Assert.Equal(512, AppelleSur(f, "TypeLiaison", 11, False))
        Assert.Equal(0, AppelleSur(f, "TypeLiaison", 42, False))
    End Sub

    <Fact>
    Public Sub Symbole2D_LectureEtDecalageInvalide()
        Dim s As New EditeurCallanor.Symbole2D.symbol_def
        s.LireFichier(Path.GetFullPath("images/pivot_0.xml"))
        Assert.Equal(2, s.NbLayers)
        Assert.Equal(3, s.pointaccroche.Length)
        ' The same object that just read pivot_0.xml is emptied by the bad file, so no stale
        ' points or attachment points remain after the message.
        Dim textes = Repond(DialogResult.OK, Sub() s.LireFichier(Path.GetFullPath("data/mauvais_symbole.xml")))
        Assert.Contains(textes, Function(t) t.Contains("Fichier symbole illisible"))
        Assert.Empty(s.Points2D)
        Assert.Empty(s.pointaccroche)
    End Sub

End Class
