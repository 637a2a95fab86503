'Menu de la zone de notification (Form3), par les clics de ses éléments
Public Class MenuTests
    Inherits Banc

    Private Function Coches(ByVal menu As ToolStripMenuItem) As List(Of ToolStripItem)
        Dim liste As New List(Of ToolStripItem)
        For Each item As ToolStripMenuItem In menu.DropDownItems
            If item.Checked Then liste.Add(item)
        Next
        Return liste
    End Function

    <Fact>
    Public Sub Un_mode_est_enregistre_seul_coche_et_applique()
        Photo(Reglages.Repertorie_Bing & "vert.jpg", 320, 240, Color.Lime)
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        Tray.PolaroidToolStripMenuItem.PerformClick()
        Assert.Equal(1, Reglages.Choix_wallpaper)
        Assert.Equal({Tray.PolaroidToolStripMenuItem}, Coches(Tray.ModeToolStripMenuItem))
        Assert.True(System.IO.File.Exists(Reglages.Repertoire_Utilisateur_Temp & "WallPaper.bmp"))
        Tray.Choix2ToolStripMenuItem.PerformClick()
        Assert.Equal(3, Reglages.Choix_wallpaper)
        Assert.Equal(2, Reglages.Mode_center_plus)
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
End Class
