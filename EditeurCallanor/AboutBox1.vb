''' <summary>
''' Shows a small form with two actions: its button closes the form, and its link label passes a web
''' address to the operating system to open. The load handler runs no code, so opening the form
''' performs no setup.
''' </summary>
Public NotInheritable Class AboutBox1

#Region "Assembly Attribute Accessors"

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the site in the default browser.
        System.Diagnostics.Process.Start("http://graph-editor.example/")
    End Sub
End Class
