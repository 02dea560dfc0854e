' STAND-IN for Managed DirectX (Microsoft.DirectX, Microsoft.DirectX.Direct3D): a renderer is not
' rebuilt here. Only the members that the 3D viewer calls. Vectors and matrices do their real math;
' the device keeps its states, transforms and lights, and records what it is asked to draw, but
' puts no pixel on the screen.
Imports System.Drawing

Namespace Microsoft.DirectX

    Public Class DirectXException
        Inherits Exception
    End Class

    Public Structure Vector3
        Public X, Y, Z As Single
        Public Sub New(x As Single, y As Single, z As Single)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Shared Function Cross(a As Vector3, b As Vector3) As Vector3
            Return New Vector3(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X)
        End Function
        Public Shared Function Dot(a As Vector3, b As Vector3) As Single
            Return a.X * b.X + a.Y * b.Y + a.Z * b.Z
        End Function
        Public Shared Function Normalize(a As Vector3) As Vector3
            Dim l = CSng(Math.Sqrt(Dot(a, a)))
            Return If(l = 0, a, New Vector3(a.X / l, a.Y / l, a.Z / l))
        End Function
        Public Shared Operator -(a As Vector3, b As Vector3) As Vector3
            Return New Vector3(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
    End Structure

    ''' <summary>4x4 matrix in Direct3D's row-vector convention (v' = v M).</summary>
    Public Structure Matrix
        ''' <summary>
        ''' Unlike the real Matrix, whose sixteen fields start at zero, a Matrix made with New here
        ''' has no array, so M is Nothing and multiplying it throws; only Identity, the product
        ''' operator and the builders below allocate one.
        ''' </summary>
        Public M As Single(,)
        Public Shared ReadOnly Property Identity As Matrix
            Get
                Dim r As New Matrix With {.M = New Single(3, 3) {}}
                For i = 0 To 3 : r.M(i, i) = 1 : Next
                Return r
            End Get
        End Property
        Public Shared Operator *(a As Matrix, b As Matrix) As Matrix
            Dim r As New Matrix With {.M = New Single(3, 3) {}}
            For i = 0 To 3
                For j = 0 To 3
                    For k = 0 To 3 : r.M(i, j) += a.M(i, k) * b.M(k, j) : Next
                Next
            Next
            Return r
        End Operator
        Public Shared Function RotationAxis(axe As Vector3, angle As Single) As Matrix
            Dim n = Vector3.Normalize(axe), c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim r = Identity
            r.M(0, 0) = t * n.X * n.X + c : r.M(0, 1) = t * n.X * n.Y + s * n.Z : r.M(0, 2) = t * n.X * n.Z - s * n.Y
            r.M(1, 0) = t * n.X * n.Y - s * n.Z : r.M(1, 1) = t * n.Y * n.Y + c : r.M(1, 2) = t * n.Y * n.Z + s * n.X
            r.M(2, 0) = t * n.X * n.Z + s * n.Y : r.M(2, 1) = t * n.Y * n.Z - s * n.X : r.M(2, 2) = t * n.Z * n.Z + c
            Return r
        End Function
        Public Shared Function LookAtLH(oeil As Vector3, cible As Vector3, haut As Vector3) As Matrix
            Dim z = Vector3.Normalize(cible - oeil), x = Vector3.Normalize(Vector3.Cross(haut, z)), y = Vector3.Cross(z, x)
            Dim r = Identity
            r.M(0, 0) = x.X : r.M(0, 1) = y.X : r.M(0, 2) = z.X
            r.M(1, 0) = x.Y : r.M(1, 1) = y.Y : r.M(1, 2) = z.Y
            r.M(2, 0) = x.Z : r.M(2, 1) = y.Z : r.M(2, 2) = z.Z
            r.M(3, 0) = -Vector3.Dot(x, oeil) : r.M(3, 1) = -Vector3.Dot(y, oeil) : r.M(3, 2) = -Vector3.Dot(z, oeil)
            Return r
        End Function
        Public Shared Function PerspectiveFovLH(fovy As Single, aspect As Single, zn As Single, zf As Single) As Matrix
            Dim h = 1 / Math.Tan(fovy / 2)
            Dim r As New Matrix With {.M = New Single(3, 3) {}}
            r.M(0, 0) = h / aspect : r.M(1, 1) = h
            r.M(2, 2) = zf / (zf - zn) : r.M(2, 3) = 1 : r.M(3, 2) = -zn * zf / (zf - zn)
            Return r
        End Function
    End Structure

End Namespace

Namespace Microsoft.DirectX.Direct3D

    Public Enum SwapEffect : Discard = 1 : End Enum
    Public Enum DepthFormat : D16 = 80 : End Enum
    Public Enum DeviceType : Hardware = 1 : End Enum
    Public Enum CreateFlags : SoftwareVertexProcessing = 32 : End Enum
    Public Enum Usage : None = 0 : End Enum
    Public Enum Pool : [Default] = 0 : End Enum
    Public Enum LockFlags : None = 0 : End Enum
    Public Enum Cull : None = 1 : End Enum
    Public Enum LightType : Directional = 3 : End Enum
    Public Enum PrimitiveType : TriangleList = 4 : End Enum
    <Flags> Public Enum ClearFlags : Target = 1 : ZBuffer = 2 : End Enum
    <Flags> Public Enum VertexFormats : Position = 2 : Normal = 16 : Diffuse = 64 : End Enum

    Public Class PresentParameters
        Public Windowed, EnableAutoDepthStencil As Boolean
        Public SwapEffect As SwapEffect
        Public AutoDepthStencilFormat As DepthFormat
    End Class

    Public Class Texture
    End Class

    Public Structure Material
        Public Diffuse, Ambient, Specular As Color
    End Structure

    Public Class CustomVertex
        Public Structure PositionNormalColored
            Public X, Y, Z As Single
            Public Normal As Vector3
            Public Color As Integer
            Public Const Format As VertexFormats = VertexFormats.Position Or VertexFormats.Normal Or VertexFormats.Diffuse
        End Structure
    End Class

    Public Class Light
        Public Type As LightType
        Public Diffuse As Color
        Public Direction As Vector3
        Public Enabled As Boolean
        Public Sub Update()
        End Sub
    End Class

    Public Class Transforms
        Public World, View, Projection As Matrix
    End Class

    Public Class RenderStates
        Public CullMode As Cull
        Public Lighting, ZBufferEnable As Boolean
        Public Ambient As Color
    End Class

    ''' <summary>Holds the vertices that Lock hands out for the caller to fill.</summary>
    Public Class VertexBuffer
        Public Event Created As EventHandler
        Public ReadOnly Data As Array
        Public Sub New(type As Type, nombre As Integer, device As Device, usage As Usage, format As VertexFormats, pool As Pool)
            Data = Array.CreateInstance(type, nombre)
        End Sub
        ''' <summary>
        ''' Lock hands back the buffer's own Data array, ignoring offset and flags, and Unlock does
        ''' nothing; Direct3D gives access to the buffer's memory until Unlock.
        ''' </summary>
        Public Function Lock(offset As Integer, flags As LockFlags) As Array
            Return Data
        End Function
        Public Sub Unlock()
        End Sub
        Public Sub Dispose()
        End Sub
    End Class

    Public Class Device
        Public Event DeviceReset As EventHandler
        Public ReadOnly Transform As New Transforms
        Public ReadOnly RenderState As New RenderStates
        Public ReadOnly Lights As Light() = {New Light, New Light, New Light, New Light, New Light, New Light, New Light, New Light}
        Public VertexFormat As VertexFormats
        Public Source As VertexBuffer
        Public Cible As System.Windows.Forms.Control
        ''' <summary>Triangles asked for by the last DrawPrimitives, and scenes presented.</summary>
        Public DernierNombre, Images As Integer
        Public Sub New(adapter As Integer, type As DeviceType, cible As System.Windows.Forms.Control, flags As CreateFlags, parametres As PresentParameters())
            Me.Cible = cible
        End Sub
        ''' <summary>
        ''' Clear does nothing here, whereas Direct3D fills the target and depth buffer.
        ''' </summary>
        Public Sub Clear(flags As ClearFlags, couleur As Color, z As Single, stencil As Integer)
        End Sub
        Public Sub BeginScene()
        End Sub
        Public Sub EndScene()
        End Sub
        ''' <summary>
        ''' Present only counts the frame in Images; nothing reaches the target control, whereas
        ''' Direct3D shows the back buffer on screen.
        ''' </summary>
        Public Sub Present()
            Images += 1
        End Sub
        Public Sub SetStreamSource(flux As Integer, vb As VertexBuffer, offset As Integer)
            Source = vb
        End Sub
        ''' <summary>
        ''' DrawPrimitives only stores the primitive count in DernierNombre and draws nothing,
        ''' whereas Direct3D renders from the bound stream source.
        ''' </summary>
        Public Sub DrawPrimitives(type As PrimitiveType, debut As Integer, nombre As Integer)
            DernierNombre = nombre
        End Sub
    End Class

End Namespace
