''' <summary>
''' Turns a folder of pictures into desktop wallpapers. It scans the folder into an XML list, builds
''' a shuffled play order in a second XML file, composes the chosen picture with a background and an
''' effect into WallPaper.jpg in the user temp folder, and hands a BMP copy of it to Windows. A
''' change runs SetWallpaper_now or ZapBing, then Rand to pick the next shuffled entry, then
''' SetWallpaper, whose mode selects a framing, stacking or scaling routine, and finally
''' SetWallpaper_temp. Sauvegarder_Bing rebuilds both XML files and calls Charger_Bing to reload the
''' count and position into the module fields. A missing picture along that path triggers such a
''' rescan. Many routines swallow exceptions, so a failed step leaves files and fields as they were.
''' </summary>
Module Mod_ZapBing
    Public Structure ImageBing
        Public Fichier As String
        Public DateHeure As String
    End Structure
    'Liste des fichiers bing présent dans le répertoire
    Public fichier() As String
    ''' <summary>
    ''' fichier holds scanned paths from index 1, and slot 0 stays unused. t_rnd holds a shuffled
    ''' order of picture numbers 1..t_max. t_rnd_index is the current position in that order and is
    ''' persisted in the random XML file.
    ''' </summary>
    Public t_rnd() As Integer, t_rnd_index, t_max As Integer
    'Choix_wallpaper nom et gestion de la pile
    Public nb_pile As Integer, Nom_pile As String
    'Structure de stockage des images BING
    Public IMG_Bing() As ImageBing
    Public Nb_IMG_Bing As Integer
    Public IMG_Bing_DEF() As ImageBing
    Public Nb_IMG_Bing_DEF As Integer
    'Déclaration Fichier ZapBing_Picture.xml
    Public Fich_ZapBing_Pictures_XML, Fich_ZapBing_Random_XML As String
    ''' <summary>
    ''' Count of pictures in the current list. Zero makes Rand and ZapBing do nothing.
    ''' Sauvegarder_Bing recounts it and Charger_Bing reloads it from the nb attribute.
    ''' </summary>
    Public Nb_ZapBing_Pictures As Integer
    ''' <summary>
    ''' These objects stay open between calls: Charger_Bing opens both files into them, and Rand
    ''' reads them and writes the advanced index back to disk.
    ''' </summary>
    Public xFile_ZapBing_Pictures As New XMLFile
    Public xFile_ZapBing_Random As New XMLFile
    '3 Threads : Charg Page, Create Image Bing, SetWallPaper
    Public t_chargement As Integer = 0, t_newimagebing As Integer = 0, t_wallpaper As Integer = 0
    ''' <summary>
    ''' True while SetWallpaper_now runs a change. It is reset at the end even when a step fails,
    ''' because the routines it calls catch their own errors.
    ''' </summary>
    Public b_change_en_cours As Boolean = False
    'Gestion fenêtres
    Public Form1_open As Boolean = False
    Public b_ClearIE As Boolean = True
    ''' <summary>
    ''' Chooses whether ClearIE shows the console window of the batch file or hides it.
    ''' </summary>
    Public b_ClearIE_Visible As Boolean = False
    'Traduction de la langue 
    Public Nb_Traductions As Integer = 4
    Public Traduction(4) As String
    ''' <summary>
    ''' Holds 54 interface strings with indexes 0 to 53. Each language branch of Change_Trad_Lang
    ''' fills every slot.
    ''' </summary>
    Public Trad_Lang(53) As String
    ''' <summary>
    ''' start_pile stays True until the first pile-mode change, which goes through
    ''' Ajouter_New_image_pile_random. Reset_pile asks the next pile change to rebuild the base
    ''' wallpaper and is cleared by the routine that consumes it.
    ''' </summary>
    Public start_pile As Boolean = True
    Public Reset_pile As Boolean = False
    Public Reset_pile_preset As Boolean = False
    ''' <summary>
    ''' Accepts a path by its extension alone, compared in lower case. "PHOTO.JPG" gives ".jpg" and
    ''' passes, while "a.webp" or a name with no extension (empty extension) is rejected.
    ''' Sauvegarder_Bing uses it to filter its recursive file scan.
    ''' </summary>
    Public Function Extention_OK(ByVal ipath As String) As Boolean
        Select Case LCase(System.IO.Path.GetExtension(ipath))
            Case ".bmp"
                Return True
            Case ".gif"
                Return True
            Case ".jpe"
                Return True
            Case ".jpg"
                Return True
            Case ".jpeg"
                Return True
            Case ".jfif"
                Return True
            Case ".tif"
                Return True
            Case ".tiff"
                Return True
            Case ".png"
                Return True
            Case ".tga" 'extention pour test
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Rebuilds the interface strings for the code in My.Settings.Choix_Langue and pushes some of
    ''' them into Form3's tray menu. Form1 is closed first. Every language item is unchecked so that
    ''' only the branch taken checks its own item.
    ''' </summary>
    Public Sub Change_Trad_Lang()
        Try
            Form1.Close()
            Form3.EnglishToolStripMenuItem.Checked = False
            Form3.FrenchToolStripMenuItem.Checked = False
            Form3.EspagnolToolStripMenuItem.Checked = False
            Form3.ItalienToolStripMenuItem.Checked = False
            Form3.AllemandToolStripMenuItem.Checked = False
            ' Codes "fr", "sp", "it" and "de" have their own tables. Any other value, including an
            ' empty setting, falls to the English branch, which also rewrites the setting to "en".
            Select Case My.Settings.Choix_Langue
                Case "fr"
                    Trad_Lang(0) = "Démarrage automatique avec Windows"
                    Trad_Lang(1) = "Minimisé au démarrage"
                    Trad_Lang(2) = "Vérifier nouvelle image Bing"
                    Trad_Lang(3) = "Défaut"
                    Trad_Lang(4) = "Allemand"
                    Trad_Lang(5) = "Autralie"
                    Trad_Lang(6) = "Français"
                    Trad_Lang(7) = "Japon"
                    Trad_Lang(8) = "Réglage du programme..."
                    Trad_Lang(9) = "Langue"
                    Trad_Lang(10) = "A propos"
                    Trad_Lang(11) = "Quitter"
                    Trad_Lang(12) = "Chargement de la page en cours..."
                    Trad_Lang(13) = "Terminé"
                    Trad_Lang(14) = "A propos"
                    Trad_Lang(15) = "Le moteur de recherche de Microsoft (Bing), propose tous les jours et suivant votre localisation, une image différente sur sa page WEB. Les images étant en hautes résolutions pourquoi ne pas s’en servir comme fond d’écran ?"
                    Trad_Lang(16) = "Changer le fond d'écran"
                    Trad_Lang(17) = "Aléatoire"
                    Trad_Lang(18) = "Choisir ce fond d'écran"
                    Trad_Lang(19) = "Modes Prédéfinis"
                    Trad_Lang(20) = "Plein écran"
                    Trad_Lang(21) = "Fond d'écran"
                    Trad_Lang(22) = "Identique"
                    Trad_Lang(23) = "Mode"
                    Trad_Lang(24) = "Polaroid"
                    Trad_Lang(25) = "Identique"
                    Trad_Lang(26) = "Rotation image"
                    Trad_Lang(27) = "Bordure"
                    Trad_Lang(28) = "Noir et blanc"
                    Trad_Lang(29) = "Changement du fond d'écran en cours..."
                    Trad_Lang(30) = "Double Clique gauche pour changer le fond d'écran ou clique-droit pour contrôler le logiciel."
                    Trad_Lang(31) = "Peinture à l'huile"
                    Trad_Lang(32) = "Fond d'écran / Bing"
                    Trad_Lang(33) = "Recherche image Bing en cours : "
                    Trad_Lang(34) = "Utiliser le répertoire par défaut pour les images Bing"
                    Trad_Lang(35) = "Bing nouveautés"
                    Trad_Lang(36) = "Centrer"
                    Trad_Lang(37) = "Taille (% de l'écran)"
                    Trad_Lang(38) = "Changement dans"
                    Trad_Lang(39) = "Répertoire Bing (ou vos Photos !)"
                    Trad_Lang(40) = "Répertoire Wallpapers (Fond d'écran sous les images Bing)"
                    Trad_Lang(41) = "En négatif"
                    Trad_Lang(42) = "Afficher information à chaque nouvelle image Bing"
                    Trad_Lang(43) = "Pile"
                    Trad_Lang(44) = "Bordure (Couleur/Taille)"
                    Trad_Lang(45) = "Optimiser"
                    Trad_Lang(46) = "Choix du Wallpaper impossible dans ce mode"
                    Trad_Lang(47) = "Tous"
                    Trad_Lang(48) = "Choix 1"
                    Trad_Lang(49) = "Choix 2"
                    Trad_Lang(50) = "Choix 3"
                    Trad_Lang(51) = "Choix 4"
                    Trad_Lang(52) = "Centrer l'image"
                    Trad_Lang(53) = "Aide"
                    Form3.FrenchToolStripMenuItem.Checked = True
                Case "sp"
                    Trad_Lang(0) = "Auto Iniciar con Windows"
                    Trad_Lang(1) = "Minimizar al iniciar"
                    Trad_Lang(2) = "Comprobar nueva imagen Bing"
                    Trad_Lang(3) = "Default"
                    Trad_Lang(4) = "Alemán"
                    Trad_Lang(5) = "Autralia"
                    Trad_Lang(6) = "Francés"
                    Trad_Lang(7) = "Japón"
                    Trad_Lang(8) = "Set Programa ..."
                    Trad_Lang(9) = "Idioma"
                    Trad_Lang(10) = "Acerca de"
                    Trad_Lang(11) = "Salir"
                    Trad_Lang(12) = "carga de la página en curso ..."
                    Trad_Lang(13) = "Listo"
                    Trad_Lang(14) = "Acerca de"
                    Trad_Lang(15) = "El motor de búsqueda de Microsoft (Bing), ofrece todos los días y dependiendo de su ubicación, una imagen diferente en su página web. Las imágenes están en alta resolución ¿por qué no usarlo como fondo de la pantalla? "
                    Trad_Lang(16) = "Cambio de fondo"
                    Trad_Lang(17) = "Random"
                    Trad_Lang(18) = "Elija la pantalla"
                    Trad_Lang(19) = "Modos presintonizados"
                    Trad_Lang(20) = "Pantalla completa"
                    Trad_Lang(21) = "Wallpaper"
                    Trad_Lang(22) = "Same"
                    Trad_Lang(23) = "modo"
                    Trad_Lang(24) = "Polaroid"
                    Trad_Lang(25) = "Same"
                    Trad_Lang(26) = "Rotación de la imagen"
                    Trad_Lang(27) = "Frontera"
                    Trad_Lang(28) = "Blanco y Negro"
                    Trad_Lang(29) = "Cambiar el fondo de pantalla en progreso ..."
                    Trad_Lang(30) = "Doble clic a la izquierda para cambiar el fondo de pantalla o pulse el botón derecho para controlar el software"
                    Trad_Lang(31) = "Petróleo"
                    Trad_Lang(32) = "Wallpaper / Bing"
                    Trad_Lang(33) = "Buscar la imagen actual Bing"
                    Trad_Lang(34) = "Utilice el directorio por defecto para las imágenes de Bing"
                    Trad_Lang(35) = "Nueva Bing"
                    Trad_Lang(36) = "Centro"
                    Trad_Lang(37) = "Tamaño (% de la pantalla)"
                    Trad_Lang(38) = "Cambiar"
                    Trad_Lang(39) = "Directorio de Bing (o sus fotografías!)"
                    Trad_Lang(40) = "Directorio de Escritorio (imágenes de fondo, como Bing)"
                    Trad_Lang(41) = "Negativa"
                    Trad_Lang(42) = "Mostrar la información en cada nueva imagen Bing"
                    Trad_Lang(43) = "Pila"
                    Trad_Lang(44) = "Frame (Color/Tamaño)"
                    Trad_Lang(45) = "Optimizar"
                    Trad_Lang(46) = "Fondo de escritorio de elección imposible en este modo"
                    Trad_Lang(47) = "All"
                    Trad_Lang(48) = "Choice 1"
                    Trad_Lang(49) = "Choice 2"
                    Trad_Lang(50) = "Choice 3"
                    Trad_Lang(51) = "Choice 4"
                    Trad_Lang(52) = "Center bing picture"
                    Trad_Lang(53) = "Help"
                    Form3.EspagnolToolStripMenuItem.Checked = True
                Case "it"
                    Trad_Lang(0) = "avvio automatico con Windows"
                    Trad_Lang(1) = "Riduci a icona di avvio"
                    Trad_Lang(2) = "Controlla nuova immagine Bing"
                    Trad_Lang(3) = "Default"
                    Trad_Lang(4) = "tedesco"
                    Trad_Lang(5) = "Autralia"
                    Trad_Lang(6) = "francese"
                    Trad_Lang(7) = "Japan"
                    Trad_Lang(8) = "Set Program ..."
                    Trad_Lang(9) = "Lingua"
                    Trad_Lang(10) = "About"
                    Trad_Lang(11) = "Exit"
                    Trad_Lang(12) = "caricamento della pagina in corso ..."
                    Trad_Lang(13) = "Fatto"
                    Trad_Lang(14) = "About"
                    Trad_Lang(15) = "Il motore di ricerca di Microsoft (Bing), offre ogni giorno e in base alla località, un quadro diverso sulla sua pagina web. Le immagini sono in alta risoluzione, perché non usare come sfondo del schermo? "
                    Trad_Lang(16) = "Change Background"
                    Trad_Lang(17) = "random"
                    Trad_Lang(18) = "Scegli la schermata"
                    Trad_Lang(19) = "Livelli prefissati di"
                    Trad_Lang(20) = "Schermo intero"
                    Trad_Lang(21) = "Wallpaper"
                    Trad_Lang(22) = "Same"
                    Trad_Lang(23) = "mode"
                    Trad_Lang(24) = "Polaroid"
                    Trad_Lang(25) = "Same"
                    Trad_Lang(26) = "Rotazione Immagine"
                    Trad_Lang(27) = "Border"
                    Trad_Lang(28) = "Black and White"
                    Trad_Lang(29) = "Modifica dello sfondo in corso ..."
                    Trad_Lang(30) = "Double Click sinistra per cambiare la carta da parati o tasto destro del mouse per controllare il software."
                    Trad_Lang(31) = "Oil"
                    Trad_Lang(32) = "Wallpaper / Bing"
                    Trad_Lang(33) = "Cerca immagine attuale Bing"
                    Trad_Lang(34) = "Utilizzare la directory predefinita per le immagini di Bing"
                    Trad_Lang(35) = "Nuovo Bing"
                    Trad_Lang(36) = "Centro"
                    Trad_Lang(37) = "Dimensione (% dello schermo)"
                    Trad_Lang(38) = "Change"
                    Trad_Lang(39) = "Bing directory (o le tue foto!)"
                    Trad_Lang(40) = "Directory gratis (immagini di sfondo come Bing)"
                    Trad_Lang(41) = "Negativo"
                    Trad_Lang(42) = "Mostra a ogni nuova immagine di Bing"
                    Trad_Lang(43) = "Pile"
                    Trad_Lang(44) = "Frame (colore/taglia)"
                    Trad_Lang(45) = "Optimize"
                    Trad_Lang(46) = "Sfondo di scelta impossibile in questa modalità"
                    Trad_Lang(47) = "All"
                    Trad_Lang(48) = "Choice 1"
                    Trad_Lang(49) = "Choice 2"
                    Trad_Lang(50) = "Choice 3"
                    Trad_Lang(51) = "Choice 4"
                    Trad_Lang(52) = "Center bing picture"
                    Trad_Lang(53) = "Help"
                    Form3.ItalienToolStripMenuItem.Checked = True
                Case "de"
                    Trad_Lang(0) = "Auto Start mit Windows"
                    Trad_Lang(1) = "Minimize on startup"
                    Trad_Lang(2) = "Check neues Bild Bing"
                    Trad_Lang(3) = "Default"
                    Trad_Lang(4) = "Deutsch"
                    Trad_Lang(5) = "Autralia"
                    Trad_Lang(6) = "Französisch"
                    Trad_Lang(7) = "Japan"
                    Trad_Lang(8) = "Set Program ..."
                    Trad_Lang(9) = "Sprache"
                    Trad_Lang(10) = "Über"
                    Trad_Lang(11) = "Exit"
                    Trad_Lang(12) = "Seite Laden in progress ..."
                    Trad_Lang(13) = "Done"
                    Trad_Lang(14) = "Über"
                    Trad_Lang(15) = "Die Suchmaschine von Microsoft (Bing), bietet täglich und je nach Standort, ein anderes Bild auf seiner Web-Seite. Die Bilder sind in hoher Auflösung, warum es nicht als dem Hintergrund der Bildschirm? "
                    Trad_Lang(16) = "Hintergrund ändern"
                    Trad_Lang(17) = "Random"
                    Trad_Lang(18) = "Wählen Sie den Bildschirm"
                    Trad_Lang(19) = "Preset-Modi"
                    Trad_Lang(20) = "Vollbild"
                    Trad_Lang(21) = "Wallpaper"
                    Trad_Lang(22) = "Same"
                    Trad_Lang(23) = "mode"
                    Trad_Lang(24) = "Polaroid"
                    Trad_Lang(25) = "Same"
                    Trad_Lang(26) = "Bild-Rotation"
                    Trad_Lang(27) = "Einfacher Rahmen"
                    Trad_Lang(28) = "Black and White"
                    Trad_Lang(29) = "Ändern des Hintergrunds in progress ..."
                    Trad_Lang(30) = "Double Klicken Sie links, um das Hintergrundbild zu ändern oder rechts-klicken, um die Software zu steuern."
                    Trad_Lang(31) = "Öl"
                    Trad_Lang(32) = "Wallpaper / Bing"
                    Trad_Lang(33) = "Suchen image Aktuelle Bing"
                    Trad_Lang(34) = "Verwenden Sie das Standard-Verzeichnis für Bilder Bing"
                    Trad_Lang(35) = "New Bing"
                    Trad_Lang(36) = "Zentrum"
                    Trad_Lang(37) = "Größe (% des Bildschirms)"
                    Trad_Lang(38) = "Ändern"
                    Trad_Lang(39) = "Bing-Verzeichnis (oder Ihre Bilder!)"
                    Trad_Lang(40) = "Verzeichnis Hintergrundbilder (Wallpaper Bilder als Bing)"
                    Trad_Lang(41) = "Negativ"
                    Trad_Lang(42) = "Alle Informationen auf jedes neue Bild Bing"
                    Trad_Lang(43) = "Pile"
                    Trad_Lang(44) = "Frame (Farbe/Größe)"
                    Trad_Lang(45) = "Optimize"
                    Trad_Lang(46) = "Wallpaper der Wahl unmöglich, in diesem Modus"
                    Trad_Lang(47) = "All"
                    Trad_Lang(48) = "Choice 1"
                    Trad_Lang(49) = "Choice 2"
                    Trad_Lang(50) = "Choice 3"
                    Trad_Lang(51) = "Choice 4"
                    Trad_Lang(52) = "Center bing picture"
                    Trad_Lang(53) = "Help"
                    Form3.AllemandToolStripMenuItem.Checked = True
                Case Else
                    ' Normalizes an unknown code so the saved setting matches the table actually
                    ' loaded.
                    My.Settings.Choix_Langue = "en"
                    Trad_Lang(0) = "Auto Start with Windows"
                    Trad_Lang(1) = "Minimize on startup"
                    Trad_Lang(2) = "Check new image Bing"
                    Trad_Lang(3) = "Default"
                    Trad_Lang(4) = "German"
                    Trad_Lang(5) = "Autralia"
                    Trad_Lang(6) = "French"
                    Trad_Lang(7) = "Japan"
                    Trad_Lang(8) = "Set Program ..."
                    Trad_Lang(9) = "Language"
                    Trad_Lang(10) = "About"
                    Trad_Lang(11) = "Exit"
                    Trad_Lang(12) = "Page loading in progress ..."
                    Trad_Lang(13) = "Done"
                    Trad_Lang(14) = "About"
                    Trad_Lang(15) = "The search engine from Microsoft (Bing), offers daily and depending on your location, a different picture on his web page. The pictures are in high resolutions why not use it as the background of screen? "
                    Trad_Lang(16) = "Change wallpaper"
                    Trad_Lang(17) = "Random"
                    Trad_Lang(18) = "Choose the screen"
                    Trad_Lang(19) = "Preset modes"
                    Trad_Lang(20) = "Full Screen"
                    Trad_Lang(21) = "Wallpaper"
                    Trad_Lang(22) = "Same"
                    Trad_Lang(23) = "mode"
                    Trad_Lang(24) = "Polaroid"
                    Trad_Lang(25) = "Same"
                    Trad_Lang(26) = "Image Rotation"
                    Trad_Lang(27) = "Border"
                    Trad_Lang(28) = "Black and White"
                    Trad_Lang(29) = "Changing the wallpaper in progress ..."
                    Trad_Lang(30) = "Double Click left to change the wallpaper or right-click to control the software."
                    Trad_Lang(31) = "Oil"
                    Trad_Lang(32) = "Wallpaper / Bing"
                    Trad_Lang(33) = "Search image Current Bing"
                    Trad_Lang(34) = "Use the default directory for images Bing"
                    Trad_Lang(35) = "New Bing"
                    Trad_Lang(36) = "Center"
                    Trad_Lang(37) = "Size (% of the screen)"
                    Trad_Lang(38) = "Change"
                    Trad_Lang(39) = "Bing directory (or your Pictures!)"
                    Trad_Lang(40) = "Directory Wallpapers (Wallpaper images as Bing)"
                    Trad_Lang(41) = "Negative"
                    Trad_Lang(42) = "Show information at each new image Bing"
                    Trad_Lang(43) = "Pile"
                    Trad_Lang(44) = "Frame (Color/Size)"
                    Trad_Lang(45) = "Optimize"
                    Trad_Lang(46) = "Wallpaper of choice impossible in this mode"
                    Trad_Lang(47) = "All"
                    Trad_Lang(48) = "Choice 1"
                    Trad_Lang(49) = "Choice 2"
                    Trad_Lang(50) = "Choice 3"
                    Trad_Lang(51) = "Choice 4"
                    Trad_Lang(52) = "Center bing picture"
                    Trad_Lang(53) = "Help"
                    Form3.EnglishToolStripMenuItem.Checked = True
            End Select
            ' Only these menu items are relabelled here; the other entries stay in Trad_Lang.
            Form3.OuvrirToolStripMenuItem.Text = Trad_Lang(8)
            Form3.ModeToolStripMenuItem.Text = Trad_Lang(19)
            Form3.BordureToolStripMenuItem.Text = Trad_Lang(27)
            Form3.PolaroidToolStripMenuItem.Text = Trad_Lang(24)
            Form3.PileToolStripMenuItem.Text = Trad_Lang(43)
            ' The two centring items share entry 36 and are told apart by the " +" and " -"
            ' suffixes.
            Form3.CentrerMagickToolStripMenuItem.Text = Trad_Lang(36) + " +"
            Form3.TousToolStripMenuItem.Text = Trad_Lang(47)
            Form3.Choix1ToolStripMenuItem.Text = Trad_Lang(48)
            Form3.Choix2ToolStripMenuItem.Text = Trad_Lang(49)
            Form3.Choix3ToolStripMenuItem.Text = Trad_Lang(50)
            Form3.Choix4ToolStripMenuItem.Text = Trad_Lang(51)
            Form3.RéelleToolStripMenuItem.Text = Trad_Lang(36) + " -"
            Form3.OptimiserToolStripMenuItem.Text = Trad_Lang(45)
            Form3.PleinÉcranToolStripMenuItem.Text = Trad_Lang(20)
            Form3.LangueToolStripMenuItem.Text = Trad_Lang(9)
            Form3.HelpToolStripMenuItem.Text = Trad_Lang(53)
            Form3.AProposToolStripMenuItem.Text = Trad_Lang(10)
            Form3.QuitterToolStripMenuItem2.Text = Trad_Lang(11)
            ' Saves the settings so a normalized code persists. An exception anywhere above skips
            ' this save and is swallowed, leaving the labels partly updated.
            My.Settings.Save()
        Catch ex As Exception

        End Try
    End Sub

    'Conversion String en Boolean
    Public Function string_boolean(ByVal s As String) As Boolean
        Try
            ' Only the exact text "0" gives False. "1", "false", an empty string or Nothing all
            ' give True, since Visual Basic compares Nothing as an empty string.
            If s = "0" Then Return False
            Return True
        Catch ex As Exception
        End Try
    End Function
    'Conversion String en Integer
    Public Function string_integer(ByVal s As String) As Integer
        ' Val reads the leading number and ignores the rest, so "12px" gives 12 and "abc" gives 0.
        ' CInt then rounds half to even, so "2.5" gives 2 and "3.5" gives 4. A value beyond the
        ' Integer range raises inside the Try, and the function then returns its default, 0.
        Try
            Return CInt(Val(s))
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Win32 call used by SetWallpaper_temp with the action that sets the desktop wallpaper, taking
    ''' the image path as a string.
    ''' </summary>
    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" ( _
        ByVal uAction As Integer, _
        ByVal uParam As Integer, _
        ByVal lpvParam As String, _
        ByVal fuWinIni As Integer) As Integer
    'La fonction SetProcessWorkingSetSize 
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As System.IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
    ''' <summary>
    ''' Passing -1 for both limits asks Windows to trim the working set of this process.
    ''' SetWallpaper_temp calls it after each wallpaper change, and any failure is ignored.
    ''' </summary>
    Public Sub SetProcessWorkingSetSize()
        Dim process As System.Diagnostics.Process
        Try
            process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(process.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub
    'Ecrire le fichier batch pour effacer le cache IE
    Private Sub Ecrire_Fichier_BAT(ByVal ipath As String)
        ' Rewrites the batch file from scratch, so it only ever holds the one new del command.
        Try
            If System.IO.File.Exists(ipath) Then System.IO.File.Delete(ipath)
            Dim astreammine As System.IO.StreamWriter
            Dim s As String = ""
            astreammine = New System.IO.StreamWriter(ipath, False, System.Text.Encoding.Default)
            ' Builds del /F /S /Q "<folder>*.jpg": forced, recursive over subfolders and quiet.
            ' Quotes are stripped from the setting and the whole pattern is wrapped once, so a
            ' folder with spaces works. The folder must end with a separator because *.jpg is
            ' appended directly: C:\Temp\ gives "C:\Temp\*.jpg".
            s = "del /F /S /Q " + Chr(34) + Replace(My.Settings.Repertoire_IE_Temp_Perso, Chr(34), "") + "*.jpg" + Chr(34)
            astreammine.WriteLine(s)
            astreammine.Close()
        Catch ex As Exception
        End Try
    End Sub
    'Execute le fichier batch pour effacer le cache IE
    Public Sub ClearIE()
        ' Writes ClearIE5.bat into the user application data folder and starts it, visible only
        ' when b_ClearIE_Visible is True. Close only releases this Process object and does not
        ' wait for the batch to finish, so the caller carries on while the deletion runs.
        Dim ie_Clear As System.Diagnostics.Process = New System.Diagnostics.Process
        If b_ClearIE_Visible Then
            ie_Clear.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        Else
            ie_Clear.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        End If
        Ecrire_Fichier_BAT(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\ClearIE5.bat")
        ie_Clear.StartInfo.FileName = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\ClearIE5.bat"
        ie_Clear.Start()
        ie_Clear.Close()
    End Sub
    'Chargement page Web
    Public Sub Chargement_page_WEB()
        ' With On Error Resume Next a failing statement is skipped and the next one still runs, so
        ' navigation is requested even if the status text cannot be set.
        On Error Resume Next
        t_chargement = 0
        ' Trad_Lang(12) is the page-loading message, so Change_Trad_Lang must have run first or
        ' the label is set to an empty value.
        Form1.TSSL_Timer.Text = Trad_Lang(12)
        ' The address comes from Form1's text box and is handed to the browser control on Form2.
        Form2.WB_Bing.Navigate(Form1.txt_Bing.Text)
    End Sub
    'Fonction génération d'un aléatoire
    Public Function Rand() As String
        ' Advances the shared shuffle position and returns the picture path stored for it. It
        ' returns Nothing when the list is empty, when the entry names a missing file, or when any
        ' read fails.
        Dim t As String
        Try
            If Nb_ZapBing_Pictures > 0 Then
                t_rnd_index = t_rnd_index + 1
                ' Wraps after the last entry. With 3 pictures, position 3 becomes 4 and is reset
                ' to 1, so the shuffled order repeats.
                If t_rnd_index > Nb_ZapBing_Pictures Then t_rnd_index = 1
                ' The new position is written and saved before the lookup, so a restart resumes
                ' after it even if the file lookup below fails.
                xFile_ZapBing_Random.SetElementValue("xml/IMG", "Index", CStr(t_rnd_index), 0)
                xFile_ZapBing_Random.SaveFile(Fich_ZapBing_Random_XML)
                ' Position 7 reads element TAB00007, whose value is a picture number e. The path
                ' is then element Img+e of the picture list, e.g. Img12. Both key forms must match
                ' those written by Ecrire_NEW_Aleatoire and Sauvegarder_Bing.
                Dim e As String = xFile_ZapBing_Random.GetElementValue("xml/RND", "TAB" + Format(t_rnd_index, "00000"), 0)
                t = xFile_ZapBing_Pictures.GetElementValue("xml/Chemin", "Img" + e, 0)
                If System.IO.File.Exists(t) Then
                    Return t
                Else
                    ' A listed file that no longer exists means the list is stale. The whole
                    ' folder is rescanned and a new shuffle written, and the caller gets Nothing
                    ' for this round.
                    Sauvegarder_Bing(My.Settings.Repertorie_Bing)
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    'Gestion aléatoire et fond d'écran
    Public Sub ZapBing()
        ' Passes the next shuffled path straight to SetWallpaper with the saved mode. When Rand
        ' returns Nothing, SetWallpaper finds no file and starts a rescan instead.
        Try
            If Nb_ZapBing_Pictures > 0 Then
                SetWallpaper(Rand, My.Settings.Choix_wallpaper)
            End If
        Catch ex As Exception
        End Try
    End Sub
    'Paramétrage fond d'écran
    Private Sub Choix_fond_ecran(ByVal s_Bing As String, ByVal s_Bing_temp As String, ByVal s_JPG As String)
        ' Chooses the background into My.Settings.Fich_Fond_JPG, then lays the prepared picture
        ' s_Bing_temp on it, producing s_JPG through Image_Fond_Photo. Every branch assigns the
        ' setting, so Image_Fond_Photo always receives a path, and the setting keeps the last
        ' background used.
        Dim rnd As New Random()
        If My.Settings.b_Random_wallpaper Then
            If NB_Fond > 0 Then
                If My.Settings.b_Wallpaper_fix Then
                    ' With a fixed background, an index outside 1..NB_Fond, or a fixed file that
                    ' has vanished, falls back to the source picture rather than to black.
                    If index_Fond > 0 And index_Fond <= NB_Fond Then
                        My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                        If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then
                            My.Settings.Fich_Fond_JPG = s_Bing
                        End If
                    Else
                        My.Settings.Fich_Fond_JPG = s_Bing
                    End If
                Else
                    ' Random.Next excludes its upper bound, so Next(1, NB_Fond + 1) draws from 1
                    ' to NB_Fond. With 5 backgrounds, any of Fond(1)..Fond(5) can be chosen.
                    My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                    If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then
                        ' A missing random background falls back to the black mask. The mask is
                        ' created on first need from desktopW and desktopH, which SetWallpaper
                        ' sets before calling here.
                        My.Settings.Fich_Fond_JPG = My.Settings.Repertoire_Utilisateur_Temp + "MASK_noir.jpg"
                        If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then Masque_Noir(desktopW, desktopH)
                    End If
                End If
            Else
                My.Settings.Fich_Fond_JPG = My.Settings.Repertoire_Utilisateur_Temp + "MASK_noir.jpg"
                If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then Masque_Noir(desktopW, desktopH)
            End If
        Else
            ' Without random backgrounds the source picture serves as its own background, with the
            ' black mask as fallback.
            My.Settings.Fich_Fond_JPG = s_Bing
            If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then
                My.Settings.Fich_Fond_JPG = My.Settings.Repertoire_Utilisateur_Temp + "MASK_noir.jpg"
                If Not System.IO.File.Exists(My.Settings.Fich_Fond_JPG) Then Masque_Noir(desktopW, desktopH)
            End If
        End If
        Image_Fond_Photo(s_Bing_temp, s_JPG, My.Settings.Fich_Fond_JPG)
    End Sub
    'Changement image Bing seul sans fond d'écran
    Private Sub Choix_fond_ecran_seul(ByVal s_bing As String, ByVal Fich_Fond_JPG As String, ByVal s_JPG As String)
        If System.IO.File.Exists(Fich_Fond_JPG) Then
            Image_Fond_seule(Fich_Fond_JPG, s_JPG)
        Else
            Fich_Fond_JPG = s_bing
            If System.IO.File.Exists(Fich_Fond_JPG) Then
                Image_Fond_seule(Fich_Fond_JPG, s_JPG)
            Else
                Fond_ecran_noir()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates the black mask on first use at the current desktop size and renders it as the base
    ''' WallPaper.jpg. The output path is rebuilt here rather than passed in, so it must stay equal
    ''' to s_JPG in SetWallpaper.
    ''' </summary>
    Private Sub Fond_ecran_noir()
        'ecran noir par defaut
        If Not System.IO.File.Exists(My.Settings.Repertoire_Utilisateur_Temp + "MASK_noir.jpg") Then Masque_Noir(desktopW, desktopH)
        Image_Fond_seule(My.Settings.Repertoire_Utilisateur_Temp + "MASK_noir.jpg", My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.jpg")
    End Sub
    'Gestion pile
    Private Sub Ajouter_New_image_pile(ByVal s_bing As String, ByVal s_bing_temp As String, ByVal s_bing_resize As String, ByVal s_Pile As String, ByVal s_JPG As String)
        ' Adds one more picture on top of the previously stacked wallpaper. The first block only
        ' decides the background setting, and rebuilds the base image when Reset_pile is set. The
        ' final block then resizes the picture, stacks it through Pile_image, places it on s_JPG
        ' and keeps a copy as s_Pile for the next call.
        Dim rnd As New Random()
        '*****************************************
        '*****************fond d'écran
        If My.Settings.b_Random_wallpaper Then
            ' Fond aléatoire
            If NB_Fond > 0 Then
                My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                ' Reset_pile is a one-shot request. It is cleared here, and only then is the base
                ' wallpaper redrawn from a single background, discarding the earlier stack.
                If Reset_pile Then
                    Reset_pile = False
                    If My.Settings.b_Wallpaper_fix Then
                        My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                    Else
                        My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                    End If
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                End If
            Else
                If Reset_pile Then
                    Reset_pile = False
                    Fond_ecran_noir()
                End If
                ' With no background list, the setting points at the current WallPaper.jpg, so the
                ' stack keeps building on what is already shown.
                My.Settings.Fich_Fond_JPG = My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.jpg"
            End If
        Else
            If index_Fond > 0 And index_Fond <= NB_Fond Then
                If Reset_pile Then
                    Reset_pile = False
                    My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                End If
            Else
                If Reset_pile Then
                    Reset_pile = False
                    My.Settings.Fich_Fond_JPG = s_bing
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    ' With no valid fixed background, the previous stacked result s_Pile stands as
                    ' the background.
                    My.Settings.Fich_Fond_JPG = s_Pile
                End If
            End If
        End If
        ' Order matters here. The resized copy must exist before Pile_image reads it, and
        ' Image_Fond_Photo_XY reads and writes s_JPG in place, drawing the new picture over the
        ' current base.
        Redimentionner_Image_finale(s_bing, s_bing_resize)
        Pile_image(s_bing_resize, s_bing_temp, My.Settings.Choix_wallpaper)
        Image_Fond_Photo_XY(s_bing_temp, s_JPG, s_JPG)
        ' File.Copy without overwrite raises if the target exists, hence the delete. The copy
        ' becomes the base for the next stacked picture.
        If System.IO.File.Exists(s_Pile) Then System.IO.File.Delete(s_Pile)
        System.IO.File.Copy(s_JPG, s_Pile)
    End Sub
    ' ajoute Image BING à la pile et combine l’ensemble
    'Resultat dans s_JPG, _
    'Image Bing originale s_Bing, 
    'Image Bing pour la pile s_bing_resize 
    'Fichier TEMPORAIRE : s_bing_temp _
    'Fichier pile s_Pile
    Private Sub Ajouter_New_image_pile_random(ByVal s_bing As String, ByVal s_bing_temp As String, ByVal s_bing_resize As String, ByVal s_Pile As String, ByVal s_JPG As String)
        ' Runs the same steps as Ajouter_New_image_pile, in the same order and with the same
        ' Reset_pile handling. SetWallpaper calls this routine only for the first pile change,
        ' while start_pile is True.
        Dim rnd As New Random()
        '*****************************************
        '*****************fond d'écran
        If My.Settings.b_Random_wallpaper Then
            ' Fond aléatoire
            If NB_Fond > 0 Then
                ' Same background choice as the other pile routine: a random pick from 1..NB_Fond,
                ' replaced by the fixed index or a new draw when Reset_pile forces a rebuild.
                My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                If Reset_pile Then
                    Reset_pile = False
                    If My.Settings.b_Wallpaper_fix Then
                        My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                    Else
                        My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                    End If
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    My.Settings.Fich_Fond_JPG = Fond(rnd.Next(1, NB_Fond + 1))
                End If
            Else
                If Reset_pile Then
                    Reset_pile = False
                    Fond_ecran_noir()
                End If
                My.Settings.Fich_Fond_JPG = My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.jpg"
            End If
        Else
            If index_Fond > 0 And index_Fond <= NB_Fond Then
                If Reset_pile Then
                    Reset_pile = False
                    My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    My.Settings.Fich_Fond_JPG = Fond(index_Fond)
                End If
            Else
                If Reset_pile Then
                    Reset_pile = False
                    My.Settings.Fich_Fond_JPG = s_bing
                    Choix_fond_ecran_seul(s_bing, My.Settings.Fich_Fond_JPG, s_JPG)
                Else
                    My.Settings.Fich_Fond_JPG = s_Pile
                End If
            End If
        End If
        ' Resize, stack, place, then keep the result as s_Pile for the next call.
        Redimentionner_Image_finale(s_bing, s_bing_resize)
        Pile_image(s_bing_resize, s_bing_temp, My.Settings.Choix_wallpaper)
        Image_Fond_Photo_XY(s_bing_temp, s_JPG, s_JPG)
        If System.IO.File.Exists(s_Pile) Then System.IO.File.Delete(s_Pile)
        System.IO.File.Copy(s_JPG, s_Pile)
    End Sub
    'applique fond d'écran
    'Image_Bing choix_wallpaper
    Public Sub SetWallpaper(ByVal New_Image_Bing As String, ByVal choix As Integer)
        ' Builds the wallpaper for one picture in mode choix and writes it to WallPaper.jpg in the
        ' temp folder. Mode 3 and the scaling modes also apply it at once through
        ' SetWallpaper_temp. Modes 0 to 2 leave applying it to the caller. Intermediate files have
        ' fixed names in the temp folder.
        Dim s_Pile, s_Bing, s_Bing_resize, s_Bing_temp2, s_JPG As String
        Try
            s_Bing_resize = My.Settings.Repertoire_Utilisateur_Temp + "Bing-resize.jpg"
            s_Bing_temp2 = My.Settings.Repertoire_Utilisateur_Temp + "Bing-temp.png"
            s_JPG = My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.jpg"
            s_Pile = My.Settings.Repertoire_Utilisateur_Temp + "WallPaper_old.jpg"
            ' Stores the primary screen size in desktopW and desktopH, which the helpers use when
            ' they create the black mask.
            desktopW = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            desktopH = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            ' Choix d'un fond mode identique
            If System.IO.File.Exists(New_Image_Bing) Then
                s_Bing = New_Image_Bing
                Select Case choix
                    ' Mode 0 draws the resized picture with a border in the saved colour, on the
                    ' chosen background.
                    Case 0
                        Redimentionner_Image_finale(s_Bing, s_Bing_resize)
                        Border2_image(s_Bing_resize, s_Bing_temp2, My.Settings.color_border)
                        Choix_fond_ecran(s_Bing, s_Bing_temp2, s_JPG)
                    Case 1
                        Redimentionner_Image_finale(s_Bing, s_Bing_resize)
                        ' Mode 1 captions the polaroid with the picture's file name without its
                        ' extension.
                        Polaroid_image(s_Bing_resize, s_Bing_temp2, System.IO.Path.GetFileNameWithoutExtension(s_Bing))
                        Choix_fond_ecran(s_Bing, s_Bing_temp2, s_JPG)
                    Case 2
                        ' Mode 2 stacks pictures. The first stacked change of the run goes through
                        ' the _random variant and clears start_pile.
                        If start_pile Then
                            start_pile = False
                            Ajouter_New_image_pile_random(s_Bing, s_Bing_temp2, s_Bing_resize, s_Pile, s_JPG)
                        Else
                            Ajouter_New_image_pile(s_Bing, s_Bing_temp2, s_Bing_resize, s_Pile, s_JPG)
                        End If
                    Case 3
                        With My.Settings
                            ' Mode 3 with Mode_center_plus 0 cycles the four surround effects. The
                            ' saved counter steps 1, 2, 3, 4, then 4 + 1 = 5 is reset to 1, and it
                            ' is saved so the cycle continues after a restart. A non-zero
                            ' Mode_center_plus picks that effect every time, and values outside
                            ' 1..4 use effect 1.
                            If .Mode_center_plus = 0 Then
                                .Mode_center_plus_rnd = .Mode_center_plus_rnd + 1
                                If .Mode_center_plus_rnd > 4 Then
                                    .Mode_center_plus_rnd = 1
                                End If
                                Select Case .Mode_center_plus_rnd
                                    Case 1
                                        Effet_Around_1(s_Bing, s_Bing_temp2)
                                    Case 2
                                        Effet_Around_2(s_Bing, s_Bing_temp2)
                                    Case 3
                                        Effet_Around_3(s_Bing, s_Bing_temp2)
                                    Case 4
                                        Effet_Around_4(s_Bing, s_Bing_temp2)
                                    Case Else
                                        Effet_Around_1(s_Bing, s_Bing_temp2)
                                End Select
                                .Save()
                            Else
                                Select Case .Mode_center_plus
                                    Case 1
                                        Effet_Around_1(s_Bing, s_Bing_temp2)
                                    Case 2
                                        Effet_Around_2(s_Bing, s_Bing_temp2)
                                    Case 3
                                        Effet_Around_3(s_Bing, s_Bing_temp2)
                                    Case 4
                                        Effet_Around_4(s_Bing, s_Bing_temp2)
                                    Case Else
                                        Effet_Around_1(s_Bing, s_Bing_temp2)
                                End Select
                            End If
                            Choix_fond_ecran(s_Bing, s_Bing_temp2, s_JPG)
                            ' Mode 3 composes the effect on the background, then applies the
                            ' wallpaper itself.
                            SetWallpaper_temp()
                        End With
                    ' Modes 4, 5 and any other value scale the picture without a background
                    ' through InitializePictureBox.
                    Case Else
                        InitializePictureBox(s_Bing, s_JPG)
                        SetWallpaper_temp()
                End Select
            Else
                Sauvegarder_Bing(My.Settings.Repertorie_Bing)
            End If
        Catch ex As Exception
        End Try
    End Sub
    'Applique le wallpaper
    Public Sub SetWallpaper_temp()
        ' Applies WallPaper.jpg as the desktop. It writes the style values under Control
        ' Panel\Desktop, re-saves the image as WallPaper.bmp and hands that file to
        ' SystemParametersInfo. The tray icon turns orange during the change and green or blue
        ' afterwards, but only while Form3's wallpaper timer is enabled.
        Dim key As Microsoft.Win32.RegistryKey
        Dim Fich_WallPaper_Fond As String
        '*****************
        '*****************
        Try
            If Form3.Timer_Wallpaper.Enabled Then Form3.ntInc.Icon = My.Resources.ZapBing_Orange
            Fich_WallPaper_Fond = My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.jpg"
            ' The key is opened writable. If it cannot be opened, SetValue raises and the Catch
            ' ends the routine before the image is applied.
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop", True)
            key.SetValue("WallpaperStyle", "1")
            key.SetValue("TileWallpaper", "0")
            key.Close()
            Dim FromImage As System.Drawing.Image
            ' Image.FromFile keeps the file locked until Dispose, so the image is released right
            ' after the BMP copy is written.
            FromImage = System.Drawing.Image.FromFile(Fich_WallPaper_Fond)
            FromImage.Save(My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.bmp", System.Drawing.Imaging.ImageFormat.Bmp)
            FromImage.Dispose()
            ' &H14 is the set-desktop-wallpaper action. &H1 Or &H2 writes the change to the user
            ' profile and notifies running windows.
            SystemParametersInfo(&H14, 0, My.Settings.Repertoire_Utilisateur_Temp + "WallPaper.bmp", &H2 Or &H1)
            ' DoEvents lets pending messages, such as the icon repaint, be processed before the
            ' icon changes again.
            System.Windows.Forms.Application.DoEvents()
            If Form3.Timer_Wallpaper.Enabled Then
                If My.Settings.b_Wallpaper Then
                    Form3.ntInc.Icon = My.Resources.ZapBing_Vert
                Else
                    Form3.ntInc.Icon = My.Resources.ZapBing_Bleu
                End If
            End If
            'Fréquence d'allocation mémoire RAM
            SetProcessWorkingSetSize()
            '*****************
        Catch ex As Exception
            ' Any failure, such as a missing WallPaper.jpg, ends the routine here. The icon can
            ' stay orange and the working set is not trimmed.
            Exit Sub
        End Try
    End Sub
    'Gestion de la taille de l'image avec bordure noire si elle ne rentre pas exactement dans l'écran
    Private Sub InitializePictureBox(ByVal FichierSource As String, ByVal FichierDestination As String)
        ' Scales the picture into FichierDestination, using Form6's picture boxes as a hidden
        ' workspace. PictureBox1 in AutoSize mode takes the image's pixel size, which supplies
        ' ImageW and ImageH.
        Try
            Form6.PictureBox1.Visible = False
            Form6.PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
            Form6.PictureBox1.Image = System.Drawing.Image.FromFile(FichierSource)
            Dim ScreenRatio As Double = Screen.PrimaryScreen.Bounds.Width / Screen.PrimaryScreen.Bounds.Height
            Dim PictureBoxRatio As Double = Form6.PictureBox1.Width / Form6.PictureBox1.Height
            Dim ImageW, ImageH As Integer
            ImageW = Form6.PictureBox1.Width
            ImageH = Form6.PictureBox1.Height
            Dim NewW, NewH As Integer
            Select Case My.Settings.Choix_wallpaper
                ' Mode 4 keeps the original size.
                Case 4 'Taille réelle 
                    NewH = ImageH
                    NewW = ImageW
                ' Mode 5 fits the longer side to the screen. A 1000x1500 portrait on a 1920x1080
                ' screen gets height 1080 and width 1080*1000/1500 = 720. A landscape or square
                ' picture takes the screen width instead.
                Case 5 'Centré mode minimum en reduisant
                    If ImageW < ImageH Then
                        NewH = Screen.PrimaryScreen.Bounds.Height
                        NewW = CInt((NewH * ImageW) / ImageH)
                    Else
                        NewW = Screen.PrimaryScreen.Bounds.Width
                        NewH = CInt((NewW * ImageH) / ImageW)
                    End If
                ' Other modes fill the screen. A picture relatively wider than the screen takes
                ' the screen height and overflows in width, so 2000x1000 (ratio 2) on 1920x1080
                ' (ratio 1.78) becomes 2160x1080. Otherwise it takes the screen width, so
                ' 1000x1000 becomes 1920x1920.
                Case Else
                    If PictureBoxRatio > ScreenRatio Then
                        NewH = Screen.PrimaryScreen.Bounds.Height
                        NewW = CInt((NewH * ImageW) / ImageH)
                    Else
                        NewW = Screen.PrimaryScreen.Bounds.Width
                        NewH = CInt((NewW * ImageH) / ImageW)
                    End If
            End Select
            ' Copies the loaded image into a new bitmap of the target size. DrawImage stretches it
            ' to NewW by NewH.
            Dim bmp1 As New Bitmap(Form6.PictureBox1.Image)
            Dim bmp2 As New Bitmap(NewW, NewH)
            Dim gr As Graphics = Graphics.FromImage(bmp2)
            gr.DrawImage(bmp1, 0, 0, NewW, NewH)
            gr.Dispose()
            bmp1.Dispose()
            With (Form6.PictureBox2)
                .Left = 5
                .Top = 5
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Width = NewW
                .Height = NewH
                .Image = bmp2
                ' Written in BMP format whatever the destination extension is. SetWallpaper_temp
                ' reloads it with Image.FromFile, which reads the content, not the name.
                .Image.Save(FichierDestination, System.Drawing.Imaging.ImageFormat.Bmp)
            End With
            bmp1 = Nothing
            bmp2 = Nothing
            ' Disposing the loaded image releases the lock Image.FromFile holds on the source
            ' file.
            Form6.PictureBox1.Image.Dispose()
            Form6.PictureBox2.Image.Dispose()
        Catch ex As Exception
        End Try
    End Sub
    'Lancement gestion du fond d'écran par le menu
    Public Sub SetWallpaper_now()
        ' Runs a change on demand. The picture is either the next shuffled one (b_Random) or the
        ' saved Image_Bing. SetWallpaper_temp then applies the result, which modes 0 to 2 need,
        ' since SetWallpaper does not apply those.
        b_change_en_cours = True
        Form3.ntInc.Icon = My.Resources.ZapBing_Orange
        If My.Settings.b_Random Then
            ZapBing()
        Else
            SetWallpaper(My.Settings.Image_Bing, My.Settings.Choix_wallpaper)
        End If
        SetWallpaper_temp()
        b_change_en_cours = False
    End Sub
    'AutoStart
    Public Sub Auto_Start_Windows()
        ' Adds or removes a value named after the product in the current user's Run key, according
        ' to b_AutoStart, with the executable path as its data. DeleteValue raises when the value
        ' is absent, and the exception is swallowed, so turning off a setting that is already off
        ' has no visible effect.
        Try
            Dim key As Microsoft.Win32.RegistryKey
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            If My.Settings.b_AutoStart Then
                key.SetValue(Application.ProductName, Application.ExecutablePath)
            Else
                key.DeleteValue(Application.ProductName)
            End If
            key.Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Effacer_repertoire(ByVal ipath As String)
        ' Directory.Delete without the recursive flag removes only an empty folder. A non-empty or
        ' locked folder raises, and its message is shown in a box. Nothing or an empty path is
        ' skipped, since Visual Basic compares both as equal to Nothing.
        Try
            If ipath <> Nothing Then
                If System.IO.Directory.Exists(ipath) Then System.IO.Directory.Delete(ipath)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' Fonction créart le répertoire sil n'est pas présent
    Public Sub Creation_repertoire(ByVal ipath As String)
        ' Creates the folder and any missing parents. An existing folder, Nothing or an empty path
        ' does nothing, and errors are shown in a message box.
        Try
            If ipath <> Nothing Then
                If Not System.IO.Directory.Exists(ipath) Then
                    Good_DIR(ipath)
                    System.IO.Directory.CreateDirectory(ipath)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    'Retourne le répertoire terminant par "\"
    Public Function Good_DIR(ByVal ipath As String) As String
        ' Appends a backslash unless one is already there: "C:\Data" becomes "C:\Data\" and
        ' "C:\Data\" is unchanged. Calling EndsWith on Nothing throws, and an empty string becomes
        ' "\".
        If Not ipath.EndsWith("\") Then
            Good_DIR = ipath & "\"
        Else
            Good_DIR = ipath
        End If
    End Function
    'Retourne le répertoire terminant par le séparateur du système (vide reste vide)
    Public Function Good_DIR_Systeme(ByVal ipath As String) As String
        ' Same idea with the platform separator, but an empty string is returned as is instead of
        ' becoming a lone separator. Nothing also passes through, because = "" is True for it in
        ' Visual Basic.
        If ipath = "" OrElse ipath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then Return ipath
        Return ipath & System.IO.Path.DirectorySeparatorChar
    End Function
    Public Sub DataFolder_DEF()
        ' Resets the data folders to their defaults under the all-users application data path and
        ' saves them in the settings. The picture folder setting is replaced by the default
        ' Pictures subfolder, whatever it held before.
        Dim s2() As String
        Dim version As String
        Try
            version = My.Application.Info.Version.ToString
            With My.Settings
                'All User Data
                s2 = Split(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData, version)
                .Repertoire_ALLUSERDATA = Good_DIR(s2(0))
                'Reset ALL folder
                Effacer_repertoire(My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData)
                Creation_repertoire(.Repertoire_ALLUSERDATA)
                .Repertorie_Bing_DEF = .Repertoire_ALLUSERDATA & "Pictures\"
                .Repertorie_Bing = .Repertorie_Bing_DEF
                Creation_repertoire(.Repertorie_Bing)
                .Repertorie_Wallpapers = .Repertoire_ALLUSERDATA & "Wallpapers\"
                Creation_repertoire(.Repertorie_Wallpapers)
                .Save()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' Charge le fichier liste des photos Bing_Picture.xml
    Public Sub Charger_Bing()
        ' Loads both XML files into the shared objects and refreshes Nb_ZapBing_Pictures and
        ' t_rnd_index from them, so Rand continues from the saved position. When Form1 is open,
        ' its scroll bar gets the range 0..Nb. An unreadable file or a missing nb or Index value
        ' ends the routine silently, keeping whatever was set before the failure.
        Try
            xFile_ZapBing_Pictures.OpenFile(Fich_ZapBing_Pictures_XML)
            Nb_ZapBing_Pictures = CInt(xFile_ZapBing_Pictures.GetAttribute("xml/Chemin", "nb", 0))
            xFile_ZapBing_Random.OpenFile(Fich_ZapBing_Random_XML)
            t_rnd_index = CInt(xFile_ZapBing_Random.GetElementValue("xml/IMG", "Index", 0))
            If Form1_open Then
                Form1.VS_Bing.Maximum = Nb_ZapBing_Pictures
                Form1.VS_Bing.Minimum = 0
                Form1.VS_Bing.Value = 0
            End If
        Catch ex As Exception
        End Try
    End Sub
    'Sauvegarde liste des photos bing dans le fichier XML_Bings
    Public Sub Sauvegarder_Bing(ByVal ipath As String)
        ' Rescans ipath and all its subfolders for image files and writes them sorted as
        ' Img1..ImgN, with count nb, under xml/Chemin. It then builds and saves a new shuffle,
        ' reloads both files through Charger_Bing, and shows the count in the tray tooltip, e.g.
        ' ZapBing [250].
        Dim i As Integer, fic As String, option1 As System.IO.SearchOption, compteur As Integer
        Dim xFile_ZapBing_Pictures_thread As XMLFile
        Try
            xFile_ZapBing_Pictures_thread = New XMLFile
            'Recherche dans la totalitée
            option1 = System.IO.SearchOption.AllDirectories
            compteur = 0
            Application.DoEvents()
            xFile_ZapBing_Pictures_thread.CreateRoot("xml")
            xFile_ZapBing_Pictures_thread.CreateAttribute("xml", "fr", "ZapWallPaper", 0)
            xFile_ZapBing_Pictures_thread.CreateElement("xml", "config", Nothing, 0)
            xFile_ZapBing_Pictures_thread.CreateElement("xml", "Chemin", Nothing, 0)
            ' The count is zeroed before scanning and grows with each match, so handlers run by
            ' DoEvents during the scan see a partial count.
            Nb_ZapBing_Pictures = 0
            For Each fic In System.IO.Directory.GetFiles(ipath, "*", option1)
                If (Extention_OK(fic)) Then
                    Nb_ZapBing_Pictures += 1
                    ' fichier is 1-based. ReDim Preserve up to Nb keeps earlier entries and leaves
                    ' slot 0 unused, matching the sort range and the Img numbering from 1.
                    ReDim Preserve fichier(Nb_ZapBing_Pictures)
                    fichier(Nb_ZapBing_Pictures) = fic
                    compteur = compteur + 1
                    ' Every 501st match yields to the message loop, so the interface keeps
                    ' responding while a large folder is scanned.
                    If compteur > 500 Then
                        compteur = 0
                        Application.DoEvents()
                    End If
                End If
            Next
            ' Sorting before numbering means Img numbers follow path order. Because the shuffle
            ' stores numbers, not paths, every rescan must also rebuild the shuffle, as done
            ' below.
            TrierRapide_TEXTE(1, Nb_ZapBing_Pictures, fichier)
            Application.DoEvents()
            xFile_ZapBing_Pictures_thread.CreateAttribute("xml/Chemin", "nb", CStr(Nb_ZapBing_Pictures), 0)
            For i = 1 To Nb_ZapBing_Pictures
                xFile_ZapBing_Pictures_thread.CreateElement("xml/Chemin", "Img" + CStr(i), fichier(i), 0)
            Next
            xFile_ZapBing_Pictures_thread.SaveFile(Fich_ZapBing_Pictures_XML)
            xFile_ZapBing_Pictures_thread.CloseFile()
            Application.DoEvents()
            'Creation Aleatoire
            Generer_tableau_Aleatoire(Nb_ZapBing_Pictures)
            Application.DoEvents()
            Ecrire_NEW_Aleatoire()
            Charger_Bing()
            Form3.ntInc.Text = "ZapBing [" + CStr(Nb_ZapBing_Pictures) + "]"
        Catch ex As Exception
        End Try
    End Sub
    ' Creation de la liste de tableau "aléatoire"
    Public Sub Ecrire_NEW_Aleatoire()
        ' Writes a fresh random file: the current t_rnd_index under xml/IMG/Index, and each
        ' shuffled entry under xml/RND with a five-digit key, so entry 42 is TAB00042. With t_max
        ' 0, only the header and index are written.
        Dim i, compteur As Integer, xFile_ZapBing_Random_thread As XMLFile
        Try
            compteur = 0
            xFile_ZapBing_Random_thread = New XMLFile
            xFile_ZapBing_Random_thread.CreateRoot("xml")
            xFile_ZapBing_Random_thread.CreateAttribute("xml", "fr", "ZapWallPaper", 0)
            xFile_ZapBing_Random_thread.CreateElement("xml", "Info", "Random Index", 0)
            xFile_ZapBing_Random_thread.CreateElement("xml", "IMG", Nothing, 0)
            xFile_ZapBing_Random_thread.CreateElement("xml/IMG", "Index", CStr(t_rnd_index), 0)
            xFile_ZapBing_Random_thread.CreateElement("xml", "RND", Nothing, 0)
            For i = 1 To t_max
                compteur = compteur + 1
                If compteur > 500 Then
                    compteur = 0
                    Application.DoEvents()
                End If
                ' t_rnd(i) is the picture number at shuffle position i.
                xFile_ZapBing_Random_thread.CreateElement("xml/RND", "TAB" + Format(i, "00000"), CStr(t_rnd(i)), 0)
            Next
            xFile_ZapBing_Random_thread.SaveFile(Fich_ZapBing_Random_XML)
            xFile_ZapBing_Random_thread.CloseFile()
            xFile_ZapBing_Random_thread = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ' pour generer un aleatoire effacer les nombres tombés
    Private Sub Generer_tableau_Aleatoire(ByVal nb As Integer)
        ' Produces a random permutation of 1..nb in t_rnd by drawing without replacement. ran2
        ' holds the numbers not yet drawn; a random slot is taken and the later entries shift down
        ' by one. For nb = 3, drawing slots 2, 2, 1 gives 2, then 3, then 1, so t_rnd = 2, 3, 1.
        ' With nb 0 both loops are skipped and t_max becomes 0.
        Dim i, j, k, t As Integer
        Dim rnd As New Random()
        Dim ran2() As Integer
        Try
            t_max = nb
            ReDim ran2(nb)
            ReDim t_rnd(nb)
            For i = 1 To nb
                ran2(i) = i
            Next
            j = nb
            For i = 1 To nb
                k = rnd.Next(1, j + 1)
                t_rnd(i) = ran2(k)
                For t = k To j - 1
                    ran2(t) = ran2(t + 1)
                Next
                j = j - 1
                ReDim Preserve ran2(j)
            Next
            ' Position resets to 1. Rand advances before reading, so the first pick after a new
            ' shuffle is TAB00002, and entry 1 comes after the wrap.
            t_rnd_index = 1
        Catch ex As Exception
        End Try
    End Sub
    'Tri rapide : Permet de trier un tableau de textes à partir d'un range (le premier élément ayant pour l'index 1).
    Public Sub TrierRapide_TEXTE(ByVal Debut As Integer, ByVal fin As Integer, ByVal Tableau() As String)
        ' Sorts Tableau(Debut..fin) in place with a quicksort around the middle element. The
        ' parameter is ByVal, but an array is a reference, so the caller's array is reordered.
        ' String < and > follow the project's Option Compare setting. For Debut 1 and fin 4, the
        ' pivot is Tableau(2), since 5 \ 2 = 2.
        Try
            Dim i As Integer
            Dim j As Integer
            Dim P As String
            Dim T As String
            If fin > Debut Then
                i = Debut
                j = fin
                P = Tableau((Debut + fin) \ 2)
                Do While True
                    ' Each scan stops at an element equal to the pivot at the latest, which keeps
                    ' i and j inside the range.
                    Do While P > Tableau(i) : i += 1 : Loop
                    Do While P < Tableau(j) : j -= 1 : Loop
                    ' Swapping and then stepping both indexes past the pair ensures progress even
                    ' when both elements equal the pivot.
                    If i <= j Then : T = Tableau(i) : Tableau(i) = Tableau(j) : Tableau(j) = T : i += 1 : j -= 1 : End If
                    If Not (i <= j) Then Exit Do
                Loop
                ' Recursion sorts the two sides left after i and j cross. A one-element side fails
                ' fin > Debut and returns at once.
                If Debut < j Then TrierRapide_TEXTE(Debut, j, Tableau)
                If i < fin Then TrierRapide_TEXTE(i, fin, Tableau)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Module
