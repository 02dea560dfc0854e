''' <summary>"Copier le schema (EMF)" puts an enhanced metafile of the schema on the clipboard.</summary>
Public Class EmfTests

    <Fact>
    Public Sub CopierLeSchemaEnMetafichier()
        Dim f = Ouvert()
        Dim donnees As Object = Nothing
        SurUI(Sub()
                  FixeChamp(f.GetType(), f, "EchSchema2D", 1.0F)
                  FixeChamp(f.GetType(), f, "OxSchema", -50.0F)
                  FixeChamp(f.GetType(), f, "OySchema", -100.0F)
                  ' G1's symbol becomes a quadrilateral.
                  Dim quadrilatere As New EditeurCallanor.Symbole2D.symbol_def, symboles As Array = Champ(f, "Liaisons")(1).Symbole2D
                  quadrilatere.LireFichier(Path.GetFullPath("data/quadrilatere.xml"))
                  symboles.SetValue(quadrilatere, 0)
                  Clic(f, "CopierLeSchemaEMFToolStripMenuItem")
                  donnees = Clipboard.GetData(DataFormats.EnhancedMetafile)
              End Sub)
        Dim o = CType(donnees, MemoryStream).ToArray()
        Dim mot = Function(p As Integer) BitConverter.ToInt32(o, p)
        ' Header: type 1, 88 bytes, signature " EMF", total size and record count.
        Assert.Equal(1, mot(0)) : Assert.Equal(88, mot(4))
        Assert.Equal(&H464D4520, mot(40))
        Assert.Equal(o.Length, mot(48))
        Dim types As New List(Of Integer), debuts As New List(Of Integer), i = 0
        While i < o.Length
            types.Add(mot(i)) : debuts.Add(i)
            i += mot(i + 4)
        End While
        Dim champs = Function(t As Integer) Enumerable.Range(0, mot(debuts(types.IndexOf(t)) + 4) \ 4).Select(Function(k) mot(debuts(types.IndexOf(t)) + 4 * k)).ToArray()
        Assert.Equal(mot(52), types.Count)
        Assert.Equal(14, types.Last())
        ' P1 (pivot seen along its axis) gives a circle at its point: 0 + 50, 0 + 100, radius 8.
        Assert.Equal({42, 24, 50 - 8, 100 - 8, 50 + 8, 100 + 8}, champs(42))
        ' R1 (rotule seen along its axis): its arc, radius 9 around (250, 150), from 360° back to 180°.
        Assert.Equal({45, 40, 241, 141, 259, 159, 259, 150, 241, 150}, champs(45))
        ' H1 (hélicoïdale): its rectangle around (350, 100).
        Dim r = champs(43)
        Assert.Equal({700, 200}, {r(2) + r(4), r(3) + r(5)})
        ' Bras' traced line, from (0, 20) to (100, -5) in the schema.
        Assert.Contains(types, Function(t) t = 54)
        Dim lignes = Enumerable.Range(0, o.Length \ 4 - 3).Select(Function(k) k * 4).Where(Function(k) mot(k) = 27 AndAlso mot(k + 4) = 16 AndAlso mot(k + 16) = 54).Select(Function(k) {mot(k + 8), mot(k + 12), mot(k + 24), mot(k + 28)}).ToList()
        Assert.Contains(lignes, Function(l) l.SequenceEqual({50, 120, 150, 95}))
        ' G1's quadrilateral, 10 px wide around (150, 100): four lines.
        For Each cote In {({145, 95, 155, 95}), ({155, 95, 155, 105}), ({155, 105, 145, 105}), ({145, 105, 145, 95})}
            Assert.Contains(lignes, Function(l) l.SequenceEqual(cote))
        Next
        ' G1 drawn with formes.xml: its point (30,30), centre (5,5), is a pixel record at (175, 125).
        SurUI(Sub()
                  Dim formes As New EditeurCallanor.Symbole2D.symbol_def, symboles As Array = Champ(f, "Liaisons")(1).Symbole2D
                  formes.LireFichier(Path.GetFullPath("data/formes.xml"))
                  symboles.SetValue(formes, 0)
                  Clic(f, "CopierLeSchemaEMFToolStripMenuItem")
                  o = CType(Clipboard.GetData(DataFormats.EnhancedMetafile), MemoryStream).ToArray()
              End Sub)
        Assert.Contains(Enumerable.Range(0, o.Length \ 4 - 4).Select(Function(k) String.Join(" ", Enumerable.Range(0, 5).Select(Function(j) mot(4 * k + 4 * j)))), Function(t) t = "15 20 175 125 0")
    End Sub

End Class
