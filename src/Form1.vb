'Réglage du programme : image choisie, fond d'écran, options, répertoires et page Bing
Public Class Form1
    'Image Bing affichée par VS_Bing
    Private Fichier_Bing As String

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim c As Control
        ' Set before the controls are filled, so the change handlers fired by the assignments
        ' below may write; each of them writes back the value just read from My.Settings, and
        ' FormClosed clears it.
        Form1_open = True
        ' Captions are read from Trad_Lang each time the window loads.
        Me.Text = "ZapBing - " & Trad_Lang(8)
        CB_Wallpaper.Text = Trad_Lang(16)
        CB_Random.Text = Trad_Lang(17)
        CB_Random_wallpaper.Text = Trad_Lang(32)
        CB_Wallpaper_fix.Text = Trad_Lang(22)
        CB_Center.Text = Trad_Lang(52)
        CB_AutoStart.Text = Trad_Lang(0)
        CB_Rotate.Text = Trad_Lang(26)
        CB_NB.Text = Trad_Lang(28)
        CB_OP.Text = Trad_Lang(31)
        CB_NE.Text = Trad_Lang(41)
        Lbl_Taille.Text = Trad_Lang(37)
        Lbl_Bordure.Text = Trad_Lang(44)
        Lbl_Rep_Bing.Text = Trad_Lang(39)
        Lbl_Rep_Wallpapers.Text = Trad_Lang(40)
        Btn_Choisir.Text = Trad_Lang(18)
        Btn_Defaut.Text = Trad_Lang(34)
        Btn_Bing.Text = Trad_Lang(2)
        'Chaque case porte dans Tag le nom de son paramètre
        For Each c In Me.Controls
            ' Only direct children of the form are visited. Setting Checked raises
            ' Options_CheckedChanged, which stores the same value again. A Tag that names no
            ' setting makes the indexer throw.
            If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = My.Settings(c.Tag)
        Next
        ' NumericUpDown throws if the saved size lies outside its Minimum and Maximum.
        NUD_Taille.Value = My.Settings.Image_size_pile
        ' When the text matches a list item, SelectedIndexChanged fires and writes the same colour
        ' back, so reopening leaves color_border unchanged.
        CB_Couleur.Text = My.Settings.color_border
        NUD_Bordure.Value = My.Settings.size_border
        txt_Rep_Bing.Text = My.Settings.Repertorie_Bing
        txt_Rep_Wallpapers.Text = My.Settings.Repertorie_Wallpapers
        Charger_Bing()
        charger_Fond()
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleared before saving, so NUD_Taille stops writing to the settings once the window is
        ' gone.
        Form1_open = False
        My.Settings.Save()
    End Sub

    'Affiche une image sans garder le fichier ouvert
    Private Sub Afficher(ByVal PB As PictureBox, ByVal fichier As String)
        ' The previous image is disposed to free its memory. The box is set to Nothing so that a
        ' missing file leaves it empty rather than holding a disposed image.
        If PB.Image IsNot Nothing Then PB.Image.Dispose()
        PB.Image = Nothing
        ' Reading the bytes first leaves the file unlocked, so it can be overwritten or deleted
        ' while shown. The MemoryStream must stay open for the image's lifetime, as GDI+ requires.
        If System.IO.File.Exists(fichier) Then PB.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(fichier)))
    End Sub

    Private Sub VS_Bing_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VS_Bing.ValueChanged
        ' Pictures are stored as Img1, Img2, … under xml/Chemin, so the bar value is the 1-based
        ' picture number. With a.jpg and b.jpg listed, value 2 reads Img2, which is b.jpg. A
        ' missing element gives Nothing, and the label and box then empty.
        Fichier_Bing = xFile_ZapBing_Pictures.GetElementValue("xml/Chemin", "Img" + CStr(VS_Bing.Value), 0)
        Lbl_Fichier.Text = System.IO.Path.GetFileName(Fichier_Bing)
        Afficher(PB_Bing, Fichier_Bing)
    End Sub

    Private Sub Btn_Choisir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Choisir.Click
        ' The displayed picture must be stored before Random is unchecked and the wallpaper
        ' changed, since SetWallpaper_now reads Image_Bing.
        My.Settings.Image_Bing = Fichier_Bing
        'Décocher Aléatoire enregistre b_Random à False
        CB_Random.Checked = False
        ' Applied at once rather than on the next timer tick.
        SetWallpaper_now()
    End Sub

    Private Sub VS_Wallpaper_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VS_Wallpaper.ValueChanged
        ' Kept in the shared index_Fond, so the choice outlives this window.
        index_Fond = VS_Wallpaper.Value
        Afficher(PB_Wallpaper, Fond(index_Fond))
    End Sub

    Private Sub Options_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Wallpaper.CheckedChanged, CB_Random.CheckedChanged, CB_Random_wallpaper.CheckedChanged, CB_Wallpaper_fix.CheckedChanged, CB_Center.CheckedChanged, CB_AutoStart.CheckedChanged, CB_Rotate.CheckedChanged, CB_NB.CheckedChanged, CB_OP.CheckedChanged, CB_NE.CheckedChanged
        ' sender is late-bound. Its Tag must be the exact name of a Boolean setting.
        My.Settings(sender.Tag) = sender.Checked
        If sender Is CB_AutoStart Then Auto_Start_Windows()
        ' The tray icon reads b_Wallpaper, so it must be refreshed after the value is stored on
        ' the line above.
        If sender Is CB_Wallpaper Then Form3.Icone_Etat()
    End Sub

    Private Sub NUD_Taille_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Taille.ValueChanged
        'Pas pendant InitializeComponent, avant que Form1_Load ne lise le paramètre
        If Form1_open Then My.Settings.Image_size_pile = CInt(NUD_Taille.Value)
    End Sub

    Private Sub CB_Couleur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Couleur.SelectedIndexChanged
        My.Settings.color_border = CB_Couleur.Text
    End Sub

    Private Sub NUD_Bordure_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Bordure.ValueChanged
        ' CInt rounds the decimal value to the nearest integer.
        My.Settings.size_border = CInt(NUD_Bordure.Value)
    End Sub

    'Un répertoire changé est parcouru de nouveau
    Private Sub txt_Rep_Bing_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Rep_Bing.Validated
        ' The raw text is compared before normalising. A folder typed without its trailing
        ' separator therefore differs from the saved one and is normalised and rescanned.
        If txt_Rep_Bing.Text <> My.Settings.Repertorie_Bing Then
            My.Settings.Repertorie_Bing = Good_DIR_Systeme(txt_Rep_Bing.Text)
            ' The normalised path is written back, so the next Validated finds no change and does
            ' not rescan.
            txt_Rep_Bing.Text = My.Settings.Repertorie_Bing
            ' Rebuilds the picture list from the new folder; Form1Tests expects the count and
            ' VS_Bing.Maximum to follow.
            Sauvegarder_Bing(My.Settings.Repertorie_Bing)
        End If
    End Sub

    Private Sub txt_Rep_Wallpapers_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Rep_Wallpapers.Validated
        If txt_Rep_Wallpapers.Text <> My.Settings.Repertorie_Wallpapers Then
            My.Settings.Repertorie_Wallpapers = Good_DIR_Systeme(txt_Rep_Wallpapers.Text)
            txt_Rep_Wallpapers.Text = My.Settings.Repertorie_Wallpapers
            ' Rescans the wallpaper folder so Fond and NB_Fond match the new directory.
            charger_Fond()
        End If
    End Sub

    Private Sub Btn_Defaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Defaut.Click
        ' Defaults are put in the settings first, then copied to the boxes, so a later Validated
        ' sees no difference and does not rescan a second time.
        DataFolder_DEF()
        txt_Rep_Bing.Text = My.Settings.Repertorie_Bing
        txt_Rep_Wallpapers.Text = My.Settings.Repertorie_Wallpapers
        Sauvegarder_Bing(My.Settings.Repertorie_Bing)
        charger_Fond()
    End Sub

    Private Sub Btn_Bing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Bing.Click
        Chargement_page_WEB()
    End Sub
End Class
