' Three value types hold a solid's colour and fixed flag, a measured distance between two work
' points on two parts, and a growable list of linked points. The list must be set up with init
' before use, and its array always keeps one spare slot past its count. ajoute grows it by one,
' supprime shifts later items down, and insere_nouveau builds a point from a name, solid name and
' coordinates, then appends it through ajoute.
Imports Inventor

Public Structure solide
    Public fixe As Boolean
    Public nom As String
    Public r, g, b As UInt16
    Sub Initialise()
        ' Rnd() returns a value in [0,1), so each channel ends up between 0 and 255.
        r = Int(Rnd() * 256)
        g = Int(Rnd() * 256)
        b = Int(Rnd() * 256)

        fixe = False
    End Sub

    Sub Efface()
        nom = ""
    End Sub
End Structure

Public Structure distance
    Public dist As Double
    Public p1 As WorkPoint
    Public piece1 As Integer
    Public p2 As WorkPoint
    Public piece2 As Integer
    Sub copie(ByVal source As distance)
        With source
            dist = .dist
            p1 = .p1
            p2 = .p2
            piece1 = .piece1
            piece2 = .piece2
        End With
    End Sub
End Structure

Friend Structure Liste_points_lies_def
    Public liste() As point_lie_def
    Public longueur As Integer
    Sub init()
        ' One slot for zero items, giving longueur+1 slots in total.
        ReDim liste(0)
        longueur = 0
    End Sub
    Sub ajoute(ByVal element As point_lie_def)
        'Rajoute un element à une liste de points liés
        longueur = longueur + 1
        ' From empty, longueur becomes 1 and indices 0..1 exist; the element goes in index 0.
        ReDim Preserve liste(longueur)
        liste(longueur - 1) = element
    End Sub
    Sub supprime(ByVal index As Integer)
        '     Supprime un élément d'une liste de points liés, à partir de son index.
        If index > longueur - 1 Then MsgBox("Liste de points liés : Tentative de supprimer un élément hors tableau !", MsgBoxStyle.Exclamation, "Erreur") : Exit Sub
        ' With longueur 3 and index 1, items 2→1 and 3→2 are copied, then the array is trimmed to
        ' 0..2.
        For i = index To UBound(liste) - 1
            liste(i) = liste(i + 1)
        Next
        longueur = longueur - 1
        ReDim Preserve liste(longueur)
    End Sub
    Sub insere_nouveau(ByVal nom_nouveau As String, ByVal nom_solide_nouveau As String, ByVal nx As Double, ByVal ny As Double, ByVal nz As Double)
        Dim nouveau_point As New point_lie_def
        With nouveau_point
            .nom = nom_nouveau
            .nom_solide = nom_solide_nouveau
            .position.x = nx
            .position.y = ny
            .position.z = nz

        End With
        'ajoute le point créé à la liste des points liés
        ajoute(nouveau_point)
    End Sub

End Structure
