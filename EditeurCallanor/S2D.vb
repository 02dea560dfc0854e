''' <summary>
''' Turns text into a Double, reading a comma as the decimal point; empty text gives 0.
''' </summary>
Public Class S2D
    Public Shared Function StringToDouble(ByVal chaine As String) As Double
        If chaine = "" Then
            Return 0
        Else
            chaine = chaine.Replace(",", ".")
            Return Val(chaine)
        End If
    End Function
End Class
