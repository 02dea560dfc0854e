Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D


Public Class emf

    Public Shared Sub Copier_Schema_EMF()

    End Sub

#Region "Types liste"

    Private Structure RECTL
        Dim left As Long
        Dim top As Long
        Dim right As Long
        Dim bottom As Long
    End Structure

    Private Structure POINTL
        Dim x As Long
        Dim y As Long
    End Structure

    ''' <summary>
    ''' Common header that starts every record: the record type, then the record size in bytes,
    ''' header included.
    ''' </summary>
    Private Structure EMR
        Dim itype As UInteger
        Dim nsize As UInteger
    End Structure

    Private Structure EMRELLIPSE
        Dim emr As EMR
        Dim rclbox As RECTL
    End Structure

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
        Dim nHandles As UInteger
        Dim sReserved As UInteger
        Dim nDescription As UInteger
        Dim offDescription As UInteger
        Dim nPalEntries As UInteger
    End Structure


#End Region

End Class
