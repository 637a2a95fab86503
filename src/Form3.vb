'Fenêtre principale cachée : icône de la zone de notification, menu et minuterie du changement de fond d'écran
Public Class Form3

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With My.Settings
            ' Normalised like every stored folder, so file names can be appended directly.
            .Repertoire_application = Good_DIR_Systeme(Application.StartupPath)
            ' GetTempPath ends with a separator, so file names such as WallPaper.bmp are appended
            ' to it directly.
            .Repertoire_Utilisateur_Temp = System.IO.Path.GetTempPath()
            'Mono enregistre vide une chaîne jamais modifiée : la bordure redevient aléatoire
            If .color_border = "" Then .color_border = "Random"
            ' Only filled when empty, so a cache folder already saved in the settings is kept.
            If .Repertoire_IE_Temp_Perso = "" Then .Repertoire_IE_Temp_Perso = Good_DIR_Systeme(Environment.GetFolderPath(Environment.SpecialFolder.InternetCache))
            'Premier lancement : répertoires par défaut
            If .Repertoire_ALLUSERDATA = "" Then DataFolder_DEF()
            ' Built after DataFolder_DEF, so a first run places both lists in the default data
            ' folder.
            Fich_ZapBing_Pictures_XML = .Repertoire_ALLUSERDATA & "ZapBing_Pictures.xml"
            Fich_ZapBing_Random_XML = .Repertoire_ALLUSERDATA & "ZapBing_Random.xml"
            ' An existing list is only read back. Otherwise the Bing folder is scanned and the
            ' lists written, as ListeTests checks by deleting the file first.
            If System.IO.File.Exists(Fich_ZapBing_Pictures_XML) Then
                Charger_Bing()
                ntInc.Text = "ZapBing [" + CStr(Nb_ZapBing_Pictures) + "]"
            Else
                Sauvegarder_Bing(.Repertorie_Bing)
            End If
            charger_Fond()
            ' Captions are set before Cocher_Mode marks the current mode.
            Change_Trad_Lang()
            Cocher_Mode()
        End With
        ' The icon is shown and the timer started only after the lists are loaded, so the first
        ' tick has pictures to choose from.
        Icone_Etat()
        ntInc.Visible = True
        Timer_Wallpaper.Enabled = True
    End Sub

    Private Sub Form3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Hidden in Shown rather than Load, because the form is displayed after Load ends; only
        ' the tray icon remains.
        Me.Hide()
    End Sub

    'Icône verte : changement automatique en marche, bleue : arrêté
    Public Sub Icone_Etat()
        If My.Settings.b_Wallpaper Then
            ntInc.Icon = My.Resources.ZapBing_Vert
        Else
            ntInc.Icon = My.Resources.ZapBing_Bleu
        End If
    End Sub

    'Coche le mode en cours et le choix du mode centrer
    Public Sub Cocher_Mode()
        Dim item As ToolStripMenuItem
        For Each item In ModeToolStripMenuItem.DropDownItems
            ' An item is checked when its position equals the setting, so a value in range checks
            ' one item and a value out of range checks none.
            item.Checked = (ModeToolStripMenuItem.DropDownItems.IndexOf(item) = My.Settings.Choix_wallpaper)
        Next
        For Each item In CentrerMagickToolStripMenuItem.DropDownItems
            item.Checked = (CentrerMagickToolStripMenuItem.DropDownItems.IndexOf(item) = My.Settings.Mode_center_plus)
        Next
    End Sub

    'Modes prédéfinis : la position de l'élément dans le menu Mode donne Choix_wallpaper (0 à 6)
    Private Sub Mode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BordureToolStripMenuItem.Click, PolaroidToolStripMenuItem.Click, PileToolStripMenuItem.Click, RéelleToolStripMenuItem.Click, OptimiserToolStripMenuItem.Click, PleinÉcranToolStripMenuItem.Click
        ' Choosing Pile starts a fresh pile before the first change adds to it.
        If sender Is PileToolStripMenuItem Then Reset_Pile_Total()
        ' The menu position is the mode number. The Centrer + entry sits at index 3 and is handled
        ' by Centrer_Click, so the six items here give 0 to 2 and 4 to 6. Reordering the menu
        ' changes the saved modes.
        Choisir_Mode(ModeToolStripMenuItem.DropDownItems.IndexOf(sender))
    End Sub

    'Centrer + : Tous, Choix 1 à 4 donnent Mode_center_plus 0 à 4
    Private Sub Centrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TousToolStripMenuItem.Click, Choix1ToolStripMenuItem.Click, Choix2ToolStripMenuItem.Click, Choix3ToolStripMenuItem.Click, Choix4ToolStripMenuItem.Click
        ' Example: Choix 2 is at index 2, so Mode_center_plus becomes 2 and mode 3 is applied, as
        ' MenuTests checks.
        My.Settings.Mode_center_plus = CentrerMagickToolStripMenuItem.DropDownItems.IndexOf(sender)
        Choisir_Mode(3)
    End Sub

    Private Sub Choisir_Mode(ByVal choix As Integer)
        My.Settings.Choix_wallpaper = choix
        ' Saved at once, not only on exit.
        My.Settings.Save()
        Cocher_Mode()
        SetWallpaper_now()
    End Sub

    Private Sub Langue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click, FrenchToolStripMenuItem.Click, EspagnolToolStripMenuItem.Click, ItalienToolStripMenuItem.Click, AllemandToolStripMenuItem.Click
        ' The five codes follow the menu order, so English at index 0 gives "en" and French at
        ' index 1 gives "fr". A new language item needs a code at the same position, or the index
        ' runs past the array.
        My.Settings.Choix_Langue = Split("en fr sp it de")(LangueToolStripMenuItem.DropDownItems.IndexOf(sender))
        Change_Trad_Lang()
    End Sub

    Private Sub OuvrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OuvrirToolStripMenuItem.Click
        Form1.Show()
        ' Activate brings the window to the front when it is already open.
        Form1.Activate()
    End Sub

    Private Sub AProposToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AProposToolStripMenuItem.Click
        MsgBox(Trad_Lang(15), MsgBoxStyle.Information, Trad_Lang(14))
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        MsgBox(Trad_Lang(30), MsgBoxStyle.Information, Trad_Lang(53))
    End Sub

    Private Sub QuitterToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitterToolStripMenuItem2.Click
        ' The icon is hidden before exit so no stale icon stays in the notification area.
        ntInc.Visible = False
        My.Settings.Save()
        Application.Exit()
    End Sub

    Private Sub ntInc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ntInc.DoubleClick
        ' b_change_en_cours prevents starting a change while another is running.
        If Not b_change_en_cours Then SetWallpaper_now()
    End Sub

    Private Sub Timer_Wallpaper_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Wallpaper.Tick
        ' The timer keeps running when the option is off; ticks do nothing then, so turning the
        ' option on takes effect at the next tick.
        If My.Settings.b_Wallpaper And Not b_change_en_cours Then SetWallpaper_now()
    End Sub
End Class
