' Edits the 2D kinematic schema with the mouse. SchemaMode, set only through change_schema2D_Mode,
' decides what a mouse move does: move a joint, preview a joint being placed, draw a solid's line,
' or pan the view. The palette picture boxes choose the joint type to place. SousReticule snaps
' the cursor to a joint's attachment point or to a solid's point, and convert_info_psol turns that
' result into a 3D point using PlanSchema, EchSchema2D and the OxSchema/OySchema offsets. The
' Liaisons and Solides arrays, their counts nbliaisons and nbsolides, and those view settings are
' shared by every routine here. Joints and solids are tied to each other only through the s1/s2
' indices and each point's indexliaison.
Imports EditeurCallanor.Symbole2D
Imports EditeurCallanor.Trigo
Imports System.XML

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'echelle utilisée poru l'affichage du schéma

    Private Sub FusionSolides(ByVal solidedest As Integer, ByVal solidesrc As Integer)

        'on change la référence de tous les solides qui avaient pour src
        Dim colo As New Pen(Drawing.Color.Black)
        ' One Pen in the destination solid's colour is created once, and every affected symbol
        ' style is given that same Pen instance.
        colo.Color = Color.FromArgb(Solides(solidedest).r, Solides(solidedest).g, Solides(solidedest).b)
        ' Every joint is checked, and both ends are tested separately, so a joint linked to the
        ' source on both sides is moved to the destination on both sides. Styles(0) goes with the
        ' s1 end and Styles(1) with the s2 end. Every symbol variant of the joint is recoloured,
        ' not only the displayed one.
        For i = 0 To nbliaisons - 1
            If Liaisons(i).s1 = solidesrc Then
                Liaisons(i).s1 = solidedest
                'on change aussi la couleur d'affichage
                For Each symb In Liaisons(i).Symbole2D

                    symb.Styles(0).pinceau = colo
                Next
            End If
            If Liaisons(i).s2 = solidesrc Then
                Liaisons(i).s2 = solidedest
                For Each symb In Liaisons(i).Symbole2D
                    symb.Styles(1).pinceau = colo
                Next
            End If
        Next
        ' The source's traced lines go to the destination.
        If Not Solides(solidesrc).PointsSolide Is Nothing Then
            ' The copied points keep their indexliaison, so points tied to a joint still move with
            ' it. MainForm_MouseMove looks for them in the joint's s1 and s2 solids, and those now
            ' point to the destination.
            For Each p In Solides(solidesrc).PointsSolide
                Solides(solidedest).AjoutePoint(p)
            Next
        End If
        ' The source is removed only after its joints have been redirected and its points copied,
        ' because both steps read Solides(solidesrc).
        SupprimeSolide(solidesrc)
    End Sub
    ''' <summary>
    ''' Takes the first unused slot, which is nbsolides, then counts it. Example: with nbsolides 3,
    ''' slot 3 is named "~tmp solide 3", nbsolides becomes 4, and 3 is returned.
    ''' </summary>
    Private Function CreeSolideTemp() As Integer
        Solides(nbsolides).nom = "~tmp solide " & nbsolides
        Solides(nbsolides).Initialise(TabGraphe, TabGraphe.CreateGraphics)
        nbsolides = nbsolides + 1
        Return nbsolides - 1
    End Function
    Private Function convert_info_psol(ByVal info_reti As InfoReticule_def) As pointsolide_def
        Dim p1_main, p2_main As coord
        convert_info_psol = New pointsolide_def
        p1_main.x = 0
        p1_main.y = 0
        p1_main.z = 0
        ' An indexliaison of -1 marks a point that is not tied to any joint. MainForm_MouseMove
        ' and tracerota then skip it.
        convert_info_psol.indexliaison = -1
        ' A typeobjet of 2 means SousReticule snapped to a joint's attachment point. The joint
        ' index and the position in pointaccroche are kept so that later moves and rotations can
        ' find this point again. The depth coordinate is taken from the joint's origin. In every
        ' other case, including a snap to a solid point (typeobjet 1), the depth is 0.
        If info_reti.typeobjet = 2 Then
            'c'est un point d'accroche
            p1_main = Liaisons(info_reti.indexobjet).o
            convert_info_psol.indexliaison = info_reti.indexobjet
            convert_info_psol.indexpacc = info_reti.indexpacc
        End If

        ' Screen x maps to X in planes 0 and 2 and to Z in plane 1. Screen y maps to Y in planes 0
        ' and 1 and to Z in plane 2. Example: x_coord 50, EchSchema2D 2, OxSchema 10 gives 30.
        Select Case PlanSchema
            Case Plans.PlanXY
                'plan XY
                convert_info_psol.point.x = (info_reti.x_coord + OxSchema) / EchSchema2D
                convert_info_psol.point.y = (info_reti.y_coord + OySchema) / EchSchema2D
                convert_info_psol.point.z = p1_main.z
            Case Plans.PlanZY
                'plan YZ
                convert_info_psol.point.x = p1_main.x
                convert_info_psol.point.y = (info_reti.y_coord + OySchema) / EchSchema2D
                convert_info_psol.point.z = (info_reti.x_coord + OxSchema) / EchSchema2D
            Case Plans.PlanXZ
                'plan XZ
                convert_info_psol.point.x = (info_reti.x_coord + OxSchema) / EchSchema2D
                convert_info_psol.point.y = p1_main.y
                convert_info_psol.point.z = (info_reti.y_coord + OySchema) / EchSchema2D
        End Select

    End Function
    ''' <summary>
    ''' Runs for moves over the form and over the schema page. The cursor's 3D position is always
    ''' shown in the three text boxes, whatever the mode. The Graphics object created here is used
    ''' by the preview and rubber-band drawing, and it is disposed at the end.
    ''' </summary>
    Private Sub MainForm_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, TabPageSchema2D.MouseMove
        Dim mongraph As Graphics = TabPageSchema2D.CreateGraphics ' pour le tracé
        Dim mapos As coord
        Dim i, j, deltax, deltay As Integer
        Dim indexliaisonmodif As Single
        Dim deplx, deply, deplz As Double
        Dim p1main_ As coord

        'conversion 2d -> 3d 
        Me.ConvertXY_XYZ(e.X, e.Y, mapos)
        Me.TextBoxX.Text = mapos.x.ToString
        Me.TextBoxY.Text = mapos.y.ToString
        Me.TextBoxZ.Text = mapos.z.ToString
        If Me.SchemaMode = SchemaModes.DéplacerLiaison Then
            ' on est en mode deplacement d'une liaison
            p1main_ = Liaisons(Me.surliaison).o
            'On modifie maintenant la position de la liaison dans le schema
            If PlanSchema = Plans.PlanXY Then
                ' Only the two in-plane coordinates change, and the depth coordinate is kept.
                ' Example: e.X 200, EchSchema2D 2, OxSchema 10 gives 105.
                Liaisons(Me.surliaison).o.x = (e.X + OxSchema) / EchSchema2D
                Liaisons(Me.surliaison).o.y = (e.Y + OySchema) / EchSchema2D
            End If
            If PlanSchema = Plans.PlanZY Then
                Liaisons(Me.surliaison).o.z = (e.X + OxSchema) / EchSchema2D
                Liaisons(Me.surliaison).o.y = (e.Y + OySchema) / EchSchema2D
            End If
            If PlanSchema = Plans.PlanXZ Then
                Liaisons(Me.surliaison).o.x = (e.X + OxSchema) / EchSchema2D
                Liaisons(Me.surliaison).o.z = (e.Y + OySchema) / EchSchema2D
            End If

            'on rectifie les pts de construction des solides qui servent à tracer les axes
            deplx = Liaisons(Me.surliaison).o.x - p1main_.x
            ' p1main_ was read before the origin was rewritten, so these are the joint's
            ' displacement. Example: origin x moving from 100 to 105 gives deplx 5.
            deply = Liaisons(Me.surliaison).o.y - p1main_.y
            deplz = Liaisons(Me.surliaison).o.z - p1main_.z

            ' Only the joint's two linked solids are searched. Within them, only points whose
            ' indexliaison is this joint are shifted, so the solids' lines stay attached to the
            ' moved joint.
            If Not (Solides(Liaisons(Me.surliaison).s1).PointsSolide Is Nothing) Then
                For i = 0 To UBound(Solides(Liaisons(Me.surliaison).s1).PointsSolide)
                    If Solides(Liaisons(Me.surliaison).s1).PointsSolide(i).indexliaison = Me.surliaison Then
                        Solides(Liaisons(Me.surliaison).s1).PointsSolide(i).point.x += deplx
                        Solides(Liaisons(Me.surliaison).s1).PointsSolide(i).point.y += deply
                        Solides(Liaisons(Me.surliaison).s1).PointsSolide(i).point.z += deplz
                    End If
                Next
            End If
            ' The same shift is applied to the second linked solid. Without it, that solid's lines
            ' would be left at the joint's old position.
            If Not (Solides(Liaisons(Me.surliaison).s2).PointsSolide Is Nothing) Then
                For i = 0 To UBound(Solides(Liaisons(Me.surliaison).s2).PointsSolide)
                    If Solides(Liaisons(Me.surliaison).s2).PointsSolide(i).indexliaison = Me.surliaison Then
                        Solides(Liaisons(Me.surliaison).s2).PointsSolide(i).point.x += deplx
                        Solides(Liaisons(Me.surliaison).s2).PointsSolide(i).point.y += deply
                        Solides(Liaisons(Me.surliaison).s2).PointsSolide(i).point.z += deplz
                    End If
                Next
            End If
            ' The schema page is redrawn whole: the symbols and the solids' lines.
            Me.rafraichissement()
        ElseIf Me.SchemaMode >= SchemaModes.PlaceLiaisonDébut And Me.SchemaMode <= SchemaModes.PlaceLiaisonFin Then
            ' on est en mode dessin d'une liaison
            'on crée le premier point de la liaison
            Me.ConvertXY_XYZ(e.X, e.Y, Me.nouvelleliaison.o)
            ' The full redraw erases the previous preview first, then the pending joint is drawn
            ' on top at its new origin.
            Me.rafraichissement()
            Me.nouvelleliaison.TraceSymbole2D(mongraph, PlanSchema, EchSchema2D, OxSchema, OySchema, True)
        ElseIf Me.SchemaMode = SchemaModes.TracerSolide Then
            'on est en mode reticule
            Me.xreticule = e.X
            ' The raw mouse position is stored first, because Placereticule, through SousReticule,
            ' snaps from xreticule and yreticule.
            Me.yreticule = e.Y
            Me.Placereticule()
            ' While a segment is in progress, the old rubber-band line is drawn over in white, and
            ' the new one is drawn in black from the fixed start to the snapped end.
            If Me.boolTrace Then
                'on enleve l'ancien trace
                mongraph.DrawLine(Pens.White, Me.x1trace, Me.y1trace, Me.x2trace, Me.y2trace)

                'on met à jour la position du trace
                Me.x2trace = Me.xreticule
                Me.y2trace = Me.yreticule
                'on trace le nouvel axe
                mongraph.DrawLine(Pens.Black, Me.x1trace, Me.y1trace, Me.x2trace, Me.y2trace)
            End If
        ElseIf Me.SchemaMode = SchemaModes.Pan Then
            'deplace le schema
            If Me.isDrag Then
                ' Dragging right by 20 pixels lowers OxSchema by 20. Since screen x equals world x
                ' times EchSchema2D minus OxSchema, the drawing moves 20 pixels right with the
                ' mouse.
                OxSchema = OxSchema - (e.X - Me.DragFromX)
                OySchema = OySchema - (e.Y - Me.DragFromY)
                ' The drag start is reset on each event, so each move applies only the step since
                ' the last event.
                Me.DragFromX = e.X
                Me.DragFromY = e.Y
                Me.rafraichissement()
            End If

        End If
        mongraph.Dispose()
    End Sub
    ''' <summary>
    ''' Snaps the reticle to any attachment point or solid point within 8 pixels. When ortho is
    ''' checked and a segment is in progress, it then forces the segment to be horizontal or
    ''' vertical from its start, info_psol1.
    ''' </summary>
    Private Sub Placereticule()
        Dim deltax, deltay As Integer
        ' The snap is applied before the ortho rule, so the ortho rule can move the reticle off a
        ' point it just snapped to.
        Dim info_reti As InfoReticule_def = Me.SousReticule(8)
        If info_reti.typeobjet <> 0 Then
            Me.xreticule = info_reti.x_coord
            Me.yreticule = info_reti.y_coord
        End If
        'verification que ca respecte les contraintes ortho
        If Me.boolTrace And Me.CheckBoxOrtho.Checked Then
            deltax = Math.Abs(Me.xreticule - Me.info_psol1.x_coord)
            deltay = Math.Abs(Me.yreticule - Me.info_psol1.y_coord)
            ' The larger offset wins, and a tie gives a horizontal line. Example: start (100,100)
            ' and reticle (130,110) give deltax 30 and deltay 10, so y becomes 100.
            If deltax >= deltay Then
                Me.yreticule = Me.info_psol1.y_coord
            Else
                Me.xreticule = Me.info_psol1.x_coord
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rotates a joint by cycling the components of both axis vectors. It redraws the joint, then
    ''' moves every solid point tied to this joint onto the new position of its attachment point. It
    ''' ends by going back to Inactif.
    ''' </summary>
    Public Sub tracerota(ByVal numliaison As Integer)
        Dim i, j, resultat As Integer
        Dim saux As Double
        'on fait tourner la liaison
        saux = Liaisons(numliaison).v1.z
        ' The new vector is (old z, old x, old y). Example: (1,0,0) becomes (0,1,0), then (0,0,1),
        ' then (1,0,0) again, so three calls bring it back to the start.
        Liaisons(numliaison).v1.z = Liaisons(numliaison).v1.y
        Liaisons(numliaison).v1.y = Liaisons(numliaison).v1.x
        Liaisons(numliaison).v1.x = saux

        saux = Liaisons(numliaison).v2.z
        Liaisons(numliaison).v2.z = Liaisons(numliaison).v2.y
        Liaisons(numliaison).v2.y = Liaisons(numliaison).v2.x
        Liaisons(numliaison).v2.x = saux
        'relance le tracé de la liaison
        Using g As Graphics = Me.TabPageSchema2D.CreateGraphics
            ' The symbol is traced before its Points2DFinal are read in the loop below.
            Liaisons(numliaison).TraceSymbole2D(g, Me.PlanSchema, Me.EchSchema2D, Me.OxSchema, Me.OySchema, False)
        End Using
        'on doit tracer le(s) solide(s) lié(s)
        Dim isol, ixpacc, xaff, yaff As Integer
        ' Every solid is scanned, not only s1 and s2. Any point whose indexliaison is this joint
        ' is repositioned.
        For i = 0 To nbsolides - 1
            'on verifie que le solide qu'on trace n'est pas un solide temporaire qui n'a pas de points de géométrie
            If Not (Solides(i).PointsSolide Is Nothing) Then
                For j = 0 To UBound(Solides(i).PointsSolide)
                    'on ne trace que le pt reférençant la liaison, ou son image sur les autres solides
                    If Solides(i).PointsSolide(j).indexliaison = numliaison Then
                        'ok c'est sur cette liaison
                        'on recupere le num du pt sur la liaison (indexpacc est sa position dans pointaccroche)
                        ixpacc = Liaisons(numliaison).Symbole2D(Liaisons(numliaison).IndexSymboleAffiche).pointaccroche(Solides(i).PointsSolide(j).indexpacc).index
                        'on trouve pour ce numero le symbole actif de la liaison sur lequel il se trouve.
                        xaff = Liaisons(numliaison).Symbole2D(Liaisons(numliaison).IndexSymboleAffiche). _
                                Points2DFinal(ixpacc).x
                        yaff = Liaisons(numliaison).Symbole2D(Liaisons(numliaison).IndexSymboleAffiche). _
                                Points2DFinal(ixpacc).y
                        ' The projected 2D position is converted back to 3D and written into the
                        ' solid's point.
                        Me.ConvertXY_XYZ(xaff, yaff, Solides(i).PointsSolide(j).point)
                    End If
                Next
            End If
        Next
        Me.rota = False
        ' Clearing rota and going back to Inactif makes each rotation a single action.
        Me.change_schema2D_Mode(SchemaModes.Inactif, "Inactif.")
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Clicking this menu item a second time leaves delete mode.
        If Me.SchemaMode = SchemaModes.SupprimeLiaison Then
            change_schema2D_Mode(SchemaModes.Inactif, "Inactif.")
        Else
            change_schema2D_Mode(SchemaModes.SupprimeLiaison, "Cliquer sur la liaison à supprimer.")
        End If

    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Toggles rotation mode the same way.
        If Me.SchemaMode = SchemaModes.RotationLiaison Then
            change_schema2D_Mode(SchemaModes.Inactif, "Inactif")
        Else
            change_schema2D_Mode(SchemaModes.RotationLiaison, "Cliquer sur la liaison à tourner")
        End If
    End Sub
    Private Sub PlanXYToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlanXYToolStripMenuItem.Click
        ' The plane is changed first, then the whole schema is redrawn in the new projection.
        Me.ChangePlan2D(Plans.PlanXY)
        rafraichissement()
    End Sub
    Private Sub PlanYZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlanYZToolStripMenuItem.Click
        ' Selects the ZY plane, where screen x maps to Z and screen y maps to Y.
        Me.ChangePlan2D(Plans.PlanZY)
        rafraichissement()
    End Sub
    Private Sub PlanXZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlanXZToolStripMenuItem.Click
        ' Selects the XZ plane, where screen y maps to Z.
        Me.ChangePlan2D(Plans.PlanXZ)
        rafraichissement()
    End Sub
    ''' <summary>
    ''' Sets the mode, the status text, the Button2 caption and the cursor together. Leaving
    ''' TracerSolide for any other mode resets the caption to "Tracer".
    ''' </summary>
    Private Sub change_schema2D_Mode(ByVal s2dmode As Integer, ByVal texte As String)
        Me.SchemaMode = s2dmode
        Me.ToolStripStatusLabel1.Text = texte
        If s2dmode <> SchemaModes.TracerSolide Then
            Me.Button2.Text = "Tracer"
        End If
        ' A mode with no Case here keeps whatever cursor was already set.
        Select Case Me.SchemaMode
            Case SchemaModes.Inactif
                Me.Cursor = Cursors.Default
            Case SchemaModes.PlaceLiaisonDébut To SchemaModes.PlaceLiaisonFin
                Me.Cursor = Cursors.Hand
            Case SchemaModes.DéplacerLiaison
                Me.Cursor = Cursors.NoMove2D
            Case SchemaModes.RotationLiaison
                Me.Cursor = Cursors.PanNorth
            Case SchemaModes.SupprimeLiaison
                Me.Cursor = Cursors.No
            Case SchemaModes.TracerSolide
                Me.Cursor = Cursors.Cross
            Case SchemaModes.Pan
                Me.Cursor = Cursors.SizeAll
        End Select

    End Sub
    ''' <summary>
    ''' Searches first the attachment points of every joint's displayed symbol, then every solid's
    ''' points. The first point within delta pixels wins, so an attachment point always takes
    ''' precedence over a solid point. The result is typeobjet 0 for no hit, 1 for a solid point
    ''' (indexobjet is the solid, indexpacc the point) or 2 for an attachment point (indexobjet is
    ''' the joint, indexpacc the position in pointaccroche, plus its layer).
    ''' </summary>
    Private Function SousReticule(ByVal delta As Integer) As InfoReticule_def
        SousReticule = New InfoReticule_def
        SousReticule.typeobjet = 0
        Dim d As Single
        Dim i, j, indexp As Integer
        Dim x, y As Integer
        Dim symboletest As Symbol_def
        'on cherche si on est proche d'un pt d'accroche 
        For i = 0 To nbliaisons - 1
            symboletest = Liaisons(i).Symbole2D(Liaisons(i).IndexSymboleAffiche)
            If Not (symboletest.pointaccroche Is Nothing) Then
                For j = 0 To UBound(symboletest.pointaccroche)
                    indexp = symboletest.pointaccroche(j).index
                    x = symboletest.Points2DFinal(indexp).x
                    y = symboletest.Points2DFinal(indexp).y
                    d = Distance(Me.xreticule, Me.yreticule, x, y)
                    'si le reticule 2D est a moins de delta pixels du pt 2D projeté
                    If d <= delta Then
                        SousReticule.indexobjet = i
                        SousReticule.layer = symboletest.pointaccroche(j).layer
                        SousReticule.typeobjet = 2
                        SousReticule.x_coord = x
                        SousReticule.y_coord = y
                        SousReticule.indexpacc = j
                        Exit Function
                    End If
                Next
            End If
        Next
        'on cherche ensuite si le reticule 2D actif est proche d un pt solide
        For i = 0 To nbsolides - 1
            'on teste que le solide comporte bien des points (Non vide)
            If Not (Solides(i).PointsSolide Is Nothing) Then
                For j = 0 To UBound(Solides(i).PointsSolide)
                    'on calcule la position du point
                    Me.ConvertXYZ_XY(Solides(i).PointsSolide(j).point, x, y)
                    d = Distance(Me.xreticule, Me.yreticule, x, y)
                    If d <= delta Then
                        'ok c'est bon
                        SousReticule.indexobjet = i
                        SousReticule.typeobjet = 1
                        SousReticule.x_coord = x
                        SousReticule.y_coord = y
                        SousReticule.indexpacc = j
                        Exit Function
                    End If
                Next
            End If
        Next
        ' With no hit, the reticle position is returned unchanged and typeobjet stays 0.
        SousReticule.x_coord = Me.xreticule
        SousReticule.y_coord = Me.yreticule
    End Function
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' sender is an Object, so setting BorderStyle on it is late bound and needs Option Strict
        ' Off.
        sender.BorderStyle = BorderStyle.FixedSingle
        ' Each palette click follows the same order: frame the icon, enter that joint type's
        ' placement mode, then call CreeLiaison with the matching type.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonGlissière, "Cliquer pour poser une glissière")
        CreeLiaison(TypesLiaisons.Glissière)
    End Sub
    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        ' The icon of the selected joint type stays framed after the mouse leaves, and the others
        ' lose their frame.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonGlissière Then
            Me.PictureBox1.BorderStyle = BorderStyle.None
        Else
            Me.PictureBox1.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseHover, PictureBox2.MouseHover, PictureBox3.MouseHover, PictureBox4.MouseHover, PictureBox5.MouseHover, PictureBox6.MouseHover, PictureBox7.MouseHover, PictureBox8.MouseHover, PictureBox9.MouseHover, PictureBox10.MouseHover, PictureBox11.MouseHover
        ' All eleven palette icons share this hover highlight. MouseLeave then replaces it
        ' according to the current mode.
        sender.BorderStyle = BorderStyle.Fixed3D
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        sender.BorderStyle = BorderStyle.FixedSingle
        ' Sets the pivot placement mode. Its value must lie within the PlaceLiaisonDébut to
        ' PlaceLiaisonFin range, or mouse moves would not preview the joint.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonPivot, "Cliquer pour poser un pivot")
        CreeLiaison(TypesLiaisons.Pivot)
    End Sub
    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonPivot Then
            Me.PictureBox2.BorderStyle = BorderStyle.None
        Else
            Me.PictureBox2.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        ' Here the mode is set before the border changes, and the result is the same as in the
        ' other palette handlers.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonHélicoïdale, "Cliquer pour poser une hélicoïdale")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.Hélicoïdale)
    End Sub
    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        ' Keeps the helical joint's icon framed while its mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonHélicoïdale Then
            Me.PictureBox3.BorderStyle = BorderStyle.None
        Else
            Me.PictureBox3.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        ' Places a sliding pivot following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonPivotGlissant, "Cliquer pour poser une pivot glissant")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.PivotGlissant)
    End Sub
    Private Sub PictureBox4_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.MouseLeave
        ' Unframes this icon unless the sliding pivot mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonPivotGlissant Then
            Me.PictureBox4.BorderStyle = BorderStyle.None
        Else
            Me.PictureBox4.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        ' Places a finger ball joint following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonRotuleADoigt, "Cliquer pour poser une rotule à doigt")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.RotuleADoigt)
    End Sub
    Private Sub PictureBox5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.MouseLeave
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonRotuleADoigt Then
            ' From this handler on, the icon is reached through sender instead of by name, with
            ' the same effect.
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        ' Places a fixed joint following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonEncastrement, "Cliquer pour poser un encastrement")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.Encastrement)
    End Sub
    Private Sub PictureBox7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.MouseLeave
        ' Keeps the fixed joint's icon framed while its mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonEncastrement Then
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        ' Places a planar contact following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonAppuiPlan, "Cliquer pour poser un appui plan")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.AppuiPlan)
    End Sub
    Private Sub PictureBox8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.MouseLeave
        ' Unframes this icon unless the planar contact mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonAppuiPlan Then
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox9.Click
        ' Places a point contact following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonPonctuelle, "Cliquer pour poser un contact ponctuel")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.Ponctuelle)
    End Sub
    Private Sub PictureBox9_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox9.MouseLeave
        ' Keeps the point contact's icon framed while its mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonPonctuelle Then
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.Click
        ' Places an annular linear contact following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonLinéaireAnnulaire, "Cliquer pour poser un contact linéaire annulaire")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.LinéaireAnnulaire)
    End Sub
    Private Sub PictureBox10_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox10.MouseLeave
        ' Unframes this icon unless the annular linear mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonLinéaireAnnulaire Then
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub
    Private Sub PictureBox11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        ' Places a rectilinear linear contact following the same palette pattern.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonLinéaireRectiligne, "Cliquer pour poser un contact linéaire rectiligne")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.LinéaireRectiligne)
    End Sub
    Private Sub PictureBox11_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.MouseLeave
        ' Keeps the rectilinear contact's icon framed while its mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonLinéaireRectiligne Then
            sender.BorderStyle = BorderStyle.None
        Else
            sender.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub

    Private Sub TabPageSchema2D_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, TabPageSchema2D.MouseUp
        ' Releasing the button ends a pan drag, but pan mode stays active until another mode is
        ' chosen.
        Me.isDrag = False
        ' Moving a joint lasts one press, drag and release. Setting surliaison to -1 leaves no
        ' joint selected.
        If Me.SchemaMode = SchemaModes.DéplacerLiaison Then
            Me.change_schema2D_Mode(SchemaModes.Inactif, "Inactif")
            Me.surliaison = -1
        End If
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        ' Places a ball joint following the same palette pattern as the other icons.
        change_schema2D_Mode(SchemaModes.PlaceLiaisonRotule, "Cliquer pour poser une rotule")
        sender.BorderStyle = BorderStyle.FixedSingle
        CreeLiaison(TypesLiaisons.Rotule)
    End Sub

    Private Sub PictureBox6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.MouseLeave
        ' Keeps the ball joint's icon framed while its placement mode is active.
        If Me.SchemaMode <> SchemaModes.PlaceLiaisonRotule Then
            Me.PictureBox6.BorderStyle = BorderStyle.None
        Else
            Me.PictureBox6.BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub

End Class
