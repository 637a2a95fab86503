'Fenêtre de réglage (Form1), par ses propres contrôles
Public Class Form1Tests
    Inherits Banc

    Private Function Reglage() As Global.ZapBing.Form1
        ' After Close, My.Forms gives a new instance, so each call runs Form1_Load again.
        Dim f As Global.ZapBing.Form1 = Global.ZapBing.My.MyProject.Forms.Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Public Sub Choisir_une_image_et_un_fond()
        Photo(Reglages.Repertorie_Bing & "a.jpg", 320, 240, Color.Yellow)
        Photo(Reglages.Repertorie_Bing & "b.jpg", 320, 240, Color.Lime)
        Photo(Reglages.Repertorie_Wallpapers & "bleu.jpg", 640, 480, Color.Blue)
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        Dim f As Global.ZapBing.Form1 = Reglage()
        Try
            ' Two pictures give Maximum 2, because values are 1-based picture numbers.
            Assert.Equal(2, f.VS_Bing.Maximum)
            f.VS_Bing.Value = 2
            Assert.Equal("b.jpg", f.Lbl_Fichier.Text)
            f.VS_Wallpaper.Value = 1
            Assert.Equal(1, index_Fond)
            f.CB_Random_wallpaper.Checked = True
            f.CB_Wallpaper_fix.Checked = True
            ' Set while the window is open, so the new size is saved.
            f.NUD_Taille.Value = 55
            ' Random is unchecked and b.jpg is applied over the fixed blue wallpaper; yellow must
            ' be absent.
            f.Btn_Choisir.PerformClick()
            Assert.False(Reglages.b_Random)
            Assert.Equal(Reglages.Repertorie_Bing & "b.jpg", Reglages.Image_Bing)
            Dim resultat As Bitmap = Fond_Ecran()
            Assert.True(Compter(resultat, Color.Lime) > 1000)
            Assert.True(Compter(resultat, Color.Blue) > 1000)
            Assert.Equal(0, Compter(resultat, Color.Yellow))
        Finally
            f.Close()
        End Try
        Assert.False(Form1_open)
        'Rouvrir la fenêtre ne change aucun réglage qu'elle montre
        f = Reglage()
        f.Close()
        ' The reopened window showed 55 and wrote nothing different back.
        Assert.Equal(55D, f.NUD_Taille.Value)
        Assert.Equal(55, Reglages.Image_size_pile)
        Assert.Equal("Red3", Reglages.color_border)
        Assert.Equal(10, Reglages.size_border)
        Assert.True(Reglages.b_Random_wallpaper)
    End Sub

    <Fact>
    Public Sub Un_repertoire_change_est_reparcouru()
        Dim autre As String = Dossier("Autre")
        Photo(autre & "a.jpg", 32, 32, Color.Red)
        Photo(autre & "b.jpg", 32, 32, Color.Red)
        Photo(autre & "c.jpg", 32, 32, Color.Red)
        Dim f As Global.ZapBing.Form1 = Reglage()
        Try
            ' Given without its trailing separator, it must be stored normalised. ValidateChildren
            ' raises Validated on both boxes.
            f.txt_Rep_Bing.Text = autre.TrimEnd(System.IO.Path.DirectorySeparatorChar)
            f.txt_Rep_Wallpapers.Text = autre
            f.ValidateChildren()
            Assert.Equal(autre, Reglages.Repertorie_Bing)
            Assert.Equal(3, Nb_ZapBing_Pictures)
            Assert.Equal(3, f.VS_Bing.Maximum)
            Assert.Equal(3, NB_Fond)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Le_demarrage_automatique_ecrit_puis_retire_sa_valeur()
        Dim f As Global.ZapBing.Form1 = Reglage()
        Try
            Const Run As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"
            f.CB_AutoStart.Checked = True
            Assert.Equal(Application.ExecutablePath, Microsoft.Win32.Registry.GetValue(Run, "ZapBing", Nothing))
            f.CB_AutoStart.Checked = False
            ' Unchecking removes the value, so GetValue returns the Nothing default.
            Assert.Null(Microsoft.Win32.Registry.GetValue(Run, "ZapBing", Nothing))
        Finally
            f.Close()
        End Try
    End Sub
End Class
