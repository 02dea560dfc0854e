Public Class DialogSolide

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Under Mono a grid bound to the table keeps only the first row typed at each showing, and
    ''' throws at the next showing when closed with a cell still in edit: the grid is left
    ''' unbound, filled from the table when shown and read back into it when closed.
    ''' </summary>
    Private Sub DialogSolide_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.Rows.Clear()
        For Each ligne As DataRow In Me.DataSet1.Tables(0).Rows
            Me.DataGridView1.Rows.Add(ligne.ItemArray)
        Next
    End Sub

    Private Sub DialogSolide_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.DataGridView1.EndEdit()
        Me.DataSet1.Tables(0).Clear()
        For Each ligne As DataGridViewRow In Me.DataGridView1.Rows
            If Not ligne.IsNewRow Then Me.DataSet1.Tables(0).Rows.Add(ligne.Cells(0).Value, ligne.Cells(1).Value, ligne.Cells(2).Value, ligne.Cells(3).Value)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Cancelling the picker leaves the preview and hidden R, G, B labels unchanged. The labels
        ' start at "0" and hold each channel as text from 0 to 255.
        If Me.ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Label2.BackColor = Me.ColorDialog1.Color
            Me.Label_R.Text = Me.ColorDialog1.Color.R.ToString
            Me.Label_G.Text = Me.ColorDialog1.Color.G.ToString
            Me.Label_B.Text = Me.ColorDialog1.Color.B.ToString
        End If
    End Sub

    Private Sub DataGridView1_RowLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub
End Class
