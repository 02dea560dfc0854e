Imports System.Windows.Forms

''' <summary>The converter (CallanorModInv.exe), through Module1's own code and the Inventor stand-in.</summary>
Public Class ConvertisseurTests

    Private Shared ReadOnly Module1 As Type = Type.GetType("ConsoleApplication1.Module1, CallanorModInv")

    Private Shared Function NouveauDossier() As String
        Dim d = Path.Combine(Path.GetTempPath(), "callanor_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Runs Main with the values the command line would give; answers "Oui" to starting Inventor.</summary>
    Private Shared Function Convertit(script As String, sortie As String, echelle As Double) As List(Of String)
        FixeChamp(Module1, Nothing, "fichierxml", script)
        FixeChamp(Module1, Nothing, "repdst", sortie)
        FixeChamp(Module1, Nothing, "nomdst", "")
        FixeChamp(Module1, Nothing, "repsrc", "")
        FixeChamp(Module1, Nothing, "Echelle", echelle)
        FixeChamp(Module1, Nothing, "ListePointsLies", Nothing)
        Return Repond(DialogResult.Yes, Sub() Appelle(Module1, Nothing, "Main"))
    End Function

    ''' <summary>Runs Main with this command line, as the editor starts the converter.</summary>
    Private Shared Function ConvertitEnLigne(ParamArray arguments As String()) As List(Of String)
        Dim application = Champ(Type.GetType("ConsoleApplication1.My.MyProject, CallanorModInv"), Nothing, "Application")
        Dim ligne = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ligne.SetValue(application, New Collections.ObjectModel.ReadOnlyCollection(Of String)(arguments))
        Try
            Return Convertit("", "", 0.0)
        Finally
            ligne.SetValue(application, New Collections.ObjectModel.ReadOnlyCollection(Of String)({}))
        End Try
    End Function

    Private Shared Function Lignes(fichier As String, debut As String) As String()
        Return File.ReadAllLines(fichier).Where(Function(l) l.StartsWith(debut)).ToArray()
    End Function

    Private Shared Function Longueur(tige As String) As Double
        Return Double.Parse(Lignes(tige, "PARAMETER d1 ")(0).Substring(13), Globalization.CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub ConstruitLaMaquette()
        Dim sortie = NouveauDossier()
        Convertit(Path.GetFullPath("data/schema.xml"), sortie, 1.0)
        Dim haut = Path.Combine(sortie, "SchemaCinematique.iam")
        ' One sub-assembly per solid, with its colour and the grounding of the fixed solid.
        Dim occ = Lignes(haut, "OCCURRENCE")
        Assert.Equal(3, occ.Length)
        Assert.Contains("Bati:1 |", occ(0)) : Assert.Contains("| True |", occ(0)) : Assert.EndsWith("255 0 0", occ(0))
        Assert.Contains("| False |", occ(1)) : Assert.EndsWith("0 255 0", occ(1))
        ' Constraints per joint type: pivot (flush + axis), glissière (flush + axis), rotule (point), hélicoïdale (axis + screw).
        Dim c = Lignes(haut, "CONSTRAINT").Select(Function(l) l.Split("|"c)(0).Trim()).ToArray()
        Assert.Equal({"CONSTRAINT Flush", "CONSTRAINT Mate", "CONSTRAINT Flush", "CONSTRAINT Mate", "CONSTRAINT Mate", "CONSTRAINT Mate", "CONSTRAINT RotateTranslate"}, c)
        ' Bras: the pivot symbol at the origin, its y turned onto v2 = x; the glissière symbol at x = 0.1 m = 10 cm
        ' turned onto x; a rod between them, the linked point.
        Dim bras = Lignes(Path.Combine(sortie, "Bras.iam"), "OCCURRENCE")
        Assert.Contains("pivot_int:1", bras(0)) : Assert.Contains("| 0 1 0 0 -1 0 0 0 0 0 1 0 |", bras(0))
        Assert.Contains("gliss_ext:1", bras(1)) : Assert.Contains("| 0 0 1 10 0 1 0 0 -1 0 0 0 |", bras(1))
        Assert.Contains("tige 1_ 0:1", bras(2))
        Assert.StartsWith("OCCURRENCE PL1 |", bras(3))
        Assert.Equal(2, Lignes(Path.Combine(sortie, "Bras.iam"), "CONSTRAINT Mate | tige").Length)
        ' The rod's length is the distance between the nearest attachment points, the pivot's (0,1,0) turned
        ' to (1,0,0), and (9,0,0).
        Assert.Equal(8.0, Longueur(Path.Combine(sortie, "tige 1_ 0.ipt")), 6)
    End Sub

    <Fact>
    Public Sub EchelleDeuxDonneDesPiecesDerivees()
        Dim sortie = NouveauDossier()
        ' /scale= before /file= and /dir= is kept.
        ConvertitEnLigne("/scale=2", "/file=" & Path.GetFullPath("data/schema.xml"), "/dir=" & sortie)
        Assert.True(File.Exists(Path.Combine(sortie, "pivot_ext_orig.ipt")))
        Dim derivee = File.ReadAllLines(Path.Combine(sortie, "pivot_ext.ipt"))
        Assert.Contains(derivee, Function(l) l.StartsWith("DERIVED 2 ") And l.EndsWith("pivot_ext_orig.ipt"))
        ' Rods are measured between the scaled attachment points: (2,0,0) and (8,0,0).
        Assert.Equal(6.0, Longueur(Path.Combine(sortie, "tige 1_ 0.ipt")), 6)
        Assert.True(File.Exists(Path.Combine(sortie, "SchemaCinematique.iam")))
    End Sub

    <Fact>
    Public Sub SansArgumentDemandeSurLaConsole()
        Dim sortie = NouveauDossier()
        Dim ancien = Console.In
        Console.SetIn(New StringReader(Path.GetFullPath("data/schema.xml") & vbLf & sortie & vbLf & vbLf))
        Try
            FixeChamp(Module1, Nothing, "nomdst", "")
            Convertit("", "", 0.0)
        Finally
            Console.SetIn(ancien)
        End Try
        Assert.Equal(1.0, Champ(Module1, Nothing, "Echelle"))
        Assert.True(File.Exists(Path.Combine(sortie, "SchemaCinematique.iam")))
    End Sub

    <Fact>
    Public Sub MessagesDuConvertisseur_DossierAbsentEtScriptSansLiaison()
        Dim absent = Path.Combine(Path.GetTempPath(), "callanor_absent_" & Guid.NewGuid().ToString("N"))
        Dim textes = Convertit(Path.GetFullPath("data/schema.xml"), absent, 1.0)
        Assert.Contains(textes, Function(t) t.Contains("Le répertoire de création du schéma n'existe pas !"))
        Dim sortie = NouveauDossier()
        textes = Convertit(Path.GetFullPath("data/sans_liaison.xml"), sortie, 1.0)
        Assert.Contains(textes, Function(t) t.Contains("Il n'y a aucune liaison en mémoire !"))
        Assert.Empty(Directory.GetFiles(sortie))
    End Sub

    <Fact>
    Public Sub JointInconnuEtSolideSansCouleur()
        ' X1, of an unknown type, places no symbol: G1's constraints still join the glissière's two halves.
        Dim sortie = NouveauDossier()
        Convertit(Path.GetFullPath("data/inconnue.xml"), sortie, 1.0)
        Dim c = Lignes(Path.Combine(sortie, "SchemaCinematique.iam"), "CONSTRAINT")
        Assert.Equal(4, c.Length)
        Assert.Contains("Bras:1/", c(2)) : Assert.Contains("Piston:1/", c(2))
        ' Bras, with no colour of its own, is built; its second axis is the glissière's, at x = 1.1 m, along x.
        Assert.Contains("WORKAXIS Axe_de_travail2 110 0 0 1 0 0", File.ReadAllText(Path.Combine(sortie, "Bras.iam")))
    End Sub

    <Fact>
    Public Sub TypeLiaison_DansLesDeuxSens()
        Assert.Equal(1, Appelle(Module1, Nothing, "TypeLiaison", 2, True))
        Assert.Equal(8, Appelle(Module1, Nothing, "TypeLiaison", 4096, True))
        Assert.Equal(99, Appelle(Module1, Nothing, "TypeLiaison", 3, True))
        Assert.Equal(2048, Appelle(Module1, Nothing, "TypeLiaison", 3, False))
        Assert.Equal(0, Appelle(Module1, Nothing, "TypeLiaison", 42, False))
    End Sub

    <Fact>
    Public Sub LectureScript_CouleursFixesEtPointsLies()
        FixeChamp(Module1, Nothing, "fichierxml", Path.GetFullPath("data/schema.xml"))
        FixeChamp(Module1, Nothing, "oXMLDoc", New Xml.XmlDocument)
        FixeChamp(Module1, Nothing, "ListePointsLies", Nothing)
        FixeChamp(Module1, Nothing, "nbsolides", 0)
        Appelle(Module1, Nothing, "LectureScript")
        Assert.Equal(4, Champ(Module1, Nothing, "nbliaisons"))
        Assert.Equal(3, Champ(Module1, Nothing, "nbsolides"))
        Dim solides As Array = Champ(Module1, Nothing, "Solides")
        Assert.True(solides(0).fixe) : Assert.False(solides(1).fixe)
        Assert.Equal(CUShort(255), solides(2).b)
        Dim liaisons As Array = Champ(Module1, Nothing, "Liaisons")
        ' Script codes become joint indexes: 2 pivot, 4 glissière, 16 rotule, 2048 hélicoïdale.
        Assert.Equal({1, 2, 6, 3}, Enumerable.Range(0, 4).Select(Function(i) CInt(liaisons(i).type)).ToArray())
        Assert.Equal(0.1, liaisons(1).o.x)
        Assert.Equal(2, liaisons(1).s2)
        Dim points = Champ(Module1, Nothing, "ListePointsLies")
        Assert.Equal(1, points.longueur)
        Assert.Equal("Bras", points.liste(0).nom_solide)
    End Sub

    <Fact>
    Public Sub SetDePiecesRemplaceLaPieceIntegree()
        ' The set "monset" of "dossier Pièces Inventor" beside the program, named by /type=.
        Dim application = Champ(Type.GetType("ConsoleApplication1.My.MyProject, CallanorModInv"), Nothing, "Application")
        Dim dossier = Path.Combine(application.Info.DirectoryPath, "dossier Pièces Inventor"), jeu = Path.Combine(dossier, "monset")
        Directory.CreateDirectory(jeu)
        File.WriteAllText(Path.Combine(jeu, "pivot_ext.ipt"), "PART" & vbLf & "WORKPOINT Centre 0 0 0 True" & vbLf & "WORKPOINT Accrochage9 0 0 3 True" & vbLf &
                          "WORKAXIS X 0 0 0 1 0 0" & vbLf & "WORKAXIS Y 0 0 0 0 1 0" & vbLf & "WORKAXIS Z 0 0 0 0 0 1" & vbLf)
        Dim sortie = NouveauDossier()
        Try
            ConvertitEnLigne("/file=" & Path.GetFullPath("data/schema.xml"), "/dir=" & sortie, "/type=monset")
        Finally
            Directory.Delete(dossier, True)
        End Try
        Assert.Contains("Accrochage9", File.ReadAllText(Path.Combine(sortie, "pivot_ext.ipt")))
        Assert.DoesNotContain("Accrochage9", File.ReadAllText(Path.Combine(sortie, "pivot_int.ipt")))
    End Sub

End Class
