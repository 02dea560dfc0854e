''' <summary>The File, Tools and "?" menus and the file toolbar, through MainForm's handlers.</summary>
Public Class FichierTests

    ''' <summary>
    ''' Setting the dialog's file name before the click means that when Repond answers the open
    ''' dialog with OK, the menu handler loads exactly this path; the returned list holds the texts
    ''' of any message boxes met.
    ''' </summary>
    Private Shared Function Ouvre(f As Form, fichier As String) As List(Of String)
        CType(Champ(f, "OpenFileDialog1"), OpenFileDialog).FileName = fichier
        Return Repond(DialogResult.OK, Sub() Clic(f, "OuvrirFichierXMLToolStripMenuItem1"))
    End Function

    <Fact>
    Public Sub NouveauFichier()
        Dim f = Principale()
        ' A schema is loaded first so that the new-document button has non-zero counts and a file
        ' title to reset.
        Ouvre(f, Path.GetFullPath("data/schema.xml"))
        SurUI(Sub() Clic(f, "ToolStripButton2"))
        Assert.Equal(0, Champ(f, "nbsolides"))
        Assert.Equal(0, Champ(f, "nbliaisons"))
        Assert.Equal("Callanor : <sans nom>", f.Text)
    End Sub

    <Fact>
    Public Sub OuvrirEtAnnuler()
        Dim f = Principale()
        Ouvre(f, Path.GetFullPath("data/schema.xml"))
        Assert.Equal(3, Champ(f, "nbsolides"))
        Assert.Equal("Callanor : " & Path.GetFullPath("data/schema.xml"), f.Text)
        ' Cancel changes nothing; a file of another format gets the code's message.
        Repond(DialogResult.Cancel, Sub() Clic(f, "ToolStripButton1"))
        Assert.Equal(4, Champ(f, "nbliaisons"))
        ' Ouvert sets fichierxml and runs LectureScript directly, with no file dialog, so the only
        ' modal window met is the message box, answered OK.
        Dim textes = Repond(DialogResult.OK, Sub() Ouvert("data/autre.xml"))
        Assert.Contains(textes, Function(t) t.Contains("n'est pas compatible"))
        ' The failed read leaves the four links of schema.xml in place.
        Assert.Equal(4, Champ(f, "nbliaisons"))
    End Sub

    ''' <summary>
    ''' Builds a text snapshot, one pipe-separated line per record: document properties, then each
    ''' solid followed by its points, each link, and each linked point. Two snapshots match only if
    ''' every listed field survived the round trip. Loops run to nbsolides and nbliaisons rather
    ''' than the array lengths, so unused slots past the counts are ignored.
    ''' </summary>
    Private Shared Function Resume_(f As Form) As String
        Dim r As New Text.StringBuilder
        Dim d = Champ(f, "Doc_Prop")
        r.AppendLine(String.Join("|", d.titre, d.auteur, d.commentaire, d.Decade_Datas.fichier_cao, d.Decade_Datas.cad_mode))
        For i = 0 To Champ(f, "nbsolides") - 1
            Dim s = Champ(f, "Solides")(i)
            r.AppendLine(String.Join("|", s.nom, s.r, s.g, s.b, s.fixe, s.x_diagram, s.y_diagram))
            ' A solid may have no point array, and it then adds no point lines.
            If s.PointsSolide IsNot Nothing Then
                For Each p In s.PointsSolide
                    r.AppendLine(String.Join("|", p.point.x, p.point.y, p.point.z, p.indexliaison, p.indexpacc))
                Next
            End If
        Next
        For i = 0 To Champ(f, "nbliaisons") - 1
            Dim l = Champ(f, "Liaisons")(i)
            r.AppendLine(String.Join("|", l.nom, l.type, l.s1, l.s2, l.o.x, l.o.y, l.o.z, l.v1.x, l.v1.y, l.v1.z, l.v2.x, l.v2.y, l.v2.z))
        Next
        Dim pl = Champ(f, "ListePointsLies")
        ' The linked-point list keeps its own count in longueur, read here instead of the array
        ' size.
        For i = 0 To pl.longueur - 1
            r.AppendLine(String.Join("|", pl.liste(i).nom, pl.liste(i).nom_solide, pl.liste(i).position.x, pl.liste(i).position.y))
        Next
        Return r.ToString()
    End Function

    <Fact>
    Public Sub EnregistrerSousPuisEnregistrerEtRelire()
        Dim f = Principale()
        Ouvert()
        ' A title with "&" and "<" is saved and read back unchanged.
        Repond(DialogResult.OK, Sub() Clic(f, "GrapheStripMenuItem2"), Sub(d) Champ(d, "TextBox1").Text = "Essai R&D <1>")
        ' The snapshot is taken after the title edit, so the comparison also covers the "&" and
        ' "<" characters.
        Dim avant = Resume_(f)
        Dim copie = Temporaire(".xml")
        ' With the save dialog preset and answered OK, the copy becomes the document's file, which
        ' the later Enregistrer reuses.
        CType(Champ(f, "SaveFileDialog1"), SaveFileDialog).FileName = copie
        Repond(DialogResult.OK, Sub() Clic(f, "ToolStripButton3"))
        Assert.Equal("Callanor : " & copie, f.Text)
        ' Clearing with a new document before reading the copy makes the second snapshot come only
        ' from the file.
        SurUI(Sub() Clic(f, "NouveauFichierToolStripMenuItem"))
        Ouvert(copie)
        Assert.Equal(avant, Resume_(f))
        ' "Enregistrer" writes to the document's own file, without a dialog.
        Dim solides As Array = Champ(f, "Solides")
        ' The element is read, renamed and written back into the array, so the change reaches the
        ' array even if its elements are value types.
        Dim s = solides(2) : s.nom = "Tige" : solides(2) = s
        ' An empty list shows that no modal window opened, since any dialog would have been met
        ' and recorded.
        Assert.Empty(Repond(DialogResult.Cancel, Sub() Clic(f, "EnregistrerToolStripMenuItem")))
        Assert.Contains("NAME=""Tige""", File.ReadAllText(copie))
    End Sub

    <Fact>
    Public Sub ProprietesDuDocument()
        Dim f = Principale()
        Ouvert()
        Dim image = Temporaire(".png")
        ' A 40-pixel-wide image lets the loaded background be recognised by its width.
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(image, Drawing.Imaging.ImageFormat.Png)
        End Using
        Repond(DialogResult.OK, Sub() Clic(f, "GrapheStripMenuItem2"),
               Sub(d)
                   Assert.Equal("Bras de robot", Champ(d, "TextBox1").Text)
                   Champ(d, "TextBox1").Text = "Pince"
                   Champ(d, "TextBox3").Text = "Marc"
                   Champ(d, "TextNomImage").Text = image
                   Champ(d, "ComboImageLayout").SelectedIndex = 3
               End Sub)
        Dim doc = Champ(f, "Doc_Prop")
        Assert.Equal("Pince", doc.titre) : Assert.Equal("Marc", doc.auteur) : Assert.Equal(3, doc.image_layout)
        Assert.Equal(40, CType(Champ(f, "ImageDeFond"), Drawing.Bitmap).Width)
        ' Cancel keeps them; they go into the file's HEAD.
        Repond(DialogResult.Cancel, Sub() Clic(f, "GrapheStripMenuItem2"), Sub(d) Champ(d, "TextBox1").Text = "Autre")
        Assert.Equal("Pince", Champ(f, "Doc_Prop").titre)
        Dim copie = Temporaire(".xml")
        ' Calling EnregistreFichier with a path writes the file without any dialog.
        SurUI(Sub() AppelleSur(f, "EnregistreFichier", copie))
        Assert.Contains("<BACKGROUND LAYOUT=""3"">" & image & "</BACKGROUND>", File.ReadAllText(copie))
        Assert.Contains("<TITLE>Pince</TITLE>", File.ReadAllText(copie))
        ' A new document's mode is in no item: the dialog opens with no mode, OK keeps the rest.
        SurUI(Sub() Clic(f, "NouveauFichierToolStripMenuItem"))
        ' Starting at 0 makes the later -1 come from the dialog's combo box, not from the initial
        ' value.
        Dim mode As Integer = 0
        Repond(DialogResult.OK, Sub() Clic(f, "GrapheStripMenuItem2"),
               Sub(d)
                   mode = Champ(d, "ComboBoxMode").SelectedIndex
                   Champ(d, "TextBox3").Text = "Luc"
               End Sub)
        Assert.Equal(-1, mode)
        Assert.Equal("Luc", Champ(f, "Doc_Prop").auteur)
        ' The CAD file field is not touched in the dialog, so it keeps the new document's value
        ' after OK.
        Assert.Equal("C:\\maquette", Champ(f, "Doc_Prop").Decade_Datas.fichier_cao)
    End Sub

    <Fact>
    Public Sub OptionsCompatibiliteDecadeWorks()
        Dim f = Principale()
        Ouvre(f, Path.GetFullPath("data/schema.xml"))
        ' Declared outside the callback so the list can still be read after the dialog closes.
        Dim liste As CheckedListBox = Nothing
        Repond(DialogResult.OK, Sub() Clic(f, "OptionsToolStripMenuItem"),
               Sub(d)
                   liste = Champ(d, "CheckedListBox1")
                   ' Item 1 is checked before item 0; the assertion then shows that checking item
                   ' 0 cleared item 1.
                   liste.SetItemChecked(1, True)
                   liste.SetItemChecked(0, True)
               End Sub)
        Try
            ' The two modes are alternatives; solids get an index and the linked point follows.
            Assert.False(liste.GetItemChecked(1))
            Assert.Equal("Bati-1", Champ(f, "Solides")(0).nom)
            Assert.Equal("Bras-2", Champ(f, "Solides")(1).nom)
            Assert.Equal("Bras-2", Champ(f, "ListePointsLies").liste(0).nom_solide)
            ' And after each open.
            Ouvre(f, Path.GetFullPath("data/schema.xml"))
            Assert.Equal("Piston-3", Champ(f, "Solides")(2).nom)
        Finally
            ' Principale returns one shared window, so the options are reset here to keep the
            ' index suffixes out of later tests.
            FixeChamp(f.GetType(), f, "Options", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AProposAideEtQuitter()
        Dim f = Principale()
        Assert.Single(Repond(DialogResult.OK, Sub() Clic(f, "AProposToolStripMenuItem")))
        Dim trace = Temporaire(".txt"), viewer = Temporaire(".sh")
        ' The script writes the arguments it receives to the trace file; the environment variable
        ' makes the help command run this script.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > " & trace & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        SurUI(Sub() Clic(f, "AideToolStripMenuItem"))
        ' The viewer runs as another process, so the test polls for up to 50 × 100 ms, five
        ' seconds, for the trace to appear.
        For i = 1 To 50
            If File.Exists(trace) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.EndsWith("aide.chm", File.ReadAllText(trace).Trim())
        ' Quit, on a window of its own: the default one serves the other tests.
        Dim autre As New EditeurCallanor.MainForm
        SurUI(Sub()
                  autre.Show()
                  Clic(autre, "QuitterToolStripMenuItem")
              End Sub)
        Assert.True(autre.IsDisposed)
    End Sub

End Class
