' Reads the mates of the assembly open in SolidWorks and turns them into a table of solids and a
' table of kinematic joints, which it then copies into MainForm. main resets the tables. For each
' mate kind, it selects the mates named after that kind and numbered 1 to 300, and passes each
' unsuppressed one to ProcessMate, or to ProcessMateInPlace for "Sur place" mates. ProcessMate
' feeds the mate's entities one by one to ProcessMateEntity. ProcessMateEntity registers each
' entity's solid and fills one joint record across two calls. The first call opens the record and
' stores its direction. The second call classifies the joint from both entity types and the mate
' kind held in typectrte. All of this state lives in class fields shared between the calls, so the
' order of calls matters.
Imports SldWorks

Public Class analyseur_contraintes

    ''' <summary>
    ''' Three-component vector, used for the joint directions axe and axe2.
    ''' </summary>
    Structure axe1
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

    ''' <summary>
    ''' Attributes of one registered solid. r, g and b run from 0 to 255 and come either from
    ''' material colour fractions multiplied by 255 or from the grey default 140.
    ''' </summary>
    Structure carctsolides
        Dim fixe As Boolean
        Dim r As UShort
        Dim g As UShort
        Dim b As UShort
    End Structure

    ''' <summary>
    ''' One joint record. type holds a TypesLiaisons value, and x, y, z hold the origin in whole
    ''' millimetres. s1 and s2 are the solid names of the first and second entity. axe is the main
    ''' direction, and axe2 is filled only for LinéaireRectiligne.
    ''' </summary>
    Structure torseurmeca
        Dim axe As axe1
        Dim axe2 As axe1
        Dim type As Long
        Dim x As Long
        Dim y As Long
        Dim z As Long
        Dim s1 As String
        Dim s2 As String
    End Structure
    ''' <summary>
    ''' Slots 1 to 1000 are reset by main, and slot 0 is never used. indexctrte is the last filled
    ''' slot. The first entity of a mate opens a new slot, and so does each call of
    ''' ProcessMateInPlace.
    ''' </summary>
    Dim listeddl(1000) As torseurmeca
    ''' <summary>
    ''' "_" marks a free slot after main's reset. Names are filled in order from slot 1, so the
    ''' first "_" ends the known names. Each name is stored once, because a scan finds an equal
    ''' entry before it reaches a free slot.
    ''' </summary>
    Dim listesolides(1000) As String
    ''' <summary>
    ''' Same index as listesolides. main does not reset it; a slot is overwritten when a name is
    ''' registered there.
    ''' </summary>
    Public listecaractsolides(1000) As carctsolides

    Enum swInConfigurationOpts_e
        swConfigPropertySuppressFeatures = 0
        swThisConfiguration = 1
        swAllConfiguration = 2
        swSpecifyConfiguration = 3
    End Enum

    ''' <summary>
    ''' Integer codes returned by ReferenceType. The Select Case blocks below compare against these
    ''' bare numbers, not the enum names.
    ''' </summary>
    Enum swMateEntity2ReferenceType_e
        swMateEntity2ReferenceType_Point = 0
        swMateEntity2ReferenceType_Line = 1
        swMateEntity2ReferenceType_Circle = 2
        swMateEntity2ReferenceType_Plane = 3
        swMateEntity2ReferenceType_Cylinder = 4
        swMateEntity2ReferenceType_Sphere = 5
        swMateEntity2ReferenceType_Set = 6
        swMateEntity2ReferenceType_Cone = 7
        swMateEntity2ReferenceType_SweptSurface = 8
        swMateEntity2ReferenceType_MultipleSurface = 9
        swMateEntity2ReferenceType_GenSurface = 10
        swMateEntity2ReferenceType_Ellipse = 11
        swMateEntity2ReferenceType_GeneralCurve = 12
        swMateEntity2ReferenceType_UNKNOWN = 13
    End Enum

    ''' <summary>
    ''' 1 or 2: the position of the current entity within its mate. ProcessMate sets it before each
    ''' call. It decides whether a call opens a joint record or completes one.
    ''' </summary>
    Dim numentitectrte As Integer
    ''' <summary>
    ''' Number of joint records filled so far, which is also the slot being completed by the second
    ''' entity.
    ''' </summary>
    Dim indexctrte As Integer
    ''' <summary>
    ''' Mate kind set by main before each mate is processed. The classification compares it against
    ''' the same literals, so the spellings in main and in ProcessMateEntity must stay identical.
    ''' </summary>
    Dim typectrte As String
    ''' <summary>
    ''' Entries 1 and 2 hold the reference type codes of the first and second entity; entry 0 is
    ''' unused. The second call reads entry 1 as left by the first call of the same mate.
    ''' </summary>
    Dim typeentite(2) As Integer
    ''' <summary>
    ''' Entries 1 to 3 hold the direction of the most recent first entity. They are never cleared
    ''' between mates.
    ''' </summary>
    Dim listeaxes(3) As Double
    ''' <summary>
    ''' Slot of the solid last found or registered.
    ''' </summary>
    Dim indexsolide As Integer
    ''' <summary>
    ''' Highest slot registered so far. main uses it as the number of solids.
    ''' </summary>
    Dim indexmaxsolide As Integer
    ''' <summary>
    ''' Name of the solid being processed, cut at the first "/". It is a field, so
    ''' ProcessMateInPlace reuses it too.
    ''' </summary>
    Dim nompiece As String

    ''' <summary>
    ''' Registers the entity's solid, stores its name and origin in the current joint record, and,
    ''' on the second entity, sets the joint type and axes. It relies on numentitectrte being set
    ''' beforehand and on the first entity of a mate being handled before the second.
    ''' </summary>
    Public Sub ProcessMateEntity( _
ByVal swApp As SldWorks.SldWorks, _
ByVal swModel As SldWorks.ModelDoc2, _
ByVal swMateEnt As SldWorks.MateEntity2)
        ' Returns before touching any table, so no record is opened or completed for this entity.
        If swMateEnt Is Nothing Then
            ' ---------
            ' UNRESOLVED
            ' We do not have a reference for this entity.
            ' ---------
            Exit Sub
        End If
        Dim swRefComponent As SldWorks.Component2 = swMateEnt.ReferenceComponent
        Debug.Assert(Not swRefComponent Is Nothing)
        Dim swEntityParams As Object = swMateEnt.EntityParams
        Debug.Assert(7 = UBound(swEntityParams))
        ' The scan stops at the first slot holding the same name or at the first free slot.
        ' Setting j to 1000 ends the loop after Next. If slots 1 to 999 all hold other names,
        ' nothing is registered and indexsolide keeps its old value.
        For j As Integer = 1 To 999
            nompiece = swRefComponent.Name2
            Dim k As Integer
            ' Only the text before the first "/" is kept, so "A/B" registers as "A". k also
            ' records whether a slash was present, which the colour choice below uses.
            k = InStr(nompiece, "/")
            If k <> 0 Then
                nompiece = Strings.Left(nompiece, k - 1)
            End If
            ' A free slot means the name is new, because an equal earlier entry would have stopped
            ' the scan first.
            If listesolides(j) = "_" Then
                listesolides(j) = nompiece
                If swRefComponent.IsFixed Then
                    listecaractsolides(j).fixe = True
                Else
                    listecaractsolides(j).fixe = False
                End If
                Dim couleur
                couleur = swRefComponent.MaterialPropertyValues
                ' With no own colour, a name without a slash gets grey 140, and a name with a
                ' slash takes its parent component's colour.
                If couleur Is Nothing Then
                    If k = 0 Then
                        listecaractsolides(j).r = 140
                        listecaractsolides(j).g = 140
                        listecaractsolides(j).b = 140
                    Else
                        listecaractsolides(j).r = CanalParent(swRefComponent, 0)
                        listecaractsolides(j).g = CanalParent(swRefComponent, 1)
                        listecaractsolides(j).b = CanalParent(swRefComponent, 2)
                    End If
                Else
                    ' Fractions 0 to 1 become 0 to 255. The conversion to UShort rounds to
                    ' nearest, with halves going to even: 0.5 gives 127.5, stored as 128.
                    listecaractsolides(j).r = couleur(0) * 255
                    listecaractsolides(j).g = couleur(1) * 255
                    listecaractsolides(j).b = couleur(2) * 255
                End If
                indexsolide = j
                indexmaxsolide = j
                j = 1000
            Else
                If listesolides(j) = nompiece Then
                    indexsolide = j
                    j = 1000
                End If
            End If
        Next
        ' This array element is a swMateEntity2ReferenceType_e
        typeentite(numentitectrte) = swMateEnt.ReferenceType

        ' The first entity advances indexctrte to open a record, and the second writes into that
        ' same record. So calls must alternate 1, 2 within each mate.
        If numentitectrte = 1 Then
            indexctrte = indexctrte + 1
            listeddl(indexctrte).s1 = nompiece
        Else
            listeddl(indexctrte).s2 = nompiece
        End If
        If numentitectrte = 1 Then
            ' EntityParams is in metres. Multiplying by 1000 and storing in a Long keeps whole
            ' millimetres. For example, 0.0123 becomes 12.
            listeddl(indexctrte).x = swEntityParams(0) * 1000
            listeddl(indexctrte).y = swEntityParams(1) * 1000
            listeddl(indexctrte).z = swEntityParams(2) * 1000
        Else
            ' The second entity's point either replaces the first origin, is averaged with it, or
            ' is ignored, depending on both codes. Averages are stored in a Long with halves
            ' rounded to even: (31 + 10) / 2 = 20.5 becomes 20, and (33 + 10) / 2 = 21.5 becomes
            ' 22.
            Select Case typeentite(numentitectrte)

                ' A point or sphere as the second entity always supplies the origin.
                Case 0, 5
                    listeddl(indexctrte).x = swEntityParams(0) * 1000
                    listeddl(indexctrte).y = swEntityParams(1) * 1000
                    listeddl(indexctrte).z = swEntityParams(2) * 1000
                Case 1
                    ' A line as the second entity replaces the origin unless the first was a
                    ' point, circle or sphere; in that case the first entity's point is kept.
                    If typeentite(1) <> 0 And typeentite(1) <> 2 And typeentite(1) <> 5 Then
                        listeddl(indexctrte).x = swEntityParams(0) * 1000
                        listeddl(indexctrte).y = swEntityParams(1) * 1000
                        listeddl(indexctrte).z = swEntityParams(2) * 1000
                    End If
                ' A circle as the second entity is taken outright after a plane, and averaged
                ' after a circle or cylinder.
                Case 2
                    If typeentite(1) = 3 Then
                        listeddl(indexctrte).x = swEntityParams(0) * 1000
                        listeddl(indexctrte).y = swEntityParams(1) * 1000
                        listeddl(indexctrte).z = swEntityParams(2) * 1000
                    End If
                    If typeentite(1) = 2 Or typeentite(1) = 4 Then
                        listeddl(indexctrte).x = (swEntityParams(0) * 1000 + listeddl(indexctrte).x) / 2
                        listeddl(indexctrte).y = (swEntityParams(1) * 1000 + listeddl(indexctrte).y) / 2
                        listeddl(indexctrte).z = (swEntityParams(2) * 1000 + listeddl(indexctrte).z) / 2
                    End If
                ' Plane after plane is averaged. A plane after any other type leaves the first
                ' origin.
                Case 3
                    If typeentite(1) = 3 Then
                        listeddl(indexctrte).x = (swEntityParams(0) * 1000 + listeddl(indexctrte).x) / 2
                        listeddl(indexctrte).y = (swEntityParams(1) * 1000 + listeddl(indexctrte).y) / 2
                        listeddl(indexctrte).z = (swEntityParams(2) * 1000 + listeddl(indexctrte).z) / 2
                    End If
                ' Cylinder, cone and the remaining codes are averaged only when the first entity
                ' was a circle, cylinder or cone.
                Case Else
                    If typeentite(1) = 2 Or typeentite(1) = 4 Or typeentite(1) = 7 Then
                        listeddl(indexctrte).x = (swEntityParams(0) * 1000 + listeddl(indexctrte).x) / 2
                        listeddl(indexctrte).y = (swEntityParams(1) * 1000 + listeddl(indexctrte).y) / 2
                        listeddl(indexctrte).z = (swEntityParams(2) * 1000 + listeddl(indexctrte).z) / 2

                    End If
            End Select
        End If

        ' Only the first entity's direction is kept, so that the second call can classify against
        ' it.
        If numentitectrte = 1 Then
            ' EntityParams indexes 3 to 5 are read as a direction. Index 0 of listeaxes is unused.
            listeaxes(1) = swEntityParams(3)
            listeaxes(2) = swEntityParams(4)
            listeaxes(3) = swEntityParams(5)
        End If

        ' Classification waits for the second entity, when both reference codes are known.
        If numentitectrte = 2 Then
            If typectrte = "Sur place" Then
                listeddl(indexctrte).type = TypesLiaisons.Encastrement
            End If
            ' Codes follow swMateEntity2ReferenceType_e: 0 point, 1 line, 2 circle, 3 plane, 4
            ' cylinder, 5 sphere, 7 cone.
            If typectrte = "Distance" Or typectrte = "Coaxiale" Or typectrte = "Coaxial" Or typectrte = "Coïncidente" Or typectrte = "Concentrique" Then
                ' The outer Select is on the second entity's code and the inner one on the
                ' first's. Pairs that are not listed keep the type Inconnue and the zero axes set
                ' by main. The later blocks for single kinds run afterwards and may overwrite the
                ' result.
                Select Case typeentite(2)
                    Case 0, 2, 5
                        Select Case typeentite(1)
                            Case 0, 2, 5
                                ' Point-like on point-like gives a ball joint, with the fixed axis
                                ' (1, 0, 0) rather than an entity direction.
                                listeddl(indexctrte).type = TypesLiaisons.Rotule
                                listeddl(indexctrte).axe.x = 1
                                listeddl(indexctrte).axe.y = 0
                                listeddl(indexctrte).axe.z = 0
                            Case 1, 4
                                ' A line or cylinder first with a point-like second: the axis is
                                ' the first entity's direction.
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireAnnulaire
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                            Case 3
                                listeddl(indexctrte).type = TypesLiaisons.Ponctuelle
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                        End Select
                    Case 1
                        Select Case typeentite(1)
                            Case 0, 2, 5
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireAnnulaire
                                ' Here the line is the second entity, so its own direction is read
                                ' from EntityParams.
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)

                            Case 1, 4
                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                            Case 3
                                ' Line against plane: axe gets the plane's direction and axe2 the
                                ' line's. The branches below for the other orders keep the same
                                ' roles.
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireRectiligne
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                                listeddl(indexctrte).axe2.x = swEntityParams(3)
                                listeddl(indexctrte).axe2.y = swEntityParams(4)
                                listeddl(indexctrte).axe2.z = swEntityParams(5)
                        End Select
                    Case 3
                        Select Case typeentite(1)
                            Case 0, 2, 5
                                ' The plane is the second entity here, so its direction comes from
                                ' EntityParams.
                                listeddl(indexctrte).type = TypesLiaisons.Ponctuelle
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                            Case 1, 4
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireRectiligne
                                listeddl(indexctrte).axe2.x = listeaxes(1)
                                listeddl(indexctrte).axe2.y = listeaxes(2)
                                listeddl(indexctrte).axe2.z = listeaxes(3)
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                            Case 3
                                listeddl(indexctrte).type = TypesLiaisons.AppuiPlan
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                        End Select
                    Case 4
                        ' Cylinder as the second entity. A cone first is not listed here, so it is
                        ' left to the cone blocks below.
                        Select Case typeentite(1)
                            Case 0
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireAnnulaire
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                            Case 1
                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)

                            Case 2
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireAnnulaire
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                            Case 3
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireRectiligne
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                                listeddl(indexctrte).axe2.x = swEntityParams(3)
                                listeddl(indexctrte).axe2.y = swEntityParams(4)
                                listeddl(indexctrte).axe2.z = swEntityParams(5)
                            Case 4
                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)

                            Case 5
                                listeddl(indexctrte).type = TypesLiaisons.LinéaireAnnulaire
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                        End Select

                End Select

            End If
            ' Runs after the general table and overwrites its result for pairs involving cones.
            If typectrte = "Coïncidente" Then
                Select Case typeentite(2)
                    Case 0, 2, 5

                        If typeentite(1) = 7 Then

                            listeddl(indexctrte).type = TypesLiaisons.Rotule
                            ' The axis is read from the second entity, the point-like one.
                            listeddl(indexctrte).axe.x = swEntityParams(3)
                            listeddl(indexctrte).axe.y = swEntityParams(4)
                            listeddl(indexctrte).axe.z = swEntityParams(5)
                        End If
                    Case 1, 4
                        If typeentite(1) = 7 Then

                            listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                            listeddl(indexctrte).axe.x = listeaxes(1)
                            listeddl(indexctrte).axe.y = listeaxes(2)
                            listeddl(indexctrte).axe.z = listeaxes(3)
                        End If
                    ' Cone second: point-like first gives Rotule, line or cylinder first gives
                    ' PivotGlissant along the second's direction, and cone against cone gives
                    ' Pivot.
                    Case 7 'Cone
                        Select Case typeentite(1)
                            Case 0, 2, 5
                                listeddl(indexctrte).type = TypesLiaisons.Rotule
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                            Case 1, 4
                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = swEntityParams(3)
                                listeddl(indexctrte).axe.y = swEntityParams(4)
                                listeddl(indexctrte).axe.z = swEntityParams(5)
                            Case 7
                                listeddl(indexctrte).type = TypesLiaisons.Pivot
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)
                        End Select

                End Select
            End If

            ' For Distance, only cone against cone changes the result, to Pivot along the first
            ' entity's direction. Other Distance pairs keep the general table's type.
            If typectrte = "Distance" Then
                Dim q As Integer
                q = typeentite(2)
                If q = 7 Then
                    Dim m As Integer
                    m = typeentite(1)
                    If m = 7 Then
                        listeddl(indexctrte).type = TypesLiaisons.Pivot
                        listeddl(indexctrte).axe.x = listeaxes(1)
                        listeddl(indexctrte).axe.y = listeaxes(2)
                        listeddl(indexctrte).axe.z = listeaxes(3)

                    End If

                End If


            End If
            ' For the coaxial kinds, a cone paired with a line, cylinder or cone becomes
            ' PivotGlissant along the first entity's direction.
            If typectrte = "Coaxiale" Or typectrte = "Coaxial" Or typectrte = "Concentrique" Then
                Select Case typeentite(2)
                    Case 1, 4
                        If typeentite(1) = 7 Then

                            listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                            listeddl(indexctrte).axe.x = listeaxes(1)
                            listeddl(indexctrte).axe.y = listeaxes(2)
                            listeddl(indexctrte).axe.z = listeaxes(3)
                        End If
                    Case 7
                        Select Case typeentite(1)
                            Case 1, 4, 7

                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)

                        End Select


                End Select
            End If
            ' "Tangent" is not in the general condition above, so only these plane pairings get a
            ' type. In both orders the axis is the direction of the line, cylinder or cone rather
            ' than the plane's.
            If typectrte = "Tangent" Then
                Select Case typeentite(2)
                    Case 1, 4, 7
                        If typeentite(1) = 3 Then

                            listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                            listeddl(indexctrte).axe.x = swEntityParams(3)
                            listeddl(indexctrte).axe.y = swEntityParams(4)
                            listeddl(indexctrte).axe.z = swEntityParams(5)
                        End If
                    Case 3
                        Select Case typeentite(1)
                            Case 1, 4, 7

                                listeddl(indexctrte).type = TypesLiaisons.PivotGlissant
                                listeddl(indexctrte).axe.x = listeaxes(1)
                                listeddl(indexctrte).axe.y = listeaxes(2)
                                listeddl(indexctrte).axe.z = listeaxes(3)

                        End Select


                End Select
            End If
        End If

    End Sub


    ''' <summary>
    ''' Channel canal (0 red, 1 green, 2 blue) of the colour of the component's parent, 0 to 255;
    ''' 140 when the parent has no colour.
    ''' </summary>
    Private Function CanalParent(ByVal composant As SldWorks.Component2, ByVal canal As Integer) As UShort
        Try
            ' A missing parent or colour array raises an error here and lands in the Catch.
            Return composant.GetParent.MaterialPropertyValues(canal) * 255
        Catch ex As Exception
            Return 140
        End Try
    End Function

    ''' <summary>
    ''' Passes the mate's entities in order, with numentitectrte running 1, 2 and so on. A mate with
    ''' a single entity opens a record that is never classified.
    ''' </summary>
    Public Sub ProcessMate( _
    ByVal swApp As SldWorks.SldWorks, _
    ByVal swModel As SldWorks.ModelDoc2, _
    ByVal swMate As SldWorks.Mate2)

        Dim count As Long
        Dim i As Long
        count = swMate.GetMateEntityCount()

        For i = 0 To count - 1

            ' Set before the call, because ProcessMateEntity reads this shared field rather than a
            ' parameter.
            numentitectrte = i + 1
            ProcessMateEntity( _
                swApp, _
                swModel, _
                swMate.MateEntity(CInt(i)))
        Next i

    End Sub


    ''' <summary>
    ''' Resets the tables, scans the mates kind by kind, then copies solids and joints into
    ''' MainForm. The form is hidden whether or not a document was found.
    ''' </summary>
    Sub main()

        Dim swApp As SldWorks.SldWorks
        ' Obtains the SolidWorks application through COM.
        swApp = CreateObject("SldWorks.Application")
        Dim swModel As SldWorks.ModelDoc2 = swApp.ActiveDoc
        If swModel Is Nothing Then
            MsgBox("Attention il n'y a pas d'assemblage Solidworks ouvert !", MsgBoxStyle.Critical)
        Else
            ' Counters are reset so that a repeated run starts from empty tables.
            indexctrte = 0
            indexsolide = 0
            indexmaxsolide = 0
            typectrte = ""
            Dim i As Integer
            Dim j As Integer
            Dim valeur As Single
            ' Clears joint and solid slots 1 to 1000. The progress value ends this loop at 1000 /
            ' 50 = 20.
            For i = 1 To 1000
                listesolides(i) = "_"
                listeddl(i).axe.x = 0
                listeddl(i).axe.y = 0
                listeddl(i).axe.z = 0
                listeddl(i).axe2.x = 0
                listeddl(i).axe2.y = 0
                listeddl(i).axe2.z = 0
                listeddl(i).type = TypesLiaisons.Inconnue
                listeddl(i).s1 = ""
                listeddl(i).s2 = ""
                listeddl(i).x = 0
                listeddl(i).y = 0
                listeddl(i).z = 0
                valeur = i / 50
                ProgressBar1.Value = valeur
            Next

            ' Tries names "Coaxiale1" to "Coaxiale300". A missing name is skipped without stopping
            ' the loop, so gaps in the numbering are tolerated; numbers above 300 are never read.
            ' The loops below repeat this pattern for the other kinds.
            For i = 1 To 300
                Dim nom As String

                nom = "Coaxiale" & i
                ' Set before ProcessMate, because the second entity's classification reads it.
                typectrte = "Coaxiale"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 30
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                ' Index 1 is the first selected object, which is the mate feature just selected by
                ' name.
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                ' Suppressed mates are skipped, so they open no joint record.
                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
30:
                ' Leaves nothing selected before the next name is tried.
                swModel.ClearSelection2(True)
                ' The three 0.5-step loops and the four 1-step loops take valeur from 20 to 20 +
                ' 450 + 1200 = 1670.
                valeur = valeur + 0.5
                ProgressBar1.Value = valeur

            Next
            ' Both "Coaxiale" and "Coaxial" are accepted by the classification, so both name
            ' prefixes are scanned.
            For i = 1 To 300
                Dim nom As String

                nom = "Coaxial" & i
                typectrte = "Coaxial"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 31
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
31:
                swModel.ClearSelection2(True)
                valeur = valeur + 0.5
                ProgressBar1.Value = valeur

            Next
            For i = 1 To 300
                Dim nom As String

                nom = "Concentrique" & i
                typectrte = "Concentrique"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 32
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
32:
                swModel.ClearSelection2(True)
                valeur = valeur + 0.5
                ProgressBar1.Value = valeur

            Next
            ' Coincident mates are the only ones whose cone cases are handled in the block for
            ' "Coïncidente".
            For i = 1 To 300
                Dim nom As String

                nom = "Coïncidente" & i
                typectrte = "Coïncidente"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 33
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
33:
                swModel.ClearSelection2(True)
                valeur = valeur + 1
                ProgressBar1.Value = valeur
            Next

            For i = 1 To 300
                Dim nom As String

                nom = "Distance" & i
                typectrte = "Distance"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 34
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
34:
                swModel.ClearSelection2(True)
                valeur = valeur + 1
                ProgressBar1.Value = valeur
            Next

            ' Tangent mates get a type only through the plane pairings in the "Tangent" block.
            For i = 1 To 300
                Dim nom As String

                nom = "Tangent" & i
                typectrte = "Tangent"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 35
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.Mate2
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMate(swApp, swModel, swMate)
                End If
35:
                swModel.ClearSelection2(True)
                valeur = valeur + 1
                ProgressBar1.Value = valeur
            Next

            ' In-place mates go through ProcessMateInPlace, which records a rigid Encastrement
            ' joint between two components.
            For i = 1 To 300
                Dim nom As String

                nom = "Sur place" & i
                typectrte = "Sur place"
                Dim s As Boolean
                s = swModel.Extension.SelectByID2(nom, "MATE", 0, 0, 0, False, 0, Nothing, 0)
                If s = False Then
                    GoTo 36
                End If
                Dim s_manager As SelectionMgr
                s_manager = swModel.SelectionManager
                Dim swFeat As SldWorks.Feature
                swFeat = s_manager.GetSelectedObject5(1)
                Dim swMate As SldWorks.MateInPlace
                swMate = swFeat.GetSpecificFeature2()

                If swFeat.IsSuppressed() Then
                Else
                    ProcessMateInPlace(swApp, swModel, swMate)
                End If
36:
                swModel.ClearSelection2(True)
                valeur = valeur + 1
                ProgressBar1.Value = valeur
            Next

            ' Slots are filled contiguously from 1, so the highest registered slot equals the
            ' number of solids.
            indexsolide = indexmaxsolide
            MainForm.nbliaisons = indexctrte
            MainForm.nbsolides = indexsolide

            ' MainForm's arrays start at 0, hence i - 1.
            For i = 1 To indexsolide
                MainForm.Solides(i - 1).nom = listesolides(i)
            Next
            For i = 1 To indexctrte
                MainForm.Liaisons(i - 1).nom = "Liaison " & i
                ' Maps each joint's solid names back to 0-based solid indices. If a name is
                ' absent, for instance an empty s2 from a mate with one entity, the field keeps
                ' whatever value it had before.
                For j = 1 To indexsolide
                    If listesolides(j) = listeddl(i).s1 Then
                        MainForm.Liaisons(i - 1).s1 = j - 1
                    End If
                Next
                For j = 1 To indexsolide
                    If listesolides(j) = listeddl(i).s2 Then
                        MainForm.Liaisons(i - 1).s2 = j - 1
                    End If
                Next
                MainForm.Liaisons(i - 1).type = listeddl(i).type
                ' Millimetres, as the editor holds joint origins (LectureScript, EnregistreFichier).
                MainForm.Liaisons(i - 1).o.x = listeddl(i).x
                MainForm.Liaisons(i - 1).o.y = listeddl(i).y
                MainForm.Liaisons(i - 1).o.z = listeddl(i).z
                ' v1 gets the main axis. v2 is non-zero only for LinéaireRectiligne, the only type
                ' whose branches fill axe2.
                MainForm.Liaisons(i - 1).v1.x = listeddl(i).axe.x
                MainForm.Liaisons(i - 1).v1.y = listeddl(i).axe.y
                MainForm.Liaisons(i - 1).v1.z = listeddl(i).axe.z
                MainForm.Liaisons(i - 1).v2.x = listeddl(i).axe2.x
                MainForm.Liaisons(i - 1).v2.y = listeddl(i).axe2.y
                MainForm.Liaisons(i - 1).v2.z = listeddl(i).axe2.z


            Next
        End If

        ' Runs in both branches, including when no document was open.
        Me.Hide()

    End Sub


    ''' <summary>
    ''' Registers the mate's own component and the component named by MateComponentName(0) as
    ''' solids, and records a rigid joint between them.
    ''' </summary>
    Public Sub ProcessMateInPlace( _
    ByVal swApp As SldWorks.SldWorks, _
    ByVal swModel As SldWorks.ModelDoc2, _
    ByVal swMateInPlace As SldWorks.MateInPlace)


        Dim swComponent As SldWorks.Component2 = swMateInPlace.Component
        Debug.Assert(Not swComponent Is Nothing)

        Dim j As Integer
        Dim k As Integer
        Dim matcheck As Integer
        Dim pieces(2) As String

        ' Slots 1 and 2 hold the two component names; slot 0 is unused.
        pieces(1) = swComponent.Name2
        pieces(2) = swMateInPlace.MateComponentName(0)
        ' Compares each registered name, with spaces removed, to MateComponentName(0). On a match,
        ' pieces(2) takes the registered spelling, so the registration below finds the existing
        ' slot. The scan stops at the first free slot.
        For j = 1 To 999
            If listesolides(j) <> "_" Then
                Dim s As String
                Dim r As Integer
                s = listesolides(j)
                ' Each pass removes one space, at most 20 in all; setting k to 21 ends the loop
                ' once no space is left. For example "A B" becomes "AB".
                For k = 1 To 20
                    r = InStr(s, " ")
                    If r = 0 Then
                        k = 21
                    Else
                        s = Strings.Left(s, r - 1) & Strings.Right(s, Len(s) - r)
                    End If
                Next
                If s = pieces(2) Then
                    pieces(2) = listesolides(j)
                    j = 1000
                End If
            Else
                j = 1000
            End If

        Next

        ' The first pass handles the mate's component and the second the other component.
        ' Registration matches ProcessMateEntity, except that a match does not update indexsolide.
        For k = 1 To 2
            ' The second piece is a component of its own, with its own fixed flag and colour.
            If k = 2 Then swComponent = CType(swModel, SldWorks.AssemblyDoc).GetComponentByName(pieces(2))
            For j = 1 To 999

                Dim couleur
                Dim matcheck2 As Integer
                nompiece = pieces(k)

                matcheck2 = InStr(nompiece, "/")
                If matcheck2 <> 0 Then
                    nompiece = Strings.Left(nompiece, matcheck2 - 1)
                End If

                If listesolides(j) = "_" Then

                    listesolides(j) = nompiece

                    If swComponent.IsFixed Then
                        listecaractsolides(j).fixe = True

                    Else
                        listecaractsolides(j).fixe = False
                    End If
                    couleur = swComponent.MaterialPropertyValues
                    If couleur Is Nothing Then
                        If matcheck2 = 0 Then
                            listecaractsolides(j).r = 140
                            listecaractsolides(j).g = 140
                            listecaractsolides(j).b = 140
                        Else
                            listecaractsolides(j).r = CanalParent(swComponent, 0)
                            listecaractsolides(j).g = CanalParent(swComponent, 1)
                            listecaractsolides(j).b = CanalParent(swComponent, 2)
                        End If
                    Else
                        listecaractsolides(j).r = couleur(0) * 255
                        listecaractsolides(j).g = couleur(1) * 255
                        listecaractsolides(j).b = couleur(2) * 255
                    End If

                    indexsolide = j
                    indexmaxsolide = j
                    j = 1000
                Else

                    If listesolides(j) = nompiece Then

                        j = 1000

                    End If
                End If
            Next
            ' The first pass opens a new record typed Encastrement. axe is copied from listeaxes,
            ' the direction ProcessMateEntity last stored, or zeros if it stored none. The origin
            ' is not set here and stays at main's reset value of 0.
            If k = 1 Then
                indexctrte = indexctrte + 1
                listeddl(indexctrte).s1 = nompiece
                listeddl(indexctrte).type = TypesLiaisons.Encastrement
                listeddl(indexctrte).axe.x = listeaxes(1)
                listeddl(indexctrte).axe.y = listeaxes(2)
                listeddl(indexctrte).axe.z = listeaxes(3)
            Else
                ' The second pass completes the same record with the other component's name.
                listeddl(indexctrte).s2 = nompiece
            End If
        Next

        Return

    End Sub
    ''' <summary>
    ''' Empty form Load handler.
    ''' </summary>
    Private Sub analyseur_contraintes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
