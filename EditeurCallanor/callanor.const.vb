' Declares the shared enumerations and value structures: joint types with fixed numeric codes, a
' 3D coordinate, image layout modes, software options, and records linking points to solids or
' joints.
Option Explicit On
Public Enum TypesLiaisons
    Encastrement = 0
    Pivot = 1
    Glissière = 2
    Hélicoïdale = 3
    PivotGlissant = 4
    RotuleADoigt = 5
    Rotule = 6
    AppuiPlan = 7
    LinéaireRectiligne = 8
    LinéaireAnnulaire = 9
    Ponctuelle = 10
    TPR = 11
    ''' <summary>
    ''' 99 sits apart from the 0 to 11 run, so new types can take 12 onward without clashing.
    ''' </summary>
    Inconnue = 99
End Enum

Public Structure coord
    Dim x As Double
    Dim y As Double
    Dim z As Double
End Structure

Friend Enum imagelayouts
    none
    center
    topleft
    stretch
    tile
    zoom
End Enum

Public Structure options_logiciel
    Dim zoom_auto As Boolean
    Dim compatibilitedw As Boolean
End Structure

Public Structure point_lie_def
    ''' <summary>
    ''' Both names share the trailing As String, so each is a String.
    ''' </summary>
    Dim nom, nom_solide As String
    Dim position As coord
End Structure

Public Structure pointsolide_def
    Dim point As coord ' Coordonnée du point d'application de la liaison
    Dim indexliaison As Integer
    Dim indexpacc As Integer
End Structure
