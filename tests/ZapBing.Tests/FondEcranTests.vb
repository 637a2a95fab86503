'Changement du fond d'écran (SetWallpaper_now), un test par groupe de modes
Public Class FondEcranTests
    Inherits Banc
    ''' <summary>
    ''' Matches the Red3 border set in Banc.
    ''' </summary>
    Private ReadOnly Rouge3 As Color = Color.FromArgb(205, 0, 0)
    Private ReadOnly Ecran As Rectangle = Screen.PrimaryScreen.Bounds

    'Image choisie (Aléatoire décoché)
    Private Sub Choisir(ByVal largeur As Integer, ByVal hauteur As Integer, ByVal couleur As Color)
        ' With Random off, SetWallpaper_now uses Image_Bing.
        Reglages.b_Random = False
        Reglages.Image_Bing = Photo(Reglages.Repertorie_Bing & "choisie.jpg", largeur, hauteur, couleur)
    End Sub

    Private Function Hors_couleur(ByVal bmp As Bitmap, ByVal couleur As Color) As Integer
        ' The sample count of Compter minus the matches. For 1920×1080, (1921\2)×(1081\2) =
        ' 960×540 = 518400 samples.
        Return ((bmp.Width + 1) \ 2) * ((bmp.Height + 1) \ 2) - Compter(bmp, couleur)
    End Function

    <Fact>
    Public Sub Bordure_et_Polaroid_encadrent_l_image_sur_l_image_Bing()
        Choisir(800, 600, Color.Lime)
        Reglages.b_rotate_bing = True
        SetWallpaper_now()
        Dim resultat As Bitmap = Fond_Ecran()
        Assert.True(resultat.Width >= Ecran.Width And resultat.Height >= Ecran.Height)
        ' More than 500 red samples shows the border was drawn.
        Assert.True(Compter(resultat, Rouge3) > 500)
        'Rotation : les coins de l'image encadrée sont transparents
        Using cadre As New Bitmap(Reglages.Repertoire_Utilisateur_Temp & "Bing-temp.png")
            Assert.Equal(0, cadre.GetPixel(0, 0).A)
        End Using
        ' The path of the written wallpaper must end up in $HOME/.wallpaper.
        Assert.Equal(Reglages.Repertoire_Utilisateur_Temp & "WallPaper.bmp", System.IO.File.ReadAllText(Environ("HOME") & "/.wallpaper").Trim())
        Reglages.Choix_wallpaper = 1
        SetWallpaper_now()
        resultat = Fond_Ecran()
        ' Polaroid mode draws no red border but a white frame.
        Assert.Equal(0, Compter(resultat, Rouge3))
        Assert.True(Compter(resultat, Color.White) > 1000)
    End Sub

    <Fact>
    Public Sub La_pile_grandit_d_une_image_par_changement()
        Photo(Reglages.Repertorie_Bing & "vert.jpg", 800, 600, Color.Lime)
        ' One picture is listed, so every draw returns it.
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        Reglages.Choix_wallpaper = 2
        Reset_Pile_Total()
        SetWallpaper_now()
        Dim une As Integer = Compter(Fond_Ecran(), Rouge3)
        SetWallpaper_now()
        Dim deux As Integer = Compter(Fond_Ecran(), Rouge3)
        ' The second change stacks a second framed picture, so the red count grows by at least
        ' half.
        Assert.True(une > 500 And deux > une * 1.5, une & " " & deux)
    End Sub

    <Fact>
    Public Sub Centrer_plus_fait_tourner_les_quatre_effets()
        Choisir(640, 480, Color.Lime)
        Reglages.Choix_wallpaper = 3
        Reglages.Mode_center_plus = 0
        ' With Mode_center_plus 0 (all effects), one change moves the rotating effect from 4 back
        ' to 1.
        Reglages.Mode_center_plus_rnd = 4
        SetWallpaper_now()
        Assert.Equal(1, Reglages.Mode_center_plus_rnd)
        Dim resultat As Bitmap = Fond_Ecran()
        Assert.True(resultat.Width >= Ecran.Width And resultat.Height >= Ecran.Height)
        'Les bords de l'effet changent la couleur de l'image
        Assert.True(Hors_couleur(resultat, Color.Lime) > 100)
    End Sub

    <Fact>
    Public Sub Reelle_Optimiser_et_Plein_ecran_donnent_leur_taille()
        ' A 400×1600 image: mode 4 keeps its size. Mode 5 fits the height, giving 270×1080 on a
        ' 1080-high screen. Mode 6 fills the width, giving 1920×7680 on a 1920-wide screen.
        Choisir(400, 1600, Color.Blue)
        Reglages.Choix_wallpaper = 4
        SetWallpaper_now()
        Assert.Equal(New Size(400, 1600), Fond_Ecran().Size)
        Reglages.Choix_wallpaper = 5
        SetWallpaper_now()
        Assert.Equal(New Size(CInt(Ecran.Height * 400 / 1600), Ecran.Height), Fond_Ecran().Size)
        Reglages.Choix_wallpaper = 6
        SetWallpaper_now()
        Assert.Equal(New Size(Ecran.Width, CInt(Ecran.Width * 1600 / 400)), Fond_Ecran().Size)
    End Sub

    <Fact>
    Public Sub Le_fond_vient_du_masque_noir_ou_du_repertoire_Wallpapers()
        Dim i As Integer
        Choisir(320, 240, Color.Lime)
        ' With the Wallpapers folder empty, a black mask is created and used as the background.
        Reglages.b_Random_wallpaper = True
        SetWallpaper_now()
        Assert.True(System.IO.File.Exists(Reglages.Repertoire_Utilisateur_Temp & "MASK_noir.jpg"))
        Assert.True(Compter(Fond_Ecran(), Color.Black) > 1000)
        Photo(Reglages.Repertorie_Wallpapers & "bleu.jpg", 640, 480, Color.Blue)
        Photo(Reglages.Repertorie_Wallpapers & "jaune.jpg", 640, 480, Color.Yellow)
        charger_Fond()
        Reglages.b_Wallpaper_fix = True
        ' Fond is indexed from 1 to NB_Fond.
        For i = 1 To NB_Fond
            If Fond(i).EndsWith("bleu.jpg") Then index_Fond = i
        Next
        SetWallpaper_now()
        Dim resultat As Bitmap = Fond_Ecran()
        Assert.True(Compter(resultat, Color.Blue) > 1000)
        ' No yellow shows that the fixed wallpaper was used, not a random one.
        Assert.Equal(0, Compter(resultat, Color.Yellow))
    End Sub

    <Fact>
    Public Sub Les_filtres_changent_le_fond()
        Choisir(320, 240, Color.Lime)
        Reglages.b_Filtre_NB_wallpaper = True
        Reglages.b_Filtre_OP_wallpaper = True
        Reglages.b_Filtre_NE_wallpaper = True
        SetWallpaper_now()
        'Vert en gris clair, puis en négatif : gris foncé (libgdiplus écrit mal le bmp d'un jpg gris)
        Dim p As Color = Fond_Ecran("WallPaper.jpg").GetPixel(0, 0)
        ' A red channel under 128 and channels within 10 of each other mean dark grey.
        Assert.True(p.R < 128 And Math.Abs(CInt(p.R) - p.G) < 10 And Math.Abs(CInt(p.G) - p.B) < 10, p.ToString())
    End Sub
End Class
