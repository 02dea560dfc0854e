Imports System.Windows.Forms

Public Class ConvertisseurTests

    Private Shared ReadOnly Module1 As Type = Type.GetType("ConsoleApplication1.Module1, CallanorModInv")

    Private Function Convertit(script As String, echelle As Double) As String
        Dim sortie = Path.Combine(Path.GetTempPath(), "callanor_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sortie)
        FixeChamp(Module1, Nothing, "fichierxml", script)
        FixeChamp(Module1, Nothing, "repdst", sortie)
        FixeChamp(Module1, Nothing, "nomdst", "")
        FixeChamp(Module1, Nothing, "Echelle", echelle)
        FixeChamp(Module1, Nothing, "ListePointsLies", Nothing)
        Repond(DialogResult.Yes, Sub() Appelle(Module1, Nothing, "Main"))
        Return sortie
    End Function

    <Fact>
    Public Sub C1_ConstruitLaMaquette()
        Dim sortie = Convertit(Path.GetFullPath("data/schema.xml"), 1.0)
        Dim haut = File.ReadAllText(Path.Combine(sortie, "SchemaCinematique.iam"))
        Assert.Contains("OCCURRENCE Bati:1", haut)
        Assert.Contains("CONSTRAINT", haut)
    End Sub

End Class
