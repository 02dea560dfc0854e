' Options dialog whose OK and Cancel buttons set DialogResult before closing, so the caller can
' tell which was pressed, and whose checked list box lets at most one item be checked at a time.
Partial Public Class DialogOptions

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        AddHandler CheckedListBox1.ItemCheck, AddressOf CheckedListBox1_ItemCheck
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        ' Les deux modes de compatibilité s'excluent : cocher l'un décoche l'autre.
        If e.NewValue = CheckState.Checked Then
            ' SetItemChecked raises ItemCheck again for each item, but with NewValue Unchecked, so
            ' the loop never recurses.
            For i = 0 To CheckedListBox1.Items.Count - 1
                If i <> e.Index Then CheckedListBox1.SetItemChecked(i, False)
            Next
        End If
    End Sub

End Class
