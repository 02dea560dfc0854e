''' <summary>The Production tab, through MainForm's handlers and the modellers' helpers.</summary>
Public Class ProductionTests

    <Fact>
    Public Sub CreerLaMaquetteAvecLesAssistants()
        Dim f = Ouvert()
        ' An empty extension gives a unique temporary path, used here as the output folder.
        Dim sortie = Temporaire("")
        Directory.CreateDirectory(sortie)
        ' The helpers are started from the program's folder, the test host's here.
        Dim aides = {"CallanorSW.exe", "callanorCAT.exe"}.Select(Function(n) Path.Combine(Application.StartupPath, n)).ToArray()
        For Each a In aides
            File.Copy(Path.GetFileName(a), a, True)
        Next
        ' The count of tmp*.tmp files taken before the run is compared afterwards to show the
        ' temporary script was deleted.
        Dim temporaires = Directory.GetFiles(Path.GetTempPath(), "tmp*.tmp").Length
        Try
            SurUI(Sub()
                      Champ(f, "TabControl1").SelectedIndex = 2
                      Champ(f, "TextBox2").Text = sortie
                      Champ(f, "TextBox3").Text = "Essai"
                      Champ(f, "TextBox4").Text = "2.5"
                      ' Button1 runs once with modeller index 0 and once with index 2, and each
                      ' run produces its own assembly file.
                      Champ(f, "ComboModeleur").SelectedIndex = 0
                      Clic(f, "Button1")
                      Champ(f, "ComboModeleur").SelectedIndex = 2
                      Clic(f, "Button1")
                      Champ(f, "TabControl1").SelectedIndex = 0
                  End Sub)
        Finally
            For Each a In aides
                File.Delete(a)
            Next
        End Try
        Dim sw = File.ReadAllLines(Path.Combine(sortie, "Essai.sldasm"))
        ' The header carries the model name and the 2.5 scale typed in TextBox4, followed by SET
        ' with nothing after it.
        Assert.Equal("MODELE Essai.sldasm ECHELLE 2.5 SET ", sw(0))
        Assert.Equal("SOLIDE Bati FIXE TRUE RGB #FF0000", sw(1))
        ' One LIAISON line for each of the four links of schema.xml.
        Assert.Equal(4, sw.Count(Function(l) l.StartsWith("LIAISON")))
        Assert.True(File.Exists(Path.Combine(sortie, "Essai.CatProduct")))
        ' The temporary script is deleted, and the document keeps its own file.
        Assert.Equal(temporaires, Directory.GetFiles(Path.GetTempPath(), "tmp*.tmp").Length)
        Assert.Equal("Callanor : " & Path.GetFullPath("data/schema.xml"), f.Text)
    End Sub

    <Fact>
    Public Sub EchelleEtListeDesSets()
        Dim f = Principale()
        SurUI(Sub()
                  Champ(f, "TextBox4").Text = "abc"
              End Sub)
        Assert.Equal(Drawing.Color.Red, Champ(f, "TextBox4").BackColor)
        SurUI(Sub()
                  ' A comma decimal is accepted: 1,5 gives a scale of 1.5, and the track bar holds
                  ' the scale × 100, so 150.
                  Champ(f, "TextBox4").Text = "1,5"
              End Sub)
        Assert.Equal(150, Champ(f, "TrackBar1").Value)
        Assert.Equal(1.5, Champ(f, "Echelle"))
        SurUI(Sub()
                  ' Going the other way, 250 on the track bar gives a scale of 2.5.
                  Champ(f, "TrackBar1").Value = 250
                  AppelleSur(Champ(f, "TrackBar1"), "OnScroll", EventArgs.Empty)
              End Sub)
        Assert.Equal(2.5, Champ(f, "Echelle"))
        ' Sub-folders of "dossier Pièces Inventor" beside the program, "ensembles" left out.
        Dim dossier = Path.Combine(Application.StartupPath, "dossier Pièces Inventor")
        ' The "ensembles" folder is created so the assertion can show that it is left out of the
        ' set list.
        Directory.CreateDirectory(Path.Combine(dossier, "ensembles"))
        Directory.CreateDirectory(Path.Combine(dossier, "metal"))
        Try
            SurUI(Sub()
                      AppelleSur(f, "LectureRepPieces")
                      Champ(f, "ComboModeleur").SelectedIndex = 1
                  End Sub)
            Dim sets As ComboBox = Champ(f, "ComboSet")
            Assert.Equal({"metal"}, sets.Items.Cast(Of String).ToArray())
            Assert.True(sets.Enabled)
            SurUI(Sub() Champ(f, "ComboModeleur").SelectedIndex = 2)
            Assert.False(sets.Enabled)
        Finally
            ' The folder is deleted recursively even if an assertion fails, so later runs start
            ' without it.
            Directory.Delete(dossier, True)
        End Try
    End Sub

End Class
