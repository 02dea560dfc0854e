''' <summary>
''' Turns six checkboxes into a kinematic joint name and up to four animated images. Three of the
''' boxes are translation freedoms and three are rotation freedoms. Each box's CheckedChanged
''' handler calls MAJLi, which rebuilds the translation and rotation flag arrays from the current
''' box states and blanks the images of I1 to I4. It then tests joint patterns in a fixed order, and
''' the first exact match sets Label1.Text and the images and exits. The flag arrays are the only
''' state the methods share, and every call rewrites them completely, so the order in which boxes
''' are ticked never affects the result. Of the 64 possible combinations, 29 get a joint name; the
''' rest fall through to a generic message with all images blank.
''' </summary>
Public Class choixLiaison

    ''' <summary>
    ''' Declared with upper bound 3, so indices 0 to 3 exist, but only 1 to 3 are used. They are 0/1
    ''' flags for the x, y and z translations, matching the 'tx', 'ty', 'tz' notes in MAJLi.
    ''' </summary>
    Dim translation(3) As Integer
    ''' <summary>
    ''' Same layout as translation: indices 1 to 3 hold 0/1 flags for rotation about x, y and z, and
    ''' index 0 stays at its default of 0.
    ''' </summary>
    Dim rotation(3) As Integer
    ''' <summary>
    ''' All six CheckedChanged handlers do the same single thing, so adding a seventh freedom box
    ''' would need its own handler calling MAJLi as well as new tests in MAJLi.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        MAJLi()
    End Sub
    ''' <summary>
    ''' Recomputes the whole display from scratch on every call instead of updating incrementally.
    ''' Each pattern test compares all six flags for exact equality, so a joint is recognised only
    ''' when every box matches, not when it is merely a subset. The first pattern that matches wins,
    ''' which makes the order of the blocks matter only if two blocks ever test the same
    ''' combination.
    ''' </summary>
    Sub MAJLi()
        ' The checkbox-to-flag mapping does not follow the checkbox numbering: CheckBox1,
        ' CheckBox4 and CheckBox6 feed translation x, y, z, while CheckBox2, CheckBox3 and
        ' CheckBox5 feed rotation x, y, z. Moving a box on the form without updating this mapping
        ' would make the labels name the wrong axis.
        If CheckBox1.Checked = True Then
            translation(1) = 1
        Else
            translation(1) = 0
        End If
        If CheckBox4.Checked = True Then
            translation(2) = 1
        Else
            translation(2) = 0
        End If
        If CheckBox6.Checked = True Then
            translation(3) = 1
        Else
            translation(3) = 0
        End If
        If CheckBox2.Checked = True Then
            rotation(1) = 1
        Else
            rotation(1) = 0
        End If
        If CheckBox3.Checked = True Then
            rotation(2) = 1
        Else
            rotation(2) = 0
        End If
        If CheckBox5.Checked = True Then
            rotation(3) = 1
        Else
            rotation(3) = 0
        End If
        ' Blanking all four images before any test means any branch that sets only Label1.Text,
        ' including the final fallback, leaves no stale animation from a previous combination.
        I1.Image = My.Resources.vide
        I2.Image = My.Resources.vide
        I3.Image = My.Resources.vide
        I4.Image = My.Resources.vide
        ' No freedom at all: six unticked boxes give translation and rotation all zero, which is
        ' named "Encastrement" with every image left blank.
        If rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 0 Then
            If translation(1) = 0 And translation(2) = 0 And translation(3) = 0 Then
                'aucun
                Label1.Text = "Encastrement"
                I1.Image = My.Resources.vide
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' Exactly one translation and no rotation gives a slide along that axis. For example,
        ' ticking only CheckBox4 sets translation to 0,1,0, which reaches the second branch and
        ' shows "Glissière d'axe y". All three axes share the same single animation in I1.
        If rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 0 Then
            If translation(1) = 1 And translation(2) = 0 And translation(3) = 0 Then
                'tx
                Label1.Text = "Glissière d'axe x"
                I1.Image = My.Resources.animee_glissiere
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf translation(1) = 0 And translation(2) = 1 And translation(3) = 0 Then
                'Ty
                Label1.Text = "Glissière d'axe y"
                I1.Image = My.Resources.animee_glissiere
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf translation(1) = 0 And translation(2) = 0 And translation(3) = 1 Then
                'tz
                Label1.Text = "Glissière d'axe z"
                I1.Image = My.Resources.animee_glissiere
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' Mirror of the slide block: exactly one rotation and no translation gives a pivot about
        ' that axis, again with one shared animation in I1 whatever the axis.
        If translation(1) = 0 And translation(2) = 0 And translation(3) = 0 Then
            If rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 0 Then
                'rx
                Label1.Text = "Pivot d'axe x"
                I1.Image = My.Resources.animee_Pivot
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 0 Then
                'ry
                Label1.Text = "Pivot d'axe y"
                I1.Image = My.Resources.animee_Pivot
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 1 Then
                'rz
                Label1.Text = "Pivot d'axe z"
                I1.Image = My.Resources.animee_Pivot
                I2.Image = My.Resources.vide
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' All three rotations with no translation gives the ball joint, the only rotation-only
        ' case that fills three image slots.
        If translation(1) = 0 And translation(2) = 0 And translation(3) = 0 Then
            If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 1 Then
                'rotule
                Label1.Text = "Rotule"
                I1.Image = My.Resources.animee_rotule_R1
                I2.Image = My.Resources.animee_rotule_R2
                I3.Image = My.Resources.animee_rotule_R3
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' Any two rotations with no translation give the finger ball joint. All three axis pairs
        ' produce the same label and the same two images, so the display does not indicate which
        ' rotation is locked.
        If translation(1) = 0 And translation(2) = 0 And translation(3) = 0 Then
            If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 0 Then
                'rotule à doigt
                Label1.Text = "Rotule à doigt"
                I1.Image = My.Resources.animee_rotule_doigt_Rx
                I2.Image = My.Resources.animee_rotule_doigt_Ry
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 1 Then
                'rotule à doigt
                Label1.Text = "Rotule à doigt"
                I1.Image = My.Resources.animee_rotule_doigt_Rx
                I2.Image = My.Resources.animee_rotule_doigt_Ry
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 1 Then
                'rotule à doigt
                Label1.Text = "Rotule à doigt"
                I1.Image = My.Resources.animee_rotule_doigt_Rx
                I2.Image = My.Resources.animee_rotule_doigt_Ry
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' Plane contact needs translations along two axes and rotation about the third, which
        ' names the normal. Here tx, ty, rz gives normal z. The three orientation blocks that
        ' follow all reuse the same three images, so only Label1.Text tells them apart.
        If translation(1) = 1 And translation(2) = 1 And translation(3) = 0 Then
            If rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 1 Then
                'tx, ty, rz
                Label1.Text = "Appui plan de normale z"
                I1.Image = My.Resources.animee_plan_Rz
                I2.Image = My.Resources.animee_plan_Tx
                I3.Image = My.Resources.animee_plan_Ty
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        If translation(1) = 0 And translation(2) = 1 And translation(3) = 1 Then
            If rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 0 Then
                'ty, tz, rx
                Label1.Text = "Appui plan de normale x"
                I1.Image = My.Resources.animee_plan_Rz
                I2.Image = My.Resources.animee_plan_Tx
                I3.Image = My.Resources.animee_plan_Ty
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        If translation(1) = 1 And translation(2) = 0 And translation(3) = 1 Then
            If rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 0 Then
                'tx, tz, ry
                Label1.Text = "Appui plan de normale y"
                I1.Image = My.Resources.animee_plan_Rz
                I2.Image = My.Resources.animee_plan_Tx
                I3.Image = My.Resources.animee_plan_Ty
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' Translation and rotation on the same single axis is labelled as either helical or
        ' sliding pivot, because the flags cannot distinguish the two. Unlike the other joints,
        ' this one leaves I3 blank and puts the translation animation in I4.
        If translation(1) = 1 And translation(2) = 0 And translation(3) = 0 Then
            If rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 0 Then
                'helicoidale d'axe x
                Label1.Text = "Hélicoïdale ou pivot glissant d'axe x"
                I1.Image = My.Resources.animee_pivot_glissant_R1
                I2.Image = My.Resources.animee_helicoidale_rotation
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.animee_helicoidale_translation
                Exit Sub
            End If
        End If
        If translation(1) = 0 And translation(2) = 1 And translation(3) = 0 Then
            If rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 0 Then
                'helicoidale d'axe y
                Label1.Text = "Hélicoïdale ou pivot glissant d'axe y"
                I1.Image = My.Resources.animee_pivot_glissant_R1
                I2.Image = My.Resources.animee_helicoidale_rotation
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.animee_helicoidale_translation
                Exit Sub
            End If
        End If
        If translation(1) = 0 And translation(2) = 0 And translation(3) = 1 Then
            If rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 1 Then
                'helicoidale d'axe z
                Label1.Text = "Hélicoïdale ou pivot glissant d'axe z"
                I1.Image = My.Resources.animee_pivot_glissant_R1
                I2.Image = My.Resources.animee_helicoidale_rotation
                I3.Image = My.Resources.vide
                I4.Image = My.Resources.animee_helicoidale_translation
                Exit Sub
            End If
        End If
        ' All three rotations plus exactly one translation gives the annular linear joint along
        ' the translated axis. For example, rotation 1,1,1 with translation 0,0,1 gives "Linéaire
        ' annulaire d'axe z".
        If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 1 Then
            If translation(1) = 1 And translation(2) = 0 And translation(3) = 0 Then
                'lineaire annulaire : rx,ry,rz,tx
                Label1.Text = "Linéaire annulaire d'axe x"
                I1.Image = My.Resources.animee_lineaire_annulaire_R1
                I2.Image = My.Resources.animee_lineaire_annulaire_R2
                I3.Image = My.Resources.animee_lineaire_annulaire_T1
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf translation(1) = 0 And translation(2) = 1 And translation(3) = 0 Then
                'lineaire annulaire : rx,ry,rz,ty
                Label1.Text = "Linéaire annulaire d'axe y"
                I1.Image = My.Resources.animee_lineaire_annulaire_R1
                I2.Image = My.Resources.animee_lineaire_annulaire_R2
                I3.Image = My.Resources.animee_lineaire_annulaire_T1
                I4.Image = My.Resources.vide
                Exit Sub
            ElseIf translation(1) = 0 And translation(2) = 0 And translation(3) = 1 Then
                'lineaire annulaire : rx,ry,rz,tz
                Label1.Text = "Linéaire annulaire d'axe z"
                I1.Image = My.Resources.animee_lineaire_annulaire_R1
                I2.Image = My.Resources.animee_lineaire_annulaire_R2
                I3.Image = My.Resources.animee_lineaire_annulaire_T1
                I4.Image = My.Resources.vide
                Exit Sub
            End If
        End If
        ' All three rotations plus two translations gives the point contact, whose normal is the
        ' axis without translation. For example, translation 1,0,1 leaves y locked, so the label
        ' is "Ponctuelle de normale y". This is the only joint family that fills all four image
        ' slots with specific images.
        If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 1 Then
            If translation(1) = 1 And translation(2) = 0 And translation(3) = 1 Then
                'ponctuelle : rx,ry,rz,tx,tz
                Label1.Text = "Ponctuelle de normale y"
                I1.Image = My.Resources.animee_ponctuelle_Rx
                I2.Image = My.Resources.animee_ponctuelle_Ry
                I3.Image = My.Resources.animee_ponctuelle_Tx
                I4.Image = My.Resources.animee_ponctuelle_Ty
                Exit Sub
            ElseIf translation(1) = 0 And translation(2) = 1 And translation(3) = 1 Then
                'ponctuelle : rx,ry,rz,ty,tz
                Label1.Text = "Ponctuelle de normale x"
                I1.Image = My.Resources.animee_ponctuelle_Rx
                I2.Image = My.Resources.animee_ponctuelle_Ry
                I3.Image = My.Resources.animee_ponctuelle_Tx
                I4.Image = My.Resources.animee_ponctuelle_Ty
                Exit Sub
            ElseIf translation(1) = 1 And translation(2) = 1 And translation(3) = 0 Then
                'ponctuelle : rx,ry,rz,tx,ty
                Label1.Text = "Ponctuelle de normale z"
                I1.Image = My.Resources.animee_ponctuelle_Rx
                I2.Image = My.Resources.animee_ponctuelle_Ry
                I3.Image = My.Resources.animee_ponctuelle_Tx
                I4.Image = My.Resources.animee_ponctuelle_Ty
                Exit Sub
            End If
        End If
        ' The six straight-line contact blocks share one rule. Translation is off only along the
        ' normal axis. Rotation is on about the normal and about the orientation axis, and off
        ' about the remaining axis. Here rotations x,y with translations y,z give normal x and
        ' orientation y; swapping the rotations to x,z gives orientation z in the next block.
        If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 0 Then
            If translation(1) = 0 And translation(2) = 1 And translation(3) = 1 Then
                'lineaire rectiligne : rx,ry,ty,tz
                Label1.Text = "Linéaire rectiligne de normale x et d'orientation y"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        If rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 1 Then
            If translation(1) = 0 And translation(2) = 1 And translation(3) = 1 Then
                'lineaire rectiligne : rx,rz,ty,tz
                Label1.Text = "Linéaire rectiligne de normale x et d'orientation z"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        ' Normal y: translations x and z are on. Rotation about y is the normal rotation, and
        ' whichever of x or z also rotates sets the orientation. The rotation-about-x case is this
        ' block, and the rotation-about-z case is the block after it.
        If rotation(1) = 1 And rotation(2) = 1 And rotation(3) = 0 Then
            If translation(1) = 1 And translation(2) = 0 And translation(3) = 1 Then
                'lineaire rectiligne : rx,ry,tx,tz
                Label1.Text = "Linéaire rectiligne de normale y et d'orientation x"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        If rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 1 Then
            If translation(1) = 1 And translation(2) = 0 And translation(3) = 1 Then
                'lineaire rectiligne : ry,rz,tx,tz
                Label1.Text = "Linéaire rectiligne de normale y et d'orientation z"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        ' Normal z: translations x and y are on. Rotations about z plus x give orientation x, and
        ' rotations about z plus y (next block) give orientation y.
        If rotation(1) = 1 And rotation(2) = 0 And rotation(3) = 1 Then
            If translation(1) = 1 And translation(2) = 1 And translation(3) = 0 Then
                'lineaire rectiligne : rx,rz,tx,ty
                Label1.Text = "Linéaire rectiligne de normale z et d'orientation x"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        If rotation(1) = 0 And rotation(2) = 1 And rotation(3) = 1 Then
            If translation(1) = 1 And translation(2) = 1 And translation(3) = 0 Then
                'lineaire rectiligne : ry,rz,tx,ty
                Label1.Text = "Linéaire rectiligne de normale z et d'orientation y"
                I1.Image = My.Resources.animee_lineaire_rectiligne_R1
                I2.Image = My.Resources.animee_lineaire_rectiligne_R2
                I3.Image = My.Resources.animee_lineaire_rectiligne_T1
                I4.Image = My.Resources.animee_lineaire_rectiligne_T2
                Exit Sub
            End If
        End If
        ' Same all-zero test and label as the first block. It assigns only the label, so the
        ' images keep the blank set at the top of the method.
        If rotation(1) = 0 And rotation(2) = 0 And rotation(3) = 0 Then
            If translation(1) = 0 And translation(2) = 0 And translation(3) = 0 Then
                'aucun elt
                Label1.Text = "Encastrement"
                Exit Sub
            End If
        End If
        ' Reached by any combination not matched above, for instance all six boxes ticked, or two
        ' translations with no rotation. The four images are already blank from the reset at the
        ' start, so only the text changes.
        Label1.Text = "Ce n'est pas une liaison simple."

    End Sub


    ''' <summary>
    ''' Like the other CheckedChanged handlers, this ignores sender and e and simply rebuilds the
    ''' full state from every box. Setting Checked from code also raises this event and so refreshes
    ''' the display.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        MAJLi()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        MAJLi()
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        MAJLi()
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        MAJLi()
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        MAJLi()
    End Sub

    ''' <summary>
    ''' No Handles clause is attached, so nothing in this class wires this method to an event.
    ''' </summary>
    Private Sub LR1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' MAJLi is not called here, so Label1 and the four images keep whatever the form starts with
    ''' until the first checkbox change.
    ''' </summary>
    Private Sub choixLiaison_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
