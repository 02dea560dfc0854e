''' <summary>
''' Keeps a CAD file path and a CAD mode name, and makes the path's extension fit the mode.
''' UpdateFileType reads the current extension with GiveFileExtension. When that extension is not
''' one of the mode's two native ones, it strips any listed CAD extension with RemoveCADExtension
''' and appends the mode's assembly extension. Reset restores an empty mode and a default path.
''' </summary>
Public Structure decade_data_block

    Public fichier_cao As String
    Public cad_mode As String

    Sub Reset()

        cad_mode = ""
        fichier_cao = "C:\\maquette"

    End Sub

    Sub UpdateFileType()

        Dim current_extension As String
        current_extension = Me.GiveFileExtension()

        ' Mode and extension tests ignore case, and an unrecognised or empty mode leaves the path
        ' alone. Example: mode "SolidWorks" with "x.ipt" becomes "x.sldasm", while "x.sldprt" is
        ' kept.
        Select Case cad_mode.ToLower
            Case "catia"
                If current_extension.ToLower <> "catproduct" And current_extension.ToLower <> "catpart" Then
                    fichier_cao = RemoveCADExtension() & ".catproduct"
                End If
            Case "solidworks"
                If current_extension.ToLower <> "sldasm" And current_extension.ToLower <> "sldprt" Then
                    fichier_cao = RemoveCADExtension() & ".sldasm"
                End If
            Case "inventor"
                If current_extension.ToLower <> "iam" And current_extension.ToLower <> "ipt" Then
                    fichier_cao = RemoveCADExtension() & ".iam"
                End If

        End Select

    End Sub

    Private Function RemoveCADExtension() As String

        Dim Extensions_Table() As String = {"sldprt", "sldasm", "ipt", "iam", "catproduct", "catpart"}
        Dim tmp_fichier_cao As String = fichier_cao
        Dim i, index As Integer

        Select Case fichier_cao
            Case ""
                RemoveCADExtension = fichier_cao
                Exit Function
            Case Else

                For i = 0 To Extensions_Table.GetLength(0) - 1
                    If fichier_cao.EndsWith(Extensions_Table(i), StringComparison.CurrentCultureIgnoreCase) = True Then
                        index = fichier_cao.LastIndexOf(Extensions_Table(i), StringComparison.CurrentCultureIgnoreCase)
                        ' Remove(index - 1) also drops the character before the extension, which
                        ' is the dot in "x.iam", leaving "x". A path with no listed extension is
                        ' returned whole and simply gains the new extension.
                        tmp_fichier_cao = tmp_fichier_cao.Remove(index - 1)

                        Exit For
                    End If
                Next
        End Select

        RemoveCADExtension = tmp_fichier_cao

    End Function
    Public Function GiveFileExtension() As String


        Dim i As Integer

        ' Détection du type de fichier à partir de l'extension
        i = fichier_cao.LastIndexOf("."c)
        If Not i = -1 Then
            GiveFileExtension = fichier_cao.Substring(i + 1)
        Else
            GiveFileExtension = ""
        End If

    End Function
End Structure
