''' <summary>The graph tab, through its mouse events, context menu and toolbar.</summary>
Public Class GrapheTests

    Private Shared Function Ouvre() As Form
        Dim f = Ouvert()
        SurUI(Sub() AppelleSur(f, "RenduGraphe"))
        Return f
    End Function

    ''' <summary>Raises a mouse event of the graph page, as a click of the user would.</summary>
    Private Shared Sub Souris(f As Form, evenement As String, x As Integer, y As Integer)
        SurUI(Sub() AppelleSur(Champ(f, "TabGraphe"), "On" & evenement, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)))
    End Sub

    Private Shared Function Centre(f As Form, nom As String) As Drawing.Point
        Dim s = CType(Champ(f, "Solides"), Array).Cast(Of Object).First(Function(x) x.nom = nom)
        Return New Drawing.Point(s.xRender, s.yRender)
    End Function

    Private Shared Function MilieuArc(f As Form, i As Integer) As Drawing.Point
        Dim l = Champ(f, "Liaisons")(i)
        Dim a = (l.startangle + l.endangle) / 2
        Return New Drawing.Point(CInt(l.xo + l.R * Math.Cos(a)), CInt(l.yo + l.R * Math.Sin(a)))
    End Function

    <Fact>
    Public Sub ArcsParallelesEtImageDeFond()
        Dim f = Ouvre()
        ' R1 (Piston-Bati) and H1 (Bati-Piston) join the same pair: separate arcs.
        Dim l = Champ(f, "Liaisons")
        Assert.Equal(0, l(2).n) : Assert.Equal(1, l(3).n)
        Assert.NotEqual(MilieuArc(f, 2), MilieuArc(f, 3))
        Dim m = MilieuArc(f, 1)
        Assert.True(l(1).DistancePoint(m.X, m.Y) < 1)
        Assert.True(l(1).DistancePoint(m.X + 40, m.Y + 40) > 5)
        ' A background image in layout 2 (top left) is drawn under the graph.
        Dim image = Temporaire(".png")
        Using b As New Drawing.Bitmap(20, 20)
            Using g = Drawing.Graphics.FromImage(b)
                g.Clear(Drawing.Color.Yellow)
            End Using
            b.Save(image, Drawing.Imaging.ImageFormat.Png)
        End Using
        SurUI(Sub()
                  Dim d = Champ(f, "Doc_Prop")
                  d.image_filename = image : d.image_layout = 2
                  FixeChamp(f.GetType(), f, "Doc_Prop", d)
                  AppelleSur(f, "AmorceDocument")
                  AppelleSur(f, "RenduGraphe")
              End Sub)
        Assert.Equal(Drawing.Color.Yellow.ToArgb(), CType(Champ(f, "BackBuffer"), Drawing.Bitmap).GetPixel(2, 2).ToArgb())
        ' The window grows while the schema is shown: the graph, shown again, is painted whole.
        Dim page As Control = Champ(f, "TabGraphe"), largeur = f.Width
        Try
            SurUI(Sub()
                      Champ(f, "TabControl1").SelectedIndex = 0
                      f.Width = largeur + 300
                      Champ(f, "TabControl1").SelectedIndex = 1
                      Using g = page.CreateGraphics()
                          AppelleSur(page, "OnPaint", New PaintEventArgs(g, page.ClientRectangle))
                      End Using
                  End Sub)
            Assert.Equal(CSng(page.Width), CType(Champ(f, "Viewable"), Drawing.Graphics).VisibleClipBounds.Width)
        Finally
            SurUI(Sub()
                      f.Width = largeur
                      Champ(f, "TabControl1").SelectedIndex = 0
                  End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub CreerUnSolideOkPuisAnnuler()
        Dim f = Ouvre()
        Repond(DialogResult.Cancel, Sub() Clic(f, "ToolStripButton4"))
        Assert.Equal(3, Champ(f, "nbsolides"))
        Assert.Null(Champ(f, "Solides")(3).nom)
        ' Opened again, two points are typed cell by cell in the grid.
        Repond(DialogResult.OK, Sub() Clic(f, "CréerUnSolideToolStripMenuItem"),
               Sub(d)
                   Champ(d, "TextBox1").Text = "Pince"
                   Champ(d, "CheckBox1").Checked = True
                   Dim grille As DataGridView = Champ(d, "DataGridView1")
                   grille.CurrentCell = grille.Rows(grille.NewRowIndex).Cells(0)
                   For Each texte In {"P9", "1", "2", "3", "P10", "4", "5", "6"}
                       grille.BeginEdit(True)
                       grille.EditingControl.Text = texte
                       AppelleSur(grille, "ProcessDialogKey", Keys.Tab)
                   Next
                   ' OK while a cell of the new row is still in edit.
                   grille.BeginEdit(True)
                   grille.EditingControl.Text = "P"
               End Sub)
        Assert.Equal(4, Champ(f, "nbsolides"))
        Assert.Equal("Pince", Champ(f, "Solides")(3).nom)
        Assert.True(Champ(f, "Solides")(3).fixe)
        Assert.Equal("P9", Champ(f, "ListePointsLies").liste(1).nom)
        Assert.Equal("Pince", Champ(f, "ListePointsLies").liste(1).nom_solide)
        Assert.Equal("P10", Champ(f, "ListePointsLies").liste(2).nom)
        ' Opened again after that OK, it still shows.
        Repond(DialogResult.Cancel, Sub() Clic(f, "ToolStripButton4"))
        Assert.Equal(4, Champ(f, "nbsolides"))
    End Sub

    <Fact>
    Public Sub CreerDesLiaisons()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "ToolStripButton6"))
        Dim bati = Centre(f, "Bati"), bras = Centre(f, "Bras")
        Souris(f, "MouseClick", bati.X, bati.Y)
        ' Hovering a solid highlights it on the page itself.
        Dim page As Control = Champ(f, "TabGraphe"), ecran As New Drawing.Bitmap(page.Width, page.Height), vue = Champ(f, "Viewable")
        FixeChamp(f.GetType(), f, "Viewable", Drawing.Graphics.FromImage(ecran))
        Souris(f, "MouseMove", bras.X, bras.Y)
        FixeChamp(f.GetType(), f, "Viewable", vue)
        Dim gauche As Integer = CType(Champ(f, "Solides"), Array).Cast(Of Object).First(Function(x) x.nom = "Bras").x0B
        Assert.Equal(Drawing.Color.Lime.ToArgb(), ecran.GetPixel(gauche + 8, bras.Y).ToArgb())
        ' The same solid clicked twice is ignored: no dialog opens.
        Assert.Empty(Repond(DialogResult.Cancel, Sub() AppelleSur(Champ(f, "TabGraphe"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, bati.X, bati.Y, 0))))
        Dim couleurD1 As Drawing.Color, d2 As String = "", choix As String = ""
        Repond(DialogResult.OK, Sub() AppelleSur(Champ(f, "TabGraphe"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, bras.X, bras.Y, 0)),
               Sub(d)
                   ' A d1 box once marked red turns white again with a number.
                   Champ(d, "TextBoxD1").Text = "x" : Champ(d, "TextBoxD1").Text = "2"
                   couleurD1 = Champ(d, "TextBoxD1").BackColor
                   ' d1, the ratio, then d1 again: d2 follows d1 × ratio.
                   For Each saisie In {({"TextBoxD1", "20"}), ({"ScalaireBox", "2"}), ({"TextBoxD1", "10"})}
                       AppelleSur(Champ(d, saisie(0)), "OnEnter", EventArgs.Empty)
                       Champ(d, saisie(0)).Text = saisie(1)
                   Next
                   d2 = Champ(d, "TextBoxD2").Text
                   ' The helper window: no movement ticked is a fixed joint.
                   Clic(d, "Button2")
                   Dim aide = Forme("choixLiaison")
                   Champ(aide, "CheckBox1").Checked = True : Champ(aide, "CheckBox1").Checked = False
                   choix = Champ(aide, "Label1").Text
                   aide.Close()
                   Champ(d, "TextBox1").Text = "G9"
                   Champ(d, "ComboType").SelectedIndex = 2
                   Clic(d, "Button1")
               End Sub)
        Dim l = Champ(f, "Liaisons")(4)
        Assert.Equal(5, Champ(f, "nbliaisons"))
        Assert.Equal("G9", l.nom) : Assert.Equal(2, l.type)
        ' Button1 swapped the two solids; the symbols take their colours.
        Assert.Equal(1, l.s1) : Assert.Equal(0, l.s2)
        Assert.Equal(Drawing.Color.FromArgb(255, 255, 0, 0), l.Symbole2D(0).Styles(1).pinceau.Color)
        Assert.Equal(Drawing.Color.White, couleurD1)
        Assert.Equal("20", d2)
        Assert.Equal("Encastrement", choix)
        Assert.Equal(2, Champ(f, "Mode"))
    End Sub

    <Fact>
    Public Sub LiaisonDeTypeInconnu()
        Dim f = Ouvre()
        ' A joint of unknown type opens as "<Inconnue>" and stays 99.
        Dim x As Object = Champ(f, "Liaisons")(0)
        x.type = 99
        Dim ok As Boolean
        Repond(DialogResult.OK, Sub() ok = x.Edite(Champ(f, "Solides")))
        Assert.True(ok)
        Assert.Equal(99, x.type)
    End Sub

    <Fact>
    Public Sub SupprimerUnSolide()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "SupprimerUnSolideToolStripMenuItem"))
        Dim bras = Centre(f, "Bras")
        Souris(f, "MouseClick", bras.X, bras.Y)
        Assert.Equal(2, Champ(f, "nbsolides"))
        ' P1 and G1 went with Bras; R1 and H1 still join Piston and Bati, now indexes 1 and 0.
        Assert.Equal(2, Champ(f, "nbliaisons"))
        Dim l = Champ(f, "Liaisons"), s = Champ(f, "Solides")
        Assert.Equal("R1", l(0).nom)
        Assert.Equal("Piston", s(l(0).s1).nom) : Assert.Equal("Bati", s(l(0).s2).nom)
        Assert.Equal("Bati", s(l(1).s1).nom) : Assert.Equal("Piston", s(l(1).s2).nom)
        Assert.Equal(0, Champ(f, "ListePointsLies").longueur)
        Assert.Equal(0, Champ(f, "Mode"))
    End Sub

    <Fact>
    Public Sub SupprimerUneLiaison()
        Dim f = Ouvre()
        SurUI(Sub() Clic(f, "ToolStripButton7"))
        Dim m = MilieuArc(f, 0)
        Souris(f, "MouseClick", m.X, m.Y)
        Assert.Equal(3, Champ(f, "nbliaisons"))
        Assert.Equal("G1", Champ(f, "Liaisons")(0).nom)
        ' Bras' traced line was tied to P1 (now gone) and G1 (now index 0).
        Dim p = Champ(f, "Solides")(1).PointsSolide
        Assert.Equal(-1, p(0).indexliaison) : Assert.Equal(0, p(1).indexliaison)
    End Sub

    <Fact>
    Public Sub DeplacerUnSolideEtQuitterLaPage()
        Dim f = Ouvre()
        Dim bati = Centre(f, "Bati")
        Souris(f, "MouseDown", bati.X, bati.Y)
        Assert.Equal(1, Champ(f, "Mode"))
        Dim page As Control = Champ(f, "TabGraphe")
        Souris(f, "MouseMove", page.Width \ 2, page.Height \ 2)
        Souris(f, "MouseUp", page.Width \ 2, page.Height \ 2)
        Assert.Equal(0, Champ(f, "Mode"))
        Assert.Equal(50, Champ(f, "Solides")(0).x_diagram)
        Dim copie = Temporaire(".xml")
        SurUI(Sub() AppelleSur(f, "EnregistreFichier", copie))
        Assert.Contains("NAME=""Bati"" X_DIAGRAM=""50"" Y_DIAGRAM=""50""", File.ReadAllText(copie))
        ' Leaving the page cancels a mode in progress.
        SurUI(Sub() Clic(f, "CréerDesLiaisonsToolStripMenuItem"))
        SurUI(Sub() AppelleSur(page, "OnMouseLeave", EventArgs.Empty))
        Assert.Equal(0, Champ(f, "Mode"))
    End Sub

End Class
