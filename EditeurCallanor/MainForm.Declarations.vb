' Declares the designer-built controls of the main editor window together with the model state
' they act on: arrays of solids and joints with their counts, the XML document objects and
' per-modeler set tables. Win32 imports read INI values and create enhanced metafiles, while an
' off-screen bitmap and its Graphics support double-buffered drawing of the schema. Field
' initializers run first, in declaration order, before the constructor builds the controls.
' Dispose frees the component container and then the base form.
Imports System.Drawing
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Xml
Imports System.io


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
Inherits System.Windows.Forms.Form

#Region "Contrôles"
	''' <summary>
	''' Holds designer components that are not child controls; Dispose releases it only when it was
	''' created.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents TabGraphe As System.Windows.Forms.TabPage
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents CréerUnSolideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents OuvrirFichierXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OuvrirFichierXMLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents QuitterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents EnregistrerFichierXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents CréerDesLiaisonsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents SupprimerUnSolideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SupprimerUneLiaisonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents NouveauFichierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents GrapheStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AProposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TabPageSchema2D As System.Windows.Forms.TabPage
	''' <summary>
	''' One picture box per projection plane; PlanSchema below selects the plane by number (1 xz, 2
	''' xy, 3 yz).
	''' </summary>
	Friend WithEvents imagexy As System.Windows.Forms.PictureBox
	Friend WithEvents imageyz As System.Windows.Forms.PictureBox
	Friend WithEvents imagexz As System.Windows.Forms.PictureBox
	Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
	Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PlanXYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PlanYZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PlanXZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents Button5 As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents OutilsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AutomatiqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ZoomToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ZoomToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ComboSet As System.Windows.Forms.ComboBox
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents ComboModeleur As System.Windows.Forms.ComboBox
	Friend WithEvents VoirLeSchéma3DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents EnregistrerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
	Friend WithEvents RécupérerLaMaquetteOuverteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents CheckBoxEnchainer As System.Windows.Forms.CheckBox
	Friend WithEvents CheckBoxOrtho As System.Windows.Forms.CheckBox
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Label16 As System.Windows.Forms.Label
	''' <summary>
	''' X, Y and Z coordinate entry boxes, read as text, so any numeric use must parse them.
	''' </summary>
	Friend WithEvents TextBoxX As System.Windows.Forms.TextBox
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents TextBoxY As System.Windows.Forms.TextBox
	Friend WithEvents TextBoxZ As System.Windows.Forms.TextBox
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents CopierLeSchemaEMFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AutocentrageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DéplacerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Label20 As System.Windows.Forms.Label
#End Region

#Region "Declarations"
	Private fichierxml As String
	Private reptmp As String
	Private repdst As String
#End Region


#Region "fonctions"

	''' <summary>
	''' ANSI INI reader: the API writes into lpReturnedString, so the caller must pass a string
	''' already filled to at least nSize characters and cut the result to the returned count;
	''' lpDefault is copied when the key is absent.
	''' </summary>
	Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpapplicationname As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
  ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Long

	''' <summary>
	''' Creates an enhanced metafile device context; a null lpFileName gives a metafile in memory,
	''' and lpRect gives the picture bounds in hundredths of a millimetre.
	''' </summary>
	Private Declare Function CreateEnhMetaFile Lib "gdi32" Alias "CreateEnhMetaFileA" _
		(ByVal hdcRef As Long, ByVal lpFileName As String, ByRef lpRect As Rect, ByVal lpDescription As String) As Long

	''' <summary>
	''' Returns the device property selected by nIndex for the given device context handle.
	''' </summary>
	Private Declare Function GetDeviceCaps Lib "gdi32" (ByVal hDC As IntPtr, ByVal nIndex As Integer) As Integer
#End Region

#Region "Declarations"
		Dim Echelle As Double
		Dim EchUnite As Double
		''' <summary>
		''' One folder label per supported modeler, so the modeler index used elsewhere ranges 0 to
		''' 2.
		''' </summary>
		Dim SetLiaisonDir() As String = {"dossier Pièces", "dossier Pièces Inventor", "dossier Pièces Catia"}
		''' <summary>
		''' UBound of the three-element array is 2, so this gives 3; it must stay declared after
		''' SetLiaisonDir because field initializers run in order.
		''' </summary>
		Dim NombreModeleurs As Integer = UBound(SetLiaisonDir) + 1
		Dim NombreSets(NombreModeleurs) As Integer
		''' <summary>
		''' Left unsized here; it is Nothing until something ReDims it, so indexing before that
		''' throws.
		''' </summary>
		Dim NomsSets(,) As String
		Dim Doc_Prop As doc_prop_structure

		''' <summary>
		''' Nothing until a document is loaded or created; the root node field depends on it.
		''' </summary>
		Dim oXMLDoc As System.Xml.XmlDocument
		Dim oXMLRacine As System.Xml.XmlNode
		Dim vntLiaison As Object
		''' <summary>
		''' Fixed capacity of 501 slots (0 to 500); nbliaisons tracks how many are in use, and
		''' adding past the last slot throws IndexOutOfRange.
		''' </summary>
		Public Liaisons(500) As liaison
		Public nbliaisons As Integer
		''' <summary>
		''' Fixed capacity of 301 slots (0 to 300), with nbsolides as the count in use.
		''' </summary>
		Public Solides(300) As solide
		Public nbsolides As Integer
		Public ListePointsLies As Liste_points_lies_def
#End Region


#Region "Buffer double et dessin"

		''' <summary>
		''' Created during field initialization, before InitializeComponent runs, so it takes the
		''' size the Form base class has at that moment and keeps it unless replaced.
		''' </summary>
		Private BackBuffer As New Bitmap(Me.Width, Me.Height)
		''' <summary>
		''' Draws into BackBuffer, so it must be declared after it; replacing BackBuffer requires
		''' creating a new Graphics from it as well.
		''' </summary>
		Private DrawingArea As Graphics = Graphics.FromImage(BackBuffer)
		''' <summary>
		''' Not assigned here; it is Nothing until set to the on-screen surface that receives the
		''' finished back buffer.
		''' </summary>
		Private Viewable As Graphics

		'image de fond
		Private ImageDeFond As New Bitmap(1, 1)
		''' <summary>
		''' Starts False so handlers can tell when they fire during construction rather than after
		''' loading.
		''' </summary>
		Dim FormLoaded As Boolean = False

		'variables quand click dans graphe
		Public Solide_MouseDown As Integer

		'modes de slection de maj
		Public Mode As Integer

		Public ChoixSolide As Integer ' Numéro du dernier modèle 3D sélectionné

		Public SchemaMode As Integer

		'0 -> 2D
		'1 -> 3D
		Public PlanSchema As Integer

		'plan du schema 2D
		'1 -> xz
		'2 -> xy
		'3 -> yz

		Public State_visio3D As Integer

#End Region

	''' <summary>
	''' Field initializers, including the bitmap and array allocations above, have already run when
	''' InitializeComponent creates and lays out the controls.
	''' </summary>
	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' Marked so the debugger steps over this method.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' disposing is False when called from the finalizer, where managed objects must not be
		' touched; components stays Nothing if the designer created no components.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		' Always reached, so the base form releases its window handle and child controls even when
		' components is Nothing.
		MyBase.Dispose(disposing)
	End Sub

End Class
