Public Structure solide
    Public fixe As Boolean
    Public nom As String
    Public x_diagram, y_diagram As Integer
    Public xRender, yRender As Integer
    'couleur
    Public r, g, b As UInt16
    'géométrie du trait
    Public EpaisseurTrait As Integer
    Public StyleTrait As Integer
    ' position du bloc de base pour le rendu (calculée par la fonction InitRender() )
    Public x0B, y0B, x1B, y1B As Integer
    Public lRender, hRender As Integer
    Public xTextRender, yTextRender As Integer
    Public lTextRender, hTextRender As Integer
    'liste des points sur le solide
    Public PointsSolide() As pointsolide_def
    Public tabpage As TabPage

    Sub Initialise(ByVal tabpage As TabPage, ByVal surface As Graphics)
        r = CUShort(Int(Rnd() * 256))
        g = CUShort(Int(Rnd() * 256))
        b = CUShort(Int(Rnd() * 256))
        ' Starts at 0 to 99 percent of the tab page in each direction.
        x_diagram = CInt(Int(Rnd() * 100))
        y_diagram = CInt(Int(Rnd() * 100))
        fixe = False
        Me.tabpage = tabpage
        InitRender()
    End Sub
    Sub Render(ByVal support As Graphics)
        RawRender(2, support)
    End Sub
    Sub RenderBold(ByVal support As Graphics)
        RawRender(3, support)
    End Sub
    Private Sub RawRender(ByVal w As Integer, ByVal support As Graphics)
        Dim stylo As New Pen(Color.Black)
        ' Opaque alpha plus packed RGB. For example, r=255, g=128, b=0 gives ARGB FF FF 80 00.
        Dim facade As New SolidBrush(Color.FromArgb(CInt(&HFF000000 + r * 65536 + g * 256 + b)))
        Dim ombre As New SolidBrush(Color.FromArgb(110, 0, 0, 0))
        Dim rectangle As Rectangle

        'si c'est un solide abscons, ne pas le rendre
        'sera rendu par la fonction RenderRecalcule si nom ou taille de la police sont changés
        If nom Is Nothing Then GoTo fin

        Call InitRender()
        stylo.Width = w

        With support
            'mode antialiasing
            .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            .SmoothingMode = Drawing2D.SmoothingMode.HighQuality

            'dessin de la punaise
            If fixe = True Then
                ' The pin is drawn before the ellipse, so the ellipse hides the part of the stem
                ' above the block's lower edge.
                .DrawLine(Pens.Black, xRender, yRender, xRender, y1B + 5)
                .DrawLine(Pens.Black, xRender - 10, y1B + 5, xRender + 10, y1B + 5)
                .DrawLine(Pens.Black, xRender - 4, y1B + 5, xRender - 10, y1B + 11)
                .DrawLine(Pens.Black, xRender + 3, y1B + 5, xRender - 3, y1B + 11)
                .DrawLine(Pens.Black, xRender + 10, y1B + 5, xRender + 4, y1B + 11)
            End If

            ' The shadow is offset 8 pixels and drawn first, so the face covers all of it but its
            ' lower right edge.
            .FillEllipse(ombre, New Rectangle(x0B + 8, y0B + 8, lRender, hRender))
            .FillEllipse(facade, New Rectangle(x0B, y0B, lRender, hRender))
            .DrawEllipse(stylo, New Rectangle(x0B, y0B, lRender, hRender))
            .DrawString(nom, tabpage.Font, Brushes.Black, xTextRender, yTextRender)
        End With
