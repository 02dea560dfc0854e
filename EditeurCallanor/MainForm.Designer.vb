Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Code généré par Windows Form Designer "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageSchema2D = New System.Windows.Forms.TabPage
        Me.TextBoxZ = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBoxY = New System.Windows.Forms.TextBox
        Me.TextBoxX = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.CheckBoxEnchainer = New System.Windows.Forms.CheckBox
        Me.CheckBoxOrtho = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.PlanXYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlanYZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlanXZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AutomatiqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.AutocentrageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DéplacerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.imagexy = New System.Windows.Forms.PictureBox
        Me.imageyz = New System.Windows.Forms.PictureBox
        Me.imagexz = New System.Windows.Forms.PictureBox
        Me.TabGraphe = New System.Windows.Forms.TabPage
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CréerUnSolideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CréerDesLiaisonsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupprimerUnSolideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupprimerUneLiaisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.ComboModeleur = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboSet = New System.Windows.Forms.ComboBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.OuvrirFichierXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OuvrirFichierXMLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.NouveauFichierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GrapheStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.EnregistrerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnregistrerFichierXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OutilsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VoirLeSchéma3DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RécupérerLaMaquetteOuverteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AProposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopierLeSchemaEMFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label20 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPageSchema2D.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        CType(Me.imagexy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imageyz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imagexz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGraphe.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Fichiers XML|*.xml|Fichiers Decade|*.dec|Tous les fichiers|*.*"
        Me.OpenFileDialog1.FilterIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageSchema2D)
        Me.TabControl1.Controls.Add(Me.TabGraphe)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 36)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(618, 448)
        Me.TabControl1.TabIndex = 12
        '
        'TabPageSchema2D
        '
        Me.TabPageSchema2D.BackColor = System.Drawing.Color.White
        Me.TabPageSchema2D.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TabPageSchema2D.Controls.Add(Me.Label20)
        Me.TabPageSchema2D.Controls.Add(Me.TextBoxZ)
        Me.TabPageSchema2D.Controls.Add(Me.Label19)
        Me.TabPageSchema2D.Controls.Add(Me.TextBoxY)
        Me.TabPageSchema2D.Controls.Add(Me.TextBoxX)
        Me.TabPageSchema2D.Controls.Add(Me.Label18)
        Me.TabPageSchema2D.Controls.Add(Me.Label16)
        Me.TabPageSchema2D.Controls.Add(Me.SplitContainer1)
        Me.TabPageSchema2D.Controls.Add(Me.MenuStrip2)
        Me.TabPageSchema2D.Controls.Add(Me.imagexy)
        Me.TabPageSchema2D.Controls.Add(Me.imageyz)
        Me.TabPageSchema2D.Controls.Add(Me.imagexz)
        Me.TabPageSchema2D.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSchema2D.Name = "TabPageSchema2D"
        Me.TabPageSchema2D.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageSchema2D.Size = New System.Drawing.Size(610, 422)
        Me.TabPageSchema2D.TabIndex = 5
        Me.TabPageSchema2D.Text = "Schéma"
        Me.TabPageSchema2D.UseVisualStyleBackColor = True
        '
        'TextBoxZ
        '
        Me.TextBoxZ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxZ.Location = New System.Drawing.Point(301, 32)
        Me.TextBoxZ.Name = "TextBoxZ"
        Me.TextBoxZ.Size = New System.Drawing.Size(90, 11)
        Me.TextBoxZ.TabIndex = 22
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(282, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(16, 12)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Z="
        '
        'TextBoxY
        '
        Me.TextBoxY.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxY.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxY.Location = New System.Drawing.Point(300, 18)
        Me.TextBoxY.Name = "TextBoxY"
        Me.TextBoxY.Size = New System.Drawing.Size(90, 11)
        Me.TextBoxY.TabIndex = 20
        '
        'TextBoxX
        '
        Me.TextBoxX.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxX.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxX.Location = New System.Drawing.Point(300, 5)
        Me.TextBoxX.Name = "TextBoxX"
        Me.TextBoxX.Size = New System.Drawing.Size(90, 11)
        Me.TextBoxX.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(283, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 12)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Y="
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(283, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 12)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "X="
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.SplitContainer1.Location = New System.Drawing.Point(434, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CheckBoxEnchainer)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CheckBoxOrtho)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.SplitContainer1.Size = New System.Drawing.Size(173, 416)
        Me.SplitContainer1.SplitterDistance = 339
        Me.SplitContainer1.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.PictureBox11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.PictureBox10)
        Me.GroupBox2.Controls.Add(Me.PictureBox9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.PictureBox8)
        Me.GroupBox2.Controls.Add(Me.PictureBox7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.PictureBox6)
        Me.GroupBox2.Controls.Add(Me.PictureBox5)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.PictureBox4)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(149, 373)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Liaisons"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 337)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 26)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = " Linéaire" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rectiligne"
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(6, 302)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox11.TabIndex = 25
        Me.PictureBox11.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(80, 275)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 26)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = " Linéaire" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "annulaire"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(77, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Ponctuelle"
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(75, 240)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 23
        Me.PictureBox10.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(81, 180)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(48, 41)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox9.TabIndex = 22
        Me.PictureBox9.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 275)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Plan"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 224)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Encastrement"
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(6, 240)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 19
        Me.PictureBox8.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(11, 180)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(48, 41)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox7.TabIndex = 18
        Me.PictureBox7.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(88, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Rotule"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Rotule à doigt"
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(81, 120)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(48, 41)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.TabIndex = 15
        Me.PictureBox6.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(11, 120)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(48, 41)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox5.TabIndex = 14
        Me.PictureBox5.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(72, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 13)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Pivot glissant"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Hélicoïdale"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(80, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Glissière"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(21, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Pivot"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(75, 69)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 3
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(6, 69)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 2
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(6, 18)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(61, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(75, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'CheckBoxEnchainer
        '
        Me.CheckBoxEnchainer.AccessibleDescription = "Enchaîner les traits"
        Me.CheckBoxEnchainer.AutoSize = True
        Me.CheckBoxEnchainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnchainer.Image = CType(resources.GetObject("CheckBoxEnchainer.Image"), System.Drawing.Image)
        Me.CheckBoxEnchainer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxEnchainer.Location = New System.Drawing.Point(92, 32)
        Me.CheckBoxEnchainer.Name = "CheckBoxEnchainer"
        Me.CheckBoxEnchainer.Size = New System.Drawing.Size(50, 26)
        Me.CheckBoxEnchainer.TabIndex = 35
        Me.CheckBoxEnchainer.Text = " "
        Me.CheckBoxEnchainer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxEnchainer.UseVisualStyleBackColor = True
        '
        'CheckBoxOrtho
        '
        Me.CheckBoxOrtho.AccessibleDescription = "Tracer horizontalement/verticalement"
        Me.CheckBoxOrtho.AutoSize = True
        Me.CheckBoxOrtho.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxOrtho.Image = CType(resources.GetObject("CheckBoxOrtho.Image"), System.Drawing.Image)
        Me.CheckBoxOrtho.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CheckBoxOrtho.Location = New System.Drawing.Point(93, 10)
        Me.CheckBoxOrtho.Name = "CheckBoxOrtho"
        Me.CheckBoxOrtho.Size = New System.Drawing.Size(50, 26)
        Me.CheckBoxOrtho.TabIndex = 34
        Me.CheckBoxOrtho.Text = " "
        Me.CheckBoxOrtho.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CheckBoxOrtho.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(11, 23)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 27)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "Tracer"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'MenuStrip2
        '
        Me.MenuStrip2.AutoSize = False
        Me.MenuStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ZoomToolStripMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip2.Size = New System.Drawing.Size(296, 24)
        Me.MenuStrip2.TabIndex = 13
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(71, 20)
        Me.ToolStripMenuItem3.Text = "Effacer"
        Me.ToolStripMenuItem3.ToolTipText = "commande de l'effacement d'une liaison"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(96, 20)
        Me.ToolStripMenuItem4.Text = "Change axe"
        Me.ToolStripMenuItem4.ToolTipText = "Permet la rotation de l'axe directeur d'une liaison"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlanXYToolStripMenuItem, Me.PlanYZToolStripMenuItem, Me.PlanXZToolStripMenuItem})
        Me.ToolStripMenuItem5.Enabled = False
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripMenuItem5.Text = "Plan"
        '
        'PlanXYToolStripMenuItem
        '
        Me.PlanXYToolStripMenuItem.Name = "PlanXYToolStripMenuItem"
        Me.PlanXYToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.PlanXYToolStripMenuItem.Text = "Plan XY"
        '
        'PlanYZToolStripMenuItem
        '
        Me.PlanYZToolStripMenuItem.Name = "PlanYZToolStripMenuItem"
        Me.PlanYZToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.PlanYZToolStripMenuItem.Text = "Plan YZ"
        '
        'PlanXZToolStripMenuItem
        '
        Me.PlanXZToolStripMenuItem.Name = "PlanXZToolStripMenuItem"
        Me.PlanXZToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.PlanXZToolStripMenuItem.Text = "Plan XZ"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutomatiqueToolStripMenuItem, Me.ZoomToolStripMenuItem1, Me.ZoomToolStripMenuItem2, Me.AutocentrageToolStripMenuItem, Me.DéplacerToolStripMenuItem})
        Me.ZoomToolStripMenuItem.Enabled = False
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.ZoomToolStripMenuItem.Text = "Vue"
        '
        'AutomatiqueToolStripMenuItem
        '
        Me.AutomatiqueToolStripMenuItem.Name = "AutomatiqueToolStripMenuItem"
        Me.AutomatiqueToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.AutomatiqueToolStripMenuItem.Text = "Zoom auto"
        '
        'ZoomToolStripMenuItem1
        '
        Me.ZoomToolStripMenuItem1.Image = My.Resources.Resources.zoom_in3
        Me.ZoomToolStripMenuItem1.Name = "ZoomToolStripMenuItem1"
        Me.ZoomToolStripMenuItem1.Size = New System.Drawing.Size(151, 22)
        Me.ZoomToolStripMenuItem1.Text = "Zoom +"
        '
        'ZoomToolStripMenuItem2
        '
        Me.ZoomToolStripMenuItem2.Image = My.Resources.Resources.zoom_out
        Me.ZoomToolStripMenuItem2.Name = "ZoomToolStripMenuItem2"
        Me.ZoomToolStripMenuItem2.Size = New System.Drawing.Size(151, 22)
        Me.ZoomToolStripMenuItem2.Text = "Zoom -"
        '
        'AutocentrageToolStripMenuItem
        '
        Me.AutocentrageToolStripMenuItem.Name = "AutocentrageToolStripMenuItem"
        Me.AutocentrageToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.AutocentrageToolStripMenuItem.Text = "Auto-centrage"
        '
        'DéplacerToolStripMenuItem
        '
        Me.DéplacerToolStripMenuItem.Image = My.Resources.Resources.pan_view1
        Me.DéplacerToolStripMenuItem.Name = "DéplacerToolStripMenuItem"
        Me.DéplacerToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.DéplacerToolStripMenuItem.Text = "Translater"
        '
        'imagexy
        '
        Me.imagexy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imagexy.Image = CType(resources.GetObject("imagexy.Image"), System.Drawing.Image)
        Me.imagexy.Location = New System.Drawing.Point(3, 30)
        Me.imagexy.Name = "imagexy"
        Me.imagexy.Size = New System.Drawing.Size(60, 64)
        Me.imagexy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imagexy.TabIndex = 14
        Me.imagexy.TabStop = False
        '
        'imageyz
        '
        Me.imageyz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imageyz.Image = CType(resources.GetObject("imageyz.Image"), System.Drawing.Image)
        Me.imageyz.Location = New System.Drawing.Point(3, 30)
        Me.imageyz.Name = "imageyz"
        Me.imageyz.Size = New System.Drawing.Size(54, 63)
        Me.imageyz.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imageyz.TabIndex = 16
        Me.imageyz.TabStop = False
        Me.imageyz.Visible = False
        '
        'imagexz
        '
        Me.imagexz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imagexz.Image = CType(resources.GetObject("imagexz.Image"), System.Drawing.Image)
        Me.imagexz.Location = New System.Drawing.Point(3, 30)
        Me.imagexz.Name = "imagexz"
        Me.imagexz.Size = New System.Drawing.Size(58, 56)
        Me.imagexz.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imagexz.TabIndex = 15
        Me.imagexz.TabStop = False
        Me.imagexz.Visible = False
        '
        'TabGraphe
        '
        Me.TabGraphe.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TabGraphe.Controls.Add(Me.ToolStrip1)
        Me.TabGraphe.Location = New System.Drawing.Point(4, 22)
        Me.TabGraphe.Name = "TabGraphe"
        Me.TabGraphe.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGraphe.Size = New System.Drawing.Size(610, 422)
        Me.TabGraphe.TabIndex = 4
        Me.TabGraphe.Text = "Graphe"
        Me.TabGraphe.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CréerUnSolideToolStripMenuItem, Me.CréerDesLiaisonsToolStripMenuItem, Me.SupprimerUnSolideToolStripMenuItem, Me.SupprimerUneLiaisonToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(187, 92)
        '
        'CréerUnSolideToolStripMenuItem
        '
        Me.CréerUnSolideToolStripMenuItem.Image = My.Resources.Resources.Nouveau_Solide
        Me.CréerUnSolideToolStripMenuItem.Name = "CréerUnSolideToolStripMenuItem"
        Me.CréerUnSolideToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CréerUnSolideToolStripMenuItem.Text = "Créer un solide"
        '
        'CréerDesLiaisonsToolStripMenuItem
        '
        Me.CréerDesLiaisonsToolStripMenuItem.Image = My.Resources.Resources.Créer_Liaison
        Me.CréerDesLiaisonsToolStripMenuItem.Name = "CréerDesLiaisonsToolStripMenuItem"
        Me.CréerDesLiaisonsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CréerDesLiaisonsToolStripMenuItem.Text = "Créer des liaisons"
        '
        'SupprimerUnSolideToolStripMenuItem
        '
        Me.SupprimerUnSolideToolStripMenuItem.Image = My.Resources.Resources.Effacer_Solide
        Me.SupprimerUnSolideToolStripMenuItem.Name = "SupprimerUnSolideToolStripMenuItem"
        Me.SupprimerUnSolideToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SupprimerUnSolideToolStripMenuItem.Text = "Supprimer un solide"
        '
        'SupprimerUneLiaisonToolStripMenuItem
        '
        Me.SupprimerUneLiaisonToolStripMenuItem.Image = My.Resources.Resources.Effacer_Liaison
        Me.SupprimerUneLiaisonToolStripMenuItem.Name = "SupprimerUneLiaisonToolStripMenuItem"
        Me.SupprimerUneLiaisonToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SupprimerUneLiaisonToolStripMenuItem.Text = "Supprimer une liaison"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(583, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(24, 416)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton1.Text = "Ouvrir un fichier"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.Resources.icone_nouveau
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton2.Text = "Nouveau fichier"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton3.Text = "Enregistrer..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(21, 6)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton4.Text = "Ajouter Solide"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = My.Resources.Resources.Effacer_Solide
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton6.Text = "Ajouter Liaison"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = My.Resources.Resources.Effacer_Liaison
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(21, 20)
        Me.ToolStripButton7.Text = "Supprimer liaison"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.TrackBar1)
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Button5)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(610, 422)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Production"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.ComboModeleur)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.ComboSet)
        Me.GroupBox5.Location = New System.Drawing.Point(40, 256)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(530, 131)
        Me.GroupBox5.TabIndex = 31
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Création du schéma sur modeleur "
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(180, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(158, 27)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Créer la maquette"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(142, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Modeleur :"
        '
        'ComboModeleur
        '
        Me.ComboModeleur.FormattingEnabled = True
        Me.ComboModeleur.Items.AddRange(New Object() {"Solidworks", "Autodesk Inventor", "Dassault Catia"})
        Me.ComboModeleur.Location = New System.Drawing.Point(208, 19)
        Me.ComboModeleur.Name = "ComboModeleur"
        Me.ComboModeleur.Size = New System.Drawing.Size(199, 21)
        Me.ComboModeleur.TabIndex = 33
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(121, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Set de liaisons :"
        '
        'ComboSet
        '
        Me.ComboSet.FormattingEnabled = True
        Me.ComboSet.Items.AddRange(New Object() {"Schématique", "Graphique", "Customisé"})
        Me.ComboSet.Location = New System.Drawing.Point(208, 56)
        Me.ComboSet.Name = "ComboSet"
        Me.ComboSet.Size = New System.Drawing.Size(199, 21)
        Me.ComboSet.TabIndex = 31
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(270, 130)
        Me.TrackBar1.Margin = New System.Windows.Forms.Padding(1)
        Me.TrackBar1.Maximum = 10000
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TrackBar1.Size = New System.Drawing.Size(243, 45)
        Me.TrackBar1.TabIndex = 28
        Me.TrackBar1.TickFrequency = 1000
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.TrackBar1.Value = 1000
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(177, 140)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(78, 20)
        Me.TextBox4.TabIndex = 27
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Facteur d'échelle des symboles :"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(18, 95)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(558, 20)
        Me.TextBox3.TabIndex = 25
        Me.TextBox3.Text = "Schema cinematique"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Nom du schéma final :"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(486, 34)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(78, 24)
        Me.Button5.TabIndex = 23
        Me.Button5.Text = "Parcourir ..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(207, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Répertoire de création du schéma (sortie) :"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(18, 37)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(462, 20)
        Me.TextBox2.TabIndex = 21
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Choisir un répertoire dans lequel sera enregistré la maquette finale"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirFichierXMLToolStripMenuItem, Me.OutilsToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(642, 24)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'OuvrirFichierXMLToolStripMenuItem
        '
        Me.OuvrirFichierXMLToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirFichierXMLToolStripMenuItem1, Me.NouveauFichierToolStripMenuItem, Me.GrapheStripMenuItem2, Me.EnregistrerToolStripMenuItem, Me.EnregistrerFichierXMLToolStripMenuItem, Me.QuitterToolStripMenuItem})
        Me.OuvrirFichierXMLToolStripMenuItem.Name = "OuvrirFichierXMLToolStripMenuItem"
        Me.OuvrirFichierXMLToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.OuvrirFichierXMLToolStripMenuItem.Text = "Fichiers"
        '
        'OuvrirFichierXMLToolStripMenuItem1
        '
        Me.OuvrirFichierXMLToolStripMenuItem1.Image = My.Resources.Resources.charger
        Me.OuvrirFichierXMLToolStripMenuItem1.Name = "OuvrirFichierXMLToolStripMenuItem1"
        Me.OuvrirFichierXMLToolStripMenuItem1.Size = New System.Drawing.Size(202, 22)
        Me.OuvrirFichierXMLToolStripMenuItem1.Text = "Ouvrir Fichier XML"
        '
        'NouveauFichierToolStripMenuItem
        '
        Me.NouveauFichierToolStripMenuItem.Image = CType(resources.GetObject("NouveauFichierToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NouveauFichierToolStripMenuItem.Name = "NouveauFichierToolStripMenuItem"
        Me.NouveauFichierToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.NouveauFichierToolStripMenuItem.Text = "Nouveau fichier"
        '
        'GrapheStripMenuItem2
        '
        Me.GrapheStripMenuItem2.Image = My.Resources.Resources.icone_prop
        Me.GrapheStripMenuItem2.Name = "GrapheStripMenuItem2"
        Me.GrapheStripMenuItem2.Size = New System.Drawing.Size(202, 22)
        Me.GrapheStripMenuItem2.Text = "Propriétés du document"
        '
        'EnregistrerToolStripMenuItem
        '
        Me.EnregistrerToolStripMenuItem.Name = "EnregistrerToolStripMenuItem"
        Me.EnregistrerToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.EnregistrerToolStripMenuItem.Text = "Enregistrer"
        '
        'EnregistrerFichierXMLToolStripMenuItem
        '
        Me.EnregistrerFichierXMLToolStripMenuItem.Image = My.Resources.Resources.sauver
        Me.EnregistrerFichierXMLToolStripMenuItem.Name = "EnregistrerFichierXMLToolStripMenuItem"
        Me.EnregistrerFichierXMLToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.EnregistrerFichierXMLToolStripMenuItem.Text = "Enregistrer sous..."
        '
        'QuitterToolStripMenuItem
        '
        Me.QuitterToolStripMenuItem.Image = My.Resources.Resources.Quitter16x16
        Me.QuitterToolStripMenuItem.Name = "QuitterToolStripMenuItem"
        Me.QuitterToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.QuitterToolStripMenuItem.Text = "Quitter"
        '
        'OutilsToolStripMenuItem
        '
        Me.OutilsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.VoirLeSchéma3DToolStripMenuItem, Me.RécupérerLaMaquetteOuverteToolStripMenuItem})
        Me.OutilsToolStripMenuItem.Name = "OutilsToolStripMenuItem"
        Me.OutilsToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.OutilsToolStripMenuItem.Text = "Outils"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Image = My.Resources.Resources.tool_a
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'VoirLeSchéma3DToolStripMenuItem
        '
        Me.VoirLeSchéma3DToolStripMenuItem.Image = My.Resources.Resources.cube_red
        Me.VoirLeSchéma3DToolStripMenuItem.Name = "VoirLeSchéma3DToolStripMenuItem"
        Me.VoirLeSchéma3DToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.VoirLeSchéma3DToolStripMenuItem.Text = "Voir le schéma 3D"
        '
        'RécupérerLaMaquetteOuverteToolStripMenuItem
        '
        Me.RécupérerLaMaquetteOuverteToolStripMenuItem.Name = "RécupérerLaMaquetteOuverteToolStripMenuItem"
        Me.RécupérerLaMaquetteOuverteToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.RécupérerLaMaquetteOuverteToolStripMenuItem.Text = "Récupérer la maquette ouverte"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AideToolStripMenuItem, Me.AProposToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'AideToolStripMenuItem
        '
        Me.AideToolStripMenuItem.Image = CType(resources.GetObject("AideToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AideToolStripMenuItem.Name = "AideToolStripMenuItem"
        Me.AideToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.AideToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.AideToolStripMenuItem.Text = "Aide"
        '
        'AProposToolStripMenuItem
        '
        Me.AProposToolStripMenuItem.Name = "AProposToolStripMenuItem"
        Me.AProposToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.AProposToolStripMenuItem.Text = "A propos..."
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "xml"
        Me.SaveFileDialog1.Filter = "Fichier XML|*.xml|Fichier Decade|*.dec|Tous les fichiers|*.*"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 487)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(642, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(40, 17)
        Me.ToolStripStatusLabel1.Text = "Inactif"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(47, 17)
        Me.ToolStripStatusLabel2.Text = "Plan XY"
        Me.ToolStripStatusLabel2.ToolTipText = "Plan de projection du schéma en cours"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopierLeSchemaEMFToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(198, 26)
        '
        'CopierLeSchemaEMFToolStripMenuItem
        '
        Me.CopierLeSchemaEMFToolStripMenuItem.Name = "CopierLeSchemaEMFToolStripMenuItem"
        Me.CopierLeSchemaEMFToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CopierLeSchemaEMFToolStripMenuItem.Text = "Copier le schema (EMF)"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(78, 170)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(295, 13)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Fonction bloquée après une édition du graphe (fonction beta)"
        Me.Label20.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 509)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(314, 336)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Callanor : Graphe de structure"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageSchema2D.ResumeLayout(False)
        Me.TabPageSchema2D.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        CType(Me.imagexy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imageyz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imagexz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGraphe.ResumeLayout(False)
        Me.TabGraphe.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
