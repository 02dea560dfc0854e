' STAND-IN for the Autodesk Inventor API (a CAD system, not rebuilt here). It holds only the
' members that CallanorModInv calls. Documents live in memory; Save/SaveAs write them as plain
' readable text, and Open/Occurrences.Add read that text back. Constraints are recorded, not
' solved. Part files: one line per item, "PARAMETER name value", "WORKPOINT name x y z visible",
' "WORKAXIS name px py pz dx dy dz", "DERIVED file scale"; a coordinate may name a parameter.
Imports System.Globalization
Imports System.IO

Namespace Inventor

    Public Enum DocumentTypeEnum
        kPartDocumentObject = 12290
        kAssemblyDocumentObject = 12291
    End Enum

    <System.Runtime.InteropServices.ProgId("Inventor.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property TransientGeometry As New TransientGeometry
        Public ReadOnly Property SoftwareVersion As New SoftwareVersion
        Public ReadOnly Property SaveOptions As New SaveOptions
        Public ReadOnly Property Documents As New Documents
        Public ReadOnly Property ActiveView As New View
    End Class

    Public Class SoftwareVersion
        ''' <summary>
        ''' Major is always 17 here, whereas Inventor reports the version that is installed.
        ''' </summary>
        Public ReadOnly Property Major As Integer = 17
    End Class

    Public Class SaveOptions
        Public Property PromptSaveForMigration As Boolean = True
        Public Property PromptSaveForRecomputableChanges As Boolean = True
    End Class

    Public Class View
        Public ReadOnly Property Camera As New Camera
    End Class

    Public Class Camera
        ''' <summary>
        ''' Fit does nothing in this stub; in Inventor it moves the view's camera to show the whole
        ''' model.
        ''' </summary>
        Public Sub Fit()
        End Sub
        ''' <summary>
        ''' Apply does nothing here; in Inventor it pushes the camera's settings to the view.
        ''' </summary>
        Public Sub Apply()
        End Sub
    End Class

    Public Class TransientGeometry
        Public Function CreatePoint(Optional x As Double = 0, Optional y As Double = 0, Optional z As Double = 0) As Point
            Return New Point(x, y, z)
        End Function
        Public Function CreateVector(Optional x As Double = 0, Optional y As Double = 0, Optional z As Double = 0) As Vector
            Return New Vector(x, y, z)
        End Function
        Public Function CreateMatrix() As Matrix
            Return New Matrix
        End Function
    End Class

    Public Class Point
        Public X, Y, Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Function DistanceTo(p As Point) As Double
            Return Math.Sqrt((X - p.X) ^ 2 + (Y - p.Y) ^ 2 + (Z - p.Z) ^ 2)
        End Function
        Public Overrides Function ToString() As String
            Return Texte.Nombres(X, Y, Z)
        End Function
    End Class

    Public Class Vector
        Public X, Y, Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
        ''' <summary>Turns the vector by the matrix's rotation.</summary>
        Public Sub TransformBy(m As Matrix)
            Dim t = m.Turn(Me)
            X = t.X : Y = t.Y : Z = t.Z
        End Sub
    End Class

    Public Class Line
        Public RootPoint As Point
        Public Direction As Vector
    End Class

    ''' <summary>Rigid transformation: a 3x3 rotation R and a translation T, p' = R p + T.</summary>
    Public Class Matrix
        Public Cell(3, 3) As Double
        Public Sub New()
            For i = 0 To 3 : Cell(i, i) = 1 : Next
        End Sub
        Public Function Copy() As Matrix
            Dim m As New Matrix
            m.Cell = CType(Cell.Clone(), Double(,))
            Return m
        End Function
        ''' <summary>Sets the matrix to the rotation turning direction a onto direction b.</summary>
        Public Sub SetToRotateTo(a As Vector, b As Vector)
            Dim m As New Matrix
            Cell = m.Cell
            If a.Length = 0 Or b.Length = 0 Then Exit Sub
            Dim ax = a.X / a.Length, ay = a.Y / a.Length, az = a.Z / a.Length
            Dim bx = b.X / b.Length, by = b.Y / b.Length, bz = b.Z / b.Length
            Dim kx = ay * bz - az * by, ky = az * bx - ax * bz, kz = ax * by - ay * bx
            Dim s = Math.Sqrt(kx * kx + ky * ky + kz * kz), c = ax * bx + ay * by + az * bz
            If s < 0.000000001 Then
                If c > 0 Then Exit Sub
                ' Opposite directions: half a turn about any axis perpendicular to a.
                If Math.Abs(ax) < 0.9 Then kx = 0 : ky = -az : kz = ay Else kx = az : ky = 0 : kz = -ax
                s = Math.Sqrt(kx * kx + ky * ky + kz * kz)
                kx /= s : ky /= s : kz /= s
                s = 0 : c = -1
            Else
                kx /= s : ky /= s : kz /= s
            End If
            Dim k = New Double() {kx, ky, kz}
            For i = 0 To 2
                For j = 0 To 2
                    ' Rodrigues: R = c I + s [k]x + (1 - c) k k^T
                    Cell(i, j) = If(i = j, c, 0) + (1 - c) * k(i) * k(j)
                Next
            Next
            Cell(0, 1) -= s * kz : Cell(1, 0) += s * kz
            Cell(0, 2) += s * ky : Cell(2, 0) -= s * ky
            Cell(1, 2) -= s * kx : Cell(2, 1) += s * kx
        End Sub
        ''' <summary>The matrix becomes a times itself: a is applied after it.</summary>
        Public Sub PreMultiplyBy(a As Matrix)
            Dim r(3, 3) As Double
            For i = 0 To 3
                For j = 0 To 3
                    For k = 0 To 3 : r(i, j) += a.Cell(i, k) * Cell(k, j) : Next
                Next
            Next
            Cell = r
        End Sub
        Public Sub SetTranslation(v As Vector)
            Cell(0, 3) = v.X : Cell(1, 3) = v.Y : Cell(2, 3) = v.Z
        End Sub
        Public Function Place(p As Point) As Point
            Return New Point(Cell(0, 0) * p.X + Cell(0, 1) * p.Y + Cell(0, 2) * p.Z + Cell(0, 3),
                             Cell(1, 0) * p.X + Cell(1, 1) * p.Y + Cell(1, 2) * p.Z + Cell(1, 3),
                             Cell(2, 0) * p.X + Cell(2, 1) * p.Y + Cell(2, 2) * p.Z + Cell(2, 3))
        End Function
        Public Function Turn(v As Vector) As Vector
            Dim p = Place(New Point(v.X, v.Y, v.Z))
            Return New Vector(p.X - Cell(0, 3), p.Y - Cell(1, 3), p.Z - Cell(2, 3))
        End Function
        Public Overrides Function ToString() As String
            Dim v As New List(Of Double)
            For i = 0 To 2
                For j = 0 To 3 : v.Add(Cell(i, j)) : Next
            Next
            Return Texte.Nombres(v.ToArray())
        End Function
    End Class

    Friend Module Texte
        Function Nombres(ParamArray v As Double()) As String
            Return String.Join(" ", Array.ConvertAll(v, Function(d) Math.Round(d, 9).ToString("R", CultureInfo.InvariantCulture)))
        End Function
        Function Nombre(s As String, params As Parameters) As Double
            Dim d As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
            Return params.Item(s).Value
        End Function
    End Module

    Public Class Parameter
        Public Property Name As String
        Public Property Value As Double
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)
        Public Shadows Function Item(name As String) As Parameter
            Dim p = Find(Function(x) x.Name = name)
            If p Is Nothing Then Throw New ArgumentException("Paramètre introuvable : " & name)
            Return p
        End Function
    End Class

    ''' <summary>A work point; its coordinates may name a parameter of the part.</summary>
    Public Class WorkPoint
        Public Property Name As String
        Public Property Visible As Boolean = True
        Friend Coords As String()
        Friend Params As Parameters
        Public Overridable ReadOnly Property Point As Point
            Get
                Return New Point(Nombre(Coords(0), Params), Nombre(Coords(1), Params), Nombre(Coords(2), Params))
            End Get
        End Property
    End Class

    Public Class WorkPointProxy
        Inherits WorkPoint
        Public ContainingOccurrence As ComponentOccurrence
        Public NativeObject As WorkPoint
        Public Overrides ReadOnly Property Point As Point
            Get
                Return ContainingOccurrence.Transformation.Place(NativeObject.Point)
            End Get
        End Property
    End Class

    Public Class WorkAxis
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public Property Line As New Line
    End Class

    Public Class WorkAxisProxy
        Inherits WorkAxis
    End Class

    Public Class WorkPlane
        Public Property Name As String
        Public Property Visible As Boolean = True
        Public Origin As Point
        Public XAxis, YAxis As Vector
        Public Corner1, Corner2 As Point
        Public Sub SetSize(p1 As Point, p2 As Point)
            Corner1 = p1 : Corner2 = p2
        End Sub
    End Class

    Public Class WorkPlaneProxy
        Inherits WorkPlane
    End Class

    Public Class WorkPoints
        Inherits List(Of WorkPoint)
        Friend Params As New Parameters
        ''' <summary>By 1-based index, or by name (an absent name throws).</summary>
        Public Shadows Function Item(index As Object) As WorkPoint
            If TypeOf index Is String Then
                Dim p = Find(Function(w) w.Name = CStr(index))
                If p Is Nothing Then Throw New ArgumentException("Point de travail introuvable : " & index)
                Return p
            End If
            Return MyBase.Item(CInt(index) - 1)
        End Function
        Public Function AddFixed(p As Point, Optional construction As Boolean = False) As WorkPoint
            Dim w As New WorkPoint With {.Name = "Point de travail" & (Count + 1), .Params = Params,
                .Coords = Nombres(p.X, p.Y, p.Z).Split(" "c)}
            Add(w)
            Return w
        End Function
    End Class

    Public Class WorkAxes
        Inherits List(Of WorkAxis)
        Public Shadows Function Item(index As Integer) As WorkAxis
            Return MyBase.Item(index - 1)
        End Function
        Public Function AddFixed(p As Point, direction As Vector, Optional construction As Boolean = False) As WorkAxis
            Dim a As New WorkAxis With {.Name = "Axe de travail" & (Count + 1)}
            a.Line.RootPoint = p : a.Line.Direction = direction
            Add(a)
            Return a
        End Function
    End Class

    Public Class WorkPlanes
        Inherits List(Of WorkPlane)
        Public Function AddFixed(p As Point, xAxis As Vector, yAxis As Vector, Optional construction As Boolean = False) As WorkPlane
            Dim w As New WorkPlane With {.Name = "Plan de travail" & (Count + 1), .Origin = p, .XAxis = xAxis, .YAxis = yAxis}
            Add(w)
            Return w
        End Function
    End Class

    Public MustInherit Class ComponentDefinition
        Public ReadOnly Property WorkPoints As New WorkPoints
        Public ReadOnly Property WorkAxes As New WorkAxes
        Public ReadOnly Property WorkPlanes As New WorkPlanes
        Friend Overridable Sub Ecrire(w As TextWriter)
            For Each p In WorkPoints
                w.WriteLine("WORKPOINT {0} {1} {2}", p.Name.Replace(" ", "_"), String.Join(" ", p.Coords), p.Visible)
            Next
            For Each a In WorkAxes
                w.WriteLine("WORKAXIS {0} {1} {2}", a.Name.Replace(" ", "_"), a.Line.RootPoint, Nombres(a.Line.Direction.X, a.Line.Direction.Y, a.Line.Direction.Z))
            Next
            For Each p In WorkPlanes
                w.WriteLine("WORKPLANE {0} {1} {2} {3}", p.Name.Replace(" ", "_"), p.Origin,
                            Nombres(p.XAxis.X, p.XAxis.Y, p.XAxis.Z), Nombres(p.YAxis.X, p.YAxis.Y, p.YAxis.Z))
            Next
        End Sub
        Friend Overridable Sub Lire(t As String(), dossier As String)
            Select Case t(0)
                Case "WORKPOINT"
                    WorkPoints.Add(New WorkPoint With {.Name = t(1).Replace("_", " "), .Params = WorkPoints.Params,
                                   .Coords = {t(2), t(3), t(4)}, .Visible = t.Length < 6 OrElse CBool(t(5))})
                Case "WORKAXIS"
                    Dim v = Array.ConvertAll(t.Skip(2).ToArray(), Function(s) Nombre(s, WorkPoints.Params))
                    WorkAxes.AddFixed(New Point(v(0), v(1), v(2)), New Vector(v(3), v(4), v(5))).Name = t(1).Replace("_", " ")
            End Select
        End Sub
    End Class

    Public Class PartComponentDefinition
        Inherits ComponentDefinition
        Public ReadOnly Property ReferenceComponents As New ReferenceComponents
        Public ReadOnly Property Parameters As Parameters
            Get
                Return WorkPoints.Params
            End Get
        End Property
        Friend Overrides Sub Ecrire(w As TextWriter)
            w.WriteLine("PART")
            For Each p In Parameters
                w.WriteLine("PARAMETER {0} {1}", p.Name, Nombres(p.Value))
            Next
            MyBase.Ecrire(w)
            For Each d In ReferenceComponents.DerivedPartComponents
                w.WriteLine("DERIVED {0} {1}", Nombres(d.Definition.ScaleFactor), d.Definition.Source)
            Next
        End Sub
        Friend Overrides Sub Lire(t As String(), dossier As String)
            Select Case t(0)
                Case "PARAMETER"
                    Parameters.Add(New Parameter With {.Name = t(1), .Value = Nombre(t(2), Parameters)})
                Case "DERIVED"
                    Dim d = ReferenceComponents.DerivedPartComponents.CreateUniformScaleDef(String.Join(" ", t.Skip(2)))
                    d.ScaleFactor = Nombre(t(1), Parameters)
                    ReferenceComponents.DerivedPartComponents.Add(d)
                Case Else
                    MyBase.Lire(t, dossier)
            End Select
        End Sub
    End Class

    Public Class ReferenceComponents
        Public ReadOnly Property DerivedPartComponents As New DerivedPartComponents
    End Class

    Public Class DerivedPartUniformScaleDef
        Public Property ScaleFactor As Double = 1
        Public Source As String
        ''' <summary>
        ''' IncludeAll does nothing here; Add copies every work point of the source whether or not
        ''' it is called.
        ''' </summary>
        Public Sub IncludeAll()
        End Sub
    End Class

    Public Class DerivedPartComponent
        Public Definition As DerivedPartUniformScaleDef
        Public ReadOnly Property WorkFeatures As New List(Of Object)
    End Class

    Public Class DerivedPartComponents
        Inherits List(Of DerivedPartComponent)
        Public Function CreateUniformScaleDef(fichier As String) As DerivedPartUniformScaleDef
            Return New DerivedPartUniformScaleDef With {.Source = fichier}
        End Function
        ''' <summary>Reads the source part and brings in its work points scaled about the origin.</summary>
        Public Shadows Function Add(d As DerivedPartUniformScaleDef) As DerivedPartComponent
            Dim c As New DerivedPartComponent With {.Definition = d}
            ' Only the source part's work points come across, scaled about the origin; an Inventor
            ' derived part also brings in the source's solid bodies.
            Dim src As PartComponentDefinition = Documents.Lire(d.Source).Definition
            For Each p In src.WorkPoints
                Dim q = p.Point
                c.WorkFeatures.Add(New WorkPoint With {.Name = p.Name, .Visible = p.Visible, .Params = src.Parameters,
                    .Coords = Nombres(q.X * d.ScaleFactor, q.Y * d.ScaleFactor, q.Z * d.ScaleFactor).Split(" "c)})
            Next
            MyBase.Add(c)
            Return c
        End Function
    End Class

    Public Class AssemblyComponentDefinition
        Inherits ComponentDefinition
        Public ReadOnly Property Occurrences As New ComponentOccurrences(Me)
        Public ReadOnly Property Constraints As New AssemblyConstraints
        Friend Overrides Sub Ecrire(w As TextWriter)
            w.WriteLine("ASSEMBLY")
            For Each o In Occurrences
                w.WriteLine("OCCURRENCE {0} | {1} | {2} | {3} | {4}", o.Name, o.Document.FullFileName, o.Grounded,
                            o.Transformation, If(o.RenderStyle Is Nothing, "", o.RenderStyle.ToString()))
            Next
            MyBase.Ecrire(w)
            For Each c In Constraints
                w.WriteLine("CONSTRAINT " & c)
            Next
        End Sub
        Friend Overrides Sub Lire(t As String(), dossier As String)
            If t(0) = "CONSTRAINT" Then Constraints.Add(String.Join(" ", t.Skip(1)))
            If t(0) <> "OCCURRENCE" Then
                MyBase.Lire(t, dossier)
                Exit Sub
            End If
            Dim f = String.Join(" ", t.Skip(1)).Split("|"c)
            Dim m As New Matrix
            Dim v = f(3).Trim().Split(" "c)
            For i = 0 To 11
                m.Cell(i \ 4, i Mod 4) = Double.Parse(v(i), CultureInfo.InvariantCulture)
            Next
            Dim o = Occurrences.Add(f(1).Trim(), m)
            o.Name = f(0).Trim()
            o.Grounded = CBool(f(2).Trim())
        End Sub
    End Class

    Public Class AssemblyConstraints
        Inherits List(Of String)
        Private Shared Function Nom(e As Object) As String
            Return If(e Is Nothing, "?", e.Name)
        End Function
        ''' <summary>
        ''' Each Add...Constraint here only appends a text line and returns that string; Inventor
        ''' returns a constraint object and moves the occurrences to satisfy it, which nothing in
        ''' this stub does.
        ''' </summary>
        Public Function AddMateConstraint(e1 As Object, e2 As Object, offset As Object) As String
            Add(String.Format("Mate | {0} | {1} | {2}", Nom(e1), Nom(e2), offset))
            Return Item(Count - 1)
        End Function
        Public Function AddFlushConstraint(e1 As Object, e2 As Object, offset As Object) As String
            Add(String.Format("Flush | {0} | {1} | {2}", Nom(e1), Nom(e2), offset))
            Return Item(Count - 1)
        End Function
        Public Function AddRotateTranslateConstraint(e1 As Object, e2 As Object, distance As Object, forward As Boolean) As String
            Add(String.Format("RotateTranslate | {0} | {1} | {2} | {3}", Nom(e1), Nom(e2), distance, forward))
            Return Item(Count - 1)
        End Function
    End Class

    Public Class ComponentOccurrence
        Public Property Name As String
        Public Property Grounded As Boolean
        Public Property RenderStyle As RenderStyle
        Public Transformation As Matrix
        Public Document As Document
        Public ReadOnly Property Definition As Object
            Get
                Return Document.Definition
            End Get
        End Property
        ''' <summary>Gives the entity of this occurrence's definition placed in the parent's space.</summary>
        Public Sub CreateGeometryProxy(entity As Object, ByRef proxy As Object)
            Dim nom = Name & "/" & entity.Name
            If TypeOf entity Is WorkPoint Then
                proxy = New WorkPointProxy With {.Name = nom, .ContainingOccurrence = Me, .NativeObject = entity}
            ElseIf TypeOf entity Is WorkAxis Then
                Dim a As WorkAxis = entity
                proxy = New WorkAxisProxy With {.Name = nom}
                proxy.Line.RootPoint = Transformation.Place(a.Line.RootPoint)
                proxy.Line.Direction = Transformation.Turn(a.Line.Direction)
            Else
                Dim p As WorkPlane = entity
                proxy = New WorkPlaneProxy With {.Name = nom, .Origin = Transformation.Place(p.Origin),
                    .XAxis = Transformation.Turn(p.XAxis), .YAxis = Transformation.Turn(p.YAxis)}
            End If
        End Sub
    End Class

    Public Class ComponentOccurrences
        Inherits List(Of ComponentOccurrence)
        Private ReadOnly Parent As AssemblyComponentDefinition
        Public Sub New(parent As AssemblyComponentDefinition)
            Me.Parent = parent
        End Sub
        Public Shadows Function Item(index As Integer) As ComponentOccurrence
            Return MyBase.Item(index - 1)
        End Function
        ''' <summary>Reads the part or sub-assembly file and places it with a copy of the matrix.</summary>
        Public Shadows Function Add(fichier As String, m As Matrix) As ComponentOccurrence
            Dim base = Path.GetFileNameWithoutExtension(fichier.Replace("\", "/"))
            Dim n = FindAll(Function(o) o.Name.StartsWith(base & ":")).Count + 1
            Dim occ As New ComponentOccurrence With {.Name = base & ":" & n, .Transformation = m.Copy(), .Document = Documents.Lire(fichier)}
            MyBase.Add(occ)
            Return occ
        End Function
    End Class

    Public Class RenderStyle
        Public Property Name As String
        Public Diffuse, Ambient As Integer()
        Public Sub SetDiffuseColor(r As Integer, g As Integer, b As Integer)
            Diffuse = {r, g, b}
        End Sub
        Public Sub SetAmbientColor(r As Integer, g As Integer, b As Integer)
            Ambient = {r, g, b}
        End Sub
        Public Overrides Function ToString() As String
            Return Name & " " & String.Join(" ", Diffuse)
        End Function
    End Class

    Public Class RenderStyles
        Inherits List(Of RenderStyle)
        Public Shadows Function Add(nom As String) As RenderStyle
            Dim r As New RenderStyle With {.Name = nom}
            MyBase.Add(r)
            Return r
        End Function
    End Class

    Public MustInherit Class Document
        Public Property FullFileName As String = ""
        Friend MustOverride ReadOnly Property Definition As ComponentDefinition
        ''' <summary>
        ''' Save writes plain text lines, not Inventor's own part or assembly file format.
        ''' </summary>
        Public Sub Save()
            Using w As New StreamWriter(FullFileName)
                Definition.Ecrire(w)
            End Using
            ' An assembly saves the sub-assemblies it changed (their fixed work features) too.
            If TypeOf Definition Is AssemblyComponentDefinition Then
                For Each o In CType(Definition, AssemblyComponentDefinition).Occurrences
                    If TypeOf o.Document Is AssemblyDocument Then o.Document.Save()
                Next
            End If
        End Sub
        Public Sub SaveAs(fichier As String, copie As Boolean)
            Dim ancien = FullFileName
            FullFileName = fichier
            Save()
            If copie Then FullFileName = ancien
        End Sub
        ''' <summary>
        ''' Close does nothing here; in Inventor it closes the document.
        ''' </summary>
        Public Sub Close(Optional sansEnregistrer As Boolean = False)
        End Sub
        ''' <summary>
        ''' Update does nothing here; in Inventor it recomputes the document.
        ''' </summary>
        Public Sub Update()
        End Sub
    End Class

    Public Class PartDocument
        Inherits Document
        Public ReadOnly Property ComponentDefinition As New PartComponentDefinition
        Friend Overrides ReadOnly Property Definition As ComponentDefinition
            Get
                Return ComponentDefinition
            End Get
        End Property
    End Class

    Public Class AssemblyDocument
        Inherits Document
        Public ReadOnly Property ComponentDefinition As New AssemblyComponentDefinition
        Public ReadOnly Property RenderStyles As New RenderStyles
        Friend Overrides ReadOnly Property Definition As ComponentDefinition
            Get
                Return ComponentDefinition
            End Get
        End Property
    End Class

    Public Class Documents
        ''' <summary>
        ''' The template and visible arguments are ignored, and a new part gets only the centre
        ''' point and three axes, with no origin work planes; a new Inventor part also has the three
        ''' origin planes.
        ''' </summary>
        Public Function Add(type As DocumentTypeEnum, Optional template As String = "", Optional visible As Boolean = True) As Document
            If type = DocumentTypeEnum.kAssemblyDocumentObject Then Return New AssemblyDocument
            ' A new part has its origin: centre point, then axes X, Y and Z.
            Dim p As New PartDocument
            Dim o As New Point(0, 0, 0)
            p.ComponentDefinition.WorkPoints.AddFixed(o).Name = "Centre"
            p.ComponentDefinition.WorkAxes.AddFixed(o, New Vector(1, 0, 0)).Name = "X Axis"
            p.ComponentDefinition.WorkAxes.AddFixed(o, New Vector(0, 1, 0)).Name = "Y Axis"
            p.ComponentDefinition.WorkAxes.AddFixed(o, New Vector(0, 0, 1)).Name = "Z Axis"
            Return p
        End Function
        Public Function Open(fichier As String, Optional visible As Boolean = True) As Document
            Return Lire(fichier)
        End Function
        ''' <summary>Reads a part or an assembly written by Save.</summary>
        Friend Shared Function Lire(fichier As String) As Document
            Dim lignes = File.ReadAllLines(fichier)
            Dim d As Document = If(lignes.Length > 0 AndAlso lignes(0) = "ASSEMBLY", New AssemblyDocument, New PartDocument)
            d.FullFileName = fichier
            For Each l In lignes.Skip(1)
                If l.Trim() <> "" Then d.Definition.Lire(l.Trim().Split(" "c), Path.GetDirectoryName(fichier))
            Next
            Return d
        End Function
    End Class

End Namespace