fin:    facade.Dispose()
        stylo.Dispose()
        ombre.Dispose()
    End Sub
    Public Sub InitRender()
        ' Diagram coordinates are percentages of the tab page. For example, 50 on an
        ' 800-pixel-wide page gives 400.
        xRender = CInt(x_diagram * tabpage.Width / 100)
        yRender = CInt(y_diagram * tabpage.Height / 100)
        ' initialisation de toutes les variables de rendu du bloc du bas

        'position du solide sur l'écran
        Dim t As Size = TextRenderer.MeasureText(nom, tabpage.Font)
        lTextRender = t.Width
        hTextRender = t.Height
        'taille du bloc de base
        lRender = lTextRender + 40
        hRender = hTextRender * 2
        x0B = CInt(xRender - lRender / 2)
        y0B = CInt(yRender - hRender / 2)
        x1B = CInt(xRender + lRender / 2)
        y1B = CInt(yRender + hRender / 2)
        'position du texte dans le bloc
        xTextRender = CInt(xRender - lTextRender / 2)
        yTextRender = CInt(yRender - hTextRender / 2)
    End Sub
    Function SurPoint(ByVal xpt As Integer, ByVal ypt As Integer)
        'renvoie vrai si le point (xpt;ypt) est à l'intérieur de la boîte englobante du solide
        'utilisé pour l'animation de la souris
        If xpt >= x0B And xpt <= x1B And ypt >= y0B And ypt <= y1B Then
            Return True
        Else : Return False
        End If
    End Function
    Sub EditeSolide(ByRef PointsLies As Liste_points_lies_def)
        Dim i, j As Integer
        Dim t(3) As String

        'initialisation des contrôles de la boîte de dialogue
        DialogSolide.TextBox1.Text = nom
        DialogSolide.Label2.BackColor = Color.FromArgb(CInt(&HFF000000 + r * 65536 + g * 256 + b))
        DialogSolide.CheckBox1.Checked = fixe
        DialogSolide.Label_R.Text = r.ToString
        DialogSolide.Label_G.Text = g.ToString
        DialogSolide.Label_B.Text = b.ToString
        'initialisation de la page de Grid
        DialogSolide.DataSet1.Tables(0).Clear()
        For i = 0 To PointsLies.longueur - 1
            If PointsLies.liste(i).nom_solide = Me.nom Then
                t(0) = PointsLies.liste(i).nom
                ' Str always uses a period as the decimal separator and puts a leading space
                ' before non-negative numbers.
                t(1) = Str(PointsLies.liste(i).position.x)
                t(2) = Str(PointsLies.liste(i).position.y)
                t(3) = Str(PointsLies.liste(i).position.z)
                DialogSolide.DataSet1.Tables(0).Rows.Add(t)
            End If
        Next

        If DialogSolide.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'récupération des points liés
            i = 0
            ' i advances only when the entry at i is not removed, and longueur is reread on each
            ' pass.
            While i < PointsLies.longueur
                If PointsLies.liste(i).nom_solide = Me.nom Then PointsLies.supprime(i) Else i = i + 1
            End While
            'récupération des données sur le solide lui même
            If DialogSolide.TextBox1.Text <> "" Then nom = DialogSolide.TextBox1.Text
            r = CUShort(Val(DialogSolide.Label_R.Text))
            g = CUShort(Val(DialogSolide.Label_G.Text))
            b = CUShort(Val(DialogSolide.Label_B.Text))
            fixe = DialogSolide.CheckBox1.Checked

            For i = 0 To DialogSolide.DataSet1.Tables(0).Rows.Count - 1
                Dim saisie_valable As Boolean = True
                For j = 0 To 3
                    t(j) = DialogSolide.DataSet1.Tables(0).Rows(i).Item(j).ToString
                    ' A row with any empty cell (name, x, y or z) is dropped rather than inserted.
                    If t(j) = "" Then saisie_valable = False
                Next
                If saisie_valable = True Then PointsLies.insere_nouveau(t(0), Me.nom, S2D.StringToDouble(t(1)), S2D.StringToDouble(t(2)), S2D.StringToDouble(t(3)))
            Next i
        End If
    End Sub
    Public Sub Efface()
        nom = ""
    End Sub
    Public Sub NewRenderPosition(ByVal xr As Integer, ByVal yr As Integer)
        xRender = xr
        yRender = yr
        ' This is the inverse of InitRender, rounded to a whole percent. For example, 400 on 800
        ' pixels gives 50.
        x_diagram = CInt(xr * 100 / (tabpage.Width))
        y_diagram = CInt(yr * 100 / (tabpage.Height))
    End Sub
    Public Sub NomCompatibleDW(ByVal index As Integer)
        'renomme le solide avec un suffixe d'index afin de le rendre compatible avec DW
        '(le nom doit absolument se terminer par -1 ou -2 ou par l'æquivalent en chiffres romains -I ou -II
        Dim x As Integer = nom.LastIndexOf("-")
        If x = -1 Then
            nom &= "-" & index.ToString
        ElseIf x < nom.Length - 1 Then
            Dim t As String = nom.Remove(x + 1)
            nom = t & index.ToString
        Else : nom &= index.ToString
        End If

    End Sub
    Public Function IsNomCompatibleDW()
        Dim y As String
        Dim n As Double
        Dim retour As Boolean = False
        Dim x As Integer = nom.LastIndexOf("-")
        If x <> -1 Then
            If x < nom.Length - 1 Then
                y = nom.Substring(x + 1)
                n = Val(y)
                ' The suffix must survive a round trip through a number: "2" passes, but "02"
                ' gives "2" and "abc" gives "0", so both fail.
                If n.ToString = y Then retour = True
            End If
        End If
        Return retour
    End Function
    Public Function DWRootName()
        If IsNomCompatibleDW() = False Then Return nom
        Dim x As Integer = nom.LastIndexOf("-")
        ' Drops the dash and its suffix, so "Bras-2" gives "Bras".
        Return nom.Remove(x)
    End Function
    Sub AjoutePoint(ByVal nouveaupoint As pointsolide_def)
        ' An empty array has UBound -1, so the first point goes at index 0.
        If PointsSolide Is Nothing Then ReDim PointsSolide(-1)
        Dim i As Integer = UBound(PointsSolide) + 1
        ReDim Preserve PointsSolide(i)
        PointsSolide(i) = nouveaupoint
    End Sub
End Structure


Public Structure doc_prop_structure
    Public auteur As String
    Public titre As String
    Public commentaire As String
    Public Decade_Datas As decade_data_block
    Public image_layout As Integer
    Public image_filename As String
    'pour sauvegarde interne future.....
    Public filename As String
    Sub NouveauDoc()
        titre = ""
        commentaire = ""
        auteur = ""
        Decade_Datas.Reset()
        image_layout = imagelayouts.none
        image_filename = ""
        filename = ""
    End Sub
End Structure
