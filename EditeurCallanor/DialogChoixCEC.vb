Public Class DialogChoixCEC

    ''' <summary>
    ''' Choosing class 1 returns OK, overriding the designer's Yes.
    ''' </summary>
    Private Sub ButtonCEC1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCEC1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Choosing class 2 returns the designer's No: Cancel, from the close box, chooses nothing.
    ''' </summary>
    Private Sub ButtonCEC2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCEC2.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    ''' <summary>
    ''' The designer's Abort DialogResult closes the dialog.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
