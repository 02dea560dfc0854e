Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D


''' <summary>
''' Builds an enhanced metafile in memory from the 2D schema and places it on the clipboard. The
''' Structure types below only carry field values; each record is written field by field with a
''' BinaryWriter.
''' </summary>
Public Class emf

    ''' <summary>
    ''' Copie le schéma 2D affiché dans le presse-papiers en métafichier amélioré : l'en-tête, puis
    ''' les formes des symboles et les traits des solides, et l'enregistrement de fin.
    ''' </summary>
    Public Shared Sub Copier_Schema_EMF()
        ' MainForm is used through its default instance, so the figures come from the form that is
        ' currently open.
        Dim f As MainForm = MainForm
        Dim corps As New IO.MemoryStream, w As New IO.BinaryWriter(corps)
        Dim nb As UInteger = 0
        Dim bornes As RECTL
        Dim vide As Boolean = True
        ' Each segment becomes two 16-byte records: EMR_MOVETOEX (27) to the start, then
        ' EMR_LINETO (54) to the end. Both ends are added to the bounds.
        Dim trait = Sub(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
                        Dim m As EMRLINETO, l As EMRLINETO
                        m.emr.itype = 27 : m.emr.nsize = 16 : m.ptl.x = x1 : m.ptl.y = y1
                        l.emr.itype = 54 : l.emr.nsize = 16 : l.ptl.x = x2 : l.ptl.y = y2
                        ' The move record must come first, or the line would start from wherever
                        ' the previous figure ended.
                        For Each r In {m, l}
                            w.Write(r.emr.itype) : w.Write(r.emr.nsize) : w.Write(CInt(r.ptl.x)) : w.Write(CInt(r.ptl.y))
                        Next
                        nb += 2UI
                        Etend(bornes, vide, x1, y1) : Etend(bornes, vide, x2, y2)
                    End Sub
        ' Les positions à l'écran sont celles du dernier tracé.
        f.rafraichissement()
        ' Links of unknown type are skipped. For every other link, only the symbol variant chosen
        ' by IndexSymboleAffiche is exported.
        For i = 0 To f.nbliaisons - 1
            If f.Liaisons(i).type = TypesLiaisons.Inconnue Then Continue For
            Dim s = f.Liaisons(i).Symbole2D(f.Liaisons(i).IndexSymboleAffiche)
            For c = 0 To s.NbLayers - 1
                For k = 0 To s.NbShapes(c) - 1
                    ' The first point of the shape is read once. Every case below uses it: as a
                    ' line start, a pixel, or a circle centre or rectangle corner.
                    Dim p = s.Points2DFinal(s.Couches(c, k).offset(0))
                    Select Case s.Couches(c, k).type
                        Case Symbole2D.shapetypes.ligne
                            Dim q = s.Points2DFinal(s.Couches(c, k).offset(1))
                            trait(CInt(p.x), CInt(p.y), CInt(q.x), CInt(q.y))
                        Case Symbole2D.shapetypes.quadrilatere, Symbole2D.shapetypes.triangle, Symbole2D.shapetypes.ellipse
                            ' The polygon DisplayLayer draws, side by side.
                            Dim sommets = s.Polygone(c, k)
                            ' The Mod closes the outline. With 3 vertices, m = 2 pairs vertex 2
                            ' with vertex 0, so a triangle gives 3 segments.
                            For m = 0 To UBound(sommets)
                                Dim q = sommets((m + 1) Mod sommets.Length)
                                trait(sommets(m).X, sommets(m).Y, q.X, q.Y)
                            Next
                        Case Symbole2D.shapetypes.point
                            ' EMR_SETPIXELV (15): the point and a black COLORREF.
                            w.Write(15UI) : w.Write(20UI) : w.Write(CInt(p.x)) : w.Write(CInt(p.y)) : w.Write(0UI)
                            nb += 1UI
                            Etend(bornes, vide, CInt(p.x), CInt(p.y))
                        Case Symbole2D.shapetypes.cercle, Symbole2D.shapetypes.arc_cercle, Symbole2D.shapetypes.rectangle
                            ' EMR_ELLIPSE (42), EMR_ARC (45) or EMR_RECTANGLE (43): a box, and for the arc
                            ' the points of its two ends.
                            Dim q = s.Points2DFinal(s.Couches(c, k).offset(1))
                            ' The radius is the distance from the centre p to the second point q.
                            ' For example, p = (100,100) and q = (103,104) give a radius of 5.
                            Dim rayon = CInt(Trigo.Distance(p.x, p.y, q.x, q.y))
                            Dim e As EMRELLIPSE, bouts(1) As POINTL
                            ' The default is an ellipse record of 24 bytes: an 8-byte header and a
                            ' 16-byte box. The branches below change the type, the box or the
                            ' size.
                            e.emr.itype = 42 : e.emr.nsize = 24
                            e.rclbox.left = CInt(p.x) - rayon : e.rclbox.top = CInt(p.y) - rayon
                            e.rclbox.right = CInt(p.x) + rayon : e.rclbox.bottom = CInt(p.y) + rayon
                            If s.Couches(c, k).type = Symbole2D.shapetypes.rectangle Then
                                e.emr.itype = 43
                                ' For a rectangle, p and q are opposite corners. Min/Max orders
                                ' them, so (50,80) and (10,20) give the box left 10, top 20, right
                                ' 50, bottom 80.
                                e.rclbox.left = Math.Min(CInt(p.x), CInt(q.x)) : e.rclbox.top = Math.Min(CInt(p.y), CInt(q.y))
                                e.rclbox.right = Math.Max(CInt(p.x), CInt(q.x)) : e.rclbox.bottom = Math.Max(CInt(p.y), CInt(q.y))
                            ElseIf s.Couches(c, k).type = Symbole2D.shapetypes.arc_cercle Then
                                ' DisplayLayer draws clockwise on the page from angle a1 to a2; the record
                                ' runs counterclockwise, so from a2 back to a1.
                                Dim angles = s.Points2D(s.Couches(c, k).offset(2))
                                ' The stored angles are in degrees and are offset by the symbol's
                                ' own rotation before the end points are computed.
                                Dim a1 As Integer = angles.x + s.angle, a2 As Integer = angles.y + s.angle
                                e.emr.itype = 45 : e.emr.nsize = 40
                                ' Screen y grows downward, so a positive sine moves down. With p =
                                ' (100,100), a radius of 10 and a2 = 90, the point is (100,110).
                                bouts(0).x = CInt(p.x + rayon * Math.Cos(a2 * Math.PI / 180)) : bouts(0).y = CInt(p.y + rayon * Math.Sin(a2 * Math.PI / 180))
                                bouts(1).x = CInt(p.x + rayon * Math.Cos(a1 * Math.PI / 180)) : bouts(1).y = CInt(p.y + rayon * Math.Sin(a1 * Math.PI / 180))
                            End If
                            w.Write(e.emr.itype) : w.Write(e.emr.nsize)
                            Ecrit(w, e.rclbox)
                            ' Only the arc record (40 bytes) carries the two end points after its
                            ' box.
                            If e.emr.itype = 45 Then
                                For Each pt In bouts
                                    w.Write(CInt(pt.x)) : w.Write(CInt(pt.y))
                                Next
                            End If
                            nb += 1UI
                            ' The bounds grow by the whole box, not by the visible part of an arc.
                            Etend(bornes, vide, CInt(e.rclbox.left), CInt(e.rclbox.top)) : Etend(bornes, vide, CInt(e.rclbox.right), CInt(e.rclbox.bottom))
                    End Select
                Next
            Next
        Next
        For i = 0 To f.nbsolides - 1
            If f.Solides(i).PointsSolide Is Nothing Then Continue For
            ' The solid's points are read as consecutive pairs. Stopping at UBound - 1 keeps j + 1
            ' in range. With 5 points, the pairs are (0,1) and (2,3), and point 4 is left out.
            For j = 0 To UBound(f.Solides(i).PointsSolide) - 1 Step 2
                Dim x1, y1, x2, y2 As Integer
                ' Each 3D point is projected to screen coordinates by the form before the segment
                ' is written.
                f.ConvertXYZ_XY(f.Solides(i).PointsSolide(j).point, x1, y1)
                f.ConvertXYZ_XY(f.Solides(i).PointsSolide(j + 1).point, x2, y2)
                trait(x1, y1, x2, y2)
            Next
        Next

        ' En-tête (88 octets) et enregistrement de fin (20 octets) autour des figures.
        Dim h As ENHMETAHEADER
        h.emr.itype = 1 : h.emr.nsize = 88
        h.rclBounds = bornes
        ' The frame is in hundredths of a millimetre, counted at 96 pixels per inch. For example,
        ' 96 pixels give 2540.
        h.rclFrame.left = bornes.left * 2540 \ 96 : h.rclFrame.top = bornes.top * 2540 \ 96
        h.rclFrame.right = bornes.right * 2540 \ 96 : h.rclFrame.bottom = bornes.bottom * 2540 \ 96
        h.dSignature = &H464D4520UI
        h.nVersion = &H10000UI
        ' The total byte count covers the header, every figure record and the 20-byte end record.
        h.nBytes = CUInt(88 + corps.Length + 20)
        ' Two is added to the figure count for the header record and the end record.
        h.nRecords = nb + 2UI
        h.nHandles = 1
        Dim sortie As New IO.MemoryStream, b As New IO.BinaryWriter(sortie)
        b.Write(h.emr.itype) : b.Write(h.emr.nsize)
        Ecrit(b, h.rclBounds)
        Ecrit(b, h.rclFrame)
        b.Write(h.dSignature) : b.Write(h.nVersion) : b.Write(h.nBytes) : b.Write(h.nRecords)
        ' nHandles and sReserved are 16-bit, so the header is 8 + 16 + 16 + 16 + 4 + 12 + 16 = 88
        ' bytes.
        b.Write(CUShort(h.nHandles)) : b.Write(CUShort(h.sReserved))
        ' The description and palette fields are never set, so they are written as zero.
        b.Write(h.nDescription) : b.Write(h.offDescription) : b.Write(h.nPalEntries)
        ' szlDevice (pixels) and szlMillimeters of the reference device, 96 dpi.
        b.Write(f.TabPageSchema2D.Width) : b.Write(f.TabPageSchema2D.Height)
        ' The size in millimetres is pixels × 25.4 / 96. For example, 960 pixels give 254.
        b.Write(f.TabPageSchema2D.Width * 254 \ 960) : b.Write(f.TabPageSchema2D.Height * 254 \ 960)
        ' The figure records follow the header directly, at offset 88.
        b.Write(corps.ToArray())
        ' EMR_EOF (14), 20 bytes: no palette entries, a palette offset of 16, then the record size
        ' repeated as the last field.
        b.Write(14UI) : b.Write(20UI) : b.Write(0UI) : b.Write(16UI) : b.Write(20UI)
        ' The finished bytes are handed over as a new stream, separate from the writer used to
        ' build them.
        Clipboard.SetData(DataFormats.EnhancedMetafile, New IO.MemoryStream(sortie.ToArray()))
    End Sub

    ''' <summary>A RECTL as the file holds it: four 32-bit values.</summary>
    Private Shared Sub Ecrit(ByVal w As IO.BinaryWriter, ByVal r As RECTL)
        w.Write(CInt(r.left)) : w.Write(CInt(r.top)) : w.Write(CInt(r.right)) : w.Write(CInt(r.bottom))
    End Sub

    ''' <summary>
    ''' Grows r so it contains (x, y). The first call, while vide is True, sets r to that single
    ''' point. For example, (5,7) then (2,9) give left 2, top 7, right 5, bottom 9.
    ''' </summary>
    Private Shared Sub Etend(ByRef r As RECTL, ByRef vide As Boolean, ByVal x As Integer, ByVal y As Integer)
        If vide Then
            r.left = x : r.right = x : r.top = y : r.bottom = y
            vide = False
        Else
            r.left = Math.Min(r.left, x) : r.right = Math.Max(r.right, x)
            r.top = Math.Min(r.top, y) : r.bottom = Math.Max(r.bottom, y)
        End If
    End Sub

