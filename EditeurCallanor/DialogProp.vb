''' <summary>
''' A modal properties dialog: OK and Cancel set the result the caller reads, choosing a mode
''' rewrites the CAD file name in TextBox4 through a temporary decade_data_block, and a browse
''' button fills the image path.
''' </summary>
Public Class DialogProp

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ComboBoxMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMode.SelectedIndexChanged
        Dim db As New decade_data_block
        db.Reset()
        db.fichier_cao = Me.TextBox4.Text
        db.cad_mode = Convert.ToString(Me.ComboBoxMode.SelectedItem)
        ' The file name is passed through UpdateFileType with the selected mode, and whatever it
        ' produces replaces TextBox4's text.
        db.UpdateFileType()
        Me.TextBox4.Text = db.fichier_cao
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Cancelling the picker leaves the previous image path unchanged.
        If Me.OpenImageDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.TextNomImage.Text = Me.OpenImageDialog.FileName
        End If
    End Sub

End Class
