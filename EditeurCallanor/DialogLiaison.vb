''' <summary>
''' Edits one joint: the type combo picks a preview image and enables the option groups that type
''' needs, each axis combo fills a unit vector or unlocks manual entry, and a button swaps the two
''' sides. The boxes D1, D2 and the scalar are tied by D2 = D1 × scalar. The Enter handlers record
''' the last two boxes the user entered, illuminetextbox colours them, and the shared TextChanged
''' handler recomputes the third box from those two. Activation clears that history, so nothing is
''' derived until two distinct boxes have been entered. OK and Cancel only set DialogResult and
''' close, so the caller reads the controls afterwards.
''' </summary>
Public Class DialogLiaison
    ''' <summary>
    ''' Index of the box entered last: 1 is TextBoxD1, 2 is TextBoxD2, 3 is ScalaireBox, 0 is none
    ''' yet.
    ''' </summary>
    Dim dernier_edite As Integer
    ''' <summary>
    ''' Index of the box entered before dernier_edite, with the same coding; it only changes when
    ''' focus moves to a different box.
    ''' </summary>
    Dim avant_dernier As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Swaps both the visible labels and their hidden counterparts, so each displayed side stays
    ''' paired with its hidden value.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim temp As String

        temp = LabelS1.Text
        LabelS1.Text = LabelS2.Text
        LabelS2.Text = temp
        temp = s1_hidden.Text
        s1_hidden.Text = s2_hidden.Text
        s2_hidden.Text = temp

    End Sub
    Private Sub ComboAxe1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAxe1.SelectedIndexChanged
        ' Indexes 0, 1 and 2 force the X, Y or Z unit axis and lock manual entry. The chosen
        ' component becomes "1" only if it was "0", so a value such as "-1" is kept. Index 3
        ' unlocks free entry, and any other index (such as -1) changes nothing.
        Select Case ComboAxe1.SelectedIndex
            Case 0
                If Axe1XBox.Text = "0" Then Axe1XBox.Text = "1"
                Axe1YBox.Text = "0"
                Axe1ZBox.Text = "0"
                GroupVecteur1.Enabled = False
            Case 1
                If Axe1YBox.Text = "0" Then Axe1YBox.Text = "1"
                Axe1XBox.Text = "0"
                Axe1ZBox.Text = "0"
                GroupVecteur1.Enabled = False
            Case 2
                If Axe1ZBox.Text = "0" Then Axe1ZBox.Text = "1"
                Axe1XBox.Text = "0"
                Axe1YBox.Text = "0"
                GroupVecteur1.Enabled = False
            Case 3
                GroupVecteur1.Enabled = True
        End Select
    End Sub
    Private Sub ComboAxe2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAxe2.SelectedIndexChanged
        Select Case ComboAxe2.SelectedIndex
            Case 0
                If Axe2XBox.Text = "0" Then Axe2XBox.Text = "1"
                Axe2YBox.Text = "0"
                Axe2ZBox.Text = "0"
                GroupVecteur2.Enabled = False
            Case 1
                If Axe2YBox.Text = "0" Then Axe2YBox.Text = "1"
                Axe2XBox.Text = "0"
                Axe2ZBox.Text = "0"
                GroupVecteur2.Enabled = False
            Case 2
                If Axe2ZBox.Text = "0" Then Axe2ZBox.Text = "1"
                Axe2XBox.Text = "0"
                Axe2YBox.Text = "0"
                GroupVecteur2.Enabled = False
            Case 3
                GroupVecteur2.Enabled = True
        End Select
    End Sub

    Private Sub ComboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboType.SelectedIndexChanged
        Dim array_images As String() = {"encastrement_64", "pivot_64", "glissiere_64", "helicoidale_64", "pivotglissant_64", "rotuleadoigt_64", "rotule_64", "appuiplan_64", "lineairerectiligne_64", "lineaireannulaire_64", "ponctuelle_64", "tpr_64"}

        '******************** prise en charge des liaisons complexes
        Select Case ComboType.SelectedIndex
            ' Types 5, 8 and 11 enable GroupBox4, and only type 11 enables GroupBox3.
            Case 0 To 4, 6, 7, 9, 10
                GroupBox4.Enabled = False
            Case Else
                GroupBox4.Enabled = True
        End Select

        If ComboType.SelectedIndex = 11 Then
            GroupBox3.Enabled = True
        Else
            GroupBox3.Enabled = False
        End If

        '*************************************************************************************
        '--------permet de charger les images edition'edition liaison
        If ComboType.SelectedIndex >= 0 And ComboType.SelectedIndex <= 11 Then
            ' array_images is indexed by SelectedIndex, so its order must match the combo items;
            ' anything outside 0..11 shows the unknown image.
            PictureBox1.Image = My.Resources.ResourceManager.GetObject(array_images(ComboType.SelectedIndex))
        Else
            PictureBox1.Image = My.Resources.inconnue_64
        End If

    End Sub

    Private Sub illuminetextbox()
        Dim box As TextBox
        Dim array_box As TextBox()

        ' The array order must match the 1/2/3 coding of dernier_edite and avant_dernier, since
        ' the index is the code minus one.
        array_box = {TextBoxD1, TextBoxD2, ScalaireBox}

        For Each box In array_box
            box.BackColor = Color.White
        Next

        ' The box entered before the last is light green and the last is azure; 0 means there is
        ' nothing to highlight.
        If Not avant_dernier = 0 Then
            array_box(avant_dernier - 1).BackColor = Color.LightGreen
        End If
        If Not dernier_edite = 0 Then
            array_box(dernier_edite - 1).BackColor = Color.Azure
        End If
    End Sub

    Private Sub TextBoxD1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxD1.Enter
        ' Re-entering the same box keeps the older avant_dernier, so the pair of sources is not
        ' lost.
        If Not dernier_edite = 1 Then
            avant_dernier = dernier_edite
        End If
        dernier_edite = 1
        Call illuminetextbox()
    End Sub

    Private Sub TextBoxD2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxD2.Enter
        If Not dernier_edite = 2 Then
            avant_dernier = dernier_edite
        End If
        dernier_edite = 2
        Call illuminetextbox()
    End Sub

    Private Sub ScalaireBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScalaireBox.Enter
        If Not dernier_edite = 3 Then
            avant_dernier = dernier_edite
        End If
        dernier_edite = 3
        Call illuminetextbox()
    End Sub


    Private Sub TextBoxD1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxD1.TextChanged, _
    ScalaireBox.TextChanged, TextBoxD2.TextChanged
        ' Encodes the unordered pair of the last two boxes as smaller×10+larger. For example,
        ' entering D2 and then D1 gives 1×10+2 = 12, so the scalar is recomputed. If only one box
        ' has been entered, the sum is a single digit and no case applies.
        Dim somme As Integer = Math.Min(avant_dernier, dernier_edite) * 10 + Math.Max(avant_dernier, dernier_edite)
        Dim val As Single

        ' Only the box being changed is checked for a number; a non-numeric entry turns red and
        ' nothing is derived.
        If IsNumeric(sender.Text) Then
            sender.BackColor = Color.White
            Select Case somme
                Case 12 'd2/d1=rapport
                    ' A zero divisor turns that box red instead of dividing.
                    If Not S2D.StringToDouble(TextBoxD1.Text) = 0 Then
                        val = S2D.StringToDouble(TextBoxD2.Text) / S2D.StringToDouble(TextBoxD1.Text)
                        ScalaireBox.Text = val.ToString
                    Else
                        TextBoxD1.BackColor = Color.Red
                    End If
                Case 23 'd1=d2/rapport
                    If Not S2D.StringToDouble(ScalaireBox.Text) = 0 Then
                        val = S2D.StringToDouble(TextBoxD2.Text) / S2D.StringToDouble(ScalaireBox.Text)
                        TextBoxD1.Text = val.ToString
                    Else
                        ScalaireBox.BackColor = Color.Red
                    End If
                Case 13 'd2=d1*rapport
                    ' Multiplication needs no zero guard: with D1 = 2 and a scalar of 3, D2
                    ' becomes 6.
                    val = S2D.StringToDouble(TextBoxD1.Text) * S2D.StringToDouble(ScalaireBox.Text)
                    TextBoxD2.Text = val.ToString
            End Select
        Else
            sender.BackColor = Color.Red
        End If

    End Sub

    Private Sub DialogLiaison_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Clears the edit history each time the dialog is activated, so earlier pairs cannot drive
        ' a recomputation.
        avant_dernier = 0
        dernier_edite = 0
        Call Me.illuminetextbox()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Shows choixLiaison and resets its four images, six check boxes and label to their
        ' starting state each time it is opened.
        choixLiaison.Show()
        choixLiaison.I1.Image = My.Resources.vide
        choixLiaison.I2.Image = My.Resources.vide
        choixLiaison.I3.Image = My.Resources.vide
        choixLiaison.I4.Image = My.Resources.vide
        choixLiaison.CheckBox1.Checked = False
        choixLiaison.CheckBox2.Checked = False
        choixLiaison.CheckBox3.Checked = False
        choixLiaison.CheckBox4.Checked = False
        choixLiaison.CheckBox5.Checked = False
        choixLiaison.CheckBox6.Checked = False
        choixLiaison.Label1.Text = "Encastrement"
    End Sub
End Class
