''' <summary>
''' Grows and shrinks a list of linked points. longueur counts the used entries, while liste always
''' keeps one extra trailing slot, so UBound(liste) equals longueur after init, ajoute or supprime.
''' insere_nouveau builds a point from a name, a solid name and three coordinates and appends it
''' through ajoute.
''' </summary>
Public Structure Liste_points_lies_def
    Public liste() As point_lie_def
    Public longueur As Integer

    Sub init()
        ReDim liste(0)
        longueur = 0
    End Sub
    Sub ajoute(ByVal element As point_lie_def)
        longueur += 1
        ' Sizing to longueur keeps the spare slot: with one element the array spans indexes 0 and
        ' 1.
        ReDim Preserve liste(longueur)
        liste(longueur - 1) = element
    End Sub
    Sub supprime(ByVal index As Integer)
        Dim i As Integer

        If index > longueur - 1 Then
            MsgBox("Liste de points liés : Tentative de supprimer un élément hors tableau !", MsgBoxStyle.Exclamation, "Erreur")
        Else
            For i = index To UBound(liste) - 1
                liste(i) = liste(i + 1)
            Next i
            longueur -= 1
            ReDim Preserve liste(longueur)
        End If

    End Sub
    Sub insere_nouveau(ByVal nom_nouveau As String, ByVal nom_solide_nouveau As String, ByVal nx As Double, ByVal ny As Double, ByVal nz As Double)

        Dim courante As point_lie_def = New point_lie_def

        courante.nom = nom_nouveau
        courante.nom_solide = nom_solide_nouveau
        courante.position.x = nx
        courante.position.y = ny
        courante.position.z = nz
        ajoute(courante)

    End Sub
End Structure
