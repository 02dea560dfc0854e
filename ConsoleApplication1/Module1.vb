' Builds an Inventor kinematic diagram from an XML script. Main collects the script path, output
' folder, scale, assembly name and optional part folder from the command line or the console. It
' then calls InitialiseApplication, LectureScript and CreeAssemblage in that order, and all state
' passes between them through module fields. LectureScript fills Liaisons, Solides and the
' linked-point list. CreeAssemblage writes the symbol parts, builds one sub-assembly per solid
' from grounded joint symbols joined by measured rods, saves each, places them in a coloured top
' assembly and constrains them pairwise by joint type.
Option Explicit On


Module Module1

    ''' <summary>
    ''' Filled by LectureScript from index 0 in the order LIAISON elements appear, and nbliaisons
    ''' holds how many are used; the upper bound 500 gives 501 slots.
    ''' </summary>
    Private Liaisons(500) As liaison            'Tableau des liaisons dans le système
    ''' <summary>
    ''' Indexed by the number NumeroSolide hands out when a name is first met; nbsolides counts used
    ''' slots, at most 301. The same index later selects the solid's sub-assembly and its top-level
    ''' occurrence in CreeAssemblage.
    ''' </summary>
    Private Solides(300) As solide               'Tableau des solides dans le système
    ''' <summary>
    ''' Side-1 symbol file names indexed by joint type 0 to 10; the order matches the cases of
    ''' RsrcExt, so the file CopierPieces writes for a type is the one Nom1 later places.
    ''' </summary>
    Private nf1() As String =                   'Liste des noms de fichiers des connecteurs
        {"encastrement_ext.ipt", "pivot_ext.ipt", _
          "gliss_ext.ipt", "helico_ext.ipt", _
          "pivotgliss_ext.ipt", "rotuledoigt_ext.ipt", _
          "rotule_ext.ipt", "appuiplan_bas.ipt", _
          "linrect_plan.ipt", "linann_ext.ipt", "ponct_plan.ipt"}

    ''' <summary>
    ''' Side-2 counterpart of nf1, indexed the same way and matching the cases of RsrcInt and Nom2.
    ''' </summary>
    Private nf2() As String =              'Liste des noms de fichiers des connecteurs
       {"encastrement_int.ipt", "pivot_int.ipt", _
         "gliss_int.ipt", "helico_int.ipt", _
         "pivotgliss_int.ipt", "rotuledoigt_int.ipt", _
         "rotule_int.ipt", "appuiplan_haut.ipt", _
         "linrect_int.ipt", "linann_int.ipt", "ponct_int.ipt"}

    ''' <summary>
    ''' Set once by InitialiseApplication, either by attaching to a running instance or by starting
    ''' a new one; every later Inventor call goes through it.
    ''' </summary>
    Public oApp As Inventor.Application         'Pointeur application inventor

    ' Paramétres utilisateurs
    Private fichierxml As String                'Nom du script .xml sur le disque
    ''' <summary>
    ''' repdst gets its trailing backslash in CopierPieces, and every path built after that is the
    ''' folder joined directly to a file name. nomdst falls back to SchemaCinematique.iam when left
    ''' empty.
    ''' </summary>
    Private repdst, nomdst As String            'répertoire Destination et nom du fichier à produire
    ''' <summary>
    ''' 0.0 means not given yet: Main prompts only while it stays 0. It scales the rod parameter d0,
    ''' the helical pitch and, through derived parts, every symbol part whenever it differs from 1.
    ''' </summary>
    Private Echelle As Double = 0.0             'Echelle du schéma
    ''' <summary>
    ''' Multiplies every joint origin and linked-point coordinate from the script before it becomes
    ''' a translation, so X=0.25 becomes 25.
    ''' </summary>
    Private EchUnite As Double = 100.0          'Facteur d'échelle pour les positions de points (par rapport à l'unité de valeur)
    ''' <summary>
    ''' Empty means no part folder, and CopieOuCreePiece then always writes the embedded resource
    ''' bytes.
    ''' </summary>
    Private repsrc As String = ""                'Répertoire contenant les pieces de inventor

    ''' <summary>
    ''' Shared working occurrence, overwritten by each placement step in CreeAssemblage; its value
    ''' does not carry meaning from one step to the next.
    ''' </summary>
    Private oOcc As Inventor.ComponentOccurrence
    ''' <summary>
    ''' Opposite corners (-0.01,-0.01) and (0.01,0.01) given to SetSize for every work plane
    ''' CreateAsmPlane adds.
    ''' </summary>
    Private oPoint1, oPoint2 As Inventor.Point             'Points utilitaires pour la création de plan
    Private oTransGeom As Inventor.TransientGeometry

    ''' <summary>
    ''' Rebuilt by CalculeDistances for each sub-assembly: one entry per pair of occurrences with
    ''' their closest pair of hook points, plus one spare slot at the end.
    ''' </summary>
    Private tabledist() As distance
    Private oXMLDoc As System.Xml.XmlDocument   'Pointeur du doc xml
    Private oXMLRacine As System.Xml.XmlNode    'Racine du document script
    Dim vntLiaison As Object
    ''' <summary>
    ''' Counts of used entries in Liaisons and Solides; every loop over them runs from 0 to the
    ''' count minus 1.
    ''' </summary>
    Dim nbliaisons, nbsolides As Integer
    ''' <summary>
    ''' Linked points read from POINTS_LIES; CopierPieces writes point_lie.ipt only when longueur is
    ''' above zero, and CreeAssemblage places one per entry in the sub-assembly of the solid it
    ''' names.
    ''' </summary>
    Dim ListePointsLies As Liste_points_lies_def

    ''' <summary>
    ''' Command-line values are read first; any of script, output folder or scale still missing is
    ''' then asked on the console, and an empty answer to the first two ends the program. The three
    ''' calls at the end rely on each other's module state and must keep their order.
    ''' </summary>
    Sub Main()
        ' Initialisations
        Dim b As String = "/file="
        Dim c As String = "/dir="
        Dim d As String = "/scale="
        Dim e As String = "/name="
        Dim f As String = "/type="

        ' Lecture de la ligne de commande
        For Each a As String In My.Application.CommandLineArgs
            ' Only the prefix test is lower-cased; Remove keeps the value as typed, so
            ' /FILE=C:\Data\a.xml yields C:\Data\a.xml. When an argument repeats, the last one
            ' wins.
            If a.ToLower.StartsWith(b) Then
                fichierxml = a.Remove(0, b.Length)
                ' Giving a file or a folder on the command line counts as non-interactive, so the
                ' scale prompt is skipped. A /scale= given before them is kept.
                If Echelle = 0.0 Then Echelle = 1.0
            ElseIf a.ToLower.StartsWith(c) Then
                repdst = a.Remove(0, c.Length)
                If Echelle = 0.0 Then Echelle = 1.0
            ElseIf a.ToLower.StartsWith(d) Then
                ' A /scale= coming after /file= or /dir= replaces the 1.0 they set, and /scale=0
                ' brings the console prompt back.
                Echelle = StringToDouble(a.Remove(0, d.Length))
            ElseIf a.ToLower.StartsWith(e) Then
                nomdst = a.Remove(0, e.Length)
            ElseIf a.ToLower.StartsWith(f) Then
                ' /type= selects a subfolder of "dossier Pièces Inventor" next to the executable,
                ' where CopieOuCreePiece looks for part files first.
                repsrc = My.Application.Info.DirectoryPath & "\"
                repsrc += "dossier Pièces Inventor\"
                repsrc += a.Remove(0, f.Length)
            End If
        Next

        ' Lecture des paramètres
        If fichierxml = "" Then
            Console.Write("Taper le répertoire et le nom de fichier XML (Enter=Quitter) : ")
            fichierxml = Console.ReadLine()
            If fichierxml = "" Then End
        End If

        If repdst = "" Then
            Console.Write("Taper le répertoire de sortie (Enter=Quitter) : ")
            repdst = Console.ReadLine()
            If repdst = "" Then End
        End If

        ' Reached only when neither /file= nor /dir= nor a non-zero /scale= was given; pressing
        ' Enter keeps 1.0.
        If Echelle = 0.0 Then
            Dim aaa As String
            Console.Write("Saisir l'échelle (Enter=1.0) : ")
            aaa = Console.ReadLine()
            If aaa = "" Then
                Echelle = 1.0
            Else
                Echelle = StringToDouble(aaa)
            End If
        End If

        If nomdst = "" Then nomdst = "SchemaCinematique.iam"

        Console.WriteLine("Fichier script : " & fichierxml)
        Console.WriteLine("Répertoire destination : " & repdst)
        Console.WriteLine("Nom de la maquette : " & nomdst)
        Console.WriteLine("Echelle : " & Str(Echelle))


        ' InitialiseApplication creates oXMLDoc and oTransGeom, which LectureScript and
        ' CreeAssemblage then use.
        InitialiseApplication()
        LectureScript()
        CreeAssemblage()
    End Sub

    ''' <summary>
    ''' GetObject with no path attaches to an Inventor instance already running and throws when
    ''' there is none; the user is then asked before CreateObject starts one. Refusing, or a start
    ''' that yields Nothing, ends the program.
    ''' </summary>
    Private Sub InitialiseApplication()
        Dim e As Exception
        ' Initialisation de l'application
        Try
            oApp = GetObject(, "Inventor.Application")
        Catch e
            If MsgBox("Inventor doit être lancé pour produire des schémas cinématiques." & vbCr & " Voulez-vous lancer Inventor maintenant ?", MsgBoxStyle.YesNo) = vbNo Then
                End
            End If
            ' The empty second argument is the server name, so the instance is created on this
            ' machine.
            oApp = CreateObject("Inventor.Application", "")
            If oApp Is Nothing Then
                Console.WriteLine("Interruption.")
                End
            End If
            ' Only a newly started instance is made visible here; an attached one keeps its own
            ' state.
            oApp.Visible = True
        End Try

        'Initialisation de Xml
        oXMLDoc = New System.Xml.XmlDocument
        If (oXMLDoc Is Nothing) Then
            MsgBox("Problème d'initialisation de XML.")
            End
        End If

        ' oPoint1 and oPoint2 are created once here and reused by CreateAsmPlane for every plane
        ' it sizes.
        oTransGeom = oApp.TransientGeometry
        oPoint1 = oTransGeom.CreatePoint(-0.01, -0.01)
        oPoint2 = oTransGeom.CreatePoint(0.01, 0.01)

    End Sub


    'Lecture du script décrivant le schéma à produire
    Sub LectureScript()
        ' Top-level elements are visited in document order and recognised by name (LIAISONS,
        ' FIXED, SOLIDES, POINTS_LIES); other names are passed over. Sections may repeat, and
        ' because i is never reset, LIAISON entries from several LIAISONS sections are appended
        ' one after another.
        Dim i, j, k As Integer
        Dim n1, n2, n3 As System.Xml.XmlNode
        Dim nl1, nl2 As System.Xml.XmlNodeList
        Dim zz, zz1, zz2 As String
        Dim x, y, z As Double
        'Ouverture du script XML
        If fichierxml = "" Then
            MsgBox("Nom du fichier script manquant.", MsgBoxStyle.Exclamation, "Erreur")
            Exit Sub
        End If
        ' With no resolver, Load does not fetch any external resource the file refers to, such as
        ' a DTD.
        oXMLDoc.XmlResolver = Nothing
        oXMLDoc.Load(fichierxml)
        oXMLRacine = oXMLDoc.DocumentElement
        If (oXMLRacine Is Nothing) Then
            MsgBox("Problème d'ouverture du script.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        n1 = oXMLDoc.DocumentElement.FirstChild
        i = 0
        nbliaisons = 0
        nbsolides = 0

        'Boucle de balayage, lecture des balises
        While Not n1 Is Nothing
            If (n1.Name = "LIAISONS") Then
                'Liste des liaisons
                nl1 = n1.ChildNodes
                For j = 0 To nl1.Count - 1

                    n2 = nl1.Item(j)
                    If n2.Name = "LIAISON" Then
                        ' Solid names go through NumeroSolide, so a name first met here takes the
                        ' next free index; this is what makes solid numbering follow first mention
                        ' across all sections.
                        Liaisons(i).nom = ChercheAttribut(n2.Attributes, "NAME")
                        Liaisons(i).s1 = NumeroSolide(ChercheAttribut(n2.Attributes, "Solid1"))
                        Liaisons(i).s2 = NumeroSolide(ChercheAttribut(n2.Attributes, "Solid2"))

                        Liaisons(i).scalaire = StringToDouble(ChercheAttribut(n2.Attributes, "SCALAR_PARAM"))
                        ' The first child of LIAISON carries the Type attribute and also holds the
                        ' Point, Vecteur1 and Vecteur2 elements read below, so every LIAISON needs
                        ' such a child.
                        n3 = n2.FirstChild
                        ' The Type text goes through FormatNumber and CInt to an integer, then
                        ' TypeLiaison with DecadePerso True; a code missing from its table becomes
                        ' 99, and that joint later gets no symbol and no constraint.
                        Liaisons(i).type = TypeLiaison(CInt(FormatNumber(ChercheAttribut(n3.Attributes, "Type"), -1)), True)

                        'Boucle de lecture de la liaison
                        nl2 = n3.ChildNodes
                        For k = 0 To nl2.Count - 1
                            n3 = nl2.Item(k)
                            ' A missing X, Y or Z comes back empty from ChercheAttribut and reads
                            ' as 0; a Vecteur2 left all zero skips the second alignment step in
                            ' CreeAssemblage.
                            If n3.Name = "Point" Then
                                Liaisons(i).o.x = StringToDouble(ChercheAttribut(n3.Attributes, "X"))
                                Liaisons(i).o.y = StringToDouble(ChercheAttribut(n3.Attributes, "Y"))
                                Liaisons(i).o.z = StringToDouble(ChercheAttribut(n3.Attributes, "Z"))
                            End If
                            If n3.Name = "Vecteur1" Then
                                Liaisons(i).v1.x = StringToDouble(ChercheAttribut(n3.Attributes, "X"))
                                Liaisons(i).v1.y = StringToDouble(ChercheAttribut(n3.Attributes, "Y"))
                                Liaisons(i).v1.z = StringToDouble(ChercheAttribut(n3.Attributes, "Z"))
                            End If
                            If n3.Name = "Vecteur2" Then
                                Liaisons(i).v2.x = StringToDouble(ChercheAttribut(n3.Attributes, "X"))
                                Liaisons(i).v2.y = StringToDouble(ChercheAttribut(n3.Attributes, "Y"))
                                Liaisons(i).v2.z = StringToDouble(ChercheAttribut(n3.Attributes, "Z"))
                            End If
                        Next k
                        ' i advances only for LIAISON elements, so text or other child nodes leave
                        ' no holes in Liaisons.
                        i = i + 1
                    End If
                Next j

            ElseIf (n1.Name = "FIXED") Then
                'Pièces fixes
                nl1 = n1.ChildNodes
                For k = 0 To nl1.Count - 1
                    n2 = nl1.Item(k)
                    If n2.Name = "SOLIDE" Then
                        ' FIXED only sets the flag; a later SOLIDES entry with the same name
                        ' overwrites it, since sections apply in document order.
                        Solides(NumeroSolide(ChercheAttribut(n2.Attributes, "NAME"))).fixe = True
                    End If
                Next k
            ElseIf (n1.Name = "SOLIDES") Then
                'Liste des pieces et caractéristiques associées
                nl1 = n1.ChildNodes
                For j = 0 To nl1.Count - 1
                    n2 = nl1.Item(j)
                    If n2.Name = "SOLIDE" Then
                        'Fixe ou pas ?
                        k = NumeroSolide(ChercheAttribut(n2.Attributes, "NAME"))
                        ' Any FIXED value other than TRUE in any case, a missing attribute
                        ' included, marks the solid as free.
                        If ChercheAttribut(n2.Attributes, "FIXED").ToUpper = "TRUE" Then
                            Solides(k).fixe = True
                        Else
                            Solides(k).fixe = False
                        End If

                        'Lecture de la couleur du solide
                        zz = ChercheAttribut(n2.Attributes, "RGB")
                        If zz <> "" Then
                            ' The first character of RGB is dropped before the hex digits are
                            ' read, and a short value is left-padded with zeros: #FF8000 gives
                            ' r=255, g=128, b=0, while #FF becomes 0000FF and gives b=255. A solid
                            ' with no RGB keeps its existing r, g, b.
                            zz = zz.Remove(0, 1)
                            If zz.Length < 6 Then zz = "000000".Substring(0, 6 - zz.Length) & zz
                            Solides(k).r = ConvertHex2Int(zz.Substring(0, 2))
                            Solides(k).g = ConvertHex2Int(zz.Substring(2, 2))
                            Solides(k).b = ConvertHex2Int(zz.Substring(4, 2))
                        End If
                    End If
                Next j

            ElseIf (n1.Name = "POINTS_LIES") Then
                'Lecture des points liés
                nl1 = n1.ChildNodes
                For k = 0 To nl1.Count - 1
                    n2 = nl1.Item(k)
                    If n2.Name = "POINT" Then
                        zz1 = ChercheAttribut(n2.Attributes, "NAME")
                        zz2 = ChercheAttribut(n2.Attributes, "SOLID")
                        x = StringToDouble(ChercheAttribut(n2.Attributes, "X"))
                        y = StringToDouble(ChercheAttribut(n2.Attributes, "Y"))
                        z = StringToDouble(ChercheAttribut(n2.Attributes, "Z"))
                        ' The solid is kept by name, not as a NumeroSolide index; CreeAssemblage
                        ' matches it against Solides(i).nom when building each sub-assembly.
                        ListePointsLies.insere_nouveau(zz1, zz2, x, y, z)
                    End If
                Next k

            End If

            n1 = n1.NextSibling
        End While
        ' An early Exit Sub above leaves nbliaisons at 0, which makes CreeAssemblage stop at its
        ' first check.
        nbliaisons = i
    End Sub

    'Conversion Hexa vers Entier
    Private Function ConvertHex2Int(ByVal h As String) As Integer
        Dim hex = "0123456789ABCDEF"
        h = h.ToUpper()
        Dim a, b As Integer
        ' Each of the two characters is looked up by position in the digit string after
        ' upper-casing, so "1a" gives 1*16 + 10 = 26. The string must hold at least two
        ' characters.
        a = hex.IndexOf(h.Chars(0))
        b = hex.IndexOf(h.Chars(1))
        ConvertHex2Int = a * 16 + b
    End Function

    'Conversion d'une chaine en double
    Private Function StringToDouble(ByVal chaine As String)
        ' Commas become dots so both decimal separators work, then Val reads the leading number
        ' whatever the culture: "1,5" gives 1.5, "2.5mm" gives 2.5, and an empty string gives 0.
        If chaine = "" Then
            StringToDouble = 0
        Else
            chaine = chaine.Replace(",", ".")
            StringToDouble = Val(chaine)
        End If
    End Function

    'Validation d'un solide
    Public Function NumeroSolide(ByVal nom As String)
        ' Lookup is a linear scan by exact name; on a miss the next free slot is named,
        ' initialised and counted, so the same name always returns the same index and new names
        ' get 0, 1, 2 in order of first mention.
        Dim i As Integer

        'Recherche du solide dans la base de données
        If nbsolides <> 0 Then
            For i = 0 To nbsolides - 1
                If Solides(i).nom = nom Then Return (i)
            Next i
        End If

        'Se solide n'existe pas : création d'une nouvelle entrée
        i = nbsolides
        Solides(i).nom = nom
        Solides(i).Initialise()
        nbsolides = nbsolides + 1

        Return (i)
    End Function


    'Chercher un attribut
    Public Function ChercheAttribut(ByVal Att As System.Xml.XmlAttributeCollection,
                            ByVal str As String)
        ' A missing attribute yields an empty string rather than Nothing, which StringToDouble
        ' turns into 0 and the FIXED test treats as not TRUE.
        Dim na As System.Xml.XmlNode = Att.GetNamedItem(str)
        If na Is Nothing Then
            ChercheAttribut = ""
        Else
            ChercheAttribut = na.InnerText
        End If
    End Function

    'Conversion du type liaison suivant contraintes constructeur
    Function TypeLiaison(TypeConv As Integer, DecadePerso As Boolean)
        ' The table holds pairs (code, type). With DecadePerso True the input is matched against
        ' the first of each pair and the second is returned, default 99: 4 gives 2 and 64 gives 0.
        ' With False the lookup runs the other way, default 0: 2 gives 4, and since the first
        ' match wins, 99 gives 0.
        Dim a As Integer()
        a = New Integer(25) {0, 99, 2, 1, 4, 2, 8, 4, 16, 6, 32, 5, 64, 0, 128, 7, 256, 10, 512, 99, 1024, 9, 2048, 3, 4096, 8}
        Dim i As Integer
        Dim debut, dec1, dec2 As Integer
        If DecadePerso Then
            debut = 99
            dec1 = 0
            dec2 = 1
        Else
            debut = 0
            dec1 = 1
            dec2 = 0
        End If
        For i = 0 To a.Length - 1 Step 2
            If a(i + dec1) = TypeConv Then Return (a(i + dec2))
        Next i
        Return (debut)
    End Function


    'Créer l'assemblage
    Private Sub CreeAssemblage()
        ' Works in two passes: first each solid's sub-assembly is built, saved, closed and placed
        ' in the new top assembly; only when all are placed are the joint constraints added, since
        ' each joint links two of them.
        Dim l, i, j As Integer
        Dim po2 As Inventor.ComponentOccurrence
        Dim po4, po5 As Inventor.ComponentOccurrence
        Dim nomf As String, assdst As Inventor.AssemblyDocument
        Dim sc As Inventor.AssemblyComponentDefinition
        Dim m, m2 As Inventor.Matrix, vy As Inventor.Vector
        Dim p6, p7 As Inventor.PartComponentDefinition           'Solides de la tige
        Dim a As Double, oWP As Inventor.WorkPoint
        Dim nomf1, nomf2 As String
        Dim StyleRendu As Inventor.RenderStyle, cam As Inventor.Camera
        Dim tigesrc As Inventor.PartDocument
        Dim param As Inventor.Parameter
        Dim creeme As Boolean()

        ' nbliaisons is 0 when LectureScript found no LIAISON or could not open the script;
        ' nothing is written in that case.
        If nbliaisons < 1 Then
            MsgBox("Il n'y a aucune liaison en mémoire !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If repdst = "" Then
            MsgBox("Le répertoire de création du schéma n'est pas défini !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Not My.Computer.FileSystem.DirectoryExists(repdst) Then
            MsgBox("Le répertoire de création du schéma n'existe pas !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim dirInfo As System.IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(repdst)

        ' Only the folder's own ReadOnly attribute is tested; write errors on single files show up
        ' later in the save steps.
        If (dirInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
            MsgBox("Le répertoire de création du schéma est en lecture seule !", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Ajuster le mode de sauvegarde des fichiers Inventor 2013
        If oApp.SoftwareVersion.Major >= 11 Then
            ' Turning these prompts off keeps the many Save, SaveAs and Close calls below from
            ' stopping on a question for migrated or recomputed documents.
            oApp.SaveOptions.PromptSaveForMigration = False
            oApp.SaveOptions.PromptSaveForRecomputableChanges = False
        End If

        'Copie des pièces nécessaires au schéma cinématique dans le répertoire de destination
        Console.WriteLine("Copie des pièces :")
        ' CopierPieces also appends the backslash to repdst, so every repdst & name path below
        ' depends on it running first.
        CopierPieces()

        'Création de l'assemblage maquette
        assdst = oApp.Documents.Add(Inventor.DocumentTypeEnum.kAssemblyDocumentObject, , True)
        sc = assdst.ComponentDefinition      'Assemblage maquette

        'Création d'une tige unitaire de 1mm pour créer les tiges
        tigesrc = oApp.Documents.Open(repdst & "tige.ipt", True)        'Piece mère
        ' The template must define a parameter d0; multiplying it by Echelle here scales every rod
        ' copied from it.
        param = tigesrc.ComponentDefinition.Parameters.Item("d0")
        param.Value = param.Value * Echelle

        'Création de la matrice de transformation
        m = oTransGeom.CreateMatrix()
        m2 = oTransGeom.CreateMatrix()

        'Créer les sous-assemblages
        For i = 0 To nbsolides - 1
            'Créer un fichier IAM pièces par pièces
            Console.WriteLine("Création du sous-assemblage : " & Solides(i).nom)
            ' Each solid gets its own assembly document, saved below under the solid's name.
            Dim sousassemblage As Inventor.AssemblyDocument = oApp.Documents.Add(
                Inventor.DocumentTypeEnum.kAssemblyDocumentObject, , True)
            Dim ass As Inventor.AssemblyComponentDefinition = sousassemblage.ComponentDefinition

            'Créer de la pièce 1.iam
            For j = 0 To nbliaisons - 1
                'Calculer les coordonnées du point de liaison par rapport aux axes locaux
                If Liaisons(j).s1 = i Or Liaisons(j).s2 = i Then
                    'Positionner la pièce par rapport aux axes locaux du sous-assemblage
                    ' The symbol's z goes onto v1, then a turn about v1 brings its y onto v2.
                    m.SetToRotateTo(oTransGeom.CreateVector(0.0, 0.0, 1.0),
                        oTransGeom.CreateVector(Liaisons(j).v1.x, Liaisons(j).v1.y, Liaisons(j).v1.z))
                    ' When Vecteur2 is non-zero, the symbol's y axis as carried by the first
                    ' rotation is turned onto v2, and PreMultiplyBy applies that turn after the
                    ' first. Example: v1 = (1,0,0) takes z onto x and leaves y at (0,1,0); v2 =
                    ' (0,0,1) then adds a quarter turn about x.
                    If Liaisons(j).v2.x <> 0.0 Or Liaisons(j).v2.y <> 0.0 Or Liaisons(j).v2.z <> 0.0 Then
                        vy = oTransGeom.CreateVector(0.0, 1.0, 0.0)
                        vy.TransformBy(m)
                        m2.SetToRotateTo(vy, oTransGeom.CreateVector(Liaisons(j).v2.x, Liaisons(j).v2.y, Liaisons(j).v2.z))
                        m.PreMultiplyBy(m2)
                    End If
                    ' Setting the translation after the rotation places the symbol at the script
                    ' origin scaled by EchUnite: o = (0.1, 0, 0.2) gives (10, 0, 20).
                    m.SetTranslation(oTransGeom.CreateVector(
                        Liaisons(j).o.x * EchUnite, Liaisons(j).o.y * EchUnite, Liaisons(j).o.z * EchUnite))

                    ' Each joint of type 0..10 adds its symbol to a solid's sub-assembly in joint
                    ' order, so the k-th occurrence there belongs to the k-th such joint involving
                    ' that solid. The constraint loop below relies on this through nbcontr. A joint
                    ' whose two sides are the same solid places only the side-1 symbol.
                    If Liaisons(j).s1 = i Then
                        'Positionnement coté solide 1
                        Select Case Liaisons(j).type
                            Case 0 To 10
                                oOcc = ass.Occurrences.Add(repdst & Nom1(Liaisons(j).type), m)
                                ' Grounding keeps every symbol fixed inside its sub-assembly, so
                                ' the sub-assembly moves as one block once placed in the top
                                ' assembly.
                                oOcc.Grounded = True

                        End Select

                    ElseIf Liaisons(j).s2 = i Then
                        'Positionnement coté solide 2
                        Select Case Liaisons(j).type
                            Case 0 To 10
                                oOcc = ass.Occurrences.Add(repdst & Nom2(Liaisons(j).type), m)
                                oOcc.Grounded = True
                        End Select
                    End If
                End If
            Next j

            'Positionnement de la vue par défaut
            Dim oView As Inventor.View = oApp.ActiveView
            cam = oView.Camera
            cam.Fit()
            cam.Apply()

            ' Ecrire les différents fichiers tige.ipt nécessaires
            Console.WriteLine(" -Calcul et optimisation des distances.")
            ' At this point the sub-assembly holds only the grounded symbols, so tabledist pairs
            ' symbols and not rods or linked points.
            CalculeDistances(sousassemblage)

            'Réactualiser la construction s'il y a colision
            Console.WriteLine(" -Tracé du solide.")
            ' Pairs are taken from shortest to longest, and a rod is added only when at least one
            ' of its two symbols has none yet; creeme records which occurrence numbers already
            ' have one. With AB=2, BC=3 and AC=4, rods go on AB and BC, and AC is skipped because
            ' A and C are both marked.
            If Not tabledist Is Nothing Then
                If (tabledist.Length > 1) Then
                    If (tabledist.Length > 2) Then TrieDistancesCroissant()
                    ' creeme is indexed by occurrence number, 1 to the occurrence count; one slot
                    ' more than tabledist always covers that range.
                    ReDim creeme(tabledist.Length)
                    For l = 0 To tabledist.Length - 1
                        creeme(l) = False
                    Next l
                    For l = 0 To tabledist.Length - 1
                        ' An entry with a piece number of 0 or without both hook points was not
                        ' filled by CalculeDistances, which numbers occurrences from 1, and is
                        ' skipped.
                        If tabledist(l).piece1 <> 0 And tabledist(l).piece2 <> 0 And
                            Not tabledist(l).p1 Is Nothing And Not tabledist(l).p2 Is Nothing Then
                            If creeme(tabledist(l).piece1) = False Or creeme(tabledist(l).piece2) = False Then
                                ' Str puts a leading space before positive numbers, so solid 2 and
                                ' entry 5 give tige 2_ 5.ipt.
                                nomf = repdst & "tige" & Str(i) & "_" & Str(l) & ".ipt"
                                oOcc = ass.Occurrences.Item(tabledist(l).piece1)
                                po2 = ass.Occurrences.Item(tabledist(l).piece2)
                                ' The rod copy is sized to the measured distance and mated at both
                                ' ends to the two hook points.
                                AjouteTige(tigesrc, tabledist(l).dist, nomf, sousassemblage, oOcc, tabledist(l).p1, po2, tabledist(l).p2)
                                p6 = oOcc.Definition
                                Try
                                    ' A symbol may carry a second point named with an underscore
                                    ' before the hook point's name; when present, a further rod
                                    ' joins the two inside the same symbol. Item throws when the
                                    ' name is absent, and the Catch turns that into Nothing.
                                    oWP = p6.WorkPoints.Item("_" & tabledist(l).p1.Name)
                                Catch ex As Exception
                                    oWP = Nothing
                                End Try
                                If Not oWP Is Nothing Then
                                    nomf1 = repdst & "tige1sub" & Str(i) & "_" & Str(l) & ".ipt"
                                    ' Both points belong to the same part definition, so their
                                    ' distance is measured in the part's own coordinates.
                                    a = oWP.Point.DistanceTo(tabledist(l).p1.Point)
                                    AjouteTige(tigesrc, a, nomf1, sousassemblage, oOcc, tabledist(l).p1, oOcc, oWP)
                                End If
                                p7 = po2.Definition
                                Try
                                    oWP = p7.WorkPoints.Item("_" & tabledist(l).p2.Name)
                                Catch ex As Exception
                                    oWP = Nothing
                                End Try
                                If Not oWP Is Nothing Then
                                    nomf2 = repdst & "tige2sub" & Str(i) & "_" & Str(l) & ".ipt"
                                    a = oWP.Point.DistanceTo(tabledist(l).p2.Point)
                                    AjouteTige(tigesrc, a, nomf2, sousassemblage, po2, tabledist(l).p2, po2, oWP)
                                End If
                                creeme(tabledist(l).piece1) = True
                                creeme(tabledist(l).piece2) = True
                            End If
                        End If
                    Next l
                End If
            End If

            'Contraindre les sous-système (points de liaison)
            For j = 0 To ListePointsLies.longueur - 1
                ' Only points whose solid name matches exactly go into this sub-assembly. They are
                ' added after the rods, which keeps the symbols first in the occurrence list that
                ' nbcontr relies on.
                If ListePointsLies.liste(j).nom_solide = Solides(i).nom Then
                    ' Only the translation of m is replaced here, so these points keep the
                    ' rotation last set in the joint loop.
                    m.SetTranslation(oTransGeom.CreateVector(
                        ListePointsLies.liste(j).position.x * EchUnite,
                            ListePointsLies.liste(j).position.y * EchUnite,
                                ListePointsLies.liste(j).position.z * EchUnite))
                    oOcc = ass.Occurrences.Add(repdst & "point_lie.ipt", m)
                    oOcc.Grounded = True
                    oOcc.Name = ListePointsLies.liste(j).nom
                End If
            Next j

            'Sauvegarder le sous-assemblage
            nomf = repdst & Solides(i).nom & ".iam"
            Try
                ' An existing file is deleted first; if deletion or SaveAs throws, the message is
                ' shown and the whole build stops, leaving the top assembly unsaved.
                If My.Computer.FileSystem.FileExists(nomf) Then My.Computer.FileSystem.DeleteFile(nomf)
                sousassemblage.SaveAs(nomf, False)
            Catch ex As Exception
                MsgBox("Le fichier " & Solides(i).nom & ".iam est en cours d'utilisation par Inventor et" & vbCr &
                       "ne peut être modifié. Fermez les fichiers en cours et relancez" & vbCr &
                       "la construction du schéma.", MsgBoxStyle.Critical)
                Exit Sub
            End Try

            sousassemblage.Close()

            'Ajouter le sous-assemblage à la maquette
            oOcc = sc.Occurrences.Add(nomf, oTransGeom.CreateMatrix())
            ' One render style is created per occurrence, named after it, and coloured from the
            ' solid's r, g, b.
            StyleRendu = assdst.RenderStyles.Add("Couleur " & oOcc.Name)
            StyleRendu.SetDiffuseColor(Solides(i).r, Solides(i).g, Solides(i).b)
            StyleRendu.SetAmbientColor(Solides(i).r, Solides(i).g, Solides(i).b)
            oOcc.RenderStyle = StyleRendu

            'Mise en place des contraintes fixes
            oOcc.Grounded = Solides(i).fixe
        Next i

        'Fermer la pièce mère
        tigesrc.Close(True)

        'Placement des contraintes
        Console.WriteLine("Placement des contraintes d'assemblage.")
        Dim nbcontr(nbsolides) As Integer

        For i = 0 To nbsolides - 1
            nbcontr(i) = 1
        Next i

        Dim sc1(nbsolides) As Inventor.ComponentOccurrence

        ' The top assembly holds only the sub-assemblies added above, so with 1-based Item, sc1(k)
        ' is the occurrence of solid k.
        For i = 1 To nbsolides
            sc1(i - 1) = sc.Occurrences.Item(i)
        Next i

        For i = 0 To nbliaisons - 1
            ' nbcontr(s) starts at 1 because Occurrences.Item is 1-based, and it advances once per
            ' symbol placed in s. po4 and po5 are therefore the symbols placed for joint i in each
            ' sub-assembly. A type 99 joint placed none and takes no constraint.
            If Liaisons(i).type = 99 Then Continue For
            ' Both lookups work only while symbols come before rods and linked points in every
            ' sub-assembly, as the placement order above ensures.
            po4 = sc1(Liaisons(i).s1).Definition.Occurrences.Item(nbcontr(Liaisons(i).s1))
            po5 = sc1(Liaisons(i).s2).Definition.Occurrences.Item(nbcontr(Liaisons(i).s2))

            ' Each type calls one Place routine, which hands the two sub-assembly occurrences and
            ' the two symbol occurrences to the constraint helpers, side 1 first.
            Select Case Liaisons(i).type
                Case 0
                    PlaceEncastrement(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 1
                    PlacePivot(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 2
                    PlaceGlissiere(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 3
                    PlaceHelicoidale(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 4
                    PlacePivotGlissant(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 5
                    PlaceRotuleADoigt(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 6
                    PlaceRotule(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 7
                    PlaceAppuiPlan(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 8
                    PlaceLineaireRectiligne(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 9
                    PlaceLineaireAnnulaire(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
                Case 10
                    PlacePonctuelle(assdst, sc1(Liaisons(i).s1), po4, sc1(Liaisons(i).s2), po5)
            End Select

            ' Advancing the counters after each joint keeps them in step with the order in which
            ' the placement loop added symbols.
            nbcontr(Liaisons(i).s1) = nbcontr(Liaisons(i).s1) + 1
            ' A joint whose two sides are the same solid placed one symbol there.
            If Liaisons(i).s2 <> Liaisons(i).s1 Then nbcontr(Liaisons(i).s2) = nbcontr(Liaisons(i).s2) + 1

        Next i

        ' Assigning FullFileName gives the new document its path so that Save can write it.
        assdst.FullFileName = repdst & nomdst
        assdst.Save()
        assdst.Update()
        Console.WriteLine("Terminé.")

    End Sub

    ''' <summary>
    ''' Returns the side-1 file for a type; 99 gives nil.prt, and any other value must be 0 to 10 to
    ''' index nf1.
    ''' </summary>
    Private Function Nom1(type As Integer)
        'Renvoyer la fonction pour le coté 1
        If type = 99 Then
            Nom1 = "nil.prt"
        Else
            Nom1 = nf1(type)
        End If

    End Function

    ''' <summary>
    ''' Side-2 counterpart of Nom1, indexing nf2.
    ''' </summary>
    Private Function Nom2(type As Integer)
        'Renvoyer la fonction pour le coté 2
        If type = 99 Then
            Nom2 = "nil.prt"
        Else
            Nom2 = nf2(type)
        End If
    End Function

    ''' <summary>
    ''' Mates the two symbol centres and makes both their XY and YZ planes flush, three constraints
    ''' between the two sub-assemblies.
    ''' </summary>
    Private Sub PlaceEncastrement(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrCentre(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
        ContrPlanXY(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
        ContrPlanYZ(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Flush XY planes plus mated z axes.
    ''' </summary>
    Private Sub PlacePivot(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrPlanXY(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
        ContrAxe(oAsm, oSubAsm1, oS1, oSubAsm2, oS2, 3)
    End Sub

    ''' <summary>
    ''' Flush YZ planes plus mated z axes.
    ''' </summary>
    Private Sub PlaceGlissiere(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
                oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrPlanYZ(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
        ContrAxe(oAsm, oSubAsm1, oS1, oSubAsm2, oS2, 3)
    End Sub

    ''' <summary>
    ''' Mated z axes plus a rotate-translate constraint between z axes rebuilt by ContrTRAxeZ, whose
    ''' pitch follows Echelle.
    ''' </summary>
    Private Sub PlaceHelicoidale(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrAxe(oAsm, oSubAsm1, oS1, oSubAsm2, oS2, 3)
        ContrTRAxeZ(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Mated z axes only.
    ''' </summary>
    Private Sub PlacePivotGlissant(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrAxe(oAsm, oSubAsm1, oS1, oSubAsm2, oS2, 3)
    End Sub

    ''' <summary>
    ''' Mated x axes plus mated centres.
    ''' </summary>
    Private Sub PlaceRotuleADoigt(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrAxe(oAsm, oSubAsm1, oS1, oSubAsm2, oS2, 1)
        ContrCentre(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Mated centres only.
    ''' </summary>
    Private Sub PlaceRotule(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrCentre(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Flush XY planes only.
    ''' </summary>
    Private Sub PlaceAppuiPlan(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrPlanXY(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Side 2's y axis flush against side 1's XY plane.
    ''' </summary>
    Private Sub PlaceLineaireRectiligne(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrPlanXYAxeY(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Side 2's centre point on side 1's z axis.
    ''' </summary>
    Private Sub PlaceLineaireAnnulaire(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrCentreAxeZ(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Side 2's centre point on side 1's XY plane.
    ''' </summary>
    Private Sub PlacePonctuelle(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        ContrCentrePlanXY(oAsm, oSubAsm1, oS1, oSubAsm2, oS2)
    End Sub

    ''' <summary>
    ''' Sets d1 of the open rod template to d, updates it and saves a copy to Dest, then places that
    ''' copy in Asm at the identity and mates its Point1 to pt1 on p1 and its Point2 to pt2 on p2,
    ''' so Inventor pulls the rod between the two points. The rod part must have work points named
    ''' Point1 and Point2.
    ''' </summary>
    Private Sub AjouteTige(Src As Inventor.PartDocument, d As Double, Dest As String, Asm As Inventor.AssemblyDocument,
        p1 As Inventor.ComponentOccurrence, pt1 As Inventor.WorkPoint,
        p2 As Inventor.ComponentOccurrence, pt2 As Inventor.WorkPoint)
        Dim pp2 As Inventor.PartComponentDefinition
        Dim param As Inventor.Parameter
        Dim oPoint As Inventor.WorkPoint
        Dim oWP As Inventor.WorkPointProxy = Nothing, oWP2 As Inventor.WorkPointProxy = Nothing
        Dim oOcc As Inventor.ComponentOccurrence
        Dim m As Inventor.Matrix
        Dim sc As Inventor.AssemblyComponentDefinition

        ' This reassigns the module's oTransGeom; the local oOcc shadows the module field, so the
        ' caller's oOcc is left unchanged.
        oTransGeom = oApp.TransientGeometry
        m = oTransGeom.CreateMatrix()

        'Création de la tige
        sc = Asm.ComponentDefinition

        param = Src.ComponentDefinition.Parameters.Item("d1")
        param.Value = d
        Src.Update()
        ' SaveAs with True saves a copy, so Src stays bound to its own file and keeps serving as
        ' the template for the next rod.
        Src.SaveAs(Dest, True)
        oOcc = sc.Occurrences.Add(Dest, m)
        pp2 = oOcc.Definition
        oPoint = pp2.WorkPoints.Item("Point1")

        ' Proxies carry each work point into Asm's space; pt1 and pt2 are part-level points, so
        ' they go through their own occurrences p1 and p2.
        oOcc.CreateGeometryProxy(oPoint, oWP)
        p1.CreateGeometryProxy(pt1, oWP2)
        sc.Constraints.AddMateConstraint(oWP, oWP2, 0)

        oPoint = pp2.WorkPoints.Item("Point2")
        oOcc.CreateGeometryProxy(oPoint, oWP)
        p2.CreateGeometryProxy(pt2, oWP2)
        sc.Constraints.AddMateConstraint(oWP, oWP2, 0)

    End Sub

    'Créer les contraintes d'assemblages
    Private Sub ContrCentre(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        'Contrainte de centre entre objets
        Dim oAsmPlan1 As Inventor.WorkPointProxy = Nothing, oAsmPlan2 As Inventor.WorkPointProxy,
                    oAsmPlan1a As Inventor.WorkPoint, oAsmPlan1b As Inventor.WorkPoint
        ' Work point 1 of each symbol is copied, through a proxy, as a fixed work point in its
        ' sub-assembly definition; a proxy of that copy through the sub-assembly occurrence is
        ' then mated with the other side at offset 0. oAsmPlan1 is reused for both symbol-level
        ' proxies.
        Dim oPiecePlan1 As Inventor.PartComponentDefinition = oS1.Definition, oAsmPlan3 As Inventor.WorkPointProxy
        Dim oPiecePlan2 As Inventor.PartComponentDefinition = oS2.Definition
        Dim saSub1 As Inventor.AssemblyComponentDefinition = oSubAsm1.Definition
        Dim saSub2 As Inventor.AssemblyComponentDefinition = oSubAsm2.Definition
        oAsmPlan1 = Nothing
        oAsmPlan2 = Nothing
        oAsmPlan3 = Nothing

        oS1.CreateGeometryProxy(oPiecePlan1.WorkPoints.Item(1), oAsmPlan1)
        oAsmPlan1a = saSub1.WorkPoints.AddFixed(oAsmPlan1.Point, False)
        oS2.CreateGeometryProxy(oPiecePlan2.WorkPoints.Item(1), oAsmPlan1)
        oAsmPlan1b = saSub2.WorkPoints.AddFixed(oAsmPlan1.Point, False)
        oSubAsm1.CreateGeometryProxy(oAsmPlan1a, oAsmPlan2)
        oSubAsm2.CreateGeometryProxy(oAsmPlan1b, oAsmPlan3)

        Try
            ' A failed constraint only shows a message, and the build goes on with the next joint;
            ' every constraint helper here behaves the same way.
            oAsm.ComponentDefinition.Constraints.AddMateConstraint(oAsmPlan2, oAsmPlan3, 0)
        Catch ex As Exception
            MsgBox("Centre: Erreur de contrainte de centre entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub

    'Créer les contraintes d'assemblages justifiant de la clé d'indexation xi
    Private Sub ContrCentreAxeZ(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        'Contrainte de centre entre un point et un axe Z
        Dim oAsmPlan1 As Inventor.WorkPointProxy = Nothing, oAsmPlan2 As Inventor.WorkPointProxy,
                    oAsmPlan1a As Inventor.WorkAxisProxy = Nothing, oAsmPlan1b As Inventor.WorkPoint,
                    oAsmPlan5 As Inventor.WorkAxis
        Dim oPiecePlan2 As Inventor.PartComponentDefinition = oS2.Definition
        Dim saSub2 As Inventor.AssemblyComponentDefinition = oSubAsm2.Definition
        oAsmPlan1 = Nothing
        oAsmPlan1a = Nothing
        oAsmPlan2 = Nothing
        ' Side 1 contributes its z axis, copied into its sub-assembly by CreateAsmAxis, and side 2
        ' its first work point copied as a fixed point; mating the axis with the point puts the
        ' point on the axis.
        oAsmPlan5 = CreateAsmAxis(oSubAsm1, oS1, 3)
        oS2.CreateGeometryProxy(oPiecePlan2.WorkPoints.Item(1), oAsmPlan1)
        oAsmPlan1b = saSub2.WorkPoints.AddFixed(oAsmPlan1.Point, False)
        oSubAsm1.CreateGeometryProxy(oAsmPlan5, oAsmPlan1a)
        oSubAsm2.CreateGeometryProxy(oAsmPlan1b, oAsmPlan2)

        Try
            oAsm.ComponentDefinition.Constraints.AddMateConstraint(oAsmPlan1a, oAsmPlan2, 0)
        Catch ex As Exception
            MsgBox("CentreAxeZ : Erreur de contrainte de centre entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub

    'Créer les contraintes d'assemblages justifiant de la clé d'indexation xi
    Private Sub ContrCentrePlanXY(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        'Contrainte de centre entre un point et un plan
        Dim oAsmPlan1 As Inventor.WorkPointProxy = Nothing, oAsmPlan2 As Inventor.WorkPointProxy,
                    oAsmPlan1a As Inventor.WorkPlaneProxy = Nothing, oAsmPlan1b As Inventor.WorkPoint,
                    oAsmPlan5 As Inventor.WorkPlane
        Dim oPiecePlan2 As Inventor.PartComponentDefinition = oS2.Definition
        Dim saSub2 As Inventor.AssemblyComponentDefinition = oSubAsm2.Definition
        oAsmPlan1 = Nothing
        oAsmPlan1a = Nothing
        oAsmPlan2 = Nothing
        ' Same steps as ContrCentreAxeZ, but side 1 contributes its XY plane from CreateAsmPlane,
        ' so the point is mated onto that plane.
        oAsmPlan5 = CreateAsmPlane(oSubAsm1, oS1, 1)

        oS2.CreateGeometryProxy(oPiecePlan2.WorkPoints.Item(1), oAsmPlan1)
        oAsmPlan1b = saSub2.WorkPoints.AddFixed(oAsmPlan1.Point, False)
        oSubAsm1.CreateGeometryProxy(oAsmPlan5, oAsmPlan1a)
        oSubAsm2.CreateGeometryProxy(oAsmPlan1b, oAsmPlan2)

        Try
            oAsm.ComponentDefinition.Constraints.AddMateConstraint(oAsmPlan1a, oAsmPlan2, 0)
        Catch ex As Exception
            MsgBox("CentrePlanXY : Erreur de contrainte de centre entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    'Créer les contraintes d'assemblages
    Private Sub ContrAxe(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence, numaxe As Integer)
        Dim oAsmPlan1 As Inventor.WorkAxisProxy = Nothing, oAsmPlan2 As Inventor.WorkAxisProxy = Nothing, oAsmPlan3 As Inventor.WorkAxis,
                    oAsmPlan4 As Inventor.WorkAxis
        ' numaxe picks the part's work axis 1, 2 or 3 and also indexes tabaxe for the message, so
        ' only 1 to 3 are valid; callers pass 3 for z and 1 for x.
        oAsmPlan3 = CreateAsmAxis(oSubAsm1, oS1, numaxe)
        oAsmPlan4 = CreateAsmAxis(oSubAsm2, oS2, numaxe)

        oSubAsm1.CreateGeometryProxy(oAsmPlan3, oAsmPlan1)
        oSubAsm2.CreateGeometryProxy(oAsmPlan4, oAsmPlan2)

        Try
            oAsm.ComponentDefinition.Constraints.AddMateConstraint(oAsmPlan1, oAsmPlan2, 0)
        Catch ex As Exception
            Dim tabaxe() As String
            tabaxe = New String(2) {"x", "y", "z"}
            MsgBox("Axe " & tabaxe(numaxe - 1) & " : Erreur de contrainte d'axe entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    'Créer les contraintes pour le rotation-translation
    Private Sub ContrTRAxeZ(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        Dim oAsmPlan1 As Inventor.WorkAxisProxy = Nothing, oAsmPlan2 As Inventor.WorkAxisProxy = Nothing,
                    oAsmPlan3 As Inventor.WorkAxis, oAsmPlan4 As Inventor.WorkAxis, oAsmPlan5 As Inventor.WorkPointProxy = Nothing,
                    oAsmPlan6 As Inventor.WorkAxis = Nothing
        Dim pas As Single
        Dim oPiecePlan1 As Inventor.PartComponentDefinition = oS1.Definition, oPiecePlan2 As Inventor.PartComponentDefinition = oS2.Definition
        Dim saSub1 As Inventor.AssemblyComponentDefinition = oSubAsm1.Definition, saSub2 As Inventor.AssemblyComponentDefinition = oSubAsm2.Definition
        ' The pitch is 6 mm times the scale, so a scale of 0.5 gives the expression "3 mm".
        pas = 6.0 * Echelle
        oS1.CreateGeometryProxy(oPiecePlan1.WorkPoints.Item(1), oAsmPlan5)
        oS1.CreateGeometryProxy(oPiecePlan1.WorkAxes.Item(3), oAsmPlan6)
        ' Like CreateAsmAxis but inline: a fixed axis through the symbol's first point along its
        ' third axis, left visible; oAsmPlan5 and oAsmPlan6 are reused for side 2.
        oAsmPlan3 = saSub1.WorkAxes.AddFixed(oAsmPlan5.Point, oAsmPlan6.Line.Direction, False)
        oS2.CreateGeometryProxy(oPiecePlan2.WorkPoints.Item(1), oAsmPlan5)
        oS2.CreateGeometryProxy(oPiecePlan2.WorkAxes.Item(3), oAsmPlan6)
        oAsmPlan4 = saSub2.WorkAxes.AddFixed(oAsmPlan5.Point, oAsmPlan6.Line.Direction, False)
        oSubAsm1.CreateGeometryProxy(oAsmPlan3, oAsmPlan1)
        oSubAsm2.CreateGeometryProxy(oAsmPlan4, oAsmPlan2)

        Try
            oAsm.ComponentDefinition.Constraints.AddRotateTranslateConstraint(oAsmPlan1, oAsmPlan2, pas.ToString & " mm", False)

        Catch ex As Exception
            MsgBox("TRAxeZ: Erreur de contrainte d'axe entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    'Créer les contraintes d'assemblages
    Private Sub ContrPlanXY(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        Dim oAsmPlan11 As Inventor.WorkPlaneProxy = Nothing, oAsmPlan12 As Inventor.WorkPlaneProxy, oAsmPlan13 As Inventor.WorkPlane,
                    oAsmPlan14 As Inventor.WorkPlane
        ' With 1, CreateAsmPlane spans the plane with axes 1 and 2 through each symbol's first
        ' point.
        oAsmPlan13 = CreateAsmPlane(oSubAsm1, oS1, 1)
        oAsmPlan14 = CreateAsmPlane(oSubAsm2, oS2, 1)

        oSubAsm1.CreateGeometryProxy(oAsmPlan13, oAsmPlan11)
        oSubAsm2.CreateGeometryProxy(oAsmPlan14, oAsmPlan12)

        Try
            oAsm.ComponentDefinition.Constraints.AddFlushConstraint(oAsmPlan11, oAsmPlan12, 0)
        Catch ex As Exception
            MsgBox("PlanXY : Erreur de contrainte de plan entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    'Créer les contraintes d'assemblages
    Private Sub ContrPlanYZ(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        Dim oAsmPlan11 As Inventor.WorkPlaneProxy = Nothing, oAsmPlan12 As Inventor.WorkPlaneProxy, oAsmPlan13 As Inventor.WorkPlane,
                    oAsmPlan14 As Inventor.WorkPlane
        ' With 2 the plane is spanned by axes 2 and 3.
        oAsmPlan13 = CreateAsmPlane(oSubAsm1, oS1, 2)
        oAsmPlan14 = CreateAsmPlane(oSubAsm2, oS2, 2)

        oSubAsm1.CreateGeometryProxy(oAsmPlan13, oAsmPlan11)
        oSubAsm2.CreateGeometryProxy(oAsmPlan14, oAsmPlan12)

        Try
            oAsm.ComponentDefinition.Constraints.AddFlushConstraint(oAsmPlan11, oAsmPlan12, 0)
        Catch ex As Exception
            MsgBox("PlanYZ : Erreur de contrainte de plan entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    'Créer les contraintes d'assemblages
    Private Sub ContrPlanXYAxeY(oAsm As Inventor.AssemblyDocument, oSubAsm1 As Inventor.ComponentOccurrence,
            oS1 As Inventor.ComponentOccurrence, oSubAsm2 As Inventor.ComponentOccurrence, oS2 As Inventor.ComponentOccurrence)
        Dim oAsmPlan11 As Inventor.WorkPlaneProxy = Nothing, oAsmPlan12 As Inventor.WorkAxisProxy = Nothing
        Dim oAsmPlan13 As Inventor.WorkPlane
        Dim oAsmPlan14 As Inventor.WorkAxis
        ' A plane from side 1 and an axis from side 2, so AddFlushConstraint receives a plane
        ' proxy and an axis proxy.
        oAsmPlan13 = CreateAsmPlane(oSubAsm1, oS1, 1)
        oAsmPlan14 = CreateAsmAxis(oSubAsm2, oS2, 2)

        oSubAsm1.CreateGeometryProxy(oAsmPlan13, oAsmPlan11)
        oSubAsm2.CreateGeometryProxy(oAsmPlan14, oAsmPlan12)

        Try
            oAsm.ComponentDefinition.Constraints.AddFlushConstraint(oAsmPlan11, oAsmPlan12, 0)
        Catch ex As Exception
            MsgBox("PlanXY/AxeY : Erreur de contrainte plan/axe entre " & oSubAsm1.Name & "/" & oS1.Name & " et " & oSubAsm2.Name & "/" & oS2.Name & " !")
        End Try
    End Sub


    ''' <summary>
    ''' Builds, in the sub-assembly definition, a fixed work plane through the symbol's work point 1
    ''' spanned by two of its work axes: 2 gives axes 2 and 3, 3 gives axes 1 and 3, any other value
    ''' axes 1 and 2. The plane stays visible, sized by oPoint1 and oPoint2, and still needs a proxy
    ''' through oSubAsm before use in the top assembly.
    ''' </summary>
    Private Function CreateAsmPlane(oSubAsm As Inventor.ComponentOccurrence, oS As Inventor.ComponentOccurrence, plan As Integer) As Inventor.WorkPlane
        'Créer un plan locatisté d'un sous assemblage à partir d'un plan local
        Dim p1, p2 As Integer, oSubAsmPlan As Inventor.WorkPlane
        Dim oPiecePlan As Inventor.PartComponentDefinition = oS.Definition
        Dim saSub As Inventor.AssemblyComponentDefinition = oSubAsm.Definition
        Dim pta As Inventor.WorkPointProxy = Nothing, dir1 As Inventor.WorkAxisProxy = Nothing, dir2 As Inventor.WorkAxisProxy = Nothing

        'Définir les axes pour le plan xz ou yz
        Select Case plan
            Case 2
                p1 = 2 : p2 = 3
            Case 3
                p1 = 1 : p2 = 3
            Case Else
                p1 = 1 : p2 = 2
        End Select

        oS.CreateGeometryProxy(oPiecePlan.WorkPoints.Item(1), pta)
        oS.CreateGeometryProxy(oPiecePlan.WorkAxes.Item(p1), dir1)
        oS.CreateGeometryProxy(oPiecePlan.WorkAxes.Item(p2), dir2)

        oSubAsmPlan = saSub.WorkPlanes.AddFixed(pta.Point, dir1.Line.Direction, dir2.Line.Direction, False)
        oSubAsmPlan.SetSize(oPoint1, oPoint2)
        Return (oSubAsmPlan)
    End Function

    ''' <summary>
    ''' Same approach for one axis: a fixed axis through work point 1 along the chosen work axis,
    ''' hidden once created.
    ''' </summary>
    Private Function CreateAsmAxis(oSubAsm As Inventor.ComponentOccurrence, oS As Inventor.ComponentOccurrence, axe As Integer) As Inventor.WorkAxis
        'Créer un axe Z locatisté d'un sous assemblage à partir d'un axe Z réel
        Dim oSubAsmPlan As Inventor.WorkAxis
        Dim oPiecePlan As Inventor.PartComponentDefinition = oS.Definition, pta As Inventor.WorkPointProxy = Nothing, dir1 As Inventor.WorkAxisProxy = Nothing
        Dim saSub As Inventor.AssemblyComponentDefinition = oSubAsm.Definition

        oS.CreateGeometryProxy(oPiecePlan.WorkPoints.Item(1), pta)
        oS.CreateGeometryProxy(oPiecePlan.WorkAxes.Item(axe), dir1)
        oSubAsmPlan = saSub.WorkAxes.AddFixed(pta.Point, dir1.Line.Direction, False)
        oSubAsmPlan.Visible = False
        Return (oSubAsmPlan)
    End Function

    'Copier les différentes pièces utilisées dans le projet dans le répertoire de destination
    Private Sub CopierPieces()
        ' tz marks each joint type whose two symbol files are written, so a type is written once
        ' however many joints use it; slot 99 covers the no-symbol type, whose files are nil.prt.
        Dim tz(99) As Boolean
        Dim i As Integer
        Dim octets() As Byte
        Dim fi1, fi2 As String
        For i = 0 To 98
            tz(i) = False
        Next i

        ' The trailing backslash added here is relied on by every later path; repsrc gets the same
        ' treatment when set.
        If repdst(repdst.Length - 1) <> "\" Then repdst = repdst & "\"
        If repsrc <> "" Then
            If repsrc(repsrc.Length - 1) <> "\" Then repsrc = repsrc & "\"
        End If

        For i = 0 To nbliaisons - 1
            If tz(Liaisons(i).type) = False Then
                fi1 = Nom1(Liaisons(i).type) : fi2 = Nom2(Liaisons(i).type)
                octets = RsrcExt(Liaisons(i).type)
                CreeFichierPieceInventor(fi1, octets)
                Console.WriteLine(" -Pièce " & fi1 & " créée.")
                octets = RsrcInt(Liaisons(i).type)
                CreeFichierPieceInventor(fi2, octets)
                Console.WriteLine(" -Pièce " & fi2 & " créée.")
                tz(Liaisons(i).type) = True
            End If
        Next i

        'Créer la tige support
        octets = My.Resources.tige
        ' The rod is copied or written unscaled; its scaling goes through d0 in CreeAssemblage,
        ' not through a derived part.
        CopieOuCreePiece("tige.ipt", "tige.ipt", octets)

        If ListePointsLies.longueur > 0 Then
            octets = My.Resources.point_lie
            CreeFichierPieceInventor("point_lie.ipt", octets)
        End If

    End Sub


    ''' <summary>
    ''' At scale 1 the part is written directly under its own name. Otherwise the source goes to an
    ''' _orig file, so pivot_ext.ipt becomes pivot_ext_orig.ipt, and a new part derived from it with
    ''' a uniform ScaleFactor is saved under the original name, so placement code always finds the
    ''' expected file. An empty name does nothing.
    ''' </summary>
    Private Sub CreeFichierPieceInventor(f As String, buffer As Byte())
        Dim d As Inventor.DerivedPartUniformScaleDef
        Dim o As Inventor.DerivedPartComponent
        Dim oWP() As Inventor.WorkPoint, oWorkPoint As Inventor.WorkPoint, oPieceMere As Inventor.PartDocument, p As Inventor.PartComponentDefinition
        Dim fichier_orig As String, e As Exception

        If f = "" Then Exit Sub
        If Echelle = 1.0 Then
            CopieOuCreePiece(f, f, buffer)
        Else
            Dim i = f.LastIndexOf(".")
            fichier_orig = f.Substring(0, i) & "_orig" & f.Substring(i, f.Length - i)
            CopieOuCreePiece(f, fichier_orig, buffer)

            'Ouvrir la pièce mère pour afficher tous les points de construction nécessaires à l'échelle montante
            oPieceMere = oApp.Documents.Open(repdst & fichier_orig, True)
            p = oPieceMere.ComponentDefinition
            ' ListeWorkPoints appends to oWP and leaves its last slot empty, hence the Nothing
            ' test in the loops. Both prefixes are collected: hook points and the underscore
            ' points used for extra rods.
            ReDim oWP(0)
            ListeWorkPoints(p, "Accrochage", oWP)
            ListeWorkPoints(p, "_Accrochage", oWP)
            For Each oWorkPoint In oWP
                If Not oWorkPoint Is Nothing Then
                    oWorkPoint.Visible = True
                End If
            Next
            ' The _orig file is saved with these points visible before the derived part reads it.
            oPieceMere.Save()
            oPieceMere.Close(False)

            'Créer la pièce dérivée
            oPieceMere = oApp.Documents.Add(Inventor.DocumentTypeEnum.kPartDocumentObject, , True)
            ' The derived part refers to the _orig file by its full path in repdst.
            d = oPieceMere.ComponentDefinition.ReferenceComponents.DerivedPartComponents.CreateUniformScaleDef(repdst & fichier_orig)
            d.ScaleFactor = Echelle
            d.IncludeAll()
            o = oPieceMere.ComponentDefinition.ReferenceComponents.DerivedPartComponents.Add(d)

            'Creer la pièce de destination
            p = oPieceMere.ComponentDefinition
            ReDim oWP(0)
            ListeWorkPoints(p, "Accrochage", oWP)
            ListeWorkPoints(p, "_Accrochage", oWP)
            For Each oWorkPoint In oWP
                If Not oWorkPoint Is Nothing Then
                    ' In the scaled part the same points are hidden again.
                    oWorkPoint.Visible = False
                End If
            Next

            Try
                ' A failed SaveAs is only logged to the console.
                oPieceMere.SaveAs(repdst & f, False)
                oPieceMere.Close(False)
            Catch e
                Console.WriteLine("Impossible d'écrire dans le fichier " & f & ".")
            End Try
        End If

    End Sub

    'Copier une pièce à partir des ressources installées ou créer une nouvelle pièce
    Public Sub CopieOuCreePiece(fichiersource As String, fichierdest As String, buffer As Byte())
        ' fichiersource names the file looked up in repsrc and fichierdest the name written in
        ' repdst; they differ when CreeFichierPieceInventor asks for an _orig copy. A file found
        ' in repsrc is copied as is, otherwise buffer is written, and errors are only logged.
        Dim copie As Boolean, e As Exception

        'Efface le fichier antérieur
        If My.Computer.FileSystem.FileExists(repdst & fichierdest) Then
            Try
                ' Deleting first matters because CopyFile is called without overwrite and throws
                ' when the target exists.
                My.Computer.FileSystem.DeleteFile(repdst & fichierdest)
            Catch e
                Console.WriteLine("Effacement du fichier " & fichierdest & " impossible.")
            End Try
        End If

        Try
            'Copie de la pièce métier existante si elle existe, sinon on écrit la version recueillie de second
            copie = False
            If repsrc <> "" Then
                If My.Computer.FileSystem.FileExists(repsrc & fichiersource) Then
                    My.Computer.FileSystem.CopyFile(repsrc & fichiersource, repdst & fichierdest)
                    copie = True
                End If
            End If
            If copie = False Then My.Computer.FileSystem.WriteAllBytes(repdst & fichierdest, buffer, False)
        Catch e
            Console.WriteLine("Copie du fichier " & fichierdest & " impossible.")
        End Try
    End Sub

    'Fonction de collecte des fichiers ressource
    Private Function RsrcExt(Ltyp As Integer)
        ' Embedded side-1 symbol part for each type, in the same order as nf1; any other type, 99
        ' included, gets the nil part.
        Select Case Ltyp
            Case 0
                Return (My.Resources.encastrement_ext)
            Case 1
                Return (My.Resources.pivot_ext)
            Case 2
                Return (My.Resources.gliss_ext)
            Case 3
                Return (My.Resources.helico_ext)
            Case 4
                Return (My.Resources.pivotgliss_ext)
            Case 5
                Return (My.Resources.rotuledoigt_ext)
            Case 6
                Return (My.Resources.rotule_ext)
            Case 7
                Return (My.Resources.appuiplan_bas)
            Case 8
                Return (My.Resources.linrect_plan)
            Case 9
                Return (My.Resources.linann_ext)
            Case 10
                Return (My.Resources.ponct_plan)
            Case Else
                Return (My.Resources.nil)
        End Select
    End Function

    'Fonction de collecte des fichiers ressource
    Private Function RsrcInt(Ltyp As Integer)
        ' Side-2 counterpart of RsrcExt, in the order of nf2.
        Select Case Ltyp
            Case 0
                Return (My.Resources.encastrement_int)
            Case 1
                Return (My.Resources.pivot_int)
            Case 2
                Return (My.Resources.gliss_int)
            Case 3
                Return (My.Resources.helico_int)
            Case 4
                Return (My.Resources.pivotgliss_int)
            Case 5
                Return (My.Resources.rotuledoigt_int)
            Case 6
                Return (My.Resources.rotule_int)
            Case 7
                Return (My.Resources.appuiplan_haut)
            Case 8
                Return (My.Resources.linrect_int)
            Case 9
                Return (My.Resources.linann_int)
            Case 10
                Return (My.Resources.ponct_int)
            Case Else
                Return (My.Resources.nil)
        End Select
    End Function


    'Calcule les distances minimales entre pièces
    Private Sub CalculeDistances(oAsm As Inventor.AssemblyDocument)
        ' For each pair of occurrences, numbered from 1, every Accrochage point of the first is
        ' compared with every one of the second in sub-assembly coordinates through proxies, and
        ' the closest pair is kept in tabledist with its distance and both occurrence numbers.
        Dim an1, i, ftc, ma As Integer
        Dim anx1, any1, anz1, anx2, any2, anz2 As Double
        Dim an3 As Double, p10, p20 As Inventor.WorkPointProxy
        Dim p1s1, p1s2 As Inventor.WorkPoint, p4 As Inventor.ComponentOccurrence, p5 As Inventor.ComponentOccurrence
        Dim p6 As Inventor.PartComponentDefinition           'Solides de la tige
        Dim p7 As Inventor.PartComponentDefinition
        Dim liste_solides() As Inventor.WorkPoint, liste_solides1() As Inventor.WorkPoint
        p10 = Nothing : p20 = Nothing

        Dim saSub As Inventor.AssemblyComponentDefinition = oAsm.ComponentDefinition
        Dim ox As Inventor.ComponentOccurrences = saSub.Occurrences
        ftc = ox.Count

        ' With fewer than two occurrences there is no pair; the single entry left is skipped by
        ' CreeAssemblage, which needs more than one.
        If ftc < 2 Then
            ReDim tabledist(0)
        Else
            'calcul de la taille du tableau
            ma = 0
            ' ma becomes the number of pairs, ftc(ftc-1)/2: 4 occurrences give 6, and ReDim
            ' tabledist(6) allocates 7 entries, the last left unfilled.
            For an1 = 1 To ftc - 1
                ma = ma + an1
            Next an1
            ReDim tabledist(ma)
            'parcourir les sous-systèmes
            ma = 0
            For i = 1 To ftc - 1
                p4 = ox.Item(i)

                p6 = p4.Definition
                ReDim liste_solides(0)
                ListeWorkPoints(p6, "Accrochage", liste_solides)

                For an1 = i + 1 To ftc
                    p5 = ox.Item(an1)
                    p7 = p5.Definition
                    ReDim liste_solides1(0)
                    ListeWorkPoints(p5.Definition, "Accrochage", liste_solides1)

                    ' Starting at 1E+308 lets the first measured distance replace it; a pair where
                    ' either side has no hook point keeps this value and gets no points or piece
                    ' numbers here.
                    tabledist(ma).dist = 1.0E+308
                    For Each p1s1 In liste_solides
                        If Not p1s1 Is Nothing Then
                            p4.CreateGeometryProxy(p1s1, p10)
                            anx1 = p10.Point.X
                            any1 = p10.Point.Y
                            anz1 = p10.Point.Z
                            For Each p1s2 In liste_solides1
                                If Not p1s2 Is Nothing Then
                                    p5.CreateGeometryProxy(p1s2, p20)
                                    anx2 = p20.Point.X
                                    any2 = p20.Point.Y
                                    anz2 = p20.Point.Z
                                    'recherche du minimum
                                    an3 = Math.Sqrt((anx1 - anx2) ^ 2 + (any1 - any2) ^ 2 + (anz1 - anz2) ^ 2)
                                    If an3 < tabledist(ma).dist Then
                                        tabledist(ma).dist = an3
                                        tabledist(ma).p1 = p1s1
                                        tabledist(ma).p2 = p1s2
                                        tabledist(ma).piece1 = i
                                        tabledist(ma).piece2 = an1
                                    End If
                                End If
                            Next p1s2
                        End If
                    Next p1s1
                    ' ma advances once per pair whatever the result, so entry k always belongs to
                    ' the k-th pair in i, an1 order.
                    ma = ma + 1
                Next an1
            Next i
        End If

    End Sub

    'Lister les work points pour les constraindre dans le schéma
    Private Sub ListeWorkPoints(oPieceDef As Inventor.PartComponentDefinition, chaine As String, ByRef liste() As Inventor.WorkPoint)
        ' j starts at the last slot of liste, which callers leave empty, so each match fills that
        ' slot and ReDim Preserve adds a fresh empty one. From one empty slot, two matches give
        ' length 3 with slots 0 and 1 filled and slot 2 empty; a second call continues from slot
        ' 2.
        Dim j As Integer = liste.Length - 1, wp As Inventor.WorkPoint
        Dim i As Inventor.DerivedPartComponent
        Dim wf As Object

        'Créer la liste des solides
        If oPieceDef.ReferenceComponents.DerivedPartComponents.Count > 0 Then
            For Each i In oPieceDef.ReferenceComponents.DerivedPartComponents
                If Not i.WorkFeatures Is Nothing Then
                    For Each wf In i.WorkFeatures
                        If TypeOf wf Is Inventor.WorkPoint Then
                            ' StartsWith means points named _Accrochage do not match the prefix
                            ' Accrochage, which keeps the two groups apart.
                            If wf.Name.StartsWith(chaine) = True Then
                                ReDim Preserve liste(j + 1)
                                liste(j) = wf
                                j = j + 1
                            End If
                        End If
                    Next
                End If
            Next
        End If

        For Each wp In oPieceDef.WorkPoints
            If wp.Name.StartsWith(chaine) = True Then
                ReDim Preserve liste(j + 1)
                liste(j) = wp
                j = j + 1
            End If
        Next
    End Sub

    'Tri à bulles = méthode complètement inintelligente mais efficace !
    Private Sub TrieDistancesCroissant()
        ' Each outer pass compares slot i with every later slot and exchanges the two through sauv
        ' whenever slot i holds the larger distance, so slot i ends with the smallest remaining
        ' one. Unfilled entries at 1E+308 end up last, and equal distances are not exchanged.
        Dim i, j As Integer
        Dim sauv As New distance

        ' Fewer than two entries need no sorting.
        If tabledist.Length - 1 < 1 Then Exit Sub
        For i = 0 To tabledist.Length - 2 Step 1
            For j = i + 1 To tabledist.Length - 1 Step 1
                If tabledist(i).dist > tabledist(j).dist Then
                    sauv.copie(tabledist(j))
                    tabledist(j).copie(tabledist(i))
                    tabledist(i).copie(sauv)
                End If
            Next
        Next
    End Sub

End Module
