<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogChoixCEC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonCEC1 = New System.Windows.Forms.Button
        Me.ButtonCEC2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.LabelNomCEC1 = New System.Windows.Forms.Label
        Me.LabelNomCEC2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabelCEC1 = New System.Windows.Forms.Label
        Me.LabelCEC2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonCEC1
        '
        Me.ButtonCEC1.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.ButtonCEC1.Location = New System.Drawing.Point(91, 153)
        Me.ButtonCEC1.Name = "ButtonCEC1"
        Me.ButtonCEC1.Size = New System.Drawing.Size(231, 23)
        Me.ButtonCEC1.TabIndex = 0
        Me.ButtonCEC1.Text = "CEC 1"
        '
        'ButtonCEC2
        '
        Me.ButtonCEC2.DialogResult = System.Windows.Forms.DialogResult.No
        Me.ButtonCEC2.Location = New System.Drawing.Point(91, 182)
        Me.ButtonCEC2.Name = "ButtonCEC2"
        Me.ButtonCEC2.Size = New System.Drawing.Size(231, 23)
        Me.ButtonCEC2.TabIndex = 1
        Me.ButtonCEC2.Text = "CEC 2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(74, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(303, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Attention, vous avez relié les classes d'équivalence suivantes :"
        '
        'LabelNomCEC1
        '
        Me.LabelNomCEC1.AutoSize = True
        Me.LabelNomCEC1.Location = New System.Drawing.Point(109, 53)
        Me.LabelNomCEC1.Name = "LabelNomCEC1"
        Me.LabelNomCEC1.Size = New System.Drawing.Size(39, 13)
        Me.LabelNomCEC1.TabIndex = 3
        Me.LabelNomCEC1.Text = "Label2"
        '
        'LabelNomCEC2
        '
        Me.LabelNomCEC2.AutoSize = True
        Me.LabelNomCEC2.Location = New System.Drawing.Point(109, 82)
        Me.LabelNomCEC2.Name = "LabelNomCEC2"
        Me.LabelNomCEC2.Size = New System.Drawing.Size(39, 13)
        Me.LabelNomCEC2.TabIndex = 4
        Me.LabelNomCEC2.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(388, 34)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Cette action nécessite de fusionner ces classes d'équivalence. Quelle classe d'éq" & _
            "uivalence voulez-vous conserver ?"
        Me.Label4.UseMnemonic = False
        '
        'LabelCEC1
        '
        Me.LabelCEC1.BackColor = System.Drawing.Color.White
        Me.LabelCEC1.Location = New System.Drawing.Point(75, 53)
        Me.LabelCEC1.Name = "LabelCEC1"
        Me.LabelCEC1.Size = New System.Drawing.Size(28, 16)
        Me.LabelCEC1.TabIndex = 6
        Me.LabelCEC1.Text = " "
        '
        'LabelCEC2
        '
        Me.LabelCEC2.BackColor = System.Drawing.Color.White
        Me.LabelCEC2.Location = New System.Drawing.Point(75, 82)
        Me.LabelCEC2.Name = "LabelCEC2"
        Me.LabelCEC2.Size = New System.Drawing.Size(28, 16)
        Me.LabelCEC2.TabIndex = 7
        Me.LabelCEC2.Text = " "
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Button1.Image = My.Resources.Resources.annuler16x16
        Me.Button1.Location = New System.Drawing.Point(312, 227)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Annuler"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.interro_51x71
        Me.PictureBox1.Location = New System.Drawing.Point(12, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(51, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'DialogChoixCEC
        '
        Me.AcceptButton = Me.ButtonCEC1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button1
        Me.ClientSize = New System.Drawing.Size(412, 262)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelCEC2)
        Me.Controls.Add(Me.LabelCEC1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelNomCEC2)
        Me.Controls.Add(Me.LabelNomCEC1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonCEC2)
        Me.Controls.Add(Me.ButtonCEC1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogChoixCEC"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choisir une classe d'équivalence cinématique"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCEC1 As System.Windows.Forms.Button
    Friend WithEvents ButtonCEC2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelNomCEC1 As System.Windows.Forms.Label
    Friend WithEvents LabelNomCEC2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelCEC1 As System.Windows.Forms.Label
    Friend WithEvents LabelCEC2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
