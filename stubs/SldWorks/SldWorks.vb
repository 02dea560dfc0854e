' STAND-IN for the SolidWorks API (a CAD system, not rebuilt here), with only the members that the
' editor's import (analyseur_contraintes) calls. The "open assembly" is a plain text file named by
' the environment variable CALLANOR_SW_ASSEMBLY; unset, no document is open. One item a line:
'   COMPONENT name fixed r g b [parent]     (r g b from 0 to 1, or "-" for no colour of its own)
'   MATE name [SUPPRESSED]                  (a mate, its entities on the ENTITY lines after it)
'   ENTITY component type p0 p1 p2 p3 p4 p5 p6 p7   (type: swMateEntity2ReferenceType_e)
'   INPLACE name component mated_component   (an in-place mate)
' Names hold no space; "_" in a name stands for a space.
Imports System.IO

Namespace SldWorks

    <System.Runtime.InteropServices.ProgId("SldWorks.Application")>
    Public Class SldWorks
        Public ReadOnly Property ActiveDoc As ModelDoc2
            Get
                Dim f = Environment.GetEnvironmentVariable("CALLANOR_SW_ASSEMBLY")
                If String.IsNullOrEmpty(f) OrElse Not File.Exists(f) Then Return Nothing
                Return New ModelDoc2(File.ReadAllLines(f))
            End Get
        End Property
    End Class

    Public Class Component2
        Public Name2 As String
        Public IsFixed As Boolean
        Public MaterialPropertyValues As Object
        Friend Parent As Component2
        Public Function GetParent() As Component2
            Return Parent
        End Function
    End Class

    Public Class MateEntity2
        Public ReferenceComponent As Component2
        Public ReferenceType As Integer
        Public EntityParams As Object
    End Class

    Public Class Mate2
        Friend Entites As New List(Of MateEntity2)
        Public Function GetMateEntityCount() As Integer
            Return Entites.Count
        End Function
        Public Function MateEntity(index As Integer) As MateEntity2
            Return Entites(index)
        End Function
    End Class

    Public Class MateInPlace
        Public Component As Component2
        Friend Autre As String
        Public Function MateComponentName(index As Integer) As String
            Return Autre
        End Function
    End Class

    Public Class Feature
        Friend Specifique As Object
        Friend Supprime As Boolean
        Public Function GetSpecificFeature2() As Object
            Return Specifique
        End Function
        Public Function IsSuppressed() As Boolean
            Return Supprime
        End Function
    End Class

    Public Class SelectionMgr
        Friend Selection As New List(Of Object)
        Public Function GetSelectedObject5(index As Integer) As Object
            Return Selection(index - 1)
        End Function
    End Class

    Public Class ModelDocExtension
        Friend Doc As ModelDoc2
        Public Function SelectByID2(nom As String, type As String, x As Double, y As Double, z As Double, ajout As Boolean, marque As Integer, callout As Object, options As Integer) As Boolean
            If Not Doc.Features.ContainsKey(nom) Then Return False
            If Not ajout Then Doc.SelectionManager.Selection.Clear()
            Doc.SelectionManager.Selection.Add(Doc.Features(nom))
            Return True
        End Function
    End Class

    Public Interface AssemblyDoc
        Function GetComponentByName(nom As String) As Component2
    End Interface

    Public Class ModelDoc2
        Implements AssemblyDoc
        Public ReadOnly Extension As New ModelDocExtension
        Public ReadOnly SelectionManager As New SelectionMgr
        Friend Features As New Dictionary(Of String, Feature)
        Private Composants As New Dictionary(Of String, Component2)

        Friend Sub New(lignes As String())
            Extension.Doc = Me
            Dim courant As Mate2 = Nothing
            For Each l In lignes
                Dim t = l.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If t.Length = 0 Then Continue For
                Select Case t(0).ToUpper()
                    Case "COMPONENT"
                        Dim c As New Component2 With {.Name2 = t(1).Replace("_", " "), .IsFixed = CBool(t(2))}
                        If t(3) <> "-" Then c.MaterialPropertyValues = New Double() {Nombre(t(3)), Nombre(t(4)), Nombre(t(5)), 1, 1, 0.5, 0.4, 0, 0}
                        If t.Length > 6 Then c.Parent = Composants(t(6).Replace("_", " "))
                        Composants(c.Name2) = c
                    Case "MATE"
                        courant = New Mate2
                        Features(t(1).Replace("_", " ")) = New Feature With {.Specifique = courant, .Supprime = t.Length > 2}
                    Case "ENTITY"
                        courant.Entites.Add(New MateEntity2 With {.ReferenceComponent = Composants(t(1).Replace("_", " ")),
                            .ReferenceType = CInt(t(2)), .EntityParams = Array.ConvertAll(t.Skip(3).ToArray(), AddressOf Nombre)})
                    Case "INPLACE"
                        Features(t(1).Replace("_", " ")) = New Feature With {.Specifique = New MateInPlace With {
                            .Component = Composants(t(2).Replace("_", " ")), .Autre = t(3)}}
                End Select
            Next
        End Sub

        Private Shared Function Nombre(s As String) As Double
            Return Double.Parse(s, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The component of that name ("_" for a space), or Nothing.</summary>
        Public Function GetComponentByName(nom As String) As Component2 Implements AssemblyDoc.GetComponentByName
            Dim c As Component2 = Nothing
            Composants.TryGetValue(nom.Replace("_", " "), c)
            Return c
        End Function

        Public Sub ClearSelection2(tout As Boolean)
            SelectionManager.Selection.Clear()
        End Sub
    End Class

End Namespace
