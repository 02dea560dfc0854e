''' <summary>S7: "Copier le schema (EMF)" puts an enhanced metafile of the schema on the clipboard.</summary>
Public Class EmfTests

    <Fact>
    Public Sub S7_CopierLeSchemaEnMetafichier()
        Dim f = Ouvert()
        Dim donnees As Object = Nothing
        SurUI(Sub()
                  FixeChamp(f.GetType(), f, "EchSchema2D", 1.0F)
                  FixeChamp(f.GetType(), f, "OxSchema", -50.0F)
                  FixeChamp(f.GetType(), f, "OySchema", -100.0F)
                  Clic(f, "CopierLeSchemaEMFToolStripMenuItem")
                  donnees = Clipboard.GetData(DataFormats.EnhancedMetafile)
              End Sub)
        Dim o = CType(donnees, MemoryStream).ToArray()
        Dim mot = Function(p As Integer) BitConverter.ToInt32(o, p)
        ' Header: type 1, 88 bytes, signature " EMF", total size and record count.
        Assert.Equal(1, mot(0)) : Assert.Equal(88, mot(4))
        Assert.Equal(&H464D4520, mot(40))
        Assert.Equal(o.Length, mot(48))
        Dim types As New List(Of Integer), i = 0
        While i < o.Length
            types.Add(mot(i))
            i += mot(i + 4)
        End While
        Assert.Equal(mot(52), types.Count)
        Assert.Equal(14, types.Last())
        ' P1 (pivot seen along its axis) gives a circle at its point: 0 + 50, 0 + 100, radius 8.
        Dim e = Enumerable.Range(0, o.Length \ 4).Select(Function(k) k * 4).First(Function(k) mot(k) = 42 AndAlso mot(k + 4) = 24)
        Assert.Equal({42, 50 - 8, 100 - 8, 50 + 8, 100 + 8}, {mot(e), mot(e + 8), mot(e + 12), mot(e + 16), mot(e + 20)})
        ' Bras' traced line, from (0, 20) to (100, -5) in the schema.
        Assert.Contains(types, Function(t) t = 54)
        Dim lignes = Enumerable.Range(0, o.Length \ 4 - 3).Select(Function(k) k * 4).Where(Function(k) mot(k) = 27 AndAlso mot(k + 4) = 16 AndAlso mot(k + 16) = 54).Select(Function(k) {mot(k + 8), mot(k + 12), mot(k + 24), mot(k + 28)}).ToList()
        Assert.Contains(lignes, Function(l) l.SequenceEqual({50, 120, 150, 95}))
    End Sub

End Class
