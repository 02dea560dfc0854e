''' <summary>
''' Ecran d'accueil montré par My.Application pendant le chargement de MainForm.
''' </summary>
Public NotInheritable Class SplashScreen1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(400, 250)
        Me.BackgroundImage = My.Resources.splash2
        ' Stretch scales the resource image to fill the fixed 400 by 250 client area, whatever the
        ' image's own size.
        Me.BackgroundImageLayout = ImageLayout.Stretch
        ' A transparent back colour lets the background image show through behind the title text.
        Me.Controls.Add(New Label With {.Text = My.Application.Info.Title, .AutoSize = True, .Location = New Point(20, 20), .BackColor = Color.Transparent})
    End Sub

End Class
