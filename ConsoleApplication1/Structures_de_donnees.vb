''' <summary>
''' Plain value structures: coord holds three Double components, and liaison and point_lie_def reuse
''' it for every coordinate-typed field.
''' </summary>
Structure coord
	Dim x As Double
	Dim y As Double
	Dim z As Double
End Structure

Structure liaison
	Dim nom As String
	Dim type As Integer
	Dim s1 As Integer
	Dim s2 As Integer
	Dim o As coord
	Dim v1 As coord
	Dim v2 As coord
	Dim scalaire As Integer
End Structure

Structure point_lie_def
	Dim nom As String
	Dim nom_solide As String
	Dim position As coord
End Structure
