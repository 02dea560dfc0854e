Imports System.Xml

''' <summary>
''' Symbole2D groups the shape-type codes, the small record types and symbol_def, which loads a
''' symbol from XML, places it on screen and draws it layer by layer.
''' </summary>
Public Class Symbole2D

    ''' <summary>
    ''' The order of these codes matches the framenameXML and np tables, so a type read from the
    ''' file can index both tables directly.
    ''' </summary>
    Public Enum shapetypes
        point
        ligne
        triangle
        quadrilatere
        rectangle
        cercle
        arc_cercle
        ellipse
    End Enum

    Public Structure style_def
        Dim brosse As Brush
        Dim pinceau As Pen
    End Structure

    Public Structure point2D_def
        Dim x As Single
        Dim y As Single
    End Structure

    ''' <summary>
    ''' type holds a shapetypes code, and offset holds indices into Points2D, so several shapes can
    ''' share the same points.
    ''' </summary>
    Public Structure shape_def
        Dim type As Integer
        Dim offset() As Integer
    End Structure

    ''' <summary>
    ''' index points into Points2D, and layer is the CALQUE number read with it.
    ''' </summary>
    Public Structure pointaccroche_def
        Dim index As Integer
        Dim layer As Integer
    End Structure

    ''' <summary>
    ''' Points are kept three ways: Points2D holds the raw file coordinates; Points2DBrut holds them
    ''' rotated about Centre and scaled per axis; Points2DFinal holds those values also multiplied
    ''' by echelle and moved to (x0, y0). Couches is a grid of layer rows by shape slots.
    ''' </summary>
    Public Class symbol_def

        Public Points2D() As point2D_def
        Public Points2DBrut() As point2D_def
        Public Points2DFinal() As point2D_def
        ''' <summary>
        ''' The columns run from 0 to NbMaxiShapes. Only the first NbShapes(l) slots of row l hold
        ''' shapes.
        ''' </summary>
        Public Couches(,) As shape_def

        Public NbLayers As Integer
        Public NbShapes() As Integer
        ''' <summary>
        ''' This is the largest NbShapes value over all layers, and it sets how wide Couches is.
        ''' </summary>
        Dim NbMaxiShapes As Integer
        Public Styles() As style_def

        Public pointaccroche() As pointaccroche_def

        ''' <summary>
        ''' echelle is applied after Points2DBrut is stored, while echX and echY are applied before
        ''' it. RaZ does not reset echelle, so on a new instance it is 0 until set, and every final
        ''' point lands on (x0, y0).
        ''' </summary>
        Public echelle As Single
        Public echX As Single
        Public echY As Single

        ''' <summary>
        ''' Centre is an index into Points2D and is the pivot for rotation and scaling.
        ''' </summary>
        Public Centre As Integer
        ''' <summary>
        ''' angle is in degrees. Transforme turns it by its negative, and DisplayLayer adds it to
        ''' arc start and end angles.
        ''' </summary>
        Public angle As Single

        Public x0 As Integer
        Public y0 As Integer

        ''' <summary>
        ''' These bounds are in Points2DBrut coordinates, before echelle and translation.
        ''' Encombrement fills them.
        ''' </summary>
        Public xmin As Double
        Public ymin As Double
        Public xmax As Double
        Public ymax As Double

        ''' <summary>
        ''' These bounds are in Points2DFinal, on-screen coordinates. Encombrement fills them.
        ''' </summary>
        Public xmin_clic As Integer
        Public ymin_clic As Integer
        Public xmax_clic As Integer
        Public ymax_clic As Integer

        ''' <summary>
        ''' RaZ empties the points and layers and sets the axis scales to 1. It leaves
        ''' pointaccroche, Centre, angle and echelle untouched, so LireFichier clears pointaccroche
        ''' itself.
        ''' </summary>
        Public Sub RaZ()

            NbMaxiShapes = 0
            ' NbMaxiShapes is zeroed first so that later growth of Couches starts from a single
            ' column.
            RedimLayers(0)

            ' ReDim to -1 gives an empty array with UBound -1, so AjoutePoint's UBound + 1 yields
            ' index 0 for the first point.
            ReDim Points2D(-1)
            ReDim Points2DBrut(-1)
            ReDim Points2DFinal(-1)

            echX = 1
            echY = 1

        End Sub

        Public Sub New()
            RaZ()
        End Sub

        ''' <summary>
        ''' RedimLayers gives Couches nl rows of NbMaxiShapes + 1 slots and keeps existing shapes.
        ''' It grows NbShapes and Styles with Preserve. For example, with NbMaxiShapes = 3,
        ''' RedimLayers(2) gives Couches(1, 3).
        ''' </summary>
        Public Sub RedimLayers(ByVal nl As Integer)

            Dim i, j As Integer
            Dim temp(,) As shape_def
            ' ReDim Preserve can change only the last dimension of a multidimensional array, so
            ' both dimensions are resized by copying through temp.
            If nl <> 0 Then
                ReDim temp(nl - 1, NbMaxiShapes)
                For i = LBound(Couches, 1) To UBound(Couches, 1)
                    For j = LBound(Couches, 2) To UBound(Couches, 2)
                        temp(i, j) = Couches(i, j)
                    Next
                Next
                ReDim Couches(nl - 1, NbMaxiShapes)
                For i = LBound(temp, 1) To UBound(temp, 1)
                    For j = LBound(temp, 2) To UBound(temp, 2)
                        Couches(i, j) = temp(i, j)
                    Next
                Next
            Else
                ' With zero layers, Couches becomes an empty two-dimensional array.
                ReDim Couches(-1, -1)
            End If

            ' New entries start at 0, and nl = 0 leaves an empty array.
            ReDim Preserve NbShapes(nl - 1)

            ' Existing pens are kept, and each new layer gets a black pen. The brush is left as
            ' Nothing.
            ReDim Preserve Styles(nl - 1)
            For i = 0 To nl - 1
                If (Styles(i).pinceau Is Nothing) Then
                    Styles(i).pinceau = New Pen(Color.Black)
                End If
            Next

            NbLayers = nl

        End Sub

        ''' <summary>
        ''' The three tables follow shapetypes order. np is how many point offsets each type uses:
        ''' for example, a rectangle uses 2 opposite corners, and an arc uses 3.
        ''' </summary>
        Private Shared framename() As String = {"point", "ligne", "triangle", "quadrilatère", "rectangle", "cercle", "arc de cercle", "ellipse"}
        Private Shared framenameXML() As String = {"POINT", "LIGNE", "TRIANGLE", "QUADRILATERE", "RECTANGLE", "CERCLE", "ARC_DE_CERCLE", "ELLIPSE"}
        Private Shared np() As Integer = {1, 2, 3, 4, 2, 2, 3, 3}

        ''' <summary>
        ''' Nothing is changed unless the file loads and the root's first child is FormeX. Its
        ''' POINTS, FORMES, CENTRE and POINT_ACCROCHAGE children are then read in document order.
        ''' Afterwards every offset is checked, and a file that fails the check leaves the symbol
        ''' empty.
        ''' </summary>
        Public Sub LireFichier(ByVal nom As String)
            ' lit le fichier <nom> de type nom_fichier.fxm

            Dim node, forme, form, lay As XmlNode
            Dim formes As XmlNodeList
            Dim app_xml As New XmlDocument
            Dim i, j, ptype, player, offset, cx, cy As Integer
            Dim pts(), layer As Integer

            If nom = "" Then
                MsgBox("Nom du fichier manquant.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, "Erreur")
                Exit Sub
            End If

            ' With no resolver, the loader does not fetch external DTDs or entities.
            app_xml.XmlResolver = Nothing
            ' Load errors are swallowed. A failed load leaves DocumentElement as Nothing, which
            ' the check below reports.
            Try
                app_xml.Load(nom)
            Catch ex As Exception
            End Try

            node = app_xml.DocumentElement

            If node Is Nothing Then
                MsgBox("Erreur interne : Fichier symbole illisible.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If

            ' FormeX must be the very first child node of the root. Any node before it, such as an
            ' XML comment, gets the file rejected as incompatible.
            form = app_xml.DocumentElement.FirstChild

            If form.Name <> "FormeX" Then
                MsgBox("Erreur interne : Fichier symbole incompatible.", MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If

            ' Resetting only happens here, so a file rejected above leaves the previously loaded
            ' symbol intact.
            RaZ()
            ReDim pointaccroche(-1)

            ' References are not checked while reading, so CENTRE or FORMES may name points listed
            ' later in the file; OffsetsValides checks them all at the end.
            For Each node In form.ChildNodes
                If node.Name = "POINTS" Then
                    For Each lay In node.ChildNodes
                        If lay.Name = "POINTDEF" Then
                            ' A missing attribute gives "", which Val turns into 0. The Double
                            ' result is rounded when stored in the Integer.
                            cx = Val(ChercheAttribut(lay.Attributes, "X_DISP"))
                            cy = Val(ChercheAttribut(lay.Attributes, "Y_DISP"))
                            ' Points get indices 0, 1, 2… in file order, and these are the numbers
                            ' OFFSET attributes refer to.
                            AjoutePoint(cx, cy)
                        End If
                    Next
                End If
                If node.Name = "FORMES" Then
                    For Each lay In node.ChildNodes
                        ' An unknown or missing TYPE gives -1, and the shape is skipped. A missing
                        ' CALQUE gives layer 0.
                        ptype = convertframetypetexttointeger(ChercheAttribut(lay.Attributes, "TYPE"))
                        layer = Val(ChercheAttribut(lay.Attributes, "CALQUE"))
                        If ptype >= 0 AndAlso layer >= 0 Then
                            ' ReDim pts(n) makes n + 1 elements, so up to np + 1 POINT children
                            ' are read. Extra ones are ignored, and missing ones stay 0. For
                            ' example, a triangle gets pts(0..3), but only 0..2 are drawn.
                            ReDim pts(np(ptype))
                            formes = lay.ChildNodes
                            j = 0
                            For Each forme In formes
                                If forme.Name = "POINT" AndAlso j <= UBound(pts) Then
                                    pts(j) = Val(ChercheAttribut(forme.Attributes, "OFFSET"))
                                    j = j + 1
                                End If
                            Next
                            ' ReDim allocates a fresh array on each pass, so each shape keeps its
                            ' own offsets.
                            AjouteForme(ptype, pts, layer)
                        End If
                    Next
                End If
                If node.Name = "CENTRE" Then
                    ' If several CENTRE elements appear, the last one wins.
                    Centre = Val(ChercheAttribut(node.Attributes, "OFFSET"))
                End If
                If node.Name = "POINT_ACCROCHAGE" Then
                    offset = Val(ChercheAttribut(node.Attributes, "OFFSET"))
                    layer = Val(ChercheAttribut(node.Attributes, "CALQUE"))
                    AjoutePointAccroche(offset, layer)
                End If
            Next

            ' Validation runs after everything is read, so forward references are allowed.
            If Not OffsetsValides() Then
                RaZ()
                ReDim pointaccroche(-1)
                Centre = 0
                MsgBox("Erreur interne : Fichier symbole illisible.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Nothing)
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' OffsetsValides checks that Centre (when any layer exists), the first np(type) offsets of
        ''' each shape and each attach index all lie in 0..n-1. For example, with 3 points, an
        ''' offset of 3 fails.
        ''' </summary>
        Private Function OffsetsValides() As Boolean
            Dim n As Integer = Points2D.Length
            Dim l, s, k, o As Integer

            ' A symbol with no layers skips the Centre check.
            If NbLayers > 0 AndAlso (Centre < 0 OrElse Centre >= n) Then Return False

            For l = 0 To NbLayers - 1
                For s = 0 To NbShapes(l) - 1
                    ' Only as many offsets as the drawing code reads are checked.
                    For k = 0 To np(Couches(l, s).type) - 1
                        o = Couches(l, s).offset(k)
                        If o < 0 OrElse o >= n Then Return False
                    Next
                Next
            Next

            If pointaccroche IsNot Nothing Then
                For k = 0 To UBound(pointaccroche)
                    If pointaccroche(k).index < 0 OrElse pointaccroche(k).index >= n Then Return False
                Next
            End If

            Return True
        End Function

        ''' <summary>
        ''' AjoutePointAccroche appends one entry, growing the array by one each call.
        ''' </summary>
        Private Sub AjoutePointAccroche(ByVal indexpoint As Integer, ByVal couche As Integer)
            If pointaccroche Is Nothing Then ReDim pointaccroche(-1)
            Dim i As Integer
            i = UBound(Me.pointaccroche) + 1
            ReDim Preserve pointaccroche(i)
            pointaccroche(i).index = indexpoint
            pointaccroche(i).layer = couche
        End Sub

        ''' <summary>
        ''' AjouteForme adds the layer if it is missing: layer 4 with 2 existing layers gives 5
        ''' layers, with 2 to 4 empty. It then appends the shape to the last used slot of that row.
        ''' The pts array is stored as given, not copied.
        ''' </summary>
        Sub AjouteForme(ByVal type As Integer, ByVal pts() As Integer, ByVal layer As Integer)
            Dim a As Boolean = False

            If NbLayers <= layer Then
                RedimLayers(layer + 1)
            End If

            NbShapes(layer) += 1

            ' The row has NbMaxiShapes + 1 slots. So after widening, slot NbShapes - 1 fits, and
            ' one spare column remains.
            If NbMaxiShapes < NbShapes(layer) Then
                NbMaxiShapes = NbShapes(layer)
                RedimLayers(Me.NbLayers)
            End If

            Couches(layer, NbShapes(layer) - 1).type = type
            Couches(layer, NbShapes(layer) - 1).offset = pts

        End Sub

        ''' <summary>
        ''' AjoutePoint returns the new point's index. Points2DBrut and Points2DFinal are
        ''' reallocated without Preserve, so they stay the same length as Points2D but hold zeros
        ''' until Transforme refills them.
        ''' </summary>
        Function AjoutePoint(ByVal xp As Integer, ByVal yp As Integer)

            Dim i As Integer = UBound(Me.Points2D) + 1

            ReDim Preserve Points2D(i)
            ReDim Points2DBrut(i)
            ReDim Points2DFinal(i)

            Points2D(i).x = xp
            Points2D(i).y = yp

            AjoutePoint = i

        End Function

        ''' <summary>
        ''' The match is exact and case-sensitive. The function returns -1 when nothing matches.
        ''' </summary>
        Private Function convertframetypetexttointeger(ByVal frametypetext As String) As Integer
            Dim i As Integer
            convertframetypetexttointeger = -1
            For i = 0 To framenameXML.Length - 1
                If (framenameXML(i) = frametypetext) Then
                    convertframetypetexttointeger = i
                    Exit Function
                End If
            Next
        End Function

        ''' <summary>
        ''' For example, "3,5abc" becomes "3.5abc", and Val reads 3.5.
        ''' </summary>
        Function StringToDouble(ByVal chaine As String) As Double

            ' convertit la chaine en nombre réel
            ' la lecture s'arrete au premier caractère superflu
            ' la virgule est acceptée en tant que séparateur décimale

            If chaine = "" Then Return 0

            chaine = chaine.Replace(",", ".")
            StringToDouble = Val(chaine)

        End Function

        ''' <summary>
        ''' When the attribute is absent, the function returns "", and callers rely on Val("") being
        ''' 0.
        ''' </summary>
        Public Function ChercheAttribut(ByVal Att As XmlAttributeCollection, ByVal str As String) As String

            Dim retour As XmlNode

            retour = Att.GetNamedItem(str)

            If Not retour Is Nothing Then
                ChercheAttribut = retour.InnerText
            Else
                ChercheAttribut = ""
            End If

        End Function

        ''' <summary>
        ''' The clear is drawn on a temporary Graphics and is not kept; the panel's next repaint
        ''' replaces it.
        ''' </summary>
        Public Sub Clear_All(ByVal canvas As Panel)
            Dim gr As Graphics = canvas.CreateGraphics
            gr.Clear(Color.White)
            gr.Dispose()
        End Sub

        ''' <summary>
        ''' DisplayLayer reads Points2DFinal, so Transforme must have run first, as Display ensures.
        ''' When greyed is set, the shared gray pen replaces the layer's own pen.
        ''' </summary>
        Sub DisplayLayer(ByVal layer As Integer, ByVal formgraphics As Graphics, ByVal greyed As Boolean)
            Dim xmin, ymin, i, xmax, ymax, j, np As Integer
            Dim pinceau As Pen
            Dim radius As Single
            Dim x1, y1, x2, y2, s1, s2 As Integer

            If layer > UBound(Couches, 1) Then Exit Sub

            pinceau = Pens.Gray
            If Not greyed Then pinceau = Styles(layer).pinceau

            For j = 0 To NbShapes(layer) - 1

                Select Case Couches(layer, j).type

                    Case symbole2d.shapetypes.point
                        x1 = Points2DFinal(Couches(layer, j).offset(0)).x
                        y1 = Points2DFinal(Couches(layer, j).offset(0)).y
                        ' A point is drawn as a 1×1 rectangle at its final position.
                        formgraphics.DrawRectangle(pinceau, x1, y1, 1, 1)

                    Case symbole2d.shapetypes.ligne
                        x1 = Points2DFinal(Couches(layer, j).offset(0)).x
                        y1 = Points2DFinal(Couches(layer, j).offset(0)).y
                        x2 = Points2DFinal(Couches(layer, j).offset(1)).x
                        y2 = Points2DFinal(Couches(layer, j).offset(1)).y
                        formgraphics.DrawLine(pinceau, x1, y1, x2, y2)

                    ' Point 0 is the centre, and point 1 lies on the circle. The raw Points2D
                    ' coordinates of point 2 hold the start and end angles in degrees, both
                    ' shifted by angle. The sweep wraps: a start of 350 and an end of 10 give -340
                    ' + 360 = 20.
                    Case symbole2d.shapetypes.arc_cercle
                        x1 = Points2DFinal(Couches(layer, j).offset(0)).x
                        y1 = Points2DFinal(Couches(layer, j).offset(0)).y
                        x2 = Points2DFinal(Couches(layer, j).offset(1)).x
                        y2 = Points2DFinal(Couches(layer, j).offset(1)).y
                        s1 = Points2D(Couches(layer, j).offset(2)).x
                        s2 = Points2D(Couches(layer, j).offset(2)).y
                        s1 = s1 + angle
                        s2 = s2 + angle
                        i = s2 - s1
                        If i < 0 Then i += 360

                        ' The value Trigo.Distance returns for the two points is used as the
                        ' radius.
                        radius = Trigo.Distance(x1, y1, x2, y2)
                        ' A zero radius, from coincident points, draws nothing.
                        If radius <> 0 Then
                            formgraphics.DrawArc(pinceau, x1 - radius, y1 - radius, 2 * radius, 2 * radius, s1, i)
                        End If

                    ' Point 0 is the centre, and point 1 lies on the circumference. The circle is
                    ' drawn inside a square of side 2·radius.
                    Case symbole2d.shapetypes.cercle
                        x1 = Points2DFinal(Couches(layer, j).offset(0)).x
                        y1 = Points2DFinal(Couches(layer, j).offset(0)).y
                        x2 = Points2DFinal(Couches(layer, j).offset(1)).x
                        y2 = Points2DFinal(Couches(layer, j).offset(1)).y

                        radius = Trigo.Distance(x1, y1, x2, y2)
                        If radius <> 0 Then
                            formgraphics.DrawEllipse(pinceau, x1 - radius, y1 - radius, 2 * radius, 2 * radius)
                        End If

                    Case symbole2d.shapetypes.rectangle
                        x1 = Points2DFinal(Couches(layer, j).offset(0)).x
                        y1 = Points2DFinal(Couches(layer, j).offset(0)).y
                        x2 = Points2DFinal(Couches(layer, j).offset(1)).x
                        y2 = Points2DFinal(Couches(layer, j).offset(1)).y
                        ' The corners are swapped so the rectangle starts at its top-left corner.
                        ' For example, (50,10) and (20,40) give a 30×30 rectangle at (20,10).
                        If x1 > x2 Then
                            i = x1
                            x1 = x2
                            x2 = i
                        End If
                        If y1 > y2 Then
                            i = y1
                            y1 = y2
                            y2 = i
                        End If
                        formgraphics.DrawRectangle(pinceau, x1, y1, Math.Abs(x2 - x1), Math.Abs(y2 - y1))

                    ' These three types are drawn as closed polygons built by Polygone.
                    Case symbole2d.shapetypes.quadrilatere, symbole2d.shapetypes.triangle, symbole2d.shapetypes.ellipse
                        formgraphics.DrawPolygon(pinceau, Polygone(layer, j))

                End Select

            Next
        End Sub

        ''' <summary>
        ''' The corners of a triangle or a quadrilateral of the layer. An ellipse (its centre, then
        ''' the ends of two half-axes) gives 32 points of
        ''' centre + (end 1 - centre) cos t + (end 2 - centre) sin t.
        ''' </summary>
        Function Polygone(ByVal layer As Integer, ByVal j As Integer) As Point()
            Dim points() As Point
            Dim i, x1, y1, x2, y2, s1, s2 As Integer

            If Couches(layer, j).type <> symbole2d.shapetypes.ellipse Then
                ' np(type) - 1 sizes the array to exactly the corners the shape uses: 3 or 4.
                ReDim points(np(Couches(layer, j).type) - 1)
                For i = 0 To UBound(points)
                    points(i).X = Points2DFinal(Couches(layer, j).offset(i)).x
                    points(i).Y = Points2DFinal(Couches(layer, j).offset(i)).y
                Next
                Return points
            End If

            x1 = Points2DFinal(Couches(layer, j).offset(0)).x
            y1 = Points2DFinal(Couches(layer, j).offset(0)).y
            x2 = Points2DFinal(Couches(layer, j).offset(1)).x - x1
            y2 = Points2DFinal(Couches(layer, j).offset(1)).y - y1
            s1 = Points2DFinal(Couches(layer, j).offset(2)).x - x1
            s2 = Points2DFinal(Couches(layer, j).offset(2)).y - y1
            ' Thirty-two steps of π/16 make a full turn. For example, centre (100,100), end 1
            ' (140,100) and end 2 (100,120) give (140,100) at i = 0 and (100,120) at i = 8.
            ReDim points(31)
            For i = 0 To 31
                points(i).X = x1 + x2 * Math.Cos(i * Math.PI / 16) + s1 * Math.Sin(i * Math.PI / 16)
                points(i).Y = y1 + y2 * Math.Cos(i * Math.PI / 16) + s2 * Math.Sin(i * Math.PI / 16)
            Next
            Return points
        End Function

        ''' <summary>
        ''' Display draws the layers in index order, so higher layers are painted over lower ones.
        ''' </summary>
        Public Sub Display(ByVal formgraphics As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal greyed As Boolean)
            Dim i As Integer

            ' affiche symbole en (x, y)

            x0 = x
            y0 = y
            Transforme()

            For i = 0 To NbLayers - 1
                DisplayLayer(i, formgraphics, greyed)
            Next

        End Sub

        ''' <summary>
        ''' Transforme rotates each point about Points2D(Centre) by -angle, then scales it by echX
        ''' and echY into Points2DBrut. It then multiplies by echelle and adds (x0, y0) to get
        ''' Points2DFinal. For example, centre (0,0), point (10,0), angle 90, axis scales 1, echelle
        ''' 2 and origin (100,100) give Brut (0,-10) and Final (100,80).
        ''' </summary>
        Public Sub Transforme()

            Dim x0_brut, y0_brut, x1, y1, x2, y2 As Double
            Dim i As Integer
            Dim lay As Boolean
            Dim angle_ As Double
            Dim mod_ As Boolean = True

            ' applique rotation et homothéties puis translate

            If UBound(Points2D) < 0 Then
                Exit Sub
            End If

            angle_ = -angle * Math.PI / 180

            ' Centre must be a valid index. LireFichier's check guarantees this only when layers
            ' exist.
            With Points2D(Centre)
                x0_brut = .x
                y0_brut = .y
            End With

            For i = LBound(Points2D) To UBound(Points2D)
                x1 = Points2D(i).x
                y1 = Points2D(i).y
                ' Points equal to the centre are set to 0 directly, skipping the trigonometry.
                If x1 = x0_brut And y1 = y0_brut Then
                    x2 = 0
                    y2 = 0
                Else
                    x2 = (x1 - x0_brut) * Math.Cos(angle_) - (y1 - y0_brut) * Math.Sin(angle_)
                    y2 = (x1 - x0_brut) * Math.Sin(angle_) + (y1 - y0_brut) * Math.Cos(angle_)
                End If

                x2 *= echX
                y2 *= echY

                Points2DBrut(i).x = x2
                Points2DBrut(i).y = y2

                x2 *= echelle
                y2 *= echelle

                x2 += x0
                y2 += y0

                Points2DFinal(i).x = x2
                Points2DFinal(i).y = y2

            Next

            ' The bounds are computed last because they read both transformed arrays.
            Encombrement()

        End Sub

        ''' <summary>
        ''' Encombrement seeds both boxes from the first point of the first non-empty layer's first
        ''' shape, then widens them shape by shape. Circle, arc and ellipse add a square around
        ''' point 0 whose half-side is the distance to point 1. Other shapes add each of their np
        ''' points.
        ''' </summary>
        Private Sub Encombrement()
            Dim i, j, j1, j2, x1, y1, x2, y2, dr, ddr, dr_brut, ddr_brut As Integer
            Dim x1_brut, y1_brut, x2_brut, y2_brut As Integer
            Dim lay As Boolean
            Dim i_ As Integer
            Dim j_ As Integer

            ' With no layers or no shapes, the bounds keep the values from the previous call.
            If NbLayers < 1 Then Exit Sub
            ' The bounds start from the first shape of the first layer that has one.
            For i = 0 To NbLayers - 1
                If NbShapes(i) > 0 Then Exit For
            Next
            If i = NbLayers Then Exit Sub

            ' Seeding from a real point keeps the box from being stretched toward 0,0.
            x1 = Points2DFinal(Couches(i, 0).offset(0)).x
            y1 = Points2DFinal(Couches(i, 0).offset(0)).y
            xmax_clic = x1
            xmin_clic = x1
            ymax_clic = y1
            ymin_clic = y1

            x1 = Points2DBrut(Couches(i, 0).offset(0)).x
            y1 = Points2DBrut(Couches(i, 0).offset(0)).y
            xmax = x1
            xmin = x1
            ymax = y1
            ymin = y1

            For j = 0 To NbLayers - 1
                For j1 = 0 To NbShapes(j) - 1
                    Select Case Couches(j, j1).type

                        Case symbole2d.shapetypes.cercle, symbole2d.shapetypes.arc_cercle, symbole2d.shapetypes.ellipse

                            i_ = Couches(j, j1).offset(0)
                            j_ = Couches(j, j1).offset(1)
                            x1 = Points2DFinal(i_).x
                            y1 = Points2DFinal(i_).y
                            x2 = Points2DFinal(j_).x
                            y2 = Points2DFinal(j_).y
                            ddr = Trigo.Distance(x1, y1, x2, y2)
                            x1_brut = Points2DBrut(i_).x
                            y1_brut = Points2DBrut(i_).y
                            x2_brut = Points2DBrut(j_).x
                            y2_brut = Points2DBrut(j_).y
                            dr_brut = Trigo.Distance(x1_brut, y1_brut, x2_brut, y2_brut)
                            ' For example, a centre x of 100 and a radius of 30 widen the
                            ' on-screen box to 70..130.
                            xmin_clic = Math.Min(xmin_clic, x1 - ddr)
                            ymin_clic = Math.Min(ymin_clic, y1 - ddr)
                            xmax_clic = Math.Max(xmax_clic, x1 + ddr)
                            ymax_clic = Math.Max(ymax_clic, y1 + ddr)
                            xmin = Math.Min(xmin, x1_brut - dr_brut)
                            ymin = Math.Min(ymin, y1_brut - dr_brut)
                            xmax = Math.Max(xmax, x1_brut + dr_brut)
                            ymax = Math.Max(ymax, y1_brut + dr_brut)

                        Case Else

                            ' This branch covers point, line, triangle, quadrilateral and
                            ' rectangle. Each contributes its np(type) points.
                            For j2 = 0 To np(Couches(j, j1).type) - 1
                                i_ = Couches(j, j1).offset(j2)
                                x1 = Points2DFinal(i_).x
                                y1 = Points2DFinal(i_).y
                                x2 = Points2DBrut(i_).x
                                y2 = Points2DBrut(i_).y
                                xmin_clic = Math.Min(xmin_clic, x1)
                                ymin_clic = Math.Min(ymin_clic, y1)
                                xmax_clic = Math.Max(xmax_clic, x1)
                                ymax_clic = Math.Max(ymax_clic, y1)
                                xmin = Math.Min(xmin, x2)
                                ymin = Math.Min(ymin, y2)
                                xmax = Math.Max(xmax, x2)
                                ymax = Math.Max(ymax, y2)
                            Next
                    End Select
                Next
            Next

        End Sub

    End Class

End Class
