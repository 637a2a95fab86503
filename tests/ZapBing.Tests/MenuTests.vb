'Zone de notification (Form3) : les clics du menu et la minuterie
Public Class MenuTests
    Inherits Banc

    Private Function Coches(ByVal menu As ToolStripMenuItem) As List(Of ToolStripItem)
        Dim liste As New List(Of ToolStripItem)
        ' Returns the checked items in menu order.
        For Each item As ToolStripMenuItem In menu.DropDownItems
            If item.Checked Then liste.Add(item)
        Next
        Return liste
    End Function

    <Fact>
    Public Sub Un_mode_est_enregistre_seul_coche_et_applique()
        Photo(Reglages.Repertorie_Bing & "vert.jpg", 320, 240, Color.Lime)
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        ' PerformClick raises Click, so saving, checking and applying all run.
        Tray.PolaroidToolStripMenuItem.PerformClick()
        Assert.Equal(1, Reglages.Choix_wallpaper)
        Assert.Equal({Tray.PolaroidToolStripMenuItem}, Coches(Tray.ModeToolStripMenuItem))
        Assert.True(System.IO.File.Exists(Reglages.Repertoire_Utilisateur_Temp & "WallPaper.bmp"))
        Tray.Choix2ToolStripMenuItem.PerformClick()
        Assert.Equal(3, Reglages.Choix_wallpaper)
        Assert.Equal(2, Reglages.Mode_center_plus)
        ' Choosing a centre option also checks the Centrer + entry, which is mode 3.
        Assert.Equal({Tray.CentrerMagickToolStripMenuItem}, Coches(Tray.ModeToolStripMenuItem))
        Assert.Equal({Tray.Choix2ToolStripMenuItem}, Coches(Tray.CentrerMagickToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub Une_langue_renomme_le_menu()
        Tray.FrenchToolStripMenuItem.PerformClick()
        Assert.Equal("fr", Reglages.Choix_Langue)
        Assert.Equal("Réglage du programme...", Tray.OuvrirToolStripMenuItem.Text)
        Assert.Equal("Centrer +", Tray.CentrerMagickToolStripMenuItem.Text)
        Assert.Equal({Tray.FrenchToolStripMenuItem}, Coches(Tray.LangueToolStripMenuItem))
    End Sub

    <Fact>
    Public Sub La_minuterie_change_le_fond_sauf_pendant_un_changement()
        Dim bmp As String = Reglages.Repertoire_Utilisateur_Temp & "WallPaper.bmp"
        Photo(Reglages.Repertorie_Bing & "vert.jpg", 320, 240, Color.Lime)
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        Reglages.b_Wallpaper = True
        ' A short interval makes ticks come quickly.
        Tray.Timer_Wallpaper.Interval = 50
        Tray.Timer_Wallpaper.Enabled = True
        Try
            ' While the flag is set, ticks must not produce a wallpaper.
            b_change_en_cours = True
            Attendre(bmp, 1)
            Assert.False(System.IO.File.Exists(bmp))
            b_change_en_cours = False
            Attendre(bmp, 20)
            Assert.True(System.IO.File.Exists(bmp))
        Finally
            Tray.Timer_Wallpaper.Enabled = False
            ' The timer and flag are shared with later tests, so both are reset.
            b_change_en_cours = False
        End Try
    End Sub

    Private Shared Sub Attendre(ByVal fichier As String, ByVal secondes As Integer)
        Dim fin As Date = Now.AddSeconds(secondes)
        Do While Not System.IO.File.Exists(fichier) And Now < fin
            ' DoEvents lets the WinForms timer ticks run on this thread between 20 ms polls, until
            ' the file appears or the deadline passes.
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
    End Sub
End Class
