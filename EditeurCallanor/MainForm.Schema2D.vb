Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Data.OleDb
Imports Microsoft.DirectX.Direct3D
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Structure InfoReticule_def
        Dim typeobjet As Integer    'type de fonction: 0=aucune fonction, 1=gère les solides, 2=gère les liaisons
        Dim x_coord As Integer      'coordonnée d'écran utile, donnée par la souris de l'échantillonnage 2D à l'échantillonage 3D
        Dim y_coord As Integer      'coordonnée d'écran utile, donnée par la souris de l'échantillonnage 2D à l'échantillonage 3D
        Dim indexobjet As Integer   'pointeur vers l'objet (indice dans les listes 'Solides' ou 'Liaisons')
        Dim indexpacc As Integer    'pointeur vers l'assemblage si le détail est affiché ou 'pacc(pointeur vers l'assemblage affiché), -1 sinon
        Dim layer As Integer        'indique dans lequel calque se trouve l'objet; 1 ou 2
    End Structure
    Public Enum Plans ' plans d'affichage 2D
        PlanXY = 0
        PlanZY = 1
        PlanXZ = 2
    End Enum
    Public Enum Modes
        Inactif = 0
        DeplaceSolide = 1
        LiaisonSolide1 = 2
        LiaisonSolide2 = 3
        SupprimeSolide = 4
        SupprimeLiaison = 5
    End Enum

    Private Structure Rect ' utile pour maximiser à tout l'écran
        Dim Left As Long
        Dim Top As Long
        Dim Right As Long
        Dim Bottom As Long
    End Structure


    'indique quel schéma 2D est affiché et quel mode est utilisé
    Public Enum SchemaModes
        Inactif = 0 ' affichage standard et pas d'intéraction utilisateur
        RotationLiaison = 1
        DéplacerLiaison = 2
        SupprimeLiaison = 3
        TracerSolide = 4
        Pan = 5
        PlaceLiaisonDébut = 100
        PlaceLiaisonEncastrement = 101
        PlaceLiaisonPivot = 102
        PlaceLiaisonGlissière = 103
        PlaceLiaisonHélicoïdale = 104
        PlaceLiaisonPivotGlissant = 105
        PlaceLiaisonRotuleADoigt = 106
        PlaceLiaisonRotule = 107
        PlaceLiaisonAppuiPlan = 108
        PlaceLiaisonLinéaireRectiligne = 109
        PlaceLiaisonLinéaireAnnulaire = 110
        PlaceLiaisonPonctuelle = 111
        PlaceLiaisonTPR = 112
        PlaceLiaisonFin = 113
    End Enum

    ' Pour gérer le schéma en 3D
    Public Enum v3D
        unloaded = 0 ' la vue3d est à l'arret
        requested = 1 ' la vue3d a été demandée, mais pas encore ouverte
        active = 2 'la voie 3d est active
        main_request_stop = 3 ' le thread main a exécuté la requete de stop du thread visuel3d
    End Enum

    'Procédure de calcul de l'échantillonage pour l'affichage du schéma 2D
    Private Sub CalculeEchSchema2D(Optional ByVal garderEchelle As Boolean = False)
        Dim schema2DXmin As Double
        Dim schema2DXmax As Double
        Dim schema2DYmin As Double
        Dim schema2DYmax As Double

        Dim EchX, EchY As Single
        ' Does nothing until FormLoaded is set, so the earlier factor and origin stay.
        If FormLoaded = False Then Exit Sub
        ' With no links, the factor is 1 and the origin is 0.
        If nbliaisons = 0 Then
            EchSchema2D = 1.0
            OxSchema = 0
            OySchema = 0
            Exit Sub
        End If

        Dim Indexliaisons As Integer
        Dim liaisoncourante As liaison
        Dim Symbole2D As Symbole2D.symbol_def
        Dim cx, cy As Double
        Dim bornes As Boolean = False

        For Indexliaisons = 0 To nbliaisons - 1
            liaisoncourante = Liaisons(Indexliaisons)
            ' Links of type 99 are left out of the bounds.
            If Not liaisoncourante.type = TypesLiaisons.Inconnue Then
                Symbole2D = liaisoncourante.Symbole2D(liaisoncourante.IndexSymboleAffiche)
                ' The symbol's bounds are around its centre: the joint's position in the plane is added.
                cx = If(PlanSchema = Plans.PlanZY, liaisoncourante.o.z, liaisoncourante.o.x)
                cy = If(PlanSchema = Plans.PlanXZ, liaisoncourante.o.z, liaisoncourante.o.y)

                ' The first counted link seeds the bounds.
                If Not bornes Then
                    bornes = True
                    schema2DXmin = cx + Symbole2D.xmin
                    schema2DXmax = cx + Symbole2D.xmax
                    schema2DYmin = cy + Symbole2D.ymin
                    schema2DYmax = cy + Symbole2D.ymax
                Else
                    schema2DXmin = Math.Min(schema2DXmin, cx + Symbole2D.xmin)
                    schema2DYmin = Math.Min(schema2DYmin, cy + Symbole2D.ymin)

                    schema2DXmax = Math.Max(schema2DXmax, cx + Symbole2D.xmax)
                    schema2DYmax = Math.Max(schema2DYmax, cy + Symbole2D.ymax)
                End If
            End If
        Next Indexliaisons

        ' The width left for the diagram excludes GroupBox2, while the height uses the whole page.
        ' A zero page size or a zero span gives a factor of 1 instead of a division by zero.
        ' Example: page 800 wide, box 200, span 300 gives EchX = 2.
        If TabPageSchema2D.Size.Width > 0 And schema2DXmax - schema2DXmin <> 0 Then EchX = (TabPageSchema2D.Size.Width - GroupBox2.Size.Width) / Math.Abs(schema2DXmax - schema2DXmin) Else EchX = 1
        If TabPageSchema2D.Size.Height > 0 And schema2DYmax - schema2DYmin <> 0 Then EchY = TabPageSchema2D.Size.Height / Math.Abs(schema2DYmax - schema2DYmin) Else EchY = 1

        ' The smaller factor is kept so the whole bounding box fits both ways. Example: EchX 2 and
        ' EchY 1.5 give 1.5.
        ' Auto-centrage keeps the zoom and only moves the origin.
        If Not garderEchelle Then
            If EchX < EchY Then EchSchema2D = EchX Else EchSchema2D = EchY
            If EchSchema2D = 0 Then EchSchema2D = 1
        End If

        ' The origin puts the scaled centre of the bounds at the page centre, using the full
        ' width. Example: width 800, factor 2, xmin -50, xmax 150 gives 2 * 50 - 400 = -300.
        OxSchema = EchSchema2D * (schema2DXmax + schema2DXmin) / 2 - TabPageSchema2D.Size.Width / 2
        OySchema = EchSchema2D * (schema2DYmax + schema2DYmin) / 2 - TabPageSchema2D.Size.Height / 2

        ' Every recompute shows FenetreEchelle and rewrites the factors and origin into it.
        FenetreEchelle.Show()
        FenetreEchelle.TextBox1.Clear()
        FenetreEchelle.TextBox1.AppendText("echx=" + EchX.ToString() + ",echy=" + EchY.ToString() + vbCrLf)
        FenetreEchelle.TextBox1.AppendText("echschema2D=" & EchSchema2D & vbCrLf)
        FenetreEchelle.TextBox1.AppendText("OxSchema=" + OxSchema.ToString() + ",OySchema=" + OySchema.ToString() + vbCrLf)

    End Sub

    'Procédure de redimensionnement de la fenêtre
    Private Sub TabPageSchema2D_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageSchema2D.Resize

        CalculeEchSchema2D() 'on en profite pour recalculer l'échantillonage

    End Sub

    Private Sub ForceEchSchema2DAuto()

        ' Also does nothing before the form is loaded.
        CalculeEchSchema2D() 'même procédure

    End Sub

    Private Sub AutomatiqueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomatiqueToolStripMenuItem.Click
        ForceEchSchema2DAuto()
        rafraichissement()
    End Sub

    Private Sub ZoomToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem1.Click

        ' Zooms in by 10%: 1.0 becomes 1.1. The origin is not recomputed.
        EchSchema2D = EchSchema2D + EchSchema2D * 0.1
        rafraichissement()
    End Sub

    Private Sub ZoomToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomToolStripMenuItem2.Click
        ' Zooms out by 10% of the current value, so 1.1 becomes 0.99, not 1.0.
        EchSchema2D = EchSchema2D - EchSchema2D * 0.1
        rafraichissement()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If SchemaMode = SchemaModes.TracerSolide Then
            change_schema2D_Mode(SchemaModes.Inactif, "Inactif")
        Else
            change_schema2D_Mode(SchemaModes.TracerSolide, "Placer les points du solide")
            Button2.Text = "Stop"
        End If
        ' The traced points and boolTrace are cleared both when starting and when stopping, so
        ' each trace begins empty.
        x1trace = 0
        y1trace = 0
        x2trace = 0
        y2trace = 0

        boolTrace = False


    End Sub

    'Convertit une coord 2D XY en coord 3D XYZ en fonction du plan d'affichage
    Private Sub ConvertXY_XYZ(ByVal xe As Integer, ByVal ye As Integer, ByRef xyz As coord)
        'on fait d'abord le calage d'origine et l'echantillonage, inverses de ConvertXYZ_XY
        ' xe and ye are Integer, so the value is rounded once the origin is added and the scale
        ' taken off.
        xe = (xe + OxSchema) / EchSchema2D
        ye = (ye + OySchema) / EchSchema2D

        ' Only the two axes of the displayed plane are written. The third coordinate of xyz keeps
        ' its incoming value, and any other PlanSchema leaves xyz unchanged.
        Select Case PlanSchema
            Case Plans.PlanXY
                xyz.x = xe
                xyz.y = ye
            Case Plans.PlanZY
                xyz.y = ye
                xyz.z = xe
            Case Plans.PlanXZ
                xyz.x = xe
                xyz.z = ye
        End Select
    End Sub

    'Convertit une coord 3D XYZ en coord 2D XY en fonction du plan d'affichage
    Friend Sub ConvertXYZ_XY(ByVal xyz As coord, ByRef xe As Integer, ByRef ye As Integer)
        ' Same plane-to-axis mapping as ConvertXY_XYZ. In plane 1 the screen x is z.
        Select Case PlanSchema
            Case Plans.PlanXY
                xe = xyz.x
                ye = xyz.y
            Case Plans.PlanZY
                xe = xyz.z
                ye = xyz.y
            Case Plans.PlanXZ
                xe = xyz.x
                ye = xyz.z

        End Select

        'on fait ensuite l'echantillonage et le calage d'origine
        xe = xe * EchSchema2D
        ye = ye * EchSchema2D
        xe = xe - OxSchema
        ye = ye - OySchema

    End Sub

    ''' <summary>
    ''' Leaving the 2D page returns to Inactif so no placing or tracing mode stays armed.
    ''' </summary>
    Private Sub TabPageSchema2D_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageSchema2D.Leave

        change_schema2D_Mode(SchemaModes.Inactif, "Inactif")

    End Sub

    Private Sub TabPageSchema2D_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPageSchema2D.Enter

        rafraichissement()


    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'Permet de bypasser l'affichage du schema juste apres une selection de la page schema 2D
        If Me.TabControl1.SelectedTab Is Me.TabPageSchema2D And Ongl2D = False Then
            Call rafraichissement()
            Exit Sub
        End If
        BloqueSchema(True)

    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape resets the mode only on the 2D page and only while Ongl2D is False.
            If Me.TabControl1.SelectedTab Is Me.TabPageSchema2D And Not Ongl2D Then
                change_schema2D_Mode(SchemaModes.Inactif, "Inactif")
                rafraichissement()
            End If
        End If
    End Sub

    Private Sub CopierLeSchemaEMFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopierLeSchemaEMFToolStripMenuItem.Click
        emf.Copier_Schema_EMF()

    End Sub

    Private Sub VoirLeSchéma3DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoirLeSchéma3DToolStripMenuItem.Click
        ' Main is called only from unloaded. Any other state, requested included, asks the 3D view
        ' to stop.
        If State_visio3D = v3D.unloaded Then
            State_visio3D = v3D.requested
            Me.VoirLeSchéma3DToolStripMenuItem.Text = "Cacher le schéma 3D"
            viewerdirect3d.visionneuse.Main()
        Else
            State_visio3D = v3D.main_request_stop
        End If
        Me.VoirLeSchéma3DToolStripMenuItem.Text = "Voir le schéma 3D"
    End Sub

    Private Sub AideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AideToolStripMenuItem.Click
        ' aide.chm is expected in the application directory.
        Help.ShowHelp(Me, My.Application.Info.DirectoryPath & "\aide.chm")

    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub RécupérerLaMaquetteOuverteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RécupérerLaMaquetteOuverteToolStripMenuItem.Click
        Dim i As Integer

        analyseur_contraintes.Show()

        'Nouvelle maquette
        NouveauFichier()
        ' The imported model is not tied to the previously opened file name.
        fichierxml = ""

        analyseur_contraintes.main()

        ' Solide i takes its fixed flag and colour from entry i + 1 of the analyser's list, which
        ' is offset by one.
        For i = 0 To Me.nbsolides

            Solides(i).Initialise(TabGraphe, DrawingArea)
            Solides(i).fixe = analyseur_contraintes.listecaractsolides(i + 1).fixe
            Solides(i).r = analyseur_contraintes.listecaractsolides(i + 1).r
            Solides(i).g = analyseur_contraintes.listecaractsolides(i + 1).g
            Solides(i).b = analyseur_contraintes.listecaractsolides(i + 1).b

        Next

        ' As at the end of LectureScript: symbols and colours for the schema, then both views.
        For i = 0 To nbliaisons - 1
            Liaisons(i).InitSymbole()
            Liaisons(i).InitCouleursSymb(Solides)
        Next
        RenduGraphe()
        rafraichissement()


    End Sub

    Private Sub DéplacerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DéplacerToolStripMenuItem.Click
        change_schema2D_Mode(SchemaModes.Pan, "Translater la vue.")
    End Sub

    Private Sub TabPageSchema2D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Index de la liaison dont le symbole affiché contient le point (x, y) de la page, ou -1.
    ''' </summary>
    Private Function QuelleLiaisonSurSchema(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim i As Integer
        For i = 0 To nbliaisons - 1
            If Liaisons(i).type <> TypesLiaisons.Inconnue Then
                With Liaisons(i).Symbole2D(Liaisons(i).IndexSymboleAffiche)
                    If x >= .xmin_clic And x <= .xmax_clic And y >= .ymin_clic And y <= .ymax_clic Then Return i
                End With
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Solide auquel appartient l'objet visé : le solide du point, ou pour un point d'accroche le
    ''' solide de son calque (0 : s1, 1 : s2) ; -1 dans le vide.
    ''' </summary>
    Private Function SolideDuPoint(ByVal info As InfoReticule_def) As Integer
        Select Case info.typeobjet
            Case 1
                Return info.indexobjet
            Case 2
                If info.layer = 0 Then Return Liaisons(info.indexobjet).s1
                Return Liaisons(info.indexobjet).s2
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' Appui dans le schéma : sur une liaison en mode inactif, commence son déplacement (mode 2) ;
    ''' en mode translation, commence le glissement de la vue.
    ''' </summary>
    Private Sub MainForm_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, TabPageSchema2D.MouseDown
        If Ongl2D Or e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If SchemaMode = SchemaModes.Inactif Then
            surliaison = QuelleLiaisonSurSchema(e.X, e.Y)
            If surliaison >= 0 Then change_schema2D_Mode(SchemaModes.DéplacerLiaison, "Déplacement de " & Liaisons(surliaison).nom)
        ElseIf SchemaMode = SchemaModes.Pan Then
            isDrag = True
            DragFromX = e.X
            DragFromY = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Clic dans le schéma selon le mode : tourner ou effacer une liaison, poser la liaison
    ''' préparée avec deux nouveaux solides, ou tracer un solide point après point.
    ''' </summary>
    Private Sub MainForm_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick, TabPageSchema2D.MouseClick
        Dim i As Integer
        If Ongl2D Or e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Select Case SchemaMode
            Case SchemaModes.RotationLiaison
                i = QuelleLiaisonSurSchema(e.X, e.Y)
                If i >= 0 Then tracerota(i)
            Case SchemaModes.SupprimeLiaison
                i = QuelleLiaisonSurSchema(e.X, e.Y)
                If i < 0 Then Exit Sub
                SupprimeLiaison(i)
                change_schema2D_Mode(SchemaModes.Inactif, "Inactif")
            Case SchemaModes.PlaceLiaisonEncastrement To SchemaModes.PlaceLiaisonTPR
                ConvertXY_XYZ(e.X, e.Y, nouvelleliaison.o)
                nouvelleliaison.s1 = CreeSolideTemp()
                nouvelleliaison.s2 = CreeSolideTemp()
                nouvelleliaison.InitCouleursSymb(Solides)
                Liaisons(nbliaisons) = nouvelleliaison
                nbliaisons = nbliaisons + 1
                CreeLiaison(nouvelleliaison.type)
            Case SchemaModes.TracerSolide
                xreticule = e.X
                yreticule = e.Y
                Placereticule()
                If Not boolTrace Then
                    info_psol1 = SousReticule(8)
                    x1trace = info_psol1.x_coord
                    y1trace = info_psol1.y_coord
                    boolTrace = True
                    Exit Sub
                End If
                info_psol2 = SousReticule(8)
                TraceTrait()
            Case Else
                Exit Sub
        End Select
        rafraichissement()
    End Sub

    ''' <summary>
    ''' Ajoute le trait info_psol1 - info_psol2 au solide de ses extrémités. Deux solides différents
    ''' sont fusionnés après le choix de l'utilisateur (CEC 1, CEC 2 ; Annuler abandonne le trait).
    ''' </summary>
    Private Sub TraceTrait()
        Dim sa As Integer = SolideDuPoint(info_psol1)
        Dim sb As Integer = SolideDuPoint(info_psol2)
        Dim garde As Integer = Math.Max(sa, sb)
        If sa >= 0 And sb >= 0 And sa <> sb Then
            DialogChoixCEC.LabelNomCEC1.Text = Solides(sa).nom
            DialogChoixCEC.LabelNomCEC2.Text = Solides(sb).nom
            DialogChoixCEC.LabelCEC1.BackColor = Color.FromArgb(255, Solides(sa).r, Solides(sa).g, Solides(sa).b)
            DialogChoixCEC.LabelCEC2.BackColor = Color.FromArgb(255, Solides(sb).r, Solides(sb).g, Solides(sb).b)
            Select Case DialogChoixCEC.ShowDialog()
                Case DialogResult.OK
                    FusionSolides(sa, sb)
                    garde = If(sb < sa, sa - 1, sa)
                Case DialogResult.No
                    FusionSolides(sb, sa)
                    garde = If(sa < sb, sb - 1, sb)
                Case Else
                    garde = -1
            End Select
        End If
        If garde >= 0 Then
            Solides(garde).AjoutePoint(convert_info_psol(info_psol1))
            Solides(garde).AjoutePoint(convert_info_psol(info_psol2))
        End If
        If CheckBoxEnchainer.Checked Then
            info_psol1 = info_psol2
            ' A free end of the chain belongs to the solid that the chain is tracing.
            If info_psol1.typeobjet = 0 And garde >= 0 Then info_psol1.typeobjet = 1 : info_psol1.indexobjet = garde
            x1trace = info_psol1.x_coord
            y1trace = info_psol1.y_coord
        Else
            boolTrace = False
        End If
    End Sub

    Private Sub TabPageSchema2D_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPageSchema2D.Paint
        If FormLoaded And Not Ongl2D Then rafraichissement()
    End Sub

    Private Sub AutocentrageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutocentrageToolStripMenuItem.Click
        CalculeEchSchema2D(True)
        rafraichissement()
    End Sub

    ''' <summary>
    ''' Ongl2D bloque le schéma après un passage par un autre onglet ; Label20 le dit et les menus
    ''' Plan et Vue s'éteignent. Un nouveau document le débloque.
    ''' </summary>
    Private Sub BloqueSchema(ByVal bloque As Boolean)
        Ongl2D = bloque
        Label20.Visible = bloque
        ToolStripMenuItem5.Enabled = Not bloque
        ZoomToolStripMenuItem.Enabled = Not bloque
    End Sub

    ''' <summary>
    ''' Redessine le schéma 2D : le symbole de chaque liaison, puis les traits de chaque solide,
    ''' deux points par trait, dans la couleur du solide.
    ''' </summary>
    Public Sub rafraichissement()
        Dim g As Graphics = TabPageSchema2D.CreateGraphics
        Dim i, j, x1, y1, x2, y2 As Integer
        g.Clear(TabPageSchema2D.BackColor)
        For i = 0 To nbliaisons - 1
            If Liaisons(i).type <> TypesLiaisons.Inconnue Then Liaisons(i).TraceSymbole2D(g, PlanSchema, EchSchema2D, OxSchema, OySchema)
        Next
        For i = 0 To nbsolides - 1
            If Not Solides(i).PointsSolide Is Nothing Then
                Dim stylo As New Pen(Color.FromArgb(255, Solides(i).r, Solides(i).g, Solides(i).b), 2)
                For j = 0 To UBound(Solides(i).PointsSolide) - 1 Step 2
                    ConvertXYZ_XY(Solides(i).PointsSolide(j).point, x1, y1)
                    ConvertXYZ_XY(Solides(i).PointsSolide(j + 1).point, x2, y2)
                    g.DrawLine(stylo, x1, y1, x2, y2)
                Next
                stylo.Dispose()
            End If
        Next
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Choisit le plan d'affichage du schéma (0 XY, 1 YZ, 2 XZ) et montre son repère.
    ''' </summary>
    Private Sub ChangePlan2D(ByVal plan As Integer)
        PlanSchema = plan
        ToolStripStatusLabel2.Text = {"Plan XY", "Plan YZ", "Plan XZ"}(plan)
        imagexy.Visible = (plan = Plans.PlanXY)
        imageyz.Visible = (plan = Plans.PlanZY)
        imagexz.Visible = (plan = Plans.PlanXZ)
    End Sub

    ''' <summary>
    ''' Prépare nouvelleliaison, du type donné, qui suit la souris en grisé jusqu'au clic qui la
    ''' pose.
    ''' </summary>
    Private Sub CreeLiaison(ByVal type As Integer)
        nouvelleliaison = New liaison
        nouvelleliaison.type = type
        nouvelleliaison.nom = "L" & (nbliaisons + 1)
        nouvelleliaison.v1.x = 1
        nouvelleliaison.v2.y = 1
        nouvelleliaison.InitSymbole()
    End Sub

End Class
