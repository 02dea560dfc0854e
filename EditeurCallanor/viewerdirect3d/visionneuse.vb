' Shows the mechanism edited in MainForm as a 3D scene in a Direct3D window. Each joint becomes a
' small symbolic shape at its origin, turned along its axis, and each solid becomes thin rods
' joining the points where it is attached. OnCreateVertexBuffer reads MainForm's joints, solids
' and linked points and scales them. It writes triangles straight into the locked vertex buffer
' while recording anchor points per solid, then draws rods between those anchors and sets the
' normals. Main creates the form, calls InitializeGraphics, then loops on Render and
' Application.DoEvents until the window closes or MainForm asks it to stop through State_visio3D.
' Render rebuilds the buffer every 50 frames so edits in MainForm show up, and the mouse and
' keyboard handlers only change angle, zoom and pan fields that SetupMatrices reads on each frame.
Imports Microsoft.DirectX
Imports Microsoft.DirectX.Direct3D
Namespace viewerdirect3d
    ''' <summary>
    ''' The form owns one device and one vertex buffer. The orientation, local-point and anchor
    ''' fields are scratch state that OnCreateVertexBuffer reuses for each joint and rod in turn.
    ''' The angle, zoom and pan fields last between frames: the input handlers write them and
    ''' SetupMatrices reads them.
    ''' </summary>
    Public Class visionneuse

        'déclaration des variables
        Private device As Device = Nothing
        ''' <summary>
        ''' Holds the whole scene as a triangle list of position, normal and color vertices. When
        ''' Render rebuilds the scene this buffer is replaced, not resized, and both places that
        ''' create it take the capacity from TailleBuffer at that moment.
        ''' </summary>
        Private vertexBuffer As VertexBuffer = Nothing
        Private texture As Texture = Nothing
        ''' <summary>
        ''' Filled in InitializeGraphics and handed to the Device constructor: a windowed swap chain
        ''' with an automatic 16-bit depth buffer.
        ''' </summary>
        Private presentParams As PresentParameters = New PresentParameters()
        ''' <summary>
        ''' While True, Render returns at once, so nothing is cleared, drawn or presented. OnResize
        ''' sets it whenever the form is minimized or not visible, and InitializeGraphics clears it.
        ''' </summary>
        Private pause As Boolean = False
        ''' <summary>
        ''' Frames drawn since the last rebuild. Render increments it, and on reaching 50 it
        ''' rebuilds the vertex buffer from MainForm's current data and sets the counter back to 0.
        ''' </summary>
        Public CptMajVerts As Integer
        ''' <summary>
        ''' Number of triangles written so far in the current fill. Triangle n occupies vertices 3n,
        ''' 3n+1 and 3n+2, every shape raises the count after its third vertex, and Render passes it
        ''' to DrawPrimitives as the primitive count.
        ''' </summary>
        Private nbretri As Integer
        ''' <summary>
        ''' Orientation used by all geometry code. A local point (x, y, z) becomes zfinal = cb·z −
        ''' sb·x, then t = sb·z + cb·x, xfinal = ca·t − sa·y, yfinal = sa·t + ca·y, so local x goes
        ''' to (ca·cb, sa·cb, −sb). Each joint sets these fields from its axis and each rod from its
        ''' two ends, so a value here is valid only until the next joint or rod overwrites it.
        ''' </summary>
        Private cosalpha As Single
        Private sinalpha As Single
        Private cosbeta As Single
        Private sinbeta As Single

        ''' <summary>
        ''' Point in the shape's own frame, before the orientation is applied. Every shape below is
        ''' laid out with its axis along local x.
        ''' </summary>
        Private xinit As Single
        Private yinit As Single
        Private zinit As Single

        ''' <summary>
        ''' Point after the orientation, still relative to the joint origin or the rod's start.
        ''' Callers add that offset when they write the vertex.
        ''' </summary>
        Private xfinal As Single
        Private yfinal As Single
        Private zfinal As Single

        ''' <summary>
        ''' World rotation in radians: alpha about z, beta about y. The keys and the middle-button
        ''' drag change them, and SetupMatrices folds them with Mod 2π before building the world
        ''' matrix.
        ''' </summary>
        Private anglesourisalpha As Single
        Private anglesourisbeta As Single
        ''' <summary>
        ''' Last mouse position seen during a middle-button drag. Each move event therefore rotates
        ''' by the distance since the previous event, not since the press.
        ''' </summary>
        Private tracesourisx As Integer
        Private tracesourisy As Integer

        ''' <summary>
        ''' Anchor table indexed (slot, anchor, end, axis). Slot is a solid's index in
        ''' listenomsolide, anchor counts from 1 within each slot, end is 1 or 2, and axis 1 to 3 is
        ''' x, y, z. Each anchor has two ends: point-like joints store the same point twice, and
        ''' axial joints store the two ends of a segment. The rod pass joins anchor j to anchor j+1
        ''' of a slot through their nearest ends. All indices used start at 1.
        ''' </summary>
        Private listecoordsolide(300, 500, 2, 3) As Double
        ''' <summary>
        ''' Solid names by slot, filled in the order each solid first appears in the joint list.
        ''' Filled slots therefore form an unbroken run from 1, and the first empty string marks the
        ''' first free slot.
        ''' </summary>
        Private listenomsolide(300) As String
        ''' <summary>
        ''' Number of anchors recorded so far for each slot, which is also the index of the slot's
        ''' current anchor in listecoordsolide. A joint raises it once for each of its solids before
        ''' writing their anchors, and each linked point raises it once more.
        ''' </summary>
        Private listenbliaisonsolide(300) As String
        ''' <summary>
        ''' Colors of the current joint's first and second solid, as produced by RGB. The rod pass
        ''' reuses couleurs1 for the solid whose rods it is drawing.
        ''' </summary>
        Private couleurs1, couleurs2 As Single

        ''' <summary>
        ''' Multiplier applied to joint origins and linked points so that the farthest joint origin
        ''' ends up 2 units from the scene center. Shape sizes are constants that are not
        ''' multiplied, so joint symbols keep the same size in the scene whatever the model's units.
        ''' </summary>
        Private facteurechelle As Single

        ''' <summary>
        ''' Camera z position: the camera looks from (0, 0, zoommanu) toward the pan target.
        ''' OnCreateDevice starts it at −5, and values nearer 0 bring the camera closer to the
        ''' model.
        ''' </summary>
        Dim zoommanu As Single
        Dim zoommanuinit As Single
        ''' <summary>
        ''' Pan target in x and y. MouseMove computes it from the distance to where the left button
        ''' went down, and the *init fields hold that press position.
        ''' </summary>
        Dim dplctx As Single
        Dim dplctxinit As Single
        Dim dplcty As Single
        Dim dplctyinit As Single
        ''' <summary>
        ''' True while the left (pan), right (zoom) or middle (rotate) button is held. MouseDown
        ''' sets them, MouseUp clears them and MouseMove acts on them.
        ''' </summary>
        Dim clicencours As Boolean
        Dim cliczoomencours As Boolean
        Dim clicrotation As Boolean

        ''' <summary>
        ''' Sets only the size and title. No Direct3D object exists until InitializeGraphics runs,
        ''' which Main calls before showing the form.
        ''' </summary>
        Public Sub New()
            Me.ClientSize = New System.Drawing.Size(700, 450)
            Me.Text = "Visionneuse 3D CallaNor"
        End Sub

        ''' <summary>
        ''' Creates the device, builds and fills the first vertex buffer and applies the render
        ''' states. It returns False only when Direct3D raises a DirectXException, and any other
        ''' exception goes to the caller. Main shows a message and stops when it gets False.
        ''' </summary>
        Public Function InitializeGraphics() As Boolean
            Try
                'Ici, nous allons créer notre device Direct3D.
                presentParams.Windowed = True
                ' Discard lets the driver drop the back buffer's content after Present. Render
                ' clears it at the start of each frame it draws, so nothing depends on the old
                ' content.
                presentParams.SwapEffect = SwapEffect.Discard
                ' This automatic depth buffer is what ZBufferEnable in OnResetDevice and the
                ' ZBuffer clear in Render act on.
                presentParams.EnableAutoDepthStencil = True
                presentParams.AutoDepthStencilFormat = DepthFormat.D16
                ' Adapter 0 with hardware rasterizing and software vertex processing. The form
                ' itself is the window the device draws into.
                device = New Device(0, DeviceType.Hardware, Me, CreateFlags.SoftwareVertexProcessing, New PresentParameters() {presentParams})
                ' A device reset puts render states back to their defaults, so OnResetDevice is
                ' hooked here to set culling, lighting and depth test again after each reset.
                AddHandler device.DeviceReset, AddressOf OnResetDevice
                ' The device is passed as sender because OnCreateDevice casts sender to Device to
                ' build the buffer on it.
                Me.OnCreateDevice(device, Nothing)

                'Appel de la fonction en cas de redimensionnement
                Me.OnResetDevice(device, Nothing)
                ' OnResize sets pause whenever the form is not visible, which is true before Show.
                ' Clearing it here lets Render draw once the window appears.
                pause = False 'code ajouté.
                Return True
            Catch e As Microsoft.DirectX.DirectXException
                ' The caller only sees False, and device may be left Nothing or only partly set
                ' up.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Builds the vertex buffer on the device passed as sender, fills it once and puts the
        ''' camera back at z = −5. The Created handler refills the buffer whenever the buffer raises
        ''' that event.
        ''' </summary>
        Public Sub OnCreateDevice(ByVal sender As Object, ByVal e As EventArgs)
            Dim dev As Device = CType(sender, Device)
            ' Everything OnCreateVertexBuffer writes must fit in the buffer, sized by TailleBuffer.
            vertexBuffer = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), TailleBuffer(), dev, Usage.None, CustomVertex.PositionNormalColored.Format, Pool.Default)
            AddHandler vertexBuffer.Created, AddressOf OnCreateVertexBuffer
            ' Fills the buffer now, before the first Render draws from it.
            OnCreateVertexBuffer(vertexBuffer, Nothing)
            ' −5 puts the camera five units from the center along −z. After scaling, the joint
            ' origins lie within 2 units of the center, so they start near the middle of the view.
            zoommanuinit = -5
            zoommanu = -5
        End Sub

        ''' <summary>
        ''' Vertices for the scene, at least 100000: a joint takes at most 528 triangles (type 5:
        ''' 264 + 240 + 24), a rod 16, with one rod per anchor at most (two anchors a joint, one a
        ''' linked point), and the normals loop reads one triangle more.
        ''' </summary>
        Private Function TailleBuffer() As Integer
            ' Example: 10 joints and 5 linked points give 3 × (5280 + 16 × 25 + 1) = 17043, which
            ' is below the floor, so the result is 100000. 200 joints and no points give 3 ×
            ' (105600 + 6400 + 1) = 336003.
            Return Math.Max(100000, 3 * (528 * MainForm.nbliaisons + 16 * (2 * MainForm.nbliaisons + MainForm.ListePointsLies.longueur) + 1))
        End Function

        ''' <summary>
        ''' Applies the render states the scene needs. InitializeGraphics calls it once, and it runs
        ''' again on every DeviceReset.
        ''' </summary>
        Public Sub OnResetDevice(ByVal sender As Object, ByVal e As EventArgs)
            Dim dev As Device = CType(sender, Device)

            ' Turn off culling, so we see the front and back of the triangle
            dev.RenderState.CullMode = Cull.None

            ' Lighting relies on the per-vertex normals that OnCreateVertexBuffer computes at the
            ' end of each fill, and SetupLights supplies the lights on each frame.
            dev.RenderState.Lighting = True
            ' Depth testing keeps nearer triangles in front whatever order they were written to
            ' the buffer in.
            dev.RenderState.ZBufferEnable = True
        End Sub

        ''' <summary>
        ''' Rebuilds the whole scene from MainForm in passes over one locked buffer: reset the
        ''' anchor tables, compute the scale, emit each joint's shape while recording anchors per
        ''' solid, add anchors for linked points, emit rods between consecutive anchors, then set
        ''' normals. The order matters: rods read anchors written by the joint and point passes, and
        ''' normals read every vertex written before them. TailleBuffer must cover everything
        ''' written to bufferdata.
        ''' </summary>
        Public Sub OnCreateVertexBuffer(ByVal sender As Object, ByVal e As EventArgs)
            Dim genialbuffer As VertexBuffer = CType(sender, VertexBuffer)
            Dim bufferdata As CustomVertex.PositionNormalColored()
            ' Lock returns the whole buffer as a typed array. Writes to it reach the buffer when
            ' Unlock runs at the very end, so Unlock must stay after the normals pass.
            bufferdata = CType(genialbuffer.Lock(0, LockFlags.None), CustomVertex.PositionNormalColored())

            Dim i, j, k, m As Integer
            ' Clears slots 1 to 300 of the anchor, name and count tables, which still hold values
            ' from the previous rebuild.
            For i = 1 To 300
                For j = 1 To 500
                    For k = 1 To 2
                        For m = 1 To 3
                            listecoordsolide(i, j, k, m) = 0
                        Next
                    Next
                Next
                listenomsolide(i) = ""
                ' Counts restart at 0, so the first anchor of each slot goes to index 1.
                listenbliaisonsolide(i) = 0
            Next

            Dim nlongueur, longmax As Single

            ' The triangle count restarts at 0, so this fill overwrites the buffer from its first
            ' vertex.
            nbretri = 0

            longmax = 0
            ' Finds the largest distance of any joint origin from the model origin. Joint types
            ' are not checked here, so joints of unknown type still count toward the scale.
            For i = 0 To MainForm.nbliaisons - 1
                nlongueur = Math.Sqrt(Math.Pow(MainForm.Liaisons(i).o.x, 2) + Math.Pow(MainForm.Liaisons(i).o.y, 2) + Math.Pow(MainForm.Liaisons(i).o.z, 2))
                If nlongueur > longmax Then longmax = nlongueur
            Next
            If longmax = 0 Then
                facteurechelle = 1
            Else
                ' 2.2 / (longmax × 1.1) equals 2 / longmax. Example: a farthest origin at (30, 40,
                ' 0) gives longmax 50 and a factor of 0.04, which puts that origin 2 units from
                ' the center. If every origin is at 0, the factor stays 1.
                facteurechelle = 2.2 / (longmax * 1.1)
            End If

            ' Emits joint i's shape. Every shape is built in local coordinates, turned by the
            ' orientation taken from v1, offset by origin o times facteurechelle, and colored from
            ' its two solids. A type can match several of the blocks below, and the shapes of all
            ' matching blocks add up.
            For i = 0 To MainForm.nbliaisons - 1
                ' Joints of unknown type add no triangle, no slot and no anchor. The jump lands on
                ' the label at the end of the loop body.
                If MainForm.Liaisons(i).type = TypesLiaisons.Inconnue Then GoTo suivant

                Dim numsolide1, numsolide2, indsolide As Integer
                ' Looks up the slots of the joint's two solids by name. A match raises that slot's
                ' anchor count, so this joint's anchors go to a fresh index. indsolide records the
                ' first empty slot for a solid that is not found.
                indsolide = 0
                numsolide1 = 0
                numsolide2 = 0

                ' condition modifiée le 16-12-06
                For j = 0 To MainForm.nbsolides - 1
                    ' Both tests run on every slot, so a joint whose two solids share one name
                    ' raises that slot's count twice.
                    If (MainForm.Solides(MainForm.Liaisons(i).s1).nom = listenomsolide(j + 1)) Then
                        numsolide1 = j + 1
                        listenbliaisonsolide(j + 1) += 1
                    End If
                    If (MainForm.Solides(MainForm.Liaisons(i).s2).nom = listenomsolide(j + 1)) Then
                        numsolide2 = j + 1
                        listenbliaisonsolide(j + 1) += 1
                    End If
                    ' Because filled slots form an unbroken run from 1, the first empty slot found
                    ' is where the run ends.
                    If listenomsolide(j + 1) = "" And indsolide = 0 Then indsolide = j + 1
                Next

                ' Example: the first joint links A and B. Neither is found and the first empty
                ' slot is 1, so A takes slot 1 and B slot 2, each with count 1. A second joint
                ' linking B and C finds B in slot 2, raises its count to 2, and puts C in slot 3.
                If numsolide1 = 0 Then
                    listenomsolide(indsolide) = MainForm.Solides(MainForm.Liaisons(i).s1).nom
                    numsolide1 = indsolide
                    listenbliaisonsolide(numsolide1) += 1
                    ' Empty slots all follow the filled run, so the next slot is free too, and the
                    ' second solid can take it if it is also new.
                    indsolide = indsolide + 1
                End If

                ' Solid 2 takes indsolide: the first empty slot, or the one after it when solid 1
                ' was new as well.
                If numsolide2 = 0 Then
                    listenomsolide(indsolide) = MainForm.Solides(MainForm.Liaisons(i).s2).nom
                    numsolide2 = indsolide
                    listenbliaisonsolide(numsolide2) += 1
                End If

                ' v1 is the joint's axis, and the orientation fields are set so that local x
                ' points along it.
                Dim x0, y0, z0 As Double
                Dim l, lp As Object
                x0 = MainForm.Liaisons(i).v1.x
                y0 = MainForm.Liaisons(i).v1.y
                z0 = MainForm.Liaisons(i).v1.z
                l = Math.Sqrt(x0 * x0 + y0 * y0)
                lp = Math.Sqrt(x0 * x0 + y0 * y0 + z0 * z0)

                ' A zero axis keeps the identity orientation, so the shape is drawn unturned.
                If lp = 0 Then
                    cosalpha = 1
                    sinalpha = 0
                    cosbeta = 1
                    sinbeta = 0
                ElseIf l = 0 Then
                    cosalpha = 1
                    sinalpha = 0
                    cosbeta = 0
                    sinbeta = 1
                Else
                    ' Example: v1 = (3, 4, 0) gives l = 5, lp = 5, cosalpha 0.6, sinalpha 0.8,
                    ' cosbeta 1 and sinbeta 0, so local x goes to (0.6, 0.8, 0), the direction of
                    ' v1.
                    cosalpha = x0 / l
                    sinalpha = y0 / l
                    cosbeta = l / lp
                    sinbeta = z0 / lp
                End If

                ' VB's RGB puts its first argument in the low byte, so passing blue first gives
                ' 0x00RRGGBB, the layout used for the vertex color. Example: r = 255, g = 0, b = 0
                ' gives 16711680, which is 0xFF0000. Values up to 0xFFFFFF fit a Single exactly,
                ' so CInt gets them back unchanged.
                couleurs1 = RGB(MainForm.Solides(MainForm.Liaisons(i).s1).b, MainForm.Solides(MainForm.Liaisons(i).s1).g, MainForm.Solides(MainForm.Liaisons(i).s1).r)
                couleurs2 = RGB(MainForm.Solides(MainForm.Liaisons(i).s2).b, MainForm.Solides(MainForm.Liaisons(i).s2).g, MainForm.Solides(MainForm.Liaisons(i).s2).r)

                ' Hélicoïdale joints get a ribbon winding about local x, from the axis out to
                ' radius 0.06, in solid 2's color. There are 21 steps of two triangles, 42
                ' triangles in all.
                If MainForm.Liaisons(i).type = TypesLiaisons.Hélicoïdale Then

                    Dim angle0, rayon, largeur As Single

                    For j = 0 To 20
                        ' Each step turns 3π/20 and advances 0.01 along x. The ribbon therefore
                        ' runs from x = −0.1 to 0.11 and turns through 3.15π, a little over one
                        ' and a half turns.
                        angle0 = 3 * Math.PI / 20
                        rayon = (3 * Math.PI * j) / 20
                        largeur = 0.01
                        ' The outer points of a step lie on the helix at x = 0.01j − 0.1 and
                        ' 0.01(j+1) − 0.1. The other vertices lie on the axis at the same x
                        ' values.
                        xinit = largeur * j - 0.1
                        yinit = 0.06 * Math.Sin(rayon)
                        zinit = 0.06 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        ' Each vertex is the turned local point plus the joint origin times
                        ' facteurechelle. Every vertex below follows the same pattern.
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = largeur * (j + 1) - 0.1
                        yinit = 0.06 * Math.Sin(rayon + angle0)
                        zinit = 0.06 * Math.Cos(rayon + angle0)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = largeur * j - 0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        ' This one vertex takes a fixed aqua color instead of solid 2's, so the
                        ' first triangle of each step shades toward aqua at its vertex on the
                        ' axis.
                        bufferdata(nbretri * 3 + 2).Color = Color.Aqua.ToArgb
                        ' Raising nbretri after the third vertex moves the next writes to the next
                        ' three vertices. Each triangle below ends the same way.
                        nbretri = nbretri + 1

                        xinit = largeur * j - 0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = largeur * (j + 1) - 0.1
                        yinit = 0.06 * Math.Sin(rayon + angle0)
                        zinit = 0.06 * Math.Cos(rayon + angle0)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = largeur * (j + 1) - 0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                        nbretri = nbretri + 1
                    Next j

                End If

                ' Rotule, RotuleADoigt, LinéaireAnnulaire and Ponctuelle joints get a sphere of
                ' radius 0.045 in solid 2's color. It has 12 longitude steps by 11 latitude bands
                ' of two triangles, 264 triangles. For Ponctuelle the sphere is moved 0.05 along
                ' local x.
                If MainForm.Liaisons(i).type = TypesLiaisons.RotuleADoigt Or MainForm.Liaisons(i).type = TypesLiaisons.Rotule Or MainForm.Liaisons(i).type = TypesLiaisons.LinéaireAnnulaire Or MainForm.Liaisons(i).type = TypesLiaisons.Ponctuelle Then

                    Dim a0, rayon, pasangle, angle, largeur As Single

                    For j = 0 To 11
                        ' Twelve longitude steps of 2π/11 cover 24π/11, more than one full turn,
                        ' so the surface closes around the axis.
                        a0 = 2 * Math.PI / 11
                        rayon = 2 * Math.PI * j / 11
                        ' Latitude runs in steps of π/12 from π/12 to π. Since y =
                        ' 0.045·cos(angle), the bands go from near +y down to −y.
                        For m = 1 To 11
                            pasangle = Math.PI / 12
                            angle = Math.PI * m / 12
                            If MainForm.Liaisons(i).type = TypesLiaisons.Ponctuelle Then
                                largeur = 0.05
                            Else
                                largeur = 0
                            End If

                            ' Records solid 2's anchor at the joint origin, with both ends on the
                            ' same point. The loops write it again on each pass with the same
                            ' values.
                            For k = 1 To 2
                                listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 1) = MainForm.Liaisons(i).o.x * facteurechelle
                                listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 2) = MainForm.Liaisons(i).o.y * facteurechelle
                                listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 3) = MainForm.Liaisons(i).o.z * facteurechelle
                            Next

                            ' Point on the sphere at longitude rayon and latitude angle. The other
                            ' vertices step one band in latitude and 2π/11 in longitude, and the
                            ' two triangles together cover one patch.
                            xinit = -0.045 * Math.Cos(angle + Math.PI / 2) * Math.Sin(rayon) + largeur
                            yinit = 0.045 * Math.Sin(angle + Math.PI / 2)
                            zinit = 0.045 * Math.Cos(angle + Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs2)

                            xinit = -0.045 * Math.Cos(angle + pasangle + Math.PI / 2) * Math.Sin(rayon) + largeur
                            yinit = 0.045 * Math.Sin(angle + pasangle + Math.PI / 2)
                            zinit = 0.045 * Math.Cos(angle + pasangle + Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                            xinit = -0.045 * Math.Cos(angle + Math.PI / 2) * Math.Sin(rayon + a0) + largeur
                            yinit = 0.045 * Math.Sin(angle + Math.PI / 2)
                            zinit = 0.045 * (Math.Cos(angle + Math.PI / 2) * Math.Cos(rayon + a0))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            nbretri = nbretri + 1

                            xinit = -0.045 * Math.Cos(angle + Math.PI / 2) * Math.Sin(rayon + a0) + largeur
                            yinit = 0.045 * Math.Sin(angle + Math.PI / 2)
                            zinit = 0.045 * (Math.Cos(angle + Math.PI / 2) * Math.Cos(rayon + a0))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs2)

                            xinit = -0.045 * Math.Cos(angle + pasangle + Math.PI / 2) * Math.Sin(rayon + a0) + largeur
                            yinit = 0.045 * Math.Sin(angle + pasangle + Math.PI / 2)
                            zinit = 0.045 * (Math.Cos(angle + pasangle + Math.PI / 2) * Math.Cos(rayon + a0))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                            xinit = -0.045 * Math.Cos(angle + pasangle + Math.PI / 2) * Math.Sin(rayon) + largeur
                            yinit = 0.045 * Math.Sin(angle + pasangle + Math.PI / 2)
                            zinit = 0.045 * Math.Cos(angle + pasangle + Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            nbretri = nbretri + 1
                        Next
                    Next

                End If

                ' Rotule and RotuleADoigt joints also get a half shell of radius 0.07 in solid 1's
                ' color. It has 12 longitude steps by 10 bands of two triangles, 240 triangles,
                ' and solid 1's anchor is the joint origin.
                If MainForm.Liaisons(i).type = TypesLiaisons.RotuleADoigt Or MainForm.Liaisons(i).type = TypesLiaisons.Rotule Then

                    Dim angle, rayon, largeur, hauteur As Single

                    For k = 1 To 2
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 1) = MainForm.Liaisons(i).o.x * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 2) = MainForm.Liaisons(i).o.y * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 3) = MainForm.Liaisons(i).o.z * facteurechelle
                    Next

                    For j = 0 To 11
                        angle = 2 * Math.PI / 11
                        rayon = 2 * Math.PI * j / 11
                        ' hauteur runs from π/20 to π/2 in steps of π/20, with y =
                        ' −0.07·cos(hauteur). The bands go from near the −y pole up to the equator
                        ' and the last one just past it.
                        For k = 1 To 10
                            largeur = Math.PI / (2 * 10)
                            hauteur = Math.PI * k / 2 / 10
                            xinit = -0.07 * Math.Cos(hauteur - Math.PI / 2) * Math.Sin(rayon)
                            yinit = 0.07 * Math.Sin(hauteur - Math.PI / 2)
                            zinit = 0.07 * Math.Cos(hauteur - Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs1)

                            xinit = -0.07 * Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Sin(rayon)
                            yinit = 0.07 * Math.Sin(hauteur + largeur - Math.PI / 2)
                            zinit = 0.07 * Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                            xinit = -0.07 * Math.Cos(hauteur - Math.PI / 2) * Math.Sin(rayon + angle)
                            yinit = 0.07 * Math.Sin(hauteur - Math.PI / 2)
                            zinit = 0.07 * (Math.Cos(hauteur - Math.PI / 2) * Math.Cos(rayon + angle))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            nbretri = nbretri + 1

                            xinit = -0.07 * Math.Cos(hauteur - Math.PI / 2) * Math.Sin(rayon + angle)
                            yinit = 0.07 * Math.Sin(hauteur - Math.PI / 2)
                            zinit = 0.07 * (Math.Cos(hauteur - Math.PI / 2) * Math.Cos(rayon + angle))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs1)

                            xinit = -0.07 * Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Sin(rayon + angle)
                            yinit = 0.07 * Math.Sin(hauteur + largeur - Math.PI / 2)
                            zinit = 0.07 * (Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Cos(rayon + angle))
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                            xinit = -0.07 * Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Sin(rayon)
                            yinit = 0.07 * Math.Sin(hauteur + largeur - Math.PI / 2)
                            zinit = 0.07 * Math.Cos(hauteur + largeur - Math.PI / 2) * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            nbretri = nbretri + 1
                        Next
                    Next

                End If

                ' AppuiPlan, LinéaireRectiligne and Ponctuelle joints get a flat square 0.2 on a
                ' side, centered on the origin in the local plane x = 0, in solid 1's color. Two
                ' triangles make it, and solid 1's anchor is the origin.
                If MainForm.Liaisons(i).type = TypesLiaisons.AppuiPlan Or MainForm.Liaisons(i).type = TypesLiaisons.LinéaireRectiligne Or MainForm.Liaisons(i).type = TypesLiaisons.Ponctuelle Then

                    For k = 1 To 2
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 1) = MainForm.Liaisons(i).o.x * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 2) = MainForm.Liaisons(i).o.y * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 3) = MainForm.Liaisons(i).o.z * facteurechelle
                    Next

                    ' The six vertices are the corners (y, z) = (−0.1, 0.1), (0.1, 0.1), (0.1,
                    ' −0.1), then (0.1, −0.1), (−0.1, −0.1), (−0.1, 0.1). The two triangles share
                    ' the diagonal between (−0.1, 0.1) and (0.1, −0.1).
                    yinit = -0.1
                    xinit = 0
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3).Color = CInt(couleurs1)

                    yinit = 0.1
                    xinit = 0
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                    yinit = 0.1
                    xinit = 0
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                    nbretri = nbretri + 1

                    yinit = 0.1
                    xinit = 0
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3).Color = CInt(couleurs1)

                    yinit = -0.1
                    xinit = 0
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                    yinit = -0.1
                    xinit = 0
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                    nbretri = nbretri + 1

                End If

                ' AppuiPlan joints add the same square in solid 2's color. Solid 2's anchor is the
                ' origin as well.
                If MainForm.Liaisons(i).type = TypesLiaisons.AppuiPlan Then

                    For k = 1 To 2
                        listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 1) = MainForm.Liaisons(i).o.x * facteurechelle
                        listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 2) = MainForm.Liaisons(i).o.y * facteurechelle
                        listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 3) = MainForm.Liaisons(i).o.z * facteurechelle
                    Next

                    yinit = -0.1
                    ' The 0.02 shift along local x places this square beside solid 1's square at x
                    ' = 0, so both faces show.
                    xinit = 0.02
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3).Color = CInt(couleurs2)

                    yinit = 0.1
                    xinit = 0.02
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                    yinit = 0.1
                    xinit = 0.02
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                    nbretri = nbretri + 1

                    yinit = 0.1
                    xinit = 0.02
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3).Color = CInt(couleurs2)

                    yinit = -0.1
                    xinit = 0.02
                    zinit = -0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                    yinit = -0.1
                    xinit = 0.02
                    zinit = 0.1
                    zfinal = cosbeta * zinit - sinbeta * xinit
                    xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                    yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                    bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                    bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                    bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                    nbretri = nbretri + 1

                End If

                ' Pivot joints get two small cylinders of radius 0.01 along local y, from y =
                ' −0.05 to 0.05, at local x = 0.13 and −0.13, in solid 2's color. Each has 12
                ' sides of two triangles, 48 triangles in all, and they record no anchor.
                If MainForm.Liaisons(i).type = TypesLiaisons.Pivot Then

                    Dim angle, rayon, decalage As Single

                    For k = 1 To 2
                        For j = 0 To 11
                            angle = 2 * Math.PI / 11
                            rayon = 2 * Math.PI * j / 11
                            If k = 1 Then
                                ' xinit subtracts decalage, so k = 1 with −0.13 lands at x = +0.13
                                ' and k = 2 at −0.13.
                                decalage = -0.13
                            Else
                                decalage = 0.13
                            End If

                            yinit = -0.05
                            ' Twelve steps of 2π/11 round a circle of radius 0.01 in the local x-z
                            ' plane, centered on the shifted x.
                            xinit = 0.01 * Math.Sin(rayon) - decalage
                            zinit = 0.01 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs2)

                            yinit = -0.05
                            xinit = 0.01 * Math.Sin(rayon + angle) - decalage
                            zinit = 0.01 * Math.Cos(rayon + angle)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                            yinit = 0.05
                            xinit = 0.01 * Math.Sin(rayon) - decalage
                            zinit = 0.01 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            nbretri = nbretri + 1

                            yinit = 0.05
                            xinit = 0.01 * Math.Sin(rayon) - decalage
                            zinit = 0.01 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs2)

                            yinit = 0.05
                            xinit = 0.01 * Math.Sin(rayon + angle) - decalage
                            zinit = 0.01 * Math.Cos(rayon + angle)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                            yinit = -0.05
                            xinit = 0.01 * Math.Sin(rayon + angle) - decalage
                            zinit = 0.01 * Math.Cos(rayon + angle)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            nbretri = nbretri + 1
                        Next
                    Next
                End If

                ' Encastrement joints get two short cylinders of radius 0.02 along local y that
                ' meet at the origin, one per solid.
                If MainForm.Liaisons(i).type = TypesLiaisons.Encastrement Then

                    Dim solidecourant As Integer
                    Dim largeur, rayon, decalage As Single

                    ' Solid 1's anchor is the point 0.05 along local +y and solid 2's the point
                    ' 0.05 along −y. Each puts both of its ends on that one point.
                    For j = 1 To 2
                        For k = 1 To 2
                            If j = 1 Then
                                yinit = 0.05
                                solidecourant = numsolide1
                            Else
                                yinit = -0.05
                                solidecourant = numsolide2
                            End If
                            xinit = 0
                            zinit = 0
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            ' Unlike most point anchors, this one is turned by the joint's
                            ' orientation before the origin is added.
                            listecoordsolide(solidecourant, listenbliaisonsolide(solidecourant), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            listecoordsolide(solidecourant, listenbliaisonsolide(solidecourant), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            listecoordsolide(solidecourant, listenbliaisonsolide(solidecourant), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        Next
                    Next

                    ' j = 1 spans y from −0.05 to 0 in solid 1's color, and j = 2 spans 0 to 0.05
                    ' in solid 2's. Each has 12 sides of two triangles, 48 triangles in all.
                    For j = 1 To 2
                        For k = 0 To 11
                            largeur = 2 * Math.PI / 11
                            rayon = 2 * Math.PI * k / 11
                            If j = 1 Then decalage = -0.05 Else decalage = 0.05
                            yinit = decalage
                            xinit = 0.02 * Math.Sin(rayon)
                            zinit = 0.02 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3).Color = CInt(couleurs2)
                            End If
                            yinit = decalage
                            xinit = 0.02 * Math.Sin(rayon + largeur)
                            zinit = 0.02 * Math.Cos(rayon + largeur)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)
                            End If
                            ' The third vertex is on the y = 0 ring, so each side runs between the
                            ' ring at decalage and the ring at the origin.
                            yinit = 0
                            xinit = 0.02 * Math.Sin(rayon)
                            zinit = 0.02 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            End If
                            nbretri = nbretri + 1

                            yinit = 0
                            xinit = 0.02 * Math.Sin(rayon)
                            zinit = 0.02 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3).Color = CInt(couleurs2)
                            End If
                            yinit = 0
                            xinit = 0.02 * Math.Sin(rayon + largeur)
                            zinit = 0.02 * Math.Cos(rayon + largeur)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)
                            End If
                            yinit = decalage
                            xinit = 0.02 * Math.Sin(rayon + largeur)
                            zinit = 0.02 * Math.Cos(rayon + largeur)
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            If j = 1 Then
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            Else
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                            End If
                            nbretri = nbretri + 1

                        Next
                    Next

                End If

                ' Pivot, PivotGlissant, Hélicoïdale, RotuleADoigt and Glissière joints get an axis
                ' rod of radius 0.01 along local x, in solid 2's color, with 12 sides and 24
                ' triangles. It runs from 0 to 0.1 for RotuleADoigt and from −0.18 to 0.18 for the
                ' others.
                If MainForm.Liaisons(i).type = TypesLiaisons.Pivot Or MainForm.Liaisons(i).type = TypesLiaisons.PivotGlissant Or MainForm.Liaisons(i).type = TypesLiaisons.Hélicoïdale Or MainForm.Liaisons(i).type = TypesLiaisons.RotuleADoigt Or MainForm.Liaisons(i).type = TypesLiaisons.Glissière Then
                    Dim largeur, rayon, angle, decalage As Single
                    ' RotuleADoigt records no anchor here, so its solid 2 anchor stays the origin
                    ' written by the sphere block.
                    If MainForm.Liaisons(i).type = TypesLiaisons.RotuleADoigt Then
                        decalage = 0
                        largeur = 0.1
                    Else

                        decalage = -0.18
                        largeur = 0.18

                        ' Solid 2's anchor is the two ends of the rod, so the rods of that solid
                        ' attach to whichever end is nearer the neighboring anchor.
                        For k = 1 To 2
                            If k = 1 Then
                                xinit = decalage
                            Else
                                xinit = largeur
                            End If
                            yinit = 0
                            zinit = 0
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        Next
                    End If

                    ' Each step writes one side of the tube: two triangles between angles rayon
                    ' and rayon + 2π/11, from x = decalage to x = largeur.
                    For j = 0 To 11
                        angle = 2 * Math.PI / 11
                        rayon = 2 * Math.PI * j / 11

                        xinit = decalage
                        yinit = 0.01 * Math.Sin(rayon)
                        zinit = 0.01 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = decalage
                        yinit = 0.01 * Math.Sin(rayon + angle)
                        zinit = 0.01 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = largeur
                        yinit = 0.01 * Math.Sin(rayon)
                        zinit = 0.01 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                        nbretri = nbretri + 1

                        xinit = largeur
                        yinit = 0.01 * Math.Sin(rayon)
                        zinit = 0.01 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = largeur
                        yinit = 0.01 * Math.Sin(rayon + angle)
                        zinit = 0.01 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = decalage
                        yinit = 0.01 * Math.Sin(rayon + angle)
                        zinit = 0.01 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                        nbretri = nbretri + 1
                    Next

                End If

                ' Pivot, PivotGlissant, LinéaireRectiligne and Hélicoïdale joints get a sleeve of
                ' radius 0.05 from local x = −0.1 to 0.1, with 12 sides and 24 triangles, in solid
                ' 1's color. LinéaireRectiligne also closes both ends with 24 more triangles.
                If MainForm.Liaisons(i).type = TypesLiaisons.Pivot Or MainForm.Liaisons(i).type = TypesLiaisons.PivotGlissant Or MainForm.Liaisons(i).type = TypesLiaisons.LinéaireRectiligne Or MainForm.Liaisons(i).type = TypesLiaisons.Hélicoïdale Then

                    Dim longueur, largeur, profondeur, angle, rayon As Single

                    ' For LinéaireRectiligne the offset (longueur, largeur, profondeur) is 0.05
                    ' along unit v1. Example: v1 = (0, 0, 2) gives (0, 0, 0.05). It is added after
                    ' the rotation, so it shifts the sleeve along v1 in scene axes.
                    If MainForm.Liaisons(i).type = TypesLiaisons.LinéaireRectiligne Then
                        longueur = 0.05 * MainForm.Liaisons(i).v1.x / Math.Sqrt(Math.Pow(MainForm.Liaisons(i).v1.x, 2) + Math.Pow(MainForm.Liaisons(i).v1.y, 2) + Math.Pow(MainForm.Liaisons(i).v1.z, 2))
                        largeur = 0.05 * MainForm.Liaisons(i).v1.y / Math.Sqrt(Math.Pow(MainForm.Liaisons(i).v1.x, 2) + Math.Pow(MainForm.Liaisons(i).v1.y, 2) + Math.Pow(MainForm.Liaisons(i).v1.z, 2))
                        profondeur = 0.05 * MainForm.Liaisons(i).v1.z / Math.Sqrt(Math.Pow(MainForm.Liaisons(i).v1.x, 2) + Math.Pow(MainForm.Liaisons(i).v1.y, 2) + Math.Pow(MainForm.Liaisons(i).v1.z, 2))

                        Dim x1, y1, z1 As Double
                        x1 = MainForm.Liaisons(i).v2.x
                        y1 = MainForm.Liaisons(i).v2.y
                        z1 = MainForm.Liaisons(i).v2.z
                        ' The orientation is now rebuilt from v2, so the sleeve's own axis follows
                        ' v2 while its offset follows v1.
                        l = Math.Sqrt(x1 * x1 + y1 * y1)
                        lp = Math.Sqrt(x1 * x1 + y1 * y1 + z1 * z1)

                        ' From here to the end of this joint, cosalpha through sinbeta hold v2's
                        ' orientation, not v1's.
                        ' As for v1: a zero v2 keeps the identity, and a v2 along z alone alpha 0.
                        If lp = 0 Then
                            cosalpha = 1
                            sinalpha = 0
                            cosbeta = 1
                            sinbeta = 0
                        ElseIf l = 0 Then
                            cosalpha = 1
                            sinalpha = 0
                            cosbeta = 0
                            sinbeta = z1 / lp
                        Else
                            sinbeta = z1 / lp
                            cosbeta = l / lp
                            cosalpha = x1 / l
                            sinalpha = y1 / l
                        End If

                        ' Solid 2's anchor is the local point at twice the offset, turned by v2's
                        ' orientation and moved to the joint origin, with both ends on it.
                        For k = 1 To 2
                            xinit = 2 * longueur
                            yinit = 2 * largeur
                            zinit = 2 * profondeur
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            listecoordsolide(numsolide2, listenbliaisonsolide(numsolide2), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        Next
                        ' The sleeve and caps of this joint are therefore drawn in solid 2's
                        ' color. couleurs1 is set afresh for the next joint by the RGB lines
                        ' above.
                        couleurs1 = couleurs2
                    Else
                        longueur = 0
                        largeur = 0
                        profondeur = 0
                        ' The other sleeved types give solid 1 an anchor across the axis, from
                        ' local y = −0.05 to 0.05.
                        For k = 1 To 2
                            If k = 1 Then yinit = -0.05 Else yinit = 0.05
                            xinit = 0
                            zinit = 0
                            zfinal = cosbeta * zinit - sinbeta * xinit
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                            listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        Next
                    End If

                    ' Each step writes one side between angles rayon and rayon + 2π/11, and the
                    ' offset is added to each turned vertex. For types other than
                    ' LinéaireRectiligne the offset is 0.
                    For j = 0 To 11
                        angle = 2 * Math.PI / 11
                        rayon = 2 * Math.PI * j / 11

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1

                        ' The caps are fans: each step adds one triangle at x = −0.1 and one at x
                        ' = 0.1, each with one vertex on the axis.
                        If MainForm.Liaisons(i).type = TypesLiaisons.LinéaireRectiligne Then
                            xinit = -0.1
                            yinit = 0.05 * Math.Sin(rayon)
                            zinit = 0.05 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs1)

                            xinit = -0.1
                            yinit = 0.05 * Math.Sin(rayon + angle)
                            zinit = 0.05 * Math.Cos(rayon + angle)
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                            xinit = -0.1
                            yinit = 0
                            zinit = 0
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            nbretri = nbretri + 1

                            xinit = 0.1
                            yinit = 0.05 * Math.Sin(rayon)
                            zinit = 0.05 * Math.Cos(rayon)
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3).Color = CInt(couleurs1)

                            xinit = 0.1
                            yinit = 0.05 * Math.Sin(rayon + angle)
                            zinit = 0.05 * Math.Cos(rayon + angle)
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                            xinit = 0.1
                            yinit = 0
                            zinit = 0
                            zfinal = cosbeta * zinit - sinbeta * xinit + profondeur
                            xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit + longueur
                            yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit + largeur
                            bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                            bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                            bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                            bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                            nbretri = nbretri + 1
                        End If

                    Next

                End If

                ' LinéaireAnnulaire joints give solid 1 an anchor from local y = −0.05 to 0.05.
                ' They also get a part-cylinder of radius 0.05, from x = −0.1 to 0.1, in solid 1's
                ' color.
                If MainForm.Liaisons(i).type = TypesLiaisons.LinéaireAnnulaire Then

                    Dim angle, rayon As Single

                    For k = 1 To 2
                        If k = 1 Then yinit = -0.05 Else yinit = 0.05
                        xinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    Next

                    ' Six steps of 2π/11 starting at −π cover 12π/11, a little over half the
                    ' circle, using 12 triangles.
                    For j = 0 To 5
                        angle = 2 * Math.PI / 11
                        rayon = 2 * Math.PI * j / 11 - Math.PI

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1

                    Next

                End If

                ' Glissière joints get flat fins from the axis to the corners of a square in solid
                ' 2's color, then a square tube through those corners in solid 1's color. Each
                ' loop makes five steps of π/2 from π/4, so its fifth step repeats its first,
                ' giving 10 triangles per loop.
                If MainForm.Liaisons(i).type = TypesLiaisons.Glissière Then

                    Dim angle, rayon As Single

                    ' Each fin is a rectangle from the axis segment x = −0.1 to 0.1 out to the
                    ' corner line at angle rayon + π/2 and radius 0.05, split into two triangles.
                    For j = 0 To 4
                        angle = Math.PI / 2
                        rayon = (2 * Math.PI * j) / 4 + Math.PI / 4

                        xinit = -0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = 0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                        nbretri = nbretri + 1

                        xinit = 0.1
                        yinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs2)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs2)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs2)
                        nbretri = nbretri + 1
                    Next

                    ' Solid 1's anchor spans local y from −0.035 to 0.035, inside the tube.
                    For k = 1 To 2
                        If k = 1 Then yinit = -0.035 Else yinit = 0.035
                        xinit = 0
                        zinit = 0
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 1) = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 2) = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        listecoordsolide(numsolide1, listenbliaisonsolide(numsolide1), k, 3) = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                    Next

                    ' Each step writes one flat side of the tube between the corners at rayon and
                    ' rayon + π/2.
                    For j = 0 To 4
                        angle = Math.PI / 2
                        rayon = (2 * Math.PI * j) / 4 + Math.PI / 4

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon)
                        zinit = 0.05 * Math.Cos(rayon)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3).Color = CInt(couleurs1)

                        xinit = 0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 1).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 1).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 1).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                        xinit = -0.1
                        yinit = 0.05 * Math.Sin(rayon + angle)
                        zinit = 0.05 * Math.Cos(rayon + angle)
                        zfinal = cosbeta * zinit - sinbeta * xinit
                        xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                        yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                        bufferdata(nbretri * 3 + 2).X = xfinal + MainForm.Liaisons(i).o.x * facteurechelle
                        bufferdata(nbretri * 3 + 2).Y = yfinal + MainForm.Liaisons(i).o.y * facteurechelle
                        bufferdata(nbretri * 3 + 2).Z = zfinal + MainForm.Liaisons(i).o.z * facteurechelle
                        bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                        nbretri = nbretri + 1
                    Next

                End If

' Target of the jump for unknown joints; the next joint starts from here.
suivant:
            Next

            ' Linked points: each entry of ListePointsLies that names a solid adds one anchor to
            ' that solid's slot, so the solid's rods reach the point. A point whose name matches
            ' no solid adds nothing.
            For i = 0 To MainForm.nbsolides - 1
                If MainForm.Solides(i).nom <> "" Then
                    Dim cppl As Integer = 0
                    For j = 0 To MainForm.ListePointsLies.longueur - 1
                        ' Points with an empty solid name are passed over.
                        If MainForm.ListePointsLies.liste(j).nom_solide = "" Then

                        ElseIf MainForm.ListePointsLies.liste(j).nom_solide = MainForm.Solides(i).nom Then
                            ' Scans slots 1 to nbsolides for the solid's name, and cppl keeps the
                            ' last match.
                            For k = 1 To MainForm.nbsolides
                                If MainForm.Solides(i).nom = listenomsolide(k) Then
                                    cppl = k
                                End If
                            Next
                            ' A solid that no joint anchors has no slot: its points make no rod.
                            If cppl = 0 Then Continue For
                            ' The position is scaled like joint origins, but with no origin offset
                            ' and no rotation. Both ends of the new anchor are this one point.
                            For k = 1 To 2
                                zfinal = MainForm.ListePointsLies.liste(j).position.z
                                xfinal = MainForm.ListePointsLies.liste(j).position.x
                                yfinal = MainForm.ListePointsLies.liste(j).position.y
                                If k = 1 Then
                                    ' The count rises once, before the first end, so both ends go
                                    ' to the new anchor index.
                                    listenbliaisonsolide(cppl) = listenbliaisonsolide(cppl) + 1
                                End If
                                listecoordsolide(cppl, listenbliaisonsolide(cppl), k, 1) = xfinal * facteurechelle
                                listecoordsolide(cppl, listenbliaisonsolide(cppl), k, 2) = yfinal * facteurechelle
                                listecoordsolide(cppl, listenbliaisonsolide(cppl), k, 3) = zfinal * facteurechelle
                            Next
                        End If
                    Next
                End If
            Next

            ' Rods: for each named slot, anchors j and j+1 are joined in recording order by a thin
            ' tube. A solid with n anchors gets n − 1 rods, and a solid with one anchor gets none.
            For i = 1 To MainForm.nbsolides

                If listenomsolide(i) <> "" Then

                    ' Takes the color of the last solid that bears this slot's name.
                    For j = 0 To MainForm.nbsolides - 1
                        If MainForm.Solides(j).nom = listenomsolide(i) Then
                            couleurs1 = RGB(MainForm.Solides(j).b, MainForm.Solides(j).g, MainForm.Solides(j).r)
                        End If
                    Next

                    ' j stops at count − 1, so j + 1 is always a recorded anchor. With fewer than
                    ' two anchors the loop body never runs.
                    For j = 1 To listenbliaisonsolide(i) - 1 Step 1
                        If listenbliaisonsolide(i) > 1 Then
                            Dim deri, derj, derk, derl, der, derf, derg, derh, deri_, derj_, derk_ As Single
                            ' Distances between the four end pairings, with the first end from
                            ' anchor j and the second from anchor j+1: deri joins end 1 to end 1,
                            ' derj end 1 to end 2, derk end 2 to end 1, derl end 2 to end 2.
                            deri = Math.Sqrt(Math.Pow(-listecoordsolide(i, j, 1, 1) + listecoordsolide(i, j + 1, 1, 1), 2) + Math.Pow(-listecoordsolide(i, j, 1, 2) + listecoordsolide(i, j + 1, 1, 2), 2) + Math.Pow(-listecoordsolide(i, j, 1, 3) + listecoordsolide(i, j + 1, 1, 3), 2))
                            derj = Math.Sqrt(Math.Pow(-listecoordsolide(i, j, 1, 1) + listecoordsolide(i, j + 1, 2, 1), 2) + Math.Pow(-listecoordsolide(i, j, 1, 2) + listecoordsolide(i, j + 1, 2, 2), 2) + Math.Pow(-listecoordsolide(i, j, 1, 3) + listecoordsolide(i, j + 1, 2, 3), 2))
                            derk = Math.Sqrt(Math.Pow(-listecoordsolide(i, j, 2, 1) + listecoordsolide(i, j + 1, 1, 1), 2) + Math.Pow(-listecoordsolide(i, j, 2, 2) + listecoordsolide(i, j + 1, 1, 2), 2) + Math.Pow(-listecoordsolide(i, j, 2, 3) + listecoordsolide(i, j + 1, 1, 3), 2))
                            derl = Math.Sqrt(Math.Pow(-listecoordsolide(i, j, 2, 1) + listecoordsolide(i, j + 1, 2, 1), 2) + Math.Pow(-listecoordsolide(i, j, 2, 2) + listecoordsolide(i, j + 1, 2, 2), 2) + Math.Pow(-listecoordsolide(i, j, 2, 3) + listecoordsolide(i, j + 1, 2, 3), 2))
                            ' The shortest pairing decides which ends the rod joins, so anchors
                            ' that are segments connect by their nearer end.
                            der = Math.Min(Math.Min(deri, derj), Math.Min(derk, derl))
                            ' der equals one of the four values exactly, so one case matches, and
                            ' on a tie the earlier case wins. Example: anchor j at (0,0,0) twice
                            ' and anchor j+1 with ends (1,0,0) and (3,0,0) give 1, 3, 1, 3, so
                            ' deri wins and the rod runs from (0,0,0) to (1,0,0).
                            Select Case der
                                Case deri
                                    derf = listecoordsolide(i, j, 1, 1)
                                    derg = listecoordsolide(i, j + 1, 1, 1)
                                    derh = listecoordsolide(i, j, 1, 2)
                                    deri_ = listecoordsolide(i, j + 1, 1, 2)
                                    derj_ = listecoordsolide(i, j, 1, 3)
                                    derk_ = listecoordsolide(i, j + 1, 1, 3)
                                Case derj
                                    derf = listecoordsolide(i, j, 1, 1)
                                    derg = listecoordsolide(i, j + 1, 2, 1)
                                    derh = listecoordsolide(i, j, 1, 2)
                                    deri_ = listecoordsolide(i, j + 1, 2, 2)
                                    derj_ = listecoordsolide(i, j, 1, 3)
                                    derk_ = listecoordsolide(i, j + 1, 2, 3)
                                Case derk
                                    derf = listecoordsolide(i, j, 2, 1)
                                    derg = listecoordsolide(i, j + 1, 1, 1)
                                    derh = listecoordsolide(i, j, 2, 2)
                                    deri_ = listecoordsolide(i, j + 1, 1, 2)
                                    derj_ = listecoordsolide(i, j, 2, 3)
                                    derk_ = listecoordsolide(i, j + 1, 1, 3)
                                Case derl
                                    derf = listecoordsolide(i, j, 2, 1)
                                    derg = listecoordsolide(i, j + 1, 2, 1)
                                    derh = listecoordsolide(i, j, 2, 2)
                                    deri_ = listecoordsolide(i, j + 1, 2, 2)
                                    derj_ = listecoordsolide(i, j, 2, 3)
                                    derk_ = listecoordsolide(i, j + 1, 2, 3)
                            End Select
                            ' These values turn local x onto the rod direction. Worked example: a
                            ' rod from (0,0,0) to (0,3,4) gives der 5, sinbeta -0.8, cosbeta 0.6,
                            ' cosalpha 0 and sinalpha 1. The transform below then sends local x to
                            ' (0, 0.6, 0.8), and times der 5 that lands on (0,3,4). The leading
                            ' minus cancels the -sinbeta that the shared transform puts on z.
                            ' Anchors that coincide keep the identity, and a vertical rod alpha 0, as
                            ' for v1 above.
                            If der = 0 Then
                                sinbeta = 0
                                cosbeta = 1
                            Else
                                sinbeta = -(derk_ - derj_) / der
                                cosbeta = Math.Sqrt(Math.Pow(derg - derf, 2) + Math.Pow(deri_ - derh, 2)) / der
                            End If
                            If der * cosbeta = 0 Then
                                cosalpha = 1
                                sinalpha = 0
                            Else
                                cosalpha = (derg - derf) / (der * cosbeta)
                                sinalpha = (deri_ - derh) / (der * cosbeta)
                            End If

                            Dim angle, rayon As Single
                            ' A tube of radius 0.004 with eight steps of 2π/7, two triangles each,
                            ' 16 triangles. The steps cover more than a full turn, so the tube
                            ' closes.
                            For k = 0 To 7
                                angle = 2 * Math.PI / 7
                                rayon = 2 * Math.PI * k / 7
                                xinit = 0
                                yinit = 0.004 * Math.Sin(rayon)
                                zinit = 0.004 * Math.Cos(rayon)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                ' Vertices are offset by the start point only. The orientation and
                                ' the length der carry the far ring to the end point.
                                bufferdata(nbretri * 3).X = xfinal + derf
                                bufferdata(nbretri * 3).Y = derh + yfinal
                                bufferdata(nbretri * 3).Z = derj_ + zfinal
                                bufferdata(nbretri * 3).Color = CInt(couleurs1)

                                xinit = 0
                                yinit = 0.004 * Math.Sin(rayon + angle)
                                zinit = 0.004 * Math.Cos(rayon + angle)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                bufferdata(nbretri * 3 + 1).X = xfinal + derf
                                bufferdata(nbretri * 3 + 1).Y = derh + yfinal
                                bufferdata(nbretri * 3 + 1).Z = derj_ + zfinal
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                                ' The far ring sits at local x = der, the rod's length, so after
                                ' turning it lands on the chosen end point.
                                xinit = der
                                yinit = 0.004 * Math.Sin(rayon)
                                zinit = 0.004 * Math.Cos(rayon)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                bufferdata(nbretri * 3 + 2).X = xfinal + derf
                                bufferdata(nbretri * 3 + 2).Y = derh + yfinal
                                bufferdata(nbretri * 3 + 2).Z = derj_ + zfinal
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                                nbretri = nbretri + 1
                                xinit = der
                                yinit = 0.004 * Math.Sin(rayon)
                                zinit = 0.004 * Math.Cos(rayon)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                bufferdata(nbretri * 3).X = xfinal + derf
                                bufferdata(nbretri * 3).Y = derh + yfinal
                                bufferdata(nbretri * 3).Z = derj_ + zfinal
                                bufferdata(nbretri * 3).Color = CInt(couleurs1)

                                xinit = der
                                yinit = 0.004 * Math.Sin(rayon + angle)
                                zinit = 0.004 * Math.Cos(rayon + angle)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                bufferdata(nbretri * 3 + 1).X = xfinal + derf
                                bufferdata(nbretri * 3 + 1).Y = derh + yfinal
                                bufferdata(nbretri * 3 + 1).Z = derj_ + zfinal
                                bufferdata(nbretri * 3 + 1).Color = CInt(couleurs1)

                                xinit = 0
                                yinit = 0.004 * Math.Sin(rayon + angle)
                                zinit = 0.004 * Math.Cos(rayon + angle)
                                zfinal = cosbeta * zinit - sinbeta * xinit
                                xfinal = cosalpha * (sinbeta * zinit + cosbeta * xinit) - sinalpha * yinit
                                yfinal = sinalpha * (sinbeta * zinit + cosbeta * xinit) + cosalpha * yinit
                                bufferdata(nbretri * 3 + 2).X = xfinal + derf
                                bufferdata(nbretri * 3 + 2).Y = derh + yfinal
                                bufferdata(nbretri * 3 + 2).Z = derj_ + zfinal
                                bufferdata(nbretri * 3 + 2).Color = CInt(couleurs1)
                                nbretri = nbretri + 1
                            Next
                        End If
                    Next
                End If

            Next

            ' Gives each triangle a flat normal from the cross product of two of its edges. The
            ' bound is inclusive, so it also visits triangle nbretri, which DrawPrimitives does
            ' not draw.
            Dim numtri As Object
            For numtri = 0 To nbretri
                Dim ax, ay, az, bx, by, bz, cx, cy, cz As Object
                ax = bufferdata(numtri * 3).X
                ay = bufferdata(numtri * 3).Y
                az = bufferdata(numtri * 3).Z
                bx = bufferdata(numtri * 3 + 1).X
                by = bufferdata(numtri * 3 + 1).Y
                bz = bufferdata(numtri * 3 + 1).Z
                cx = bufferdata(numtri * 3 + 2).X
                cy = bufferdata(numtri * 3 + 2).Y
                cz = bufferdata(numtri * 3 + 2).Z

                Dim vx, vy, vz, norm As Object
                ' This is (c − a) × (b − a). Example: a = (0,0,0), b = (1,0,0), c = (0,1,0) gives
                ' (0, 0, −1), which becomes (0, 0, 1) after normalizing and Math.Abs.
                vx = (cy - ay) * (bz - az) - (cz - az) * (by - ay)
                vy = (cz - az) * (bx - ax) - (cx - ax) * (bz - az)
                vz = (cx - ax) * (by - ay) - (cy - ay) * (bx - ax)
                ' ^ 0.5 takes the square root, so norm is the length of the cross product, twice
                ' the triangle's area.
                norm = (vx * vx + vy * vy + vz * vz) ^ 0.5
                ' Math.Abs makes every component non-negative, so both vertex orders of a triangle
                ' give the same normal. This matches the disabled culling, which shows both faces.
                vx = Math.Abs(vx / norm)
                vy = Math.Abs(vy / norm)
                vz = Math.Abs(vz / norm)

                ' All three vertices share this normal, so lighting does not vary across a
                ' triangle apart from its vertex colors.
                bufferdata(numtri * 3).Normal = New Vector3(vx, vy, vz)
                bufferdata(numtri * 3 + 1).Normal = New Vector3(vx, vy, vz)
                bufferdata(numtri * 3 + 2).Normal = New Vector3(vx, vy, vz)

            Next

            ' Releases the lock, and only after this can the device draw from the buffer.
            genialbuffer.Unlock()

        End Sub

        ''' <summary>
        ''' Builds the world, view and projection transforms from the input fields on every frame.
        ''' </summary>
        Private Sub SetupMatrices()

            ' VB's Mod keeps the sign of the left operand, so the angles stay within (−2π, 2π).
            ' Example: 7 becomes about 0.717.
            anglesourisalpha = anglesourisalpha Mod (2 * Math.PI)
            anglesourisbeta = anglesourisbeta Mod (2 * Math.PI)
            ' In Direct3D's row-vector order, a vertex is turned about z by alpha first, then
            ' about y by beta.
            device.Transform.World = Matrix.RotationAxis(New Vector3(0, 0, 1), anglesourisalpha) * Matrix.RotationAxis(New Vector3(0, 1, 0), anglesourisbeta)
            ' The camera sits on the z axis at zoommanu and looks at the pan target in the plane z
            ' = 0, with y up.
            device.Transform.View = Matrix.LookAtLH(New Vector3(0, 0, zoommanu), New Vector3(dplctx, dplcty, 0), New Vector3(0, 1, 0))
            ' A 45-degree field of view, aspect 1, and depth from 1 to 100 units. Anything closer
            ' than 1 unit to the camera is clipped.
            device.Transform.Projection = Matrix.PerspectiveFovLH(CType(Math.PI / 4, Single), 1.0, 1.0, 100.0)

        End Sub

        ''' <summary>
        ''' Draws one frame. It is called from Main's loop and from OnPaint, and every 50th call
        ''' first rebuilds the scene from MainForm.
        ''' </summary>
        Private Sub Render()
            If pause Then Return 'rajouté
            ' Clears to white with depth 1, the far end of the range, so any triangle inside the
            ' depth range draws over the background.
            device.Clear(ClearFlags.Target Or ClearFlags.ZBuffer, Color.White, 1.0, 0)
            device.BeginScene()

            ' Lights and matrices are set again in each frame, so changes to the angle, zoom and
            ' pan fields show on the next frame.
            Me.SetupLights()
            Me.SetupMatrices()

            CptMajVerts += 1
            ' Example: CptMajVerts runs 1, 2, …, 50. At 50 the buffer is rebuilt and the counter
            ' goes back to 0, so MainForm edits show at most 50 frames later.
            If CptMajVerts = 50 Then
                ' The buffer replaced is released with its handler.
                RemoveHandler vertexBuffer.Created, AddressOf OnCreateVertexBuffer
                ' Releases the old buffer before its replacement is created.
                vertexBuffer.Dispose()
                ' The new buffer is sized from the current joint and point counts, since these may
                ' have grown since the last build.
                vertexBuffer = New VertexBuffer(GetType(CustomVertex.PositionNormalColored), TailleBuffer(), device, Usage.None, CustomVertex.PositionNormalColored.Format, Pool.Default)
                AddHandler vertexBuffer.Created, AddressOf OnCreateVertexBuffer
                ' Filled directly, as in OnCreateDevice, before this frame draws from it.
                Me.OnCreateVertexBuffer(vertexBuffer, Nothing)
                CptMajVerts = 0
            End If
            ' Stream 0 is bound on every frame because the buffer object may just have been
            ' replaced.
            device.SetStreamSource(0, vertexBuffer, 0)
            ' The vertex format must match the PositionNormalColored layout the buffer was created
            ' with.
            device.VertexFormat = CustomVertex.PositionNormalColored.Format
            ' nbretri is the primitive count for a triangle list, so 3 × nbretri vertices are read
            ' from the start of the buffer.
            device.DrawPrimitives(PrimitiveType.TriangleList, 0, nbretri)
            device.EndScene()
            ' Shows the finished back buffer in the form's window.
            device.Present()
        End Sub

        ''' <summary>
        ''' A repaint request draws a frame at once, between the frames of Main's loop.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            Render()


        End Sub

        'Ici, il y a la gestion de la touche Esc ...et du clavier en général
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' 27 is Escape. Closing raises FormClosing, which resets MainForm.State_visio3D, and
            ' destroys the window, so fenetre.Created turns false and the loop in Main ends.
            If Asc(e.KeyChar) = 27 Then
                'Appuyer sur Escape ferme la fenêtre
                Me.Close()
            End If
            ' Letter keys are case-sensitive here. Lower-case z and w tilt the view by 0.1 rad
            ' about y, and upper-case Z and W zoom.
            If Asc(e.KeyChar) = Asc("z") Then
                anglesourisbeta = anglesourisbeta - 0.1
            End If
            If Asc(e.KeyChar) = Asc("w") Then
                anglesourisbeta = anglesourisbeta + 0.1
            End If
            ' s and q turn the view by 0.1 rad about z in either case.
            If Asc(e.KeyChar) = Asc("s") Or Asc(e.KeyChar) = Asc("S") Then
                anglesourisalpha = anglesourisalpha - 0.1
            End If
            If Asc(e.KeyChar) = Asc("q") Or Asc(e.KeyChar) = Asc("Q") Then
                anglesourisalpha = anglesourisalpha + 0.1
            End If
            ' Z adds 0.2 to the camera z. From −5 it goes to −4.8, one step closer to the model,
            ' and W steps back by the same amount.
            If Asc(e.KeyChar) = Asc("Z") Then
                zoommanu = zoommanu + 0.2
            End If
            If Asc(e.KeyChar) = Asc("W") Then
                zoommanu = zoommanu - 0.2
            End If
        End Sub

        ''' <summary>
        ''' Sets up three white directional lights and a dim ambient term. Render calls it inside
        ''' every scene, so the lights are reapplied on each frame.
        ''' </summary>
        Private Sub SetupLights()
            Dim c As Color = Color.White
            Dim mtl As New Material()
            Dim i As Integer

            mtl.Diffuse = c
            mtl.Ambient = c
            mtl.Specular = c
            i = 0

            ' Directional lights have only a direction. These three travel toward (1,0,1), (1,1,0)
            ' and (0,0,−1) in world space.
            device.Lights(0).Type = LightType.Directional
            device.Lights(0).Diffuse = Color.White
            device.Lights(0).Direction = New Vector3(1, 0, 1)

            device.Lights(1).Type = LightType.Directional
            device.Lights(1).Diffuse = Color.White
            device.Lights(1).Direction = New Vector3(1, 1, 0)

            device.Lights(2).Direction = New Vector3(0, 0, -1)
            device.Lights(2).Type = LightType.Directional
            device.Lights(2).Diffuse = Color.White

            ' Update sends each light's settings to the device, and Enabled switches that light
            ' on.
            device.Lights(0).Update()

            device.Lights(0).Enabled = True
            device.Lights(1).Update()

            device.Lights(1).Enabled = True
            device.Lights(2).Update()
            device.Lights(2).Enabled = True

            ' 0x202020 puts 0x20 in each of red, green and blue, a dark gray ambient color.
            device.RenderState.Ambient = Color.FromArgb(&H202020)
        End Sub

        'Gestion du redimensionnement de la fenêtre
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            ' Pause while we are minimized
            pause = Me.WindowState = FormWindowState.Minimized Or Not Me.Visible

        End Sub

        ''' <summary>
        ''' Entry point of the viewer: create the form, initialize Direct3D, show the window, then
        ''' draw frames until the window is gone. State_visio3D is how MainForm and this loop pass
        ''' the viewer's state to each other.
        ''' </summary>
        Public Shared Sub Main()
            Dim fenetre As New visionneuse
            ' Without a device the form is never shown and State_visio3D is left as it was.
            If Not fenetre.InitializeGraphics() Then
                MessageBox.Show("Initialisation de directX echouée.")
                Return
            End If
            ' Takes the icon of the project's default instance of this form.
            fenetre.Icon = My.Forms.visionneuse.Icon
            fenetre.Show()
            ' Marks the viewer as running for MainForm.
            MainForm.State_visio3D = MainForm.v3D.active
            'gestion de la sortie de la boucle
            Do While fenetre.Created
                ' Render draws one frame and DoEvents handles pending window messages, including
                ' input and closing, before the next frame.
                fenetre.Render()
                Application.DoEvents()
                ' MainForm asks the viewer to stop by setting main_request_stop. The loop answers
                ' with unloaded and closes the window, and the loop ends on its next test of
                ' Created.
                If MainForm.State_visio3D = MainForm.v3D.main_request_stop Then
                    MainForm.State_visio3D = MainForm.v3D.unloaded
                    fenetre.Close()
                End If
            Loop
        End Sub


        ''' <summary>
        ''' Every button press stores the press position in dplctxinit and dplctyinit, and both pan
        ''' and zoom measure from it.
        ''' </summary>
        Private Sub visionneuse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
            dplctxinit = e.X
            dplctyinit = e.Y
            If e.Button = MouseButtons.Left Then
                clicencours = True
            End If
            If e.Button = MouseButtons.Right Then
                cliczoomencours = True
            End If
            ' The middle button also seeds the trace position, so the first rotation step starts
            ' from the press point.
            If e.Button = MouseButtons.Middle Then
                clicrotation = True
                tracesourisx = e.X
                tracesourisy = e.Y
            End If
        End Sub


        ''' <summary>
        ''' Applies each active drag mode to the current mouse position. Pan and zoom measure from
        ''' the press point, while rotation measures from the previous event.
        ''' </summary>
        Private Sub visionneuse_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
            If clicencours Then
                ' Example: with zoommanu −5, 170 px to the right gives dplctx = −1 and 110 px down
                ' gives dplcty = 1. x is scaled by the signed zoom and y by its absolute value.
                ' Both are measured from the press point, so each new drag starts again from a
                ' zero offset.
                dplctx = (e.X - dplctxinit) * zoommanu / 850
                dplcty = (e.Y - dplctyinit) * Math.Abs(zoommanu) / 550
            End If
            ' The change applies on every move event while the button is held. Holding the mouse
            ' 150 px below the press point lowers zoommanu by 0.1 per event, moving the camera
            ' away, and above the press point it comes closer.
            If cliczoomencours = True Then zoommanu = CType(zoommanu - (e.Y - dplctyinit) / 1500, Single)
            If clicrotation Then
                ' Turns 0.02 rad per pixel moved since the previous event: 10 px to the right
                ' lowers beta by 0.2.
                anglesourisbeta = anglesourisbeta - (e.X - tracesourisx) * 0.02
                anglesourisalpha = anglesourisalpha - (e.Y - tracesourisy) * 0.02
                tracesourisx = e.X
                tracesourisy = e.Y
            End If
        End Sub


        ''' <summary>
        ''' Each button clears only its own mode, so with two buttons held both modes stay active
        ''' until each is released.
        ''' </summary>
        Private Sub visionneuse_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
            If e.Button = MouseButtons.Left Then
                clicencours = False
            End If
            If e.Button = MouseButtons.Right Then
                cliczoomencours = False
            End If
            If e.Button = MouseButtons.Middle Then
                clicrotation = False
            End If
        End Sub

        ''' <summary>
        ''' Runs whether the window is closed with Escape, the close box, or by Main's loop after a
        ''' stop request, so MainForm always sees unloaded afterwards.
        ''' </summary>
        Private Sub visionneuse_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            MainForm.State_visio3D = MainForm.v3D.unloaded
        End Sub
    End Class
End Namespace
