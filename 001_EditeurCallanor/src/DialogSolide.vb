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
    ''' Under Mono a grid closed with a cell still in edit throws at the next showing, once
    ''' EditeSolide has cleared the table: the grid is bound anew at each closing. Setting
    ''' DataSource clears DataMember under Mono: the table's name is given back after it.
    ''' </summary>
    Private Sub DialogSolide_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.DataGridView1.DataSource = Nothing
        Me.DataGridView1.DataSource = Me.DataSet1
        Me.DataGridView1.DataMember = "TablePoints"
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
