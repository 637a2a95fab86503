<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PB_Bing = New System.Windows.Forms.PictureBox()
        Me.VS_Bing = New System.Windows.Forms.VScrollBar()
        Me.PB_Wallpaper = New System.Windows.Forms.PictureBox()
        Me.VS_Wallpaper = New System.Windows.Forms.VScrollBar()
        Me.Lbl_Fichier = New System.Windows.Forms.Label()
        Me.Btn_Choisir = New System.Windows.Forms.Button()
        Me.CB_Wallpaper = New System.Windows.Forms.CheckBox()
        Me.CB_Random = New System.Windows.Forms.CheckBox()
        Me.CB_Random_wallpaper = New System.Windows.Forms.CheckBox()
        Me.CB_Wallpaper_fix = New System.Windows.Forms.CheckBox()
        Me.CB_Center = New System.Windows.Forms.CheckBox()
        Me.CB_AutoStart = New System.Windows.Forms.CheckBox()
        Me.CB_Rotate = New System.Windows.Forms.CheckBox()
        Me.CB_NB = New System.Windows.Forms.CheckBox()
        Me.CB_OP = New System.Windows.Forms.CheckBox()
        Me.CB_NE = New System.Windows.Forms.CheckBox()
        Me.Lbl_Taille = New System.Windows.Forms.Label()
        Me.NUD_Taille = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_Bordure = New System.Windows.Forms.Label()
        Me.CB_Couleur = New System.Windows.Forms.ComboBox()
        Me.NUD_Bordure = New System.Windows.Forms.NumericUpDown()
        Me.Lbl_Rep_Bing = New System.Windows.Forms.Label()
        Me.txt_Rep_Bing = New System.Windows.Forms.TextBox()
        Me.Lbl_Rep_Wallpapers = New System.Windows.Forms.Label()
        Me.txt_Rep_Wallpapers = New System.Windows.Forms.TextBox()
        Me.Btn_Defaut = New System.Windows.Forms.Button()
        Me.txt_Bing = New System.Windows.Forms.TextBox()
        Me.Btn_Bing = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSL_Timer = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.PB_Bing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Wallpaper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Taille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Bordure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PB_Bing
        '
        Me.PB_Bing.Location = New System.Drawing.Point(12, 12)
        Me.PB_Bing.Name = "PB_Bing"
        Me.PB_Bing.Size = New System.Drawing.Size(240, 135)
        Me.PB_Bing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Bing.TabStop = False
        Me.PB_Bing.TabIndex = 0
        '
        'VS_Bing
        '
        Me.VS_Bing.LargeChange = 1
        Me.VS_Bing.Location = New System.Drawing.Point(255, 12)
        Me.VS_Bing.Name = "VS_Bing"
        Me.VS_Bing.Maximum = 0
        Me.VS_Bing.Size = New System.Drawing.Size(17, 135)
        Me.VS_Bing.TabIndex = 1
        '
        'PB_Wallpaper
        '
        Me.PB_Wallpaper.Location = New System.Drawing.Point(290, 12)
        Me.PB_Wallpaper.Name = "PB_Wallpaper"
        Me.PB_Wallpaper.Size = New System.Drawing.Size(240, 135)
        Me.PB_Wallpaper.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Wallpaper.TabStop = False
        Me.PB_Wallpaper.TabIndex = 2
        '
        'VS_Wallpaper
        '
        Me.VS_Wallpaper.LargeChange = 1
        Me.VS_Wallpaper.Location = New System.Drawing.Point(533, 12)
        Me.VS_Wallpaper.Name = "VS_Wallpaper"
        Me.VS_Wallpaper.Maximum = 0
        Me.VS_Wallpaper.Size = New System.Drawing.Size(17, 135)
        Me.VS_Wallpaper.TabIndex = 3
        '
        'Lbl_Fichier
        '
        Me.Lbl_Fichier.AutoEllipsis = True
        Me.Lbl_Fichier.Location = New System.Drawing.Point(12, 152)
        Me.Lbl_Fichier.Name = "Lbl_Fichier"
        Me.Lbl_Fichier.Size = New System.Drawing.Size(260, 16)
        Me.Lbl_Fichier.TabIndex = 4
        '
        'Btn_Choisir
        '
        Me.Btn_Choisir.Location = New System.Drawing.Point(12, 170)
        Me.Btn_Choisir.Name = "Btn_Choisir"
        Me.Btn_Choisir.Size = New System.Drawing.Size(260, 23)
        Me.Btn_Choisir.TabIndex = 5
        '
        'CB_Wallpaper
        '
        Me.CB_Wallpaper.AutoSize = True
        Me.CB_Wallpaper.Location = New System.Drawing.Point(12, 205)
        Me.CB_Wallpaper.Name = "CB_Wallpaper"
        Me.CB_Wallpaper.Tag = "b_Wallpaper"
        Me.CB_Wallpaper.TabIndex = 6
        '
        'CB_Random
        '
        Me.CB_Random.AutoSize = True
        Me.CB_Random.Location = New System.Drawing.Point(12, 228)
        Me.CB_Random.Name = "CB_Random"
        Me.CB_Random.Tag = "b_Random"
        Me.CB_Random.TabIndex = 7
        '
        'CB_Random_wallpaper
        '
        Me.CB_Random_wallpaper.AutoSize = True
        Me.CB_Random_wallpaper.Location = New System.Drawing.Point(12, 251)
        Me.CB_Random_wallpaper.Name = "CB_Random_wallpaper"
        Me.CB_Random_wallpaper.Tag = "b_Random_wallpaper"
        Me.CB_Random_wallpaper.TabIndex = 8
        '
        'CB_Wallpaper_fix
        '
        Me.CB_Wallpaper_fix.AutoSize = True
        Me.CB_Wallpaper_fix.Location = New System.Drawing.Point(12, 274)
        Me.CB_Wallpaper_fix.Name = "CB_Wallpaper_fix"
        Me.CB_Wallpaper_fix.Tag = "b_Wallpaper_fix"
        Me.CB_Wallpaper_fix.TabIndex = 9
        '
        'CB_Center
        '
        Me.CB_Center.AutoSize = True
        Me.CB_Center.Location = New System.Drawing.Point(12, 297)
        Me.CB_Center.Name = "CB_Center"
        Me.CB_Center.Tag = "b_Center_Position"
        Me.CB_Center.TabIndex = 10
        '
        'CB_AutoStart
        '
        Me.CB_AutoStart.AutoSize = True
        Me.CB_AutoStart.Location = New System.Drawing.Point(12, 320)
        Me.CB_AutoStart.Name = "CB_AutoStart"
        Me.CB_AutoStart.Tag = "b_AutoStart"
        Me.CB_AutoStart.TabIndex = 11
        '
        'CB_Rotate
        '
        Me.CB_Rotate.AutoSize = True
        Me.CB_Rotate.Location = New System.Drawing.Point(290, 205)
        Me.CB_Rotate.Name = "CB_Rotate"
        Me.CB_Rotate.Tag = "b_rotate_bing"
        Me.CB_Rotate.TabIndex = 12
        '
        'CB_NB
        '
        Me.CB_NB.AutoSize = True
        Me.CB_NB.Location = New System.Drawing.Point(290, 228)
        Me.CB_NB.Name = "CB_NB"
        Me.CB_NB.Tag = "b_Filtre_NB_wallpaper"
        Me.CB_NB.TabIndex = 13
        '
        'CB_OP
        '
        Me.CB_OP.AutoSize = True
        Me.CB_OP.Location = New System.Drawing.Point(290, 251)
        Me.CB_OP.Name = "CB_OP"
        Me.CB_OP.Tag = "b_Filtre_OP_wallpaper"
        Me.CB_OP.TabIndex = 14
        '
        'CB_NE
        '
        Me.CB_NE.AutoSize = True
        Me.CB_NE.Location = New System.Drawing.Point(290, 274)
        Me.CB_NE.Name = "CB_NE"
        Me.CB_NE.Tag = "b_Filtre_NE_wallpaper"
        Me.CB_NE.TabIndex = 15
        '
        'Lbl_Taille
        '
        Me.Lbl_Taille.AutoSize = True
        Me.Lbl_Taille.Location = New System.Drawing.Point(290, 299)
        Me.Lbl_Taille.Name = "Lbl_Taille"
        Me.Lbl_Taille.TabIndex = 16
        '
        'NUD_Taille
        '
        Me.NUD_Taille.Location = New System.Drawing.Point(480, 297)
        Me.NUD_Taille.Name = "NUD_Taille"
        Me.NUD_Taille.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_Taille.Size = New System.Drawing.Size(50, 20)
        Me.NUD_Taille.Value = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NUD_Taille.TabIndex = 17
        '
        'Lbl_Bordure
        '
        Me.Lbl_Bordure.AutoSize = True
        Me.Lbl_Bordure.Location = New System.Drawing.Point(290, 325)
        Me.Lbl_Bordure.Name = "Lbl_Bordure"
        Me.Lbl_Bordure.TabIndex = 18
        '
        'CB_Couleur
        '
        Me.CB_Couleur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Couleur.Location = New System.Drawing.Point(290, 343)
        Me.CB_Couleur.Name = "CB_Couleur"
        Me.CB_Couleur.Size = New System.Drawing.Size(100, 21)
        Me.CB_Couleur.Items.AddRange(New Object() {"Random", "White", "Black", "Gray", "Red3", "Yellow3", "Blue3", "Pink3", "Green3"})
        Me.CB_Couleur.TabIndex = 19
        '
        'NUD_Bordure
        '
        Me.NUD_Bordure.Location = New System.Drawing.Point(400, 344)
        Me.NUD_Bordure.Name = "NUD_Bordure"
        Me.NUD_Bordure.Size = New System.Drawing.Size(50, 20)
        Me.NUD_Bordure.TabIndex = 20
        '
        'Lbl_Rep_Bing
        '
        Me.Lbl_Rep_Bing.AutoSize = True
        Me.Lbl_Rep_Bing.Location = New System.Drawing.Point(12, 375)
        Me.Lbl_Rep_Bing.Name = "Lbl_Rep_Bing"
        Me.Lbl_Rep_Bing.TabIndex = 21
        '
        'txt_Rep_Bing
        '
        Me.txt_Rep_Bing.Location = New System.Drawing.Point(12, 392)
        Me.txt_Rep_Bing.Name = "txt_Rep_Bing"
        Me.txt_Rep_Bing.Size = New System.Drawing.Size(538, 20)
        Me.txt_Rep_Bing.TabIndex = 22
        '
        'Lbl_Rep_Wallpapers
        '
        Me.Lbl_Rep_Wallpapers.AutoSize = True
        Me.Lbl_Rep_Wallpapers.Location = New System.Drawing.Point(12, 420)
        Me.Lbl_Rep_Wallpapers.Name = "Lbl_Rep_Wallpapers"
        Me.Lbl_Rep_Wallpapers.TabIndex = 23
        '
        'txt_Rep_Wallpapers
        '
        Me.txt_Rep_Wallpapers.Location = New System.Drawing.Point(12, 437)
        Me.txt_Rep_Wallpapers.Name = "txt_Rep_Wallpapers"
        Me.txt_Rep_Wallpapers.Size = New System.Drawing.Size(538, 20)
        Me.txt_Rep_Wallpapers.TabIndex = 24
        '
        'Btn_Defaut
        '
        Me.Btn_Defaut.Location = New System.Drawing.Point(12, 465)
        Me.Btn_Defaut.Name = "Btn_Defaut"
        Me.Btn_Defaut.Size = New System.Drawing.Size(538, 23)
        Me.Btn_Defaut.TabIndex = 25
        '
        'txt_Bing
        '
        Me.txt_Bing.Location = New System.Drawing.Point(12, 502)
        Me.txt_Bing.Name = "txt_Bing"
        Me.txt_Bing.Size = New System.Drawing.Size(338, 20)
        Me.txt_Bing.Text = "http://www.bing.com"
        Me.txt_Bing.TabIndex = 26
        '
        'Btn_Bing
        '
        Me.Btn_Bing.Location = New System.Drawing.Point(360, 500)
        Me.Btn_Bing.Name = "Btn_Bing"
        Me.Btn_Bing.Size = New System.Drawing.Size(190, 23)
        Me.Btn_Bing.TabIndex = 27
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSL_Timer})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 538)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(562, 22)
        '
        'TSSL_Timer
        '
        Me.TSSL_Timer.Name = "TSSL_Timer"
        Me.TSSL_Timer.Size = New System.Drawing.Size(0, 17)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(562, 560)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Btn_Bing)
        Me.Controls.Add(Me.txt_Bing)
        Me.Controls.Add(Me.Btn_Defaut)
        Me.Controls.Add(Me.txt_Rep_Wallpapers)
        Me.Controls.Add(Me.Lbl_Rep_Wallpapers)
        Me.Controls.Add(Me.txt_Rep_Bing)
        Me.Controls.Add(Me.Lbl_Rep_Bing)
        Me.Controls.Add(Me.NUD_Bordure)
        Me.Controls.Add(Me.CB_Couleur)
        Me.Controls.Add(Me.Lbl_Bordure)
        Me.Controls.Add(Me.NUD_Taille)
        Me.Controls.Add(Me.Lbl_Taille)
        Me.Controls.Add(Me.CB_NE)
        Me.Controls.Add(Me.CB_OP)
        Me.Controls.Add(Me.CB_NB)
        Me.Controls.Add(Me.CB_Rotate)
        Me.Controls.Add(Me.CB_AutoStart)
        Me.Controls.Add(Me.CB_Center)
        Me.Controls.Add(Me.CB_Wallpaper_fix)
        Me.Controls.Add(Me.CB_Random_wallpaper)
        Me.Controls.Add(Me.CB_Random)
        Me.Controls.Add(Me.CB_Wallpaper)
        Me.Controls.Add(Me.Btn_Choisir)
        Me.Controls.Add(Me.Lbl_Fichier)
        Me.Controls.Add(Me.VS_Wallpaper)
        Me.Controls.Add(Me.PB_Wallpaper)
        Me.Controls.Add(Me.VS_Bing)
        Me.Controls.Add(Me.PB_Bing)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZapBing"
        CType(Me.PB_Bing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Wallpaper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Taille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Bordure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_Bing As System.Windows.Forms.PictureBox
    Friend WithEvents VS_Bing As System.Windows.Forms.VScrollBar
    Friend WithEvents PB_Wallpaper As System.Windows.Forms.PictureBox
    Friend WithEvents VS_Wallpaper As System.Windows.Forms.VScrollBar
    Friend WithEvents Lbl_Fichier As System.Windows.Forms.Label
    Friend WithEvents Btn_Choisir As System.Windows.Forms.Button
    Friend WithEvents CB_Wallpaper As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Random As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Random_wallpaper As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Wallpaper_fix As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Center As System.Windows.Forms.CheckBox
    Friend WithEvents CB_AutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Rotate As System.Windows.Forms.CheckBox
    Friend WithEvents CB_NB As System.Windows.Forms.CheckBox
    Friend WithEvents CB_OP As System.Windows.Forms.CheckBox
    Friend WithEvents CB_NE As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl_Taille As System.Windows.Forms.Label
    Friend WithEvents NUD_Taille As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_Bordure As System.Windows.Forms.Label
    Friend WithEvents CB_Couleur As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_Bordure As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lbl_Rep_Bing As System.Windows.Forms.Label
    Friend WithEvents txt_Rep_Bing As System.Windows.Forms.TextBox
    Friend WithEvents Lbl_Rep_Wallpapers As System.Windows.Forms.Label
    Friend WithEvents txt_Rep_Wallpapers As System.Windows.Forms.TextBox
    Friend WithEvents Btn_Defaut As System.Windows.Forms.Button
    Friend WithEvents txt_Bing As System.Windows.Forms.TextBox
    Friend WithEvents Btn_Bing As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSSL_Timer As System.Windows.Forms.ToolStripStatusLabel
End Class