#Region "Types liste"

    ''' <summary>
    ''' A rectangle in signed 32-bit units. Ecrit writes it as left, top, right, bottom.
    ''' </summary>
    Private Structure RECTL
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer
    End Structure

    ''' <summary>
    ''' A point in signed 32-bit units.
    ''' </summary>
    Private Structure POINTL
        Dim x As Integer
        Dim y As Integer
    End Structure

    ''' <summary>
    ''' Common header that starts every record: the record type, then the record size in bytes,
    ''' header included.
    ''' </summary>
    Private Structure EMR
        Dim itype As UInteger
        Dim nsize As UInteger
    End Structure

    ''' <summary>
    ''' Used for the ellipse, rectangle and arc records. The arc's end points are written
    ''' separately, after the box.
    ''' </summary>
    Private Structure EMRELLIPSE
        Dim emr As EMR
        Dim rclbox As RECTL
    End Structure

    ''' <summary>
    ''' Used for both the move record and the line record, since both are a header followed by one
    ''' point.
    ''' </summary>
    Private Structure EMRLINETO
        Dim emr As EMR
        Dim ptl As POINTL
    End Structure

    ''' <summary>
    ''' Field order follows the metafile header record; members are laid out in declared order, so
    ''' reordering them changes the layout.
    ''' </summary>
    Private Structure ENHMETAHEADER
        Dim emr As EMR
        Dim rclBounds As RECTL
        Dim rclFrame As RECTL
        Dim dSignature As UInteger
        Dim nVersion As UInteger
        Dim nBytes As UInteger
        Dim nRecords As UInteger
        Dim nHandles As UShort
        Dim sReserved As UShort
        Dim nDescription As UInteger
        Dim offDescription As UInteger
        Dim nPalEntries As UInteger
    End Structure


#End Region

End Class
