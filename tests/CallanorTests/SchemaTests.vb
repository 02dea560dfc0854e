''' <summary>The 2D schema tab, through its menus, tools and mouse events.</summary>
Public Class SchemaTests

    Private Shared Function Ouvre() As Form
        Dim f = Ouvert()
        SurUI(Sub()
                  ' The whole schema lies 50 px right and 100 px down of its origin.
                  FixeChamp(f.GetType(), f, "EchSchema2D", 1.0F)
                  FixeChamp(f.GetType(), f, "OxSchema", -50.0F)
                  FixeChamp(f.GetType(), f, "OySchema", -100.0F)
                  FixeChamp(f.GetType(), f, "PlanSchema", 0)
                  FixeChamp(f.GetType(), f, "SchemaMode", 0)
                  AppelleSur(f, "rafraichissement")
              End Sub)
        Return f
    End Function

    Private Shared Sub Souris(f As Form, evenement As String, p As Drawing.Point)
        SurUI(Sub() AppelleSur(Champ(f, "TabPageSchema2D"), "On" & evenement, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)))
    End Sub

    ''' <summary>Where joint i's attachment point j is drawn on the page.</summary>
    Private Shared Function Accroche(f As Form, i As Integer, j As Integer) As Drawing.Point
        Dim l = Champ(f, "Liaisons")(i)
        Dim s = l.Symbole2D(l.IndexSymboleAffiche)
        Dim p = s.Points2DFinal(s.pointaccroche(j).index)
        Return New Drawing.Point(CInt(p.x), CInt(p.y))
    End Function

    Private Shared Function Ecran(f As Form, o As Object) As Drawing.Point
        Dim args As Object() = {o, 0, 0}
        f.GetType().GetMethod("ConvertXYZ_XY", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, args)
        Return New Drawing.Point(args(1), args(2))
    End Function

    <Fact>
    Public Sub PlanZoomTranslationEtCentrage()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "PlanYZToolStripMenuItem"))
        Assert.Equal(1, Champ(f, "PlanSchema"))
        Assert.Equal("Plan YZ", Champ(f, "ToolStripStatusLabel2").Text)
        Assert.True(Champ(f, "imageyz").Visible) : Assert.False(Champ(f, "imagexy").Visible)
        ' In plane XZ, G1's symbol is drawn where its point (x, z) lies.
        SurUI(Sub() Clic(f, "PlanXZToolStripMenuItem"))
        Dim g1 = Champ(f, "Liaisons")(1), s = g1.Symbole2D(g1.IndexSymboleAffiche)
        Assert.Equal(Ecran(f, g1.o), New Drawing.Point(s.x0, s.y0))
        SurUI(Sub() Clic(f, "PlanXYToolStripMenuItem"))
        SurUI(Sub() Clic(f, "ZoomToolStripMenuItem1"))
        Assert.Equal(1.1F, Champ(f, "EchSchema2D"), 4)
        ' Pan: the drawing follows the mouse.
        SurUI(Sub() Clic(f, "DéplacerToolStripMenuItem"))
        Souris(f, "MouseDown", New Drawing.Point(10, 10))
        Souris(f, "MouseMove", New Drawing.Point(30, 40))
        Souris(f, "MouseUp", New Drawing.Point(30, 40))
        Assert.Equal(-70.0F, Champ(f, "OxSchema")) : Assert.Equal(-130.0F, Champ(f, "OySchema"))
        ' Auto-centrage: same zoom, the schema's middle at the page's middle.
        SurUI(Sub() Clic(f, "AutocentrageToolStripMenuItem"))
        Assert.Equal(1.1F, Champ(f, "EchSchema2D"), 4)
        Dim page As Control = Champ(f, "TabPageSchema2D")
        Dim g = Ecran(f, Champ(f, "Liaisons")(0).o), d = Ecran(f, Champ(f, "Liaisons")(3).o)
        Assert.InRange((g.X + d.X) / 2, page.Width / 2 - 10, page.Width / 2 + 10)
        ' Zoom auto fits it in the page.
        SurUI(Sub() Clic(f, "AutomatiqueToolStripMenuItem"))
        g = Ecran(f, Champ(f, "Liaisons")(0).o) : d = Ecran(f, Champ(f, "Liaisons")(3).o)
        Assert.InRange(g.X, 0, page.Width) : Assert.InRange(d.X, 0, page.Width)
        Assert.True(d.X - g.X > 300)
        ' Joints of a type with no symbol (11, and 99 for an unknown code) load, draw and are saved.
        Dim copie = Temporaire(".xml")
        Ouvert("data/sans_symbole.xml")
        SurUI(Sub()
                  AppelleSur(f, "rafraichissement")
                  AppelleSur(f, "EnregistreFichier", copie)
              End Sub)
        Ouvert(copie)
        Assert.Equal({11, 99}, Enumerable.Range(0, 2).Select(Function(i) CInt(Champ(f, "Liaisons")(i).type)).ToArray())
        ' A first joint of unknown type leaves the bounds to the others: zoom auto spreads P1 and G1 over the page.
        Ouvert("data/inconnue.xml")
        SurUI(Sub()
                  AppelleSur(f, "rafraichissement")
                  Clic(f, "AutomatiqueToolStripMenuItem")
              End Sub)
        g = Ecran(f, Champ(f, "Liaisons")(1).o) : d = Ecran(f, Champ(f, "Liaisons")(2).o)
        Assert.InRange(g.X, 0, page.Width) : Assert.InRange(d.X, 0, page.Width)
        Assert.True(d.X - g.X > 300)
    End Sub

    <Fact>
    Public Sub Symbole2D_FormesCalquesEtRelecture()
        Dim s As New EditeurCallanor.Symbole2D.symbol_def
        s.LireFichier(Path.GetFullPath("data/formes.xml"))
        s.echelle = 1
        Using b As New Drawing.Bitmap(100, 100), g = Drawing.Graphics.FromImage(b)
            ' All on layer 1, centre (5,5) shown at (50,50): the triangle's top, the ellipse's half-axes (20 and 8), the point.
            g.Clear(Drawing.Color.White)
            s.Display(g, 50, 50, False)
            For Each p In {New Drawing.Point(45, 35), New Drawing.Point(65, 45), New Drawing.Point(45, 53), New Drawing.Point(75, 75)}
                Assert.NotEqual(Drawing.Color.White.ToArgb(), b.GetPixel(p.X, p.Y).ToArgb())
            Next
            ' A point whose raw position is the display position moves like the others: (30,30) - (5,5) + (30,30).
            s.Display(g, 30, 30, False)
            Assert.Equal(55.0F, s.Points2DFinal(6).x)
        End Using
        ' Read again, a symbol has only its own attachment points; a file of another kind is refused and the editor goes on.
        s.LireFichier(Path.GetFullPath("images/pivot_0.xml"))
        s.LireFichier(Path.GetFullPath("images/pivot_0.xml"))
        Assert.Equal(3, s.pointaccroche.Length)
        Dim textes = Repond(DialogResult.OK, Sub() s.LireFichier(Path.GetFullPath("data/autre.xml")))
        Assert.Contains(textes, Function(t) t.Contains("Fichier symbole incompatible"))
    End Sub

    <Fact>
    Public Sub PoserUneLiaison()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "PictureBox2"))
        Assert.Equal(102, Champ(f, "SchemaMode"))
        Dim p As New Drawing.Point(250, 300)
        Souris(f, "MouseMove", p)
        Souris(f, "MouseClick", p)
        Assert.Equal(5, Champ(f, "nbliaisons"))
        Assert.Equal(5, Champ(f, "nbsolides"))
        Dim l = Champ(f, "Liaisons")(4)
        Assert.Equal(1, l.type)
        Assert.Equal("~tmp solide 3", Champ(f, "Solides")(l.s1).nom)
        ' What is drawn lies under the mouse.
        Assert.Equal(p, Ecran(f, l.o))
        ' Escape disarms the tool.
        SurUI(Sub() AppelleSur(f, "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        Assert.Equal(0, Champ(f, "SchemaMode"))
    End Sub

    <Fact>
    Public Sub TournerEffacerDeplacer()
        Dim f = Ouvre()
        ' A press on G1 in the idle mode moves it with the mouse, and the traced point tied to it.
        Dim g1 = Ecran(f, Champ(f, "Liaisons")(1).o)
        Souris(f, "MouseDown", g1)
        Assert.Equal(2, Champ(f, "SchemaMode"))
        Dim cible As New Drawing.Point(g1.X + 40, g1.Y + 30)
        Souris(f, "MouseMove", cible)
        Souris(f, "MouseUp", cible)
        Assert.Equal(0, Champ(f, "SchemaMode"))
        Assert.Equal(cible, Ecran(f, Champ(f, "Liaisons")(1).o))
        Assert.Equal(140.0, Champ(f, "Solides")(1).PointsSolide(1).point.x)
        ' "Change axe", then a click on G1 turns its axes.
        SurUI(Sub() Clic(f, "ToolStripMenuItem4"))
        Souris(f, "MouseClick", cible)
        Assert.Equal(1.0, Champ(f, "Liaisons")(1).v1.y)
        Assert.Equal(0, Champ(f, "SchemaMode"))
        ' Turning P1 through its three axes, and so both of its symbols, keeps Bras' line end on
        ' P1's attachment point 2.
        For k = 1 To 3
            SurUI(Sub() Clic(f, "ToolStripMenuItem4"))
            Souris(f, "MouseClick", Ecran(f, Champ(f, "Liaisons")(0).o))
            Assert.Equal(Accroche(f, 0, 2), Ecran(f, Champ(f, "Solides")(1).PointsSolide(0).point))
        Next
        ' "Effacer" twice leaves the delete mode.
        SurUI(Sub() Clic(f, "ToolStripMenuItem3"))
        SurUI(Sub() Clic(f, "ToolStripMenuItem3"))
        Assert.Equal(0, Champ(f, "SchemaMode"))
        ' "Effacer", then a click on G1.
        SurUI(Sub() Clic(f, "ToolStripMenuItem3"))
        Souris(f, "MouseClick", Ecran(f, Champ(f, "Liaisons")(1).o))
        Assert.Equal(3, Champ(f, "nbliaisons"))
        Assert.Equal("R1", Champ(f, "Liaisons")(1).nom)
    End Sub

    <Fact>
    Public Sub TracerEtFusionner()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "Button2"))
        Assert.Equal(4, Champ(f, "SchemaMode"))
        ' G1's side 2 to R1's side 1: both Piston, no question.
        Souris(f, "MouseClick", Accroche(f, 1, 2) + New Drawing.Size(3, 2))
        Souris(f, "MouseClick", Accroche(f, 2, 0))
        Dim piston = Champ(f, "Solides")(2).PointsSolide
        Assert.Equal(4, piston.Length)
        Assert.Equal(1, piston(2).indexliaison) : Assert.Equal(2, piston(2).indexpacc)
        Assert.Equal(2, piston(3).indexliaison)
        ' P1's side 2 (Bras) to H1's side 1 (Bati): two solids. Closing the question, or Escape, merges nothing;
        ' CEC 2 (Bati) is kept with Bras' line.
        Dim trace As Action = Sub()
                                  AppelleSur(Champ(f, "TabPageSchema2D"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, Accroche(f, 0, 2).X, Accroche(f, 0, 2).Y, 0))
                                  AppelleSur(Champ(f, "TabPageSchema2D"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, Accroche(f, 3, 0).X, Accroche(f, 3, 0).Y, 0))
                              End Sub
        Dim echap As DialogResult
        Repond(DialogResult.Cancel, trace)
        Repond(DialogResult.Abort, trace, Sub(d)
                                              AppelleSur(d, "ProcessDialogKey", Keys.Escape)
                                              echap = d.DialogResult
                                          End Sub)
        Assert.Equal(DialogResult.Abort, echap)
        Assert.Equal(3, Champ(f, "nbsolides"))
        Dim textes = Repond(DialogResult.No, trace)
        Assert.Single(textes)
        Assert.Equal(2, Champ(f, "nbsolides"))
        Dim s = Champ(f, "Solides"), l = Champ(f, "Liaisons")
        Assert.Equal("Bati", s(0).nom)
        Assert.Equal({"Bati", "Bati", "Piston", "Bati"}, Enumerable.Range(0, 4).Select(Function(i) CStr(s(l(i).s1).nom)).ToArray())
        Assert.Equal(4, s(0).PointsSolide.Length)
        ' Ortho: the second click is brought onto the first one's horizontal.
        SurUI(Sub() Champ(f, "CheckBoxOrtho").Checked = True)
        Souris(f, "MouseClick", New Drawing.Point(400, 400))
        Souris(f, "MouseClick", New Drawing.Point(480, 410))
        Assert.Equal(4, s(0).PointsSolide.Length)
        SurUI(Sub() Champ(f, "CheckBoxOrtho").Checked = False)
        ' Chained from R1's side 1 (Piston) through two free points and back: three lines of Piston.
        SurUI(Sub() Champ(f, "CheckBoxEnchainer").Checked = True)
        For Each p In {Accroche(f, 2, 0), New Drawing.Point(400, 300), New Drawing.Point(480, 300), Accroche(f, 2, 0)}
            Souris(f, "MouseClick", p)
        Next
        SurUI(Sub() Champ(f, "CheckBoxEnchainer").Checked = False)
        Assert.Equal(10, Champ(f, "Solides")(1).PointsSolide.Length)
    End Sub

End Class
