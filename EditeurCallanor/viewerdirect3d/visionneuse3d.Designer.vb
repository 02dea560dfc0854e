Namespace viewerdirect3d
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class visionneuse
        Inherits System.Windows.Forms.Form

        Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(visionneuse))
            Me.SuspendLayout()
            '
            'visionneuse
            '
            Me.ClientSize = New System.Drawing.Size(284, 264)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "visionneuse"
            Me.ResumeLayout(False)

        End Sub
    End Class
End Namespace
