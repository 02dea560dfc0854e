' Saves the kinematic diagram held in the form's shared arrays (Solides, Liaisons and
' ListePointsLies, counted by nbsolides and nbliaisons) as XML, draws it on the TabGraphe page,
' and lets the mouse edit it. Both arrays are used from slot 0 up to their count. A new entry is
' written into the free slot at the count, and the count is raised only once the entry is
' accepted. Deletions shift later entries down and renumber every index that pointed past the
' removed one. A Mode value turns the mouse handlers into a small state machine, and each change
' ends in RenduGraphe. CreeAssemblage reuses EnregistreFichier to write a temporary file, passes
' it to an external helper program and waits for that program before deleting the file.
Imports System.Xml

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Definitions des types"

#End Region

#Region "Definition et initialisation des objets"

#End Region

#Region "Fonctions d'enregistrement du schéma. Format XML"
    ''' <summary>
    ''' Builds the whole document in memory and writes it only at the end with xmlDoc.Save, so an
    ''' empty name leaves no file behind. On success, the document is bound to NomDest and the
    ''' window title is updated. CreeAssemblage depends on that side effect and undoes it.
    ''' </summary>
    Public Sub EnregistreFichier(ByVal NomDest As String)
        'Cree un fichier XML contenant le schema cinematique
        Dim xmlDoc As New XmlDocument
        Dim rootNode, childNode, childChildNode, tmpNode, subNode As XmlElement
        Dim i As Integer
        Dim valeurFixe As String
        Dim PosSolide As String = "0.000000"

        If NomDest = "" Then
            MsgBox("Nom de fichier manquant.", MsgBoxStyle.Exclamation, "Erreur")
            Exit Sub
        End If
        'Racine du document
        rootNode = xmlDoc.CreateElement("Callanor")
        rootNode.SetAttribute("version", "0.9")

        'System HEAD
        childNode = xmlDoc.CreateElement("HEAD")
        ' TITLE, DESCRIPTION and AUTHOR are each written only when the property is non-empty. A
        ' reader of the file must therefore treat all three as optional.
        If Doc_Prop.titre <> "" Then
            tmpNode = xmlDoc.CreateElement("TITLE")
            tmpNode.InnerText = Doc_Prop.titre
            childNode.AppendChild(tmpNode)
        End If
        If Doc_Prop.commentaire <> "" Then
            tmpNode = xmlDoc.CreateElement("DESCRIPTION")
            tmpNode.InnerText = Doc_Prop.commentaire
            childNode.AppendChild(tmpNode)
        End If
        If Doc_Prop.auteur <> "" Then
            tmpNode = xmlDoc.CreateElement("AUTHOR")
            tmpNode.InnerText = Doc_Prop.auteur
            childNode.AppendChild(tmpNode)
        End If

        ' A background is saved only when a layout is chosen and a file name is set. Either one
        ' alone writes nothing.
        If Doc_Prop.image_layout <> imagelayouts.none Then
            If Doc_Prop.image_filename <> "" Then
                tmpNode = xmlDoc.CreateElement("BACKGROUND")
                tmpNode.InnerText = Doc_Prop.image_filename
                tmpNode.SetAttribute("LAYOUT", Doc_Prop.image_layout.ToString)
                childNode.AppendChild(tmpNode)
            End If
        End If

        ' CAD_INTERFACE is always written, even when its two values are empty strings.
        tmpNode = xmlDoc.CreateElement("CAD_INTERFACE")
        tmpNode.SetAttribute("FICHIER_CAO", Doc_Prop.Decade_Datas.fichier_cao)
        tmpNode.SetAttribute("MODE", Doc_Prop.Decade_Datas.cad_mode)
        childNode.AppendChild(tmpNode)

        rootNode.AppendChild(childNode)

        'Solides
        childNode = xmlDoc.CreateElement("SOLIDES")
        ' Every solid is written with the same six initial velocity attributes of "0.000000". Only
        ' FIXED, NAME, the diagram position and the colour come from the solid itself.
        i = 0
        Do While i <= nbsolides - 1
            childChildNode = xmlDoc.CreateElement("SOLIDE")
            If Solides(i).fixe = True Then valeurFixe = "TRUE" Else valeurFixe = "FALSE"
            childChildNode.SetAttribute("FIXED", valeurFixe)
            childChildNode.SetAttribute("NAME", Solides(i).nom)
            childChildNode.SetAttribute("X_DIAGRAM", CStr(Solides(i).x_diagram))
            childChildNode.SetAttribute("Y_DIAGRAM", CStr(Solides(i).y_diagram))
            childChildNode.SetAttribute("RGB", "#" & ConvertInt2Hex(Solides(i).r) & ConvertInt2Hex(Solides(i).g) & ConvertInt2Hex(Solides(i).b))
            childChildNode.SetAttribute("V0X", PosSolide)
            childChildNode.SetAttribute("V0Y", PosSolide)
            childChildNode.SetAttribute("V0Z", PosSolide)
            childChildNode.SetAttribute("W0X", PosSolide)
            childChildNode.SetAttribute("W0Y", PosSolide)
            childChildNode.SetAttribute("W0Z", PosSolide)
            childNode.AppendChild(childChildNode)
            i = i + 1
        Loop
        rootNode.AppendChild(childNode)

        'Bati
        childNode = xmlDoc.CreateElement("FIXED")
        ' The FIXED section repeats, by name only, the solids already flagged FIXED="TRUE" above,
        ' in the same order.
        i = 0
        Do While i <= nbsolides - 1
            If Solides(i).fixe = True Then
                childChildNode = xmlDoc.CreateElement("SOLIDE")
                childChildNode.SetAttribute("NAME", Solides(i).nom)
                childNode.AppendChild(childChildNode)
            End If
            i = i + 1
        Loop
        rootNode.AppendChild(childNode)

        'Liaisons
        childNode = xmlDoc.CreateElement("LIAISONS")
        i = 0
        Do While i <= nbliaisons - 1
            childChildNode = xmlDoc.CreateElement("LIAISON")
            childChildNode.SetAttribute("NAME", Liaisons(i).nom)
            ' Only links of type TPR carry the two extra parameters. Str writes numbers with a
            ' period as the decimal separator and a leading space when they are non-negative.
            If Liaisons(i).type = TypesLiaisons.TPR Then
                childChildNode.SetAttribute("SCALAR_PARAM", Str(Liaisons(i).param))
                childChildNode.SetAttribute("DIAM1_PARAM", Str(Liaisons(i).d1))
            End If
            ' Links store their solids as indexes, so the file names them through Solides. A
            ' link's s1 and s2 must therefore be valid indexes below nbsolides.
            childChildNode.SetAttribute("Solid1", Solides(Liaisons(i).s1).nom)
            childChildNode.SetAttribute("Solid2", Solides(Liaisons(i).s2).nom)
            tmpNode = xmlDoc.CreateElement("Parametrage")
            ' The internal type is passed through TypeLiaison with DecadePerso False, so the file
            ' holds the code paired with it in MatchTypes.
            tmpNode.SetAttribute("Type", CStr(TypeLiaison(Liaisons(i).type, False)))
            subNode = xmlDoc.CreateElement("Point")
            ' The origin point is divided by 1000 before writing, so a stored 250 is written as "
            ' .25". The two vectors below are written unscaled.
            subNode.SetAttribute("X", Str(Liaisons(i).o.x / 1000))
            subNode.SetAttribute("Y", Str(Liaisons(i).o.y / 1000))
            subNode.SetAttribute("Z", Str(Liaisons(i).o.z / 1000))
            tmpNode.AppendChild(subNode)
            subNode = xmlDoc.CreateElement("Vecteur1")
            subNode.SetAttribute("X", Str(Liaisons(i).v1.x))
            subNode.SetAttribute("Y", Str(Liaisons(i).v1.y))
            subNode.SetAttribute("Z", Str(Liaisons(i).v1.z))
            tmpNode.AppendChild(subNode)
            subNode = xmlDoc.CreateElement("Vecteur2")
            subNode.SetAttribute("X", Str(Liaisons(i).v2.x))
            subNode.SetAttribute("Y", Str(Liaisons(i).v2.y))
            subNode.SetAttribute("Z", Str(Liaisons(i).v2.z))
            tmpNode.AppendChild(subNode)
            childChildNode.AppendChild(tmpNode)
            childNode.AppendChild(childChildNode)
            i = i + 1
        Loop
        rootNode.AppendChild(childNode)

        'Points lies
        childNode = xmlDoc.CreateElement("POINTS_LIES")
        i = 0
        Do While i <= ListePointsLies.longueur - 1
            childChildNode = xmlDoc.CreateElement("POINT")
            childChildNode.SetAttribute("NAME", ListePointsLies.liste(i).nom)

            childChildNode.SetAttribute("SOLID", ListePointsLies.liste(i).nom_solide)
            ' Point positions get the same division by 1000 as link origins. The owning solid is
            ' written by name, not by index.
            childChildNode.SetAttribute("X", Str(ListePointsLies.liste(i).position.x / 1000))
            childChildNode.SetAttribute("Y", Str(ListePointsLies.liste(i).position.y / 1000))
            childChildNode.SetAttribute("Z", Str(ListePointsLies.liste(i).position.z / 1000))

            childNode.AppendChild(childChildNode)
            i = i + 1
        Loop
        rootNode.AppendChild(childNode)

        'Composition 2d dans le graphe
        childNode = xmlDoc.CreateElement("CALLANOR_GRAPH")
        ' Only solids that have drawn segments get a SOLIDE_GRAPH entry. It refers to its solid by
        ' array position, so that position is what a reader must match.
        For i = 0 To nbsolides - 1
            If Not Solides(i).PointsSolide Is Nothing Then
                childChildNode = xmlDoc.CreateElement("SOLIDE_GRAPH")
                childChildNode.SetAttribute("SOLIDE_INDEX", CStr(i))
                Dim j As Integer
                ' PointsSolide is read as consecutive pairs, slots j and j+1 forming one LIGNE.
                ' Its length is therefore expected to be even: six points give three lines, at j =
                ' 0, 2 and 4.
                For j = 0 To Solides(i).PointsSolide.Length - 1 Step 2
                    tmpNode = xmlDoc.CreateElement("LIGNE")
                    tmpNode.SetAttribute("X0", Str(Solides(i).PointsSolide(j).point.x))
                    tmpNode.SetAttribute("Y0", Str(Solides(i).PointsSolide(j).point.y))
                    tmpNode.SetAttribute("Z0", Str(Solides(i).PointsSolide(j).point.z))
                    ' An indexliaison of -1 marks a point not attached to any link
                    ' (SupprimeLiaison sets it on detach). The attachment attributes are written
                    ' only for attached points.
                    If Solides(i).PointsSolide(j).indexliaison <> -1 Then
                        tmpNode.SetAttribute("INDEX_LIAISON0", Str(Solides(i).PointsSolide(j).indexliaison))
                        tmpNode.SetAttribute("INDEX_PT_ACCR0", Str(Solides(i).PointsSolide(j).indexpacc))
                    End If
                    tmpNode.SetAttribute("X1", Str(Solides(i).PointsSolide(j + 1).point.x))
                    tmpNode.SetAttribute("Y1", Str(Solides(i).PointsSolide(j + 1).point.y))
                    tmpNode.SetAttribute("Z1", Str(Solides(i).PointsSolide(j + 1).point.z))
                    If Solides(i).PointsSolide(j + 1).indexliaison <> -1 Then
                        tmpNode.SetAttribute("INDEX_LIAISON1", Str(Solides(i).PointsSolide(j + 1).indexliaison))
                        tmpNode.SetAttribute("INDEX_PT_ACCR1", Str(Solides(i).PointsSolide(j + 1).indexpacc))
                    End If
                    childChildNode.AppendChild(tmpNode)
                Next
                childNode.AppendChild(childChildNode)
            End If
        Next
        rootNode.AppendChild(childNode)

        'Systeme d'efforts
        childNode = xmlDoc.CreateElement("EFFORTS")

        ' Gravity is always written as inactive with a zero vector. The sensors, speed laws and
        ' trajectories sections that follow are written empty.
        tmpNode = xmlDoc.CreateElement("GRAVITE")
        tmpNode.SetAttribute("ACTIVE", "FALSE")
        tmpNode.SetAttribute("X", PosSolide)
        tmpNode.SetAttribute("Y", PosSolide)
        tmpNode.SetAttribute("Z", PosSolide)
        childNode.AppendChild(tmpNode)
        rootNode.AppendChild(childNode)

        'Emplacement des capteurs
        childNode = xmlDoc.CreateElement("CAPTEURS")
        rootNode.AppendChild(childNode)

        'Lois de vitesse moteur
        childNode = xmlDoc.CreateElement("LOIS_DE_VITESSE")
        rootNode.AppendChild(childNode)

        'Trajectoires
        childNode = xmlDoc.CreateElement("TRAJECTOIRES")
        rootNode.AppendChild(childNode)

        'Parametres de simulation
        childNode = xmlDoc.CreateElement("SIMULATION")
        ' Simulation settings are fixed values, not read from the document.
        childNode.SetAttribute("DT", "0.000500")
        childNode.SetAttribute("END_TIME", "1.000000")
        rootNode.AppendChild(childNode)

        xmlDoc.AppendChild(rootNode)

        xmlDoc.Save(NomDest)
        Doc_Prop.filename = NomDest
        ChangeNomFichierEntete()
    End Sub

    ''' <summary>
    ''' The title shows the bound file name, or a placeholder once the file name has been cleared.
    ''' </summary>
    Private Sub ChangeNomFichierEntete()
        If Doc_Prop.filename <> "" Then
            Me.Text = "Callanor : " & Doc_Prop.filename
        Else
            Me.Text = "Callanor : <sans nom>"
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns the index of the first solid with this name. When no solid has the name, it appends
    ''' and initialises a new solid at slot nbsolides, so a lookup can grow the array. With two
    ''' solids A and B, "B" returns 1 and "C" creates slot 2.
    ''' </summary>
    Public Function NumeroSolide(ByVal nom As String)
        Dim i As Integer

        If nbsolides <> 0 Then
            For i = 0 To nbsolides - 1
                If Solides(i).nom = nom Then
                    Return i
                End If
            Next
        End If

        ' The new solid takes the free slot at nbsolides and is counted at once.
        i = nbsolides
        Solides(i).nom = nom
        Solides(i).Initialise(TabGraphe, DrawingArea)
        nbsolides = nbsolides + 1
        Return i
    End Function

    ''' <summary>
    ''' Translates a link type code through MatchTypes, which is read as pairs: an even slot and the
    ''' odd slot after it. With DecadePerso False, TypeConv is searched among the odd slots and the
    ''' even partner is returned. With True, the search runs the other way. For example, TypeConv 4
    ''' with False matches slot 7, so slot 6 (8) is returned.
    ''' </summary>
    Public Function TypeLiaison(ByVal TypeConv As Integer, ByVal DecadePerso As Boolean)
        Dim i As Integer
        Dim base, inc0, inc1 As Integer
        Dim MatchTypes(25) As Integer
        MatchTypes(0) = 0
        MatchTypes(1) = 99
        MatchTypes(2) = 2
        MatchTypes(3) = 1
        MatchTypes(4) = 4
        MatchTypes(5) = 2
        MatchTypes(6) = 8
        MatchTypes(7) = 4
        MatchTypes(8) = 16
        MatchTypes(9) = 6
        MatchTypes(10) = 32
        MatchTypes(11) = 5
        MatchTypes(12) = 64
        MatchTypes(13) = 0
        MatchTypes(14) = 128
        MatchTypes(15) = 7
        MatchTypes(16) = 256
        MatchTypes(17) = 10
        MatchTypes(18) = 512
        MatchTypes(19) = 11
        MatchTypes(20) = 1024
        MatchTypes(21) = 9
        MatchTypes(22) = 2048
        MatchTypes(23) = 3
        MatchTypes(24) = 4096
        MatchTypes(25) = 8

        ' inc0 picks which side of each pair is searched and inc1 picks which side is returned.
        ' base is the result when nothing matches: 0 for False, 99 for True.
        If DecadePerso Then
            base = 99
            inc0 = 0
            inc1 = 1
        Else
            base = 0
            inc0 = 1
            inc1 = 0
        End If

        ' Pairs are scanned in order and the first match wins. Within each side no value repeats,
        ' so the match is unique.
        For i = 0 To MatchTypes.Length - 1 Step 2
            If MatchTypes(i + inc0) = TypeConv Then
                Return MatchTypes(i + inc1)
            End If
        Next

        Return base
    End Function

    ''' <summary>
    ''' Dispatches on the exact text of ComboModeleur. Each of the three recognised names selects a
    ''' helper executable and the extension its output file gets, and any other text only shows a
    ''' message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ModModeleur As String
        ModModeleur = ComboModeleur.Text
        Select Case ModModeleur
            Case "Solidworks"
                CreeAssemblage("CallanorSW.exe", ".sldasm")
            Case "Autodesk Inventor"
                CreeAssemblage("CallanorModInv.exe", ".iam")
            Case "Dassault Catia"
                CreeAssemblage("callanorCAT.exe", ".CatProduct")
            Case Else
                MsgBox("Sélectionnez un modeleur.")
        End Select
    End Sub

    ''' <summary>
    ''' Builds the output file name from TextBox3, writes the diagram to a temporary XML file, then
    ''' runs the helper from the application folder. The helper gets the file, the target folder,
    ''' the name, an optional scale and an optional set type. The form blocks until the helper
    ''' exits.
    ''' </summary>
    Private Sub CreeAssemblage(ByVal lc As String, ByVal ext As String)
        Dim infos, cmdl, ParamSet As String
        Dim PIS As Process
        Dim d As String
        Dim i As Integer
        Dim NomFichierTemp As String
        d = TextBox3.Text

        ' The extension is appended unless the name already ends with it, case-sensitively. For
        ' example, with ".iam", "Bielle" becomes "Bielle.iam" and "a.iam" stays as it is. A name
        ' no longer than the extension, such as ".iam", gets it appended again.
        If d.Length > ext.Length Then
            If d.Substring(d.Length - ext.Length) <> ext Then d = d + ext
        ElseIf d = "" Then
            d = "Schema cinematique" + ext
        Else
            d = d + ext
        End If

        ParamSet = ""
        ' /type is added only when ComboSet has an item selected, quoted so that the item may
        ' contain spaces.
        If ComboSet.SelectedIndex >= 0 And ComboSet.SelectedIndex < ComboSet.Items.Count Then
            ParamSet = " /type=" + Chr(34) + ComboSet.SelectedItem + Chr(34)
        End If

        ' GetTempFileName creates an empty file. EnregistreFichier then overwrites it with the
        ' diagram.
        NomFichierTemp = My.Computer.FileSystem.GetTempFileName
        If NomFichierTemp = "" Then
            MsgBox("Impossible de créer un fichier temporaire. Création interrompue.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The document stays bound to its own file, not to the temporary copy.
        Dim nomDocument As String = Doc_Prop.filename
        ' EnregistreFichier rebinds the document to the file it saves. The saved name is put back
        ' afterwards so that the temporary file never becomes the document's file.
        EnregistreFichier(NomFichierTemp)
        Doc_Prop.filename = nomDocument
        ChangeNomFichierEntete()

        ' The executable path is not quoted: Process.Start takes it whole, spaces included.
        cmdl = Application.StartupPath

        'ajouter le separateur de chemin s'il n'est pas present

        If cmdl.Chars(cmdl.Length - 1) <> IO.Path.DirectorySeparatorChar Then
            cmdl = cmdl + IO.Path.DirectorySeparatorChar
        End If

        cmdl = cmdl + lc

        infos = "/file=" + Chr(34) + NomFichierTemp + Chr(34)
        ' Double quotes are stripped from the folder and the name so that the quotes wrapping each
        ' argument stay balanced.
        infos = infos & " /dir=" & Chr(34) & TextBox2.Text.Replace("""", "") & Chr(34)
        infos = infos & " /name=" & Chr(34) & d.Replace("""", "") & Chr(34)

        ' The scale is sent only when it differs from 1. Trim removes the leading space that Str
        ' adds, so 1.5 is sent as "/scale=1.5".
        If Echelle <> 1 Then
            infos = infos & " /scale=" & Str(Echelle).Trim
        End If

        infos = infos + ParamSet
        'lance programme callanor
        ' The temporary file is deleted even when the helper cannot be started.
        Try
            ' WaitForExit runs on the UI thread, so the editor stops responding until the helper
            ' ends.
            PIS = Process.Start(cmdl, infos)
            i = PIS.Id
            PIS.WaitForExit()
            PIS.Dispose()
        Finally
            My.Computer.FileSystem.DeleteFile(NomFichierTemp)
        End Try
    End Sub

    Private Sub TextBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Leave
    End Sub

#Region "Fonctions d'affichage et d'interraction avec le graphe"

    ''' <summary>
    ''' The track bar holds the scale times 100, so a value of 150 gives Echelle 1.5. Writing
    ''' TextBox4 here also fires its TextChanged handler, which puts the same value back on the bar.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        Echelle = TrackBar1.Value / 100
        TextBox4.Text = Echelle.ToString
    End Sub

    ''' <summary>
    ''' Typed text sets Echelle directly, while the bar only follows within its range. A scale
    ''' beyond the bar's limits is kept in Echelle while the bar rests at its end. Text that is not
    ''' numeric turns the box red and leaves Echelle unchanged.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If IsNumeric(TextBox4.Text) Then
            Echelle = StringToDouble(TextBox4.Text)
            Dim i As Double
            i = Echelle * 100
            If i < TrackBar1.Minimum Then i = TrackBar1.Minimum
            If i > TrackBar1.Maximum Then i = TrackBar1.Maximum
            TrackBar1.Value = CInt(i)
            TextBox4.BackColor = Color.White
        Else
            TextBox4.BackColor = Color.Red
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns the first solid, in index order, under the point, or -1. RenduGraphe draws the
    ''' solids from the last index to the first, so this is the one drawn on top.
    ''' </summary>
    Private Function QuelSolideSurXY(ByVal x As Integer, ByVal y As Integer)
        Dim i As Integer
        If nbsolides > 0 Then
            For i = 0 To nbsolides - 1
                If Solides(i).SurPoint(x, y) Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Returns the first link whose DistancePoint to the point is below 5, or -1 when there is
    ''' none.
    ''' </summary>
    Private Function QuelleLiaisonSurXY(ByVal x As Integer, ByVal y As Integer)
        Dim i As Integer
        If nbliaisons > 0 Then
            For i = 0 To nbliaisons - 1
                If Liaisons(i).DistancePoint(x, y) < 5 Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

#Region "Fonctions de rendu du graphe"

    ''' <summary>
    ''' Loads the document's background image into ImageDeFond before the first render. If loading
    ''' fails, the image name and layout are cleared first, so RenduGraphe never draws a missing
    ''' image. The user can then pick the file by hand, and the layout is restored only if that file
    ''' loads.
    ''' </summary>
    Public Sub AmorceDocument()
        Dim layout() As Windows.Forms.ImageLayout = {Windows.Forms.ImageLayout.Center, Windows.Forms.ImageLayout.None, Windows.Forms.ImageLayout.Stretch, Windows.Forms.ImageLayout.Tile, Windows.Forms.ImageLayout.Zoom}
        If Doc_Prop.image_layout <> imagelayouts.none Then
            If Doc_Prop.image_filename <> "" Then
                Try
                    ImageDeFond = CType(Image.FromFile(Doc_Prop.image_filename), Bitmap)
                Catch ex As Exception
                    Dim im As String = Doc_Prop.image_filename
                    Dim ly As Integer = Doc_Prop.image_layout
                    Doc_Prop.image_filename = ""
                    Doc_Prop.image_layout = imagelayouts.none
                    Dim rep As MsgBoxResult = MsgBox("L'image de fond " & im & " n'a pas pu être lue." & vbCr & "Voulez-vous rechercher manuellement ce fichier ?", MsgBoxStyle.YesNo, "Erreur de fichier")
                    If rep = MsgBoxResult.Yes Then
                        If DialogProp.OpenImageDialog.ShowDialog() = DialogResult.OK Then
                            Try
                                ImageDeFond = CType(Image.FromFile(DialogProp.OpenImageDialog.FileName), Bitmap)
                                Doc_Prop.image_filename = DialogProp.OpenImageDialog.FileName
                                Doc_Prop.image_layout = ly
                            Catch ex2 As Exception
                                MsgBox("Image introuvable.", MsgBoxStyle.Exclamation, "Erreur de fichier")
                            End Try
                        End If
                    End If
                End Try
            End If
        End If
        ' Whatever happened to the image, editing starts in the inactive mode.
        ModeInactif()
    End Sub

    ''' <summary>
    ''' Draws the background, the link arcs and the solids through DrawingArea, then copies
    ''' BackBuffer onto the page with Viewable in a single call. It does nothing until both surfaces
    ''' exist or while the window is minimised.
    ''' </summary>
    Private Sub RenduGraphe()
        If Viewable Is Nothing Or BackBuffer Is Nothing Then Exit Sub
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Dim i, j As Integer
        Dim sx, sy As Integer
        Dim zx, zy As Single
        Dim rect As Rectangle
        sx = TabGraphe.Width
        sy = TabGraphe.Height

        ' Each layout places ImageDeFond against the page size sx by sy. Stretch and tile cover
        ' the whole page, so only they skip the white clear.
        If Doc_Prop.image_layout <> imagelayouts.none Then
            Select Case Doc_Prop.image_layout
                Case imagelayouts.center 'centre
                    DrawingArea.Clear(Color.White)
                    ' Centring uses half the size difference, which is negative when the image is
                    ' larger than the page, so the image is cut evenly on both sides.
                    rect.X = CInt((sx - ImageDeFond.Width) / 2)
                    rect.Y = CInt((sy - ImageDeFond.Height) / 2)
                    rect.Width = ImageDeFond.Width
                    rect.Height = ImageDeFond.Height
                    DrawingArea.DrawImage(ImageDeFond, rect)

                Case imagelayouts.topleft
                    DrawingArea.Clear(Color.White)
                    rect.X = 0
                    rect.Y = 0
                    rect.Width = ImageDeFond.Width
                    rect.Height = ImageDeFond.Height
                    DrawingArea.DrawImage(ImageDeFond, rect)

                Case imagelayouts.stretch
                    rect.X = 0
                    rect.Y = 0
                    rect.Width = sx
                    rect.Height = sy
                    DrawingArea.DrawImage(ImageDeFond, rect)

                ' Tiles are drawn from 0 up to and including sx and sy, so the last row and column
                ' may overhang the page edge.
                Case imagelayouts.tile
                    rect.Width = ImageDeFond.Width
                    rect.Height = ImageDeFond.Height
                    For i = 0 To sx Step ImageDeFond.Width
                        For j = 0 To sy Step ImageDeFond.Height
                            rect.X = i
                            rect.Y = j
                            DrawingArea.DrawImage(ImageDeFond, rect)
                        Next
                    Next

                ' Zoom uses the smaller of the two ratios so that the whole image fits, then
                ' centres it. For example, an 800x600 page and a 400x400 image give zx 2 and zy
                ' 1.5, so the image is drawn 600x600 at X 100, Y 0.
                Case imagelayouts.zoom ' Zoom
                    DrawingArea.Clear(Color.White)
                    If ImageDeFond.Width <> 0 And ImageDeFond.Height <> 0 Then
                        zx = CSng((sx / ImageDeFond.Width))
                        zy = CSng((sy / ImageDeFond.Height))
                        If zx > zy Then
                            rect.Width = CInt((ImageDeFond.Width * zy))
                            rect.Height = CInt((ImageDeFond.Height * zy))
                        Else
                            rect.Width = CInt((ImageDeFond.Width * zx))
                            rect.Height = CInt((ImageDeFond.Height * zx))
                        End If
                        rect.X = CInt((sx - rect.Width) / 2)
                        rect.Y = CInt((sy - rect.Height) / 2)
                        DrawingArea.DrawImage(ImageDeFond, rect)
                    End If
            End Select
        Else
            DrawingArea.Clear(Color.White)
        End If

        ' The per-pair link counts must be fresh before TraceCourbe draws the arcs, since they
        ' separate arcs that join the same two solids.
        CompteLiaisonsEntreSolides()

        ' Arcs join the solids' render positions, so these follow x_diagram and y_diagram first.
        For i = 0 To nbsolides - 1
            Solides(i).InitRender()
        Next

        ' Links are drawn before the solids, so the solids cover the ends of the arcs.
        If nbliaisons > 0 Then
            For i = 0 To nbliaisons - 1
                Liaisons(i).TraceCourbe(TabGraphe, DrawingArea, Solides)
            Next
        End If

        If nbsolides > 0 Then
            For i = nbsolides - 1 To 0 Step -1
                Solides(i).Render(DrawingArea)
            Next
        End If

        ' Only this copy touches the visible page. Everything above went through DrawingArea.
        Viewable.DrawImageUnscaled(BackBuffer, 0, 0)
    End Sub

#End Region

    ''' <summary>
    ''' Painting is ignored until FormLoaded is set.
    ''' </summary>
    Private Sub TabGraphe_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabGraphe.Paint
        If FormLoaded Then
            MyBase.OnPaint(e)
            ' Under Mono a Graphics taken while the page was hidden keeps the page's old size, so
            ' the page's surface is taken anew each time it is painted, the old one released here.
            If Viewable IsNot Nothing Then Viewable.Dispose()
            Viewable = TabGraphe.CreateGraphics
            RenduGraphe()
        End If
    End Sub

    ''' <summary>
    ''' The double buffer is reallocated only when the page has a real size. Minimising skips it,
    ''' and RenduGraphe skips drawing while minimised.
    ''' </summary>
    Private Sub TabGraphe_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabGraphe.Resize
        If FormLoaded Then
            If Not (Me.WindowState = FormWindowState.Minimized) Then
                AllocDoubleBuffer()
            End If
        End If
    End Sub

#Region "Fonction de pilotage du graphe avec la souris"

    ''' <summary>
    ''' Left clicks advance the current mode. Link creation runs from first solid to second solid
    ''' and back to first solid, so links can be chained. A delete removes one item and returns to
    ''' the inactive mode. Clicks on empty space leave the mode unchanged.
    ''' </summary>
    Private Sub TabGraphe_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabGraphe.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim i, j As Integer
            If Mode = Modes.LiaisonSolide1 Then
                i = QuelSolideSurXY(e.Location.X, e.Location.Y)
                If i >= 0 Then
                    ChoixSolide = i
                    ModeCreationLiaisonsS2()
                Else
                    Exit Sub
                End If

            ElseIf Mode = Modes.LiaisonSolide2 Then
                j = QuelSolideSurXY(e.Location.X, e.Location.Y)
                ' The second solid must differ from the first, so a link never joins a solid to
                ' itself.
                If j >= 0 And j <> ChoixSolide Then
                    Liaisons(nbliaisons).s1 = ChoixSolide
                    Liaisons(nbliaisons).s2 = j
                    ' The link is built in the free slot at nbliaisons and counted only if Edite
                    ' returns True. A cancelled link leaves the count as it was.
                    If Liaisons(nbliaisons).Edite(Solides) = True Then
                        Liaisons(nbliaisons).InitSymbole()
                        Liaisons(nbliaisons).InitCouleursSymb(Solides)
                        nbliaisons = nbliaisons + 1
                        RenduGraphe()
                    End If
                    ModeCreationLiaisonsS1()
                Else
                    Exit Sub
                End If

            ElseIf Mode = Modes.SupprimeLiaison Then
                i = QuelleLiaisonSurXY(e.Location.X, e.Location.Y)
                If i >= 0 Then
                    SupprimeLiaison(i)
                    ModeInactif()
                    RenduGraphe()
                End If

            ElseIf Mode = Modes.SupprimeSolide Then
                i = QuelSolideSurXY(e.Location.X, e.Location.Y)
                If i >= 0 Then
                    SupprimeSolide(i)
                    ModeInactif()
                    RenduGraphe()
                End If
            End If

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' In the inactive mode, pressing on a solid records it in Solide_MouseDown before entering
    ''' drag mode, which reads that field for its status text.
    ''' </summary>
    Private Sub TabGraphe_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabGraphe.MouseDown
        Dim i As Integer
        If Mode = Modes.Inactif Then 'mode inactif
            If nbsolides > 0 Then
                For i = 0 To nbsolides - 1
                    If Solides(i).SurPoint(e.X, e.Y) Then
                        Solide_MouseDown = i
                        ModeDeplaceSolide()
                        Exit Sub
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub TabGraphe_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabGraphe.MouseUp
        ' Releasing the button ends a drag. The solid keeps the position set by the last move.
        If Mode = Modes.DeplaceSolide Then
            ModeInactif()
        End If
    End Sub

    ''' <summary>
    ''' During a drag, each move repositions the solid and redraws everything. In the link modes,
    ''' the solid under the pointer is drawn bold straight onto the page, and a full redraw erases
    ''' that highlight once the pointer leaves it.
    ''' </summary>
    Private Sub TabGraphe_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabGraphe.MouseMove
        Dim i As Integer
        If Mode = Modes.DeplaceSolide Then
            Solides(Solide_MouseDown).NewRenderPosition(e.X, e.Y)
            RenduGraphe()

        ElseIf (Mode = Modes.LiaisonSolide1) Or (Mode = Modes.LiaisonSolide2) Then
            i = QuelSolideSurXY(e.X, e.Y)
            If i >= 0 Then
                Solides(i).RenderBold(Viewable)
            Else
                RenduGraphe()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the page resets any mode, which also abandons a half-chosen link or a pending
    ''' delete.
    ''' </summary>
    Private Sub TabGraphe_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabGraphe.MouseLeave
        ModeInactif()
        RenduGraphe()
    End Sub

#End Region

#Region "Menu contextuel et barre d'outils du graphe, onglet Production"

    ''' <summary>
    ''' Le nouveau solide prend la case libre à nbsolides ; il n'est compté qu'après OK.
    ''' </summary>
    Private Sub CréerUnSolideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CréerUnSolideToolStripMenuItem.Click, ToolStripButton4.Click
        ModeInactif()
        Solides(nbsolides).nom = "Solide " & (nbsolides + 1)
        Solides(nbsolides).Initialise(TabGraphe, DrawingArea)
        Solides(nbsolides).EditeSolide(ListePointsLies)
        ' The choice is read from DialogSolide after EditeSolide returns. On cancel, the slot is
        ' replaced with a fresh solide so that the next creation starts clean.
        If DialogSolide.DialogResult = DialogResult.OK Then
            nbsolides = nbsolides + 1
        Else
            Solides(nbsolides) = New solide
        End If
        RenduGraphe()
    End Sub

    Private Sub CréerDesLiaisonsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CréerDesLiaisonsToolStripMenuItem.Click, ToolStripButton6.Click
        ModeCreationLiaisonsS1()
    End Sub

    ''' <summary>
    ''' Only the mode and the status text change. The click handler does the deletion.
    ''' </summary>
    Private Sub SupprimerUnSolideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerUnSolideToolStripMenuItem.Click, ToolStripButton5.Click
        Mode = Modes.SupprimeSolide
        ToolStripStatusLabel1.Text = "Cliquer sur le solide à supprimer."
    End Sub

    Private Sub SupprimerUneLiaisonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupprimerUneLiaisonToolStripMenuItem.Click, ToolStripButton7.Click
        Mode = Modes.SupprimeLiaison
        ToolStripStatusLabel1.Text = "Cliquer sur la liaison à supprimer."
    End Sub

    ''' <summary>
    ''' The chosen folder becomes the /dir argument that CreeAssemblage sends to the helper.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            TextBox2.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' InitComboSetLiaisons is rerun whenever the modeller choice changes.
    ''' </summary>
    Private Sub ComboModeleur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboModeleur.SelectedIndexChanged
        InitComboSetLiaisons()
    End Sub

#End Region

#Region "Modes et édition du graphe"

    ''' <summary>
    ''' Vide le document : plus de solide, de liaison ni de point lié, propriétés remises à zéro.
    ''' fichierxml est gardé, car InitialiseApplication le lit juste après.
    ''' </summary>
    Public Sub NouveauFichier()
        ' Both arrays are cleared over their full length, not just up to the counts, so no old
        ' entry survives past the reset.
        Array.Clear(Liaisons, 0, Liaisons.Length)
        Array.Clear(Solides, 0, Solides.Length)
        nbliaisons = 0
        nbsolides = 0
        ListePointsLies.init()
        Doc_Prop.NouveauDoc()
        ChangeNomFichierEntete()
        BloqueSchema(False)
    End Sub

    ''' <summary>
    ''' Mode DecadeWorks : chaque solide dont le nom ne finit pas par un index le reçoit, et les
    ''' points liés qui le nomment suivent le nouveau nom.
    ''' </summary>
    Private Sub NomSolideCompatibleDW()
        Dim i, j As Integer
        Dim ancien As String
        For i = 0 To nbsolides - 1
            ' Only the solid names change. Links refer to solids by index and need no update, but
            ' point links refer by name and are renamed to match.
            If Not Solides(i).IsNomCompatibleDW() Then
                ancien = Solides(i).nom
                Solides(i).NomCompatibleDW(i + 1)
                For j = 0 To ListePointsLies.longueur - 1
                    If ListePointsLies.liste(j).nom_solide = ancien Then ListePointsLies.liste(j).nom_solide = Solides(i).nom
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns to the state in which a mouse press may start a drag, and restores the default
    ''' cursor.
    ''' </summary>
    Private Sub ModeInactif()
        Mode = Modes.Inactif
        ToolStripStatusLabel1.Text = "Inactif"
        TabGraphe.Cursor = Cursors.Default
    End Sub

    Private Sub ModeDeplaceSolide()
        Mode = Modes.DeplaceSolide
        ToolStripStatusLabel1.Text = "Déplacement du solide " & Solides(Solide_MouseDown).nom
        TabGraphe.Cursor = Cursors.SizeAll
    End Sub

    Private Sub ModeCreationLiaisonsS1()
        Mode = Modes.LiaisonSolide1
        ToolStripStatusLabel1.Text = "Liaison : cliquer sur le premier solide."
        TabGraphe.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' The cursor is left as ModeCreationLiaisonsS1 set it. ChoixSolide must already hold the first
    ''' solid.
    ''' </summary>
    Private Sub ModeCreationLiaisonsS2()
        Mode = Modes.LiaisonSolide2
        ToolStripStatusLabel1.Text = "Liaison avec " & Solides(ChoixSolide).nom & " : cliquer sur le second solide."
    End Sub

    ''' <summary>
    ''' Supprime le solide index avec ses liaisons et ses points liés ; les liaisons restantes
    ''' gardent leurs solides, dont les index au-delà descendent d'un cran.
    ''' </summary>
    Private Sub SupprimeSolide(ByVal index As Integer)
        ' The order matters. Links are removed first, then the point links, which need the solid's
        ' name while it is still in its slot. The solids are shifted only after that, and
        ' surviving links are renumbered last.
        Dim i As Integer
        ' Links are removed from the highest index down, so the shifts made by SupprimeLiaison
        ' never move a link that the loop has not yet checked.
        For i = nbliaisons - 1 To 0 Step -1
            If Liaisons(i).s1 = index Or Liaisons(i).s2 = index Then SupprimeLiaison(i)
        Next
        i = 0
        ' i advances only when nothing was removed, because removing an entry moves the next one
        ' into position i.
        While i < ListePointsLies.longueur
            If ListePointsLies.liste(i).nom_solide = Solides(index).nom Then ListePointsLies.supprime(i) Else i = i + 1
        End While
        For i = index To nbsolides - 2
            Solides(i) = Solides(i + 1)
        Next
        nbsolides = nbsolides - 1
        Solides(nbsolides) = New solide
        ' For example, deleting solid 1 of three turns a link between solids 0 and 2 into one
        ' between 0 and 1.
        For i = 0 To nbliaisons - 1
            If Liaisons(i).s1 > index Then Liaisons(i).s1 -= 1
            If Liaisons(i).s2 > index Then Liaisons(i).s2 -= 1
        Next
    End Sub

    ''' <summary>
    ''' Supprime la liaison index ; les points des solides qui y étaient accrochés sont détachés et
    ''' ceux des liaisons suivantes suivent leur nouvel index.
    ''' </summary>
    Private Sub SupprimeLiaison(ByVal index As Integer)
        Dim i, j As Integer
        ' After the shift, the last used slot is replaced with a fresh liaison, so slots at or
        ' above nbliaisons stay empty.
        For i = index To nbliaisons - 2
            Liaisons(i) = Liaisons(i + 1)
        Next
        nbliaisons = nbliaisons - 1
        Liaisons(nbliaisons) = New liaison
        For i = 0 To nbsolides - 1
            If Not Solides(i).PointsSolide Is Nothing Then
                ' Points attached to the removed link are detached to -1, and points attached to
                ' later links follow the shift. For example, deleting link 2 turns index 2 into -1
                ' and 5 into 4, and leaves 1 unchanged.
                For j = 0 To UBound(Solides(i).PointsSolide)
                    If Solides(i).PointsSolide(j).indexliaison = index Then
                        Solides(i).PointsSolide(j).indexliaison = -1
                    ElseIf Solides(i).PointsSolide(j).indexliaison > index Then
                        Solides(i).PointsSolide(j).indexliaison -= 1
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Numérote les liaisons entre une même paire de solides (n = 0, 1, 2...) pour que
    ''' CalculeArc trace leurs arcs séparés.
    ''' </summary>
    Private Sub CompteLiaisonsEntreSolides()
        ' Each link's n is the number of earlier links that join the same pair of solids in either
        ' direction. For example, links (A,B), (B,A), (A,C) and (A,B) get n values of 0, 1, 0 and
        ' 2.
        Dim i, j As Integer
        For i = 0 To nbliaisons - 1
            Liaisons(i).n = 0
            For j = 0 To i - 1
                If (Liaisons(j).s1 = Liaisons(i).s1 And Liaisons(j).s2 = Liaisons(i).s2) Or
                   (Liaisons(j).s1 = Liaisons(i).s2 And Liaisons(j).s2 = Liaisons(i).s1) Then Liaisons(i).n += 1
            Next
        Next
    End Sub

#End Region

End Class
