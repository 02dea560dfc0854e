Imports System.Drawing
Imports System.Math
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Ongl2D As Boolean
    Dim isDrag As Boolean = False
    Dim DragFromX As Integer
    Dim DragFromY As Integer


    Dim gauche As Single
    Dim haut As Single
    Dim gauche1 As Single
    Dim haut1 As Single
   
    Dim dessin As Boolean
    Dim GX As Boolean 'guidage en X
    Dim PX As Boolean 'pivot en X
    Dim HX As Boolean 'hélice en X
    Dim PGX As Boolean 'pivotglissant en X
    Dim RDX As Boolean 'rotule en X
    Dim RX As Boolean 'ressort en X
    Dim EX As Boolean 'etau en X
    Dim PLX As Boolean 'appuiplan
    Dim POX As Boolean 'appuiponctuel
    Dim LAX As Boolean 'linéairerectiligne
    Dim LRXY As Boolean 'ligneroulement
    ''' <summary>
    ''' Declared with upper bound 500, so it holds 501 entries, indices 0 to 500.
    ''' </summary>
    Dim listeliaisons(500) As String
    Dim nouvelleliaison As liaison
    Dim type1 As String
    Dim ox, oy, oz As Single 'sauvegarde de la position initiale de l'objet au clic de la souris
    Dim v1x, v1y, v1z As Single 'sauvegarde du vecteur 1 de l'objet au clic de la souris
    Dim surliaison As Single 'pour la variation de la valeur de la cote de liaison au clic sur la liaison
    Dim aimgeatracer As String 'sauvegarde le nom de l'image à dessinée (ex : X.jpg)
    Dim rota As Boolean 'variable logique utilisée pour le choix d'application de la rotation en fonction du type de la liaison
    Dim axeimage As String 'sauvegarde le nom de l'image axe (ex : axeX.jpg)
    Dim axe2image As String 'sauvegarde le nom de l'image axe 2 (ex : axe2X.jpg)
    ''' <summary>
    ''' Starts at 1, the unzoomed scale, so a schema drawn before any zoom keeps its stored
    ''' dimensions.
    ''' </summary>
    Dim EchSchema2D As Single = 1 'sauvegarde l'échelle du schéma en cours ( varie si zoom)
    Dim OxSchema, OySchema As Single 'sauvegarde le décalage de l'origine used pour le réglage de la position de la maquette sur le schéma en cours
    Dim SolideTrace As Integer 'numéro du solide en cours de déplacement
    Dim SolideTraceTemp As Integer 'numéro du solide momentanément centré avant le drag
    Dim boolTrace As Boolean 'indique si un solide est en cours d'affichage
    Dim xreticule, yreticule As Integer
    Dim x1trace, y1trace, x2trace, y2trace As Integer 'sauvegarde des deux points cliqués par l'utilisateur
    ''' <summary>
    ''' The first and second points of a clicked pair. Both are needed before a vector can be
    ''' traced.
    ''' </summary>
    Public info_psol1, info_psol2 As InfoReticule_def 'sauvegarde les coordonnées des solides sélectionnés
    Private Options As options_logiciel

End Class
