''' <summary>
''' Holds one link between two solids, given by their indices s1 and s2 in a solide array the caller
''' passes in. It carries 3D data (origin o, axes v1 and v2, d1, param), an arc drawn between the
''' solids' render positions, and 2D symbols with zoom pairs. CalculeArc fills xo, yo, R and the two
''' angles; TraceCourbe calls it before drawing, while DistancePoint reads what the last call left.
''' Edite copies the fields into DialogLiaison and back on OK. InitSymbole must run before
''' TraceSymbole2D and InitCouleursSymb, which index Symbole2D, ZoomH and ZoomV.
''' </summary>
Public Structure liaison

    Public nom As String
    Public id As Integer
    Public type As Integer
    Public s1 As Integer
    Public s2 As Integer
    Public o As coord
    Public v1 As coord
    Public v2 As coord
    Public d1 As Double
    ''' <summary>
    ''' Edite shows d1 * param in TextBoxD2 as a derived value; only d1 and param are read back.
    ''' </summary>
    Public param As Double
    ''' <summary>
    ''' In CalculeArc, the parity of n picks the side of the arc's bulge and its size scales the
    ''' bulge.
    ''' </summary>
    Public n As Integer
    ''' <summary>
    ''' xo, yo, R and the two angles below are set by CalculeArc, in render pixels and radians.
    ''' </summary>
    Public xo As Double
    Public yo As Double
    Public R As Double
    Public startangle As Double
    Public endangle As Double
    Public Symbole2D() As Symbole2D.symbol_def
    Public IndexSymboleAffiche As Integer
    ''' <summary>
    ''' Zoom pairs exist for symbols 0 and 1 only; InitSymbole sets all four values to 1.
    ''' </summary>
    Public ZoomH() As Single
    Public ZoomV() As Single

    ' Méthodes utilitaires
    Public Sub CalculeArc(ByVal ListeSolides() As solide)
        ' Finds the circle through both solids' render points and a bulge point offset from their
        ' midpoint along the perpendicular. It then stores the centre, the radius, and the angles
        ' from the centre to s1 (start) and s2 (end).
        Dim alpha, a, b As Double
        Dim centerarc As Double = 20
        Dim dx, dy, sdy, sdx As Double
        Dim mx, my As Double
        Dim mult_norm As Double
        Dim facteur_n As Double

        Dim temp_x1 As Integer = ListeSolides(s1).xRender
        Dim temp_x2 As Integer = ListeSolides(s2).xRender

        Dim temp_y1 As Integer = ListeSolides(s1).yRender
        Dim temp_y2 As Integer = ListeSolides(s2).yRender

        Dim moyx, moyy As Double

        ' Au cas où les deux points seraient alignés horizontalement ou verticallement
        If temp_x1 = temp_x2 Then
            ' A one-pixel nudge keeps dx nonzero for Atan(dy/dx), and keeps dy nonzero so
            ' Tan(alpha) is not zero in the -1/Tan below.
            temp_x2 = temp_x2 + 1
        End If

        If temp_y1 = temp_y2 Then
            temp_y2 = temp_y2 + 1
        End If

        '  Recherche du centre de l'arc
        mult_norm = 1
        ' Odd n gives -1 and even n gives +1, while facteur_n grows by 0.5 per step. With
        ' centerarc 20, n = 0, 1, 2, 3 offset by +10, -20, +30 and -40 px, so successive arcs
        ' alternate sides and spread out.
        If (n And 1) Then
            mult_norm = -1
        End If
        facteur_n = n * 0.5 + 0.5

        dx = temp_x2 - temp_x1
        dy = temp_y2 - temp_y1

        If dx <> 0 Then
            alpha = Math.Atan(dy / dx)
        Else
            alpha = Math.PI / 2.0#
        End If

        ' Atan gives the same alpha for either point order. Adding pi and flipping mult_norm
        ' cancel in the offset below, so swapping s1 and s2 leaves the bulge point unchanged.
        If dx < 0 Then
            alpha = alpha + Math.PI
            mult_norm = -mult_norm
        End If

        moyx = (temp_x1 + temp_x2) / 2.0#
        moyy = (temp_y1 + temp_y2) / 2.0#
        moyx = moyx - mult_norm * centerarc * facteur_n * Math.Sin(alpha)
        moyy = moyy + mult_norm * centerarc * facteur_n * Math.Cos(alpha)
        ' The bulge point lies on the segment's perpendicular bisector. sdy is that line's slope
        ' and b its intercept, so the centre satisfies y = sdy*x + b.
        sdy = -1 / Math.Tan(alpha)
        b = moyy - sdy * moyx

        ' Calcul des caractéristiques de l'arc
        xo = (temp_x2 * temp_x2 + temp_y2 * temp_y2 - moyx * moyx - moyy * moyy - 2 * b * (temp_y2 - moyy)) / (2 * (temp_x2 - moyx + (temp_y2 - moyy) * sdy))
        ' xo above equates the squared distances from the centre to the second solid and to the
        ' bulge point, with this yo substituted. Example: solids at (0,0) and (100,100) with n = 0
        ' give a bulge point near (42.9, 57.1), sdy = -1, b = 100, xo near 223.3, yo near -123.3
        ' and R near 255.
        yo = xo * sdy + b
        R = Trigo.Distance(xo, yo, temp_x2, temp_y2)
        ' startangle belongs to s1 and endangle to s2, so either one may be the larger.
        startangle = Trigo.Angle(xo, yo, temp_x1, temp_y1)
        endangle = Trigo.Angle(xo, yo, temp_x2, temp_y2)
    End Sub
    ''' <summary>
    ''' Returns the pixel distance from a point to the arc left by the last CalculeArc. When the
    ''' point's angle lies strictly between the arc's angles, this is the radial gap |distance to
    ''' centre - R|; otherwise it is the distance to the nearer arc end.
    ''' </summary>
    Public Function DistancePoint(ByVal xpoint As Integer, ByVal ypoint As Integer)
        Dim dist As Double = 1.0E+308

        Dim act_end, act_start, act_alpha As Double
        Dim swap, temp_x, temp_y As Double

        act_alpha = Trigo.Angle(xo, yo, xpoint, ypoint)
        act_end = endangle + 2 * Math.PI
        act_start = startangle + 2 * Math.PI
        act_alpha = act_alpha + 2 * Math.PI

        ' Ordering the limits makes the test below a plain interval check, whichever way the arc
        ' runs.
        If act_end < act_start Then
            swap = act_end
            act_end = act_start
            act_start = swap
        End If

        ' Le point d'intersection est-il entre les deux limites angulaires de l'arc ?
        If act_alpha > act_start And act_alpha < act_end Then
            ' OUI => Calcul assez facile
            dist = Math.Sqrt((xpoint - xo) * (xpoint - xo) + (ypoint - yo) * (ypoint - yo))
            If dist > R Then
                dist = dist - R
            Else
                dist = R - dist
            End If
        Else
            ' NON, il faut donc calculer la distance entre la souris et chacune des extrémités de l'arc
            temp_x = xo + R * Math.Cos(startangle)
            temp_y = yo + R * Math.Sin(startangle)
            ' The arc ends are rebuilt from the centre, R and the stored angles, and the smaller
            ' of the two distances wins.
            dist = Trigo.Distance(xpoint, ypoint, temp_x, temp_y)
            temp_x = xo + R * Math.Cos(endangle)
            temp_y = yo + R * Math.Sin(endangle)
            swap = Trigo.Distance(xpoint, ypoint, temp_x, temp_y)
            If swap < dist Then
                dist = swap
            End If
        End If

        DistancePoint = dist

    End Function
    ''' <summary>
    ''' Loads the DialogLiaison default instance from the fields and shows it modally. Only on OK
    ''' does it write the edits back and return True; otherwise nothing changes and it returns
    ''' False.
    ''' </summary>
    Public Function Edite(ByVal ListeSolides() As solide)
        ' Edition du contenu de la liaison par l'intermédiaire de la DialogLiaison
        Dim res As Boolean = False
        ' The solid names are for display only; the indices travel through hidden boxes and come
        ' back through Val.
        DialogLiaison.LabelS1.Text = ListeSolides(s1).nom
        DialogLiaison.s1_hidden.Text = Str(s1).Trim
        DialogLiaison.LabelS2.Text = ListeSolides(s2).nom
        DialogLiaison.s2_hidden.Text = Str(s2).Trim

        DialogLiaison.TextBox1.Text = nom

        ' ComboType's item order must follow the TypesLiaisons values, with Inconnue on the last
        ' item instead of at its own index.
        If type = TypesLiaisons.Inconnue Then
            DialogLiaison.ComboType.SelectedIndex = DialogLiaison.ComboType.Items.Count - 1
        Else
            DialogLiaison.ComboType.SelectedIndex = type
        End If

        ' Str writes a dot decimal and puts a leading space on non-negative values, which Trim
        ' drops; StringToDouble accepts either a dot or a comma back.
        DialogLiaison.XBox.Text = Str(o.x).Trim
        DialogLiaison.YBox.Text = Str(o.y).Trim
        DialogLiaison.ZBox.Text = Str(o.z).Trim

        DialogLiaison.Axe1XBox.Text = Str(v1.x).Trim
        DialogLiaison.Axe1YBox.Text = Str(v1.y).Trim
        DialogLiaison.Axe1ZBox.Text = Str(v1.z).Trim

        DialogLiaison.Axe2XBox.Text = Str(v2.x).Trim
        DialogLiaison.Axe2YBox.Text = Str(v2.y).Trim
        DialogLiaison.Axe2ZBox.Text = Str(v2.z).Trim

        DialogLiaison.ScalaireBox.Text = Str(param).Trim
        DialogLiaison.TextBoxD1.Text = Str(d1).Trim
        DialogLiaison.TextBoxD2.Text = Str(d1 * param).Trim
        ' If InitSymbole has not sized the zoom arrays, indexing throws and all four boxes show 1.
        ' These boxes are not read back on OK.
        Try
            DialogLiaison.TextBoxEchX1.Text = Str(ZoomH(0))
            DialogLiaison.TextBoxEchY1.Text = Str(ZoomV(0))
            DialogLiaison.TextBoxEchX2.Text = Str(ZoomH(1))
            DialogLiaison.TextBoxEchY2.Text = Str(ZoomV(1))
        Catch ex As Exception
            DialogLiaison.TextBoxEchX1.Text = 1
            DialogLiaison.TextBoxEchY1.Text = 1
            DialogLiaison.TextBoxEchX2.Text = 1
            DialogLiaison.TextBoxEchY2.Text = 1
        End Try

        ' Index 0, 1 or 2 marks a vector lying on x, y or z alone; anything else, the zero vector
        ' included, gives 3.
        If v1.x <> 0 And v1.y = 0 And v1.z = 0 Then
            DialogLiaison.ComboAxe1.SelectedIndex = 0
        ElseIf v1.x = 0 And v1.y <> 0 And v1.z = 0 Then
            DialogLiaison.ComboAxe1.SelectedIndex = 1
        ElseIf v1.x = 0 And v1.y = 0 And v1.z <> 0 Then
            DialogLiaison.ComboAxe1.SelectedIndex = 2
        Else
            DialogLiaison.ComboAxe1.SelectedIndex = 3
        End If

        If v2.x <> 0 And v2.y = 0 And v2.z = 0 Then
            DialogLiaison.ComboAxe2.SelectedIndex = 0
        ElseIf v2.x = 0 And v2.y <> 0 And v2.z = 0 Then
            DialogLiaison.ComboAxe2.SelectedIndex = 1
        ElseIf v2.x = 0 And v2.y = 0 And v2.z <> 0 Then
            DialogLiaison.ComboAxe2.SelectedIndex = 2
        Else
            DialogLiaison.ComboAxe2.SelectedIndex = 3
        End If

        If DialogLiaison.ShowDialog = DialogResult.OK Then

            res = True
            nom = DialogLiaison.TextBox1.Text
            If DialogLiaison.ComboType.SelectedIndex = DialogLiaison.ComboType.Items.Count - 1 Then
                type = TypesLiaisons.Inconnue
            Else
                type = DialogLiaison.ComboType.SelectedIndex
            End If
            ' Empty boxes read as 0 through StringToDouble.
            o.x = S2D.StringToDouble(DialogLiaison.XBox.Text)
            o.y = S2D.StringToDouble(DialogLiaison.YBox.Text)
            o.z = S2D.StringToDouble(DialogLiaison.ZBox.Text)
            v1.x = S2D.StringToDouble(DialogLiaison.Axe1XBox.Text)
            v1.y = S2D.StringToDouble(DialogLiaison.Axe1YBox.Text)
            v1.z = S2D.StringToDouble(DialogLiaison.Axe1ZBox.Text)
            v2.x = S2D.StringToDouble(DialogLiaison.Axe2XBox.Text)
            v2.y = S2D.StringToDouble(DialogLiaison.Axe2YBox.Text)
            v2.z = S2D.StringToDouble(DialogLiaison.Axe2ZBox.Text)
            s1 = Val(DialogLiaison.s1_hidden.Text)
            s2 = Val(DialogLiaison.s2_hidden.Text)
            param = S2D.StringToDouble(DialogLiaison.ScalaireBox.Text)
            d1 = S2D.StringToDouble(DialogLiaison.TextBoxD1.Text)

        End If

        Return res

    End Function
    ''' <summary>
    ''' Recomputes the arc and draws it as 15 black chords from startangle to endangle. When nom is
    ''' not empty, it also writes nom at the arc's mid-angle point.
    ''' </summary>
    Public Sub TraceCourbe(ByVal tabpage As TabPage, ByVal surface As System.Drawing.Graphics, ByVal ListeSolides() As solide)
        ' Trace la liaison sous forme d'arc sur la surface graphique
        Dim x1, y1 As Integer
        Dim x2, y2 As Integer
        Dim k As Single
        Dim k_prec As Single
        Dim pas As Single
        Dim pinceau As Pen

        pinceau = New Pen(Drawing.Color.Black)

        CalculeArc(ListeSolides)

        ' Tracé de l'arc
        k_prec = startangle
        ' pas is negative when endangle is below startangle, and the loop then counts down.
        ' Example: start 0 and end 1.5 give pas 0.1, with each chord joining k_prec to k.
        pas = (endangle - startangle) / 15
        For k = startangle + pas To endangle Step pas
            x1 = Int(xo + R * Math.Cos(k_prec))
            y1 = Int(yo + R * Math.Sin(k_prec))
            x2 = Int(xo + R * Math.Cos(k))
            y2 = Int(yo + R * Math.Sin(k))
            surface.DrawLine(System.Drawing.Pens.Black, x1, y1, x2, y2)
            k_prec = k
        Next k
        If Not (nom = "") Then
            x1 = Int(xo + R * Math.Cos((startangle + endangle) / 2))
            y1 = Int(yo + R * Math.Sin((startangle + endangle) / 2))
            With surface
                .TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                .TextContrast = 2
                .DrawString(nom, tabpage.Font, Drawing.Brushes.Black, x1, y1)
            End With
        End If
        pinceau.Dispose()

    End Sub
    ''' <summary>
    ''' Projects and scales the origin for the chosen plane, then shifts it by (x0, y0). It draws
    ''' symbol 1 when v1 points straight out of the plane; otherwise it draws symbol 0 turned to
    ''' v1's projected direction, in degrees.
    ''' </summary>
    Public Sub TraceSymbole2D(ByVal surface As Graphics, ByVal planvisu As Integer, ByVal echellevisu As Single, ByVal x0 As Integer, ByVal y0 As Integer, Optional ByVal greyed As Boolean = False)
        Dim idsymb, xsymb, ysymb As Integer

        idsymb = 0

        ' Récupère le symbole approprié
        Select Case planvisu
            ' Example in PlanXY: v1 = (0,0,2) picks symbol 1 at angle 0, while v1 = (1,1,0) keeps
            ' symbol 0 at 45 degrees.
            Case MainForm.Plans.PlanXY
                xsymb = o.x * echellevisu
                ysymb = o.y * echellevisu
                If v1.x = 0 And v1.y = 0 And v1.z <> 0 Then
                    idsymb = 1
                    Symbole2D(idsymb).angle = 0
                Else
                    Symbole2D(idsymb).angle = Trigo.Angle(0, 0, v1.x, v1.y) * 180.0# / Math.PI
                End If
            Case MainForm.Plans.PlanZY
                xsymb = o.z * echellevisu
                ysymb = o.y * echellevisu
                If v1.x <> 0 And v1.y = 0 And v1.z = 0 Then
                    idsymb = 1
                    Symbole2D(idsymb).angle = 0
                Else
                    Symbole2D(idsymb).angle = Trigo.Angle(0, 0, v1.z, v1.y) * 180.0# / Math.PI
                End If
            Case MainForm.Plans.PlanXZ
                xsymb = o.x * echellevisu
                ysymb = o.z * echellevisu
                If v1.x = 0 And v1.y <> 0 And v1.z = 0 Then
                    idsymb = 1
                    Symbole2D(idsymb).angle = 0
                Else
                    Symbole2D(idsymb).angle = Trigo.Angle(0, 0, v1.x, v1.z) * 180.0# / Math.PI
                End If
        End Select

        ' Applique l'incrément de position
        xsymb -= x0
        ' The scaled products were rounded on assignment to Integer. A planvisu matching no case
        ' leaves them at 0, so symbol 0 is drawn at (-x0, -y0).
        ysymb -= y0

        ' Remplissage des paramètres du symbole
        Symbole2D(idsymb).echX = ZoomH(idsymb)
        Symbole2D(idsymb).echY = ZoomV(idsymb)
        Symbole2D(idsymb).echelle = echellevisu
        ' Affiche le symbole sur la surface
        Symbole2D(idsymb).Display(surface, xsymb, ysymb, greyed)
        IndexSymboleAffiche = idsymb

    End Sub
    ''' <summary>
    ''' Resets both scale pairs to 1 and reloads the three symbols for the current type; Edite
    ''' changes type without calling this. A type with no case below, such as 11 or 99, keeps empty
    ''' symbols with no file loaded, whose two layers still carry the two solids' pens.
    ''' </summary>
    Public Sub InitSymbole()
        Dim i, a, b As Integer

        ' Dimensionne et initialise les deux tableaux contenant les facteurs de zoom
        ReDim ZoomH(1)
        ReDim ZoomV(1)
        ZoomH(0) = 1.0#
        ZoomV(0) = 1.0#
        ZoomH(1) = 1.0#
        ZoomV(1) = 1.0#

        ' Redimensionne le symbole 2D associé à la liaison
        ReDim Symbole2D(2)

        ' Initialise les symboles 2D
        For i = 0 To Symbole2D.GetUpperBound(0)
            ' Every slot is replaced, so earlier files and pen colours are dropped and
            ' InitCouleursSymb must run again.
            Symbole2D(i) = New Symbole2D.symbol_def
            Symbole2D(i).RedimLayers(2)
        Next i

        ' TraceSymbole2D picks symbol 0 or 1. Symbol 2 reuses file 0 for every type except
        ' LinéaireRectiligne, and Encastrement and Rotule load one file for all three symbols.
        Select Case type
            Case TypesLiaisons.Encastrement
                Symbole2D(0).LireFichier("images/encastrement_0.xml")
                Symbole2D(1).LireFichier("images/encastrement_0.xml")
                Symbole2D(2).LireFichier("images/encastrement_0.xml")
            Case TypesLiaisons.LinéaireAnnulaire
                Symbole2D(0).LireFichier("images/lineaireannu_0.xml")
                Symbole2D(1).LireFichier("images/lineaireannu_1.xml")
                Symbole2D(2).LireFichier("images/lineaireannu_0.xml")
            Case TypesLiaisons.LinéaireRectiligne
                Symbole2D(0).LireFichier("images/lineairerect_0.xml")
                Symbole2D(1).LireFichier("images/lineairerect_1.xml")
                Symbole2D(2).LireFichier("images/lineairerect_2.xml")
            Case TypesLiaisons.PivotGlissant
                Symbole2D(0).LireFichier("images/pivotgliss_0.xml")
                Symbole2D(1).LireFichier("images/pivotgliss_1.xml")
                Symbole2D(2).LireFichier("images/pivotgliss_0.xml")
            Case TypesLiaisons.Ponctuelle
                Symbole2D(0).LireFichier("images/ponctuelle_0.xml")
                Symbole2D(1).LireFichier("images/ponctuelle_1.xml")
                Symbole2D(2).LireFichier("images/ponctuelle_0.xml")
            Case TypesLiaisons.RotuleADoigt
                Symbole2D(0).LireFichier("images/rotuledoigt_0.xml")
                Symbole2D(1).LireFichier("images/rotuledoigt_1.xml")
                Symbole2D(2).LireFichier("images/rotuledoigt_0.xml")
            Case TypesLiaisons.Glissière
                Symbole2D(0).LireFichier("images/glissiere_0.xml")
                Symbole2D(1).LireFichier("images/glissiere_1.xml")
                Symbole2D(2).LireFichier("images/glissiere_0.xml")
            Case TypesLiaisons.Pivot
                Symbole2D(0).LireFichier("images/pivot_0.xml")
                Symbole2D(1).LireFichier("images/pivot_1.xml")
                Symbole2D(2).LireFichier("images/pivot_0.xml")
            Case TypesLiaisons.Rotule
                Symbole2D(0).LireFichier("images/rotule_0.xml")
                Symbole2D(1).LireFichier("images/rotule_0.xml")
                Symbole2D(2).LireFichier("images/rotule_0.xml")
            Case TypesLiaisons.Hélicoïdale
                Symbole2D(0).LireFichier("images/helicoidale_0.xml")
                Symbole2D(1).LireFichier("images/helicoidale_1.xml")
                Symbole2D(2).LireFichier("images/helicoidale_0.xml")
            Case TypesLiaisons.AppuiPlan
                Symbole2D(0).LireFichier("images/appuiplan_0.xml")
                Symbole2D(1).LireFichier("images/appuiplan_1.xml")
                Symbole2D(2).LireFichier("images/appuiplan_0.xml")
        End Select

    End Sub
    ''' <summary>
    ''' Every symbol's Styles(0) pen takes solid s1's colour and Styles(1) solid s2's, fully opaque.
    ''' A symbol left with fewer layers (an unreadable file) keeps the pens it has.
    ''' Needs InitSymbole first; r, g or b outside 0 to 255 makes FromArgb throw.
    ''' </summary>
    Public Sub InitCouleursSymb(ByVal ListeSolides() As solide)
        Dim i, a, b As Integer
        Dim listecoul() As solide
        Dim ref As Integer

        a = Me.Symbole2D.GetUpperBound(0)

        listecoul = ListeSolides
        ' ListeSolides must hold both s1 and s2; the same array feeds both passes.
        ref = Me.s1

        For i = 0 To a
            If Me.Symbole2D(i).NbLayers > 0 Then
                Me.Symbole2D(i).Styles(0).pinceau.Color = Drawing.Color.FromArgb(255, listecoul(ref).r, listecoul(ref).g, listecoul(ref).b)
            End If
        Next

        listecoul = ListeSolides
        ref = Me.s2

        For i = 0 To a
            If Me.Symbole2D(i).NbLayers > 1 Then
                Me.Symbole2D(i).Styles(1).pinceau.Color = Drawing.Color.FromArgb(255, listecoul(ref).r, listecoul(ref).g, listecoul(ref).b)
            End If
        Next

    End Sub

End Structure
