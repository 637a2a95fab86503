'Banc d'essai : dossiers neufs, réglages connus et images de couleur unie pour chaque test
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit creates a new instance for each test, so the constructor prepares fresh folders and
''' settings before every test and Dispose runs after it.
''' </summary>
Public MustInherit Class Banc
    Implements IDisposable
    ''' <summary>
    ''' A Guid makes each instance's folder unique. The trailing separator lets file names be
    ''' appended directly.
    ''' </summary>
    Protected ReadOnly Racine As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ZapBing.Tests." & Guid.NewGuid().ToString("N")) & System.IO.Path.DirectorySeparatorChar

    Friend Shared ReadOnly Property Reglages As Global.ZapBing.My.MySettings
        Get
            ' The same settings object the program reads, so changes here drive the code under
            ' test.
            Return Global.ZapBing.My.MySettings.Default
        End Get
    End Property

    Friend Shared ReadOnly Property Tray As Global.ZapBing.Form3
        Get
            ' The program's default Form3 instance.
            Return Global.ZapBing.My.MyProject.Forms.Form3
        End Get
    End Property

    Protected Function Dossier(ByVal nom As String) As String
        System.IO.Directory.CreateDirectory(Racine & nom)
        Return Racine & nom & System.IO.Path.DirectorySeparatorChar
    End Function

    Protected Sub New()
        'Les deux clés HKCU que Windows a toujours
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\Desktop").Close()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        With Reglages
            ' Known values are written into the shared settings, so no test depends on saved or
            ' earlier state.
            .Repertoire_application = Good_DIR_Systeme(AppDomain.CurrentDomain.BaseDirectory)
            .Repertoire_Utilisateur_Temp = Dossier("Temp")
            .Repertoire_ALLUSERDATA = Dossier("Data")
            .Repertorie_Bing = Dossier("Bing")
            .Repertorie_Wallpapers = Dossier("Wallpapers")
            .Choix_Langue = "en"
            .Choix_wallpaper = 0
            .Mode_center_plus = 0
            ' The border colour that FondEcranTests counts as Rouge3.
            .color_border = "Red3"
            .size_border = 10
            .Image_size_pile = 30
            ' Pictures come from the random list unless a test chooses one.
            .b_Random = True
            .b_Wallpaper = False
            .b_Random_wallpaper = False
            .b_Wallpaper_fix = False
            .b_rotate_bing = False
            .b_Filtre_NB_wallpaper = False
            .b_Filtre_OP_wallpaper = False
            .b_Filtre_NE_wallpaper = False
            .b_Center_Position = False
        End With
        ' The same file names Form3_Load builds, placed in this test's Data folder.
        Fich_ZapBing_Pictures_XML = Reglages.Repertoire_ALLUSERDATA & "ZapBing_Pictures.xml"
        Fich_ZapBing_Random_XML = Reglages.Repertoire_ALLUSERDATA & "ZapBing_Random.xml"
        ' Module state survives between tests, so the wallpaper index is reset.
        index_Fond = 0
        charger_Fond()
    End Sub

    'Image de couleur unie
    Protected Function Photo(ByVal fichier As String, ByVal largeur As Integer, ByVal hauteur As Integer, ByVal couleur As Color) As String
        Using bmp As New Bitmap(largeur, hauteur)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(couleur)
            End Using
            ' Any name not ending in .png is saved as JPEG.
            bmp.Save(fichier, If(fichier.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
        Return fichier
    End Function

    Protected Function Fond_Ecran(Optional ByVal nom As String = "WallPaper.bmp") As Bitmap
        ' Read into memory so the file stays unlocked for the next change. New Bitmap copies the
        ' pixels, so the source image can be disposed.
        Using image As Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Reglages.Repertoire_Utilisateur_Temp & nom)))
            Return New Bitmap(image)
        End Using
    End Function

    'Nombre de pixels proches d'une couleur (écart de 40 par canal, pour le JPEG)
    Protected Shared Function Compter(ByVal bmp As Bitmap, ByVal couleur As Color) As Integer
        Dim x, y, n As Integer
        ' Every second pixel is sampled in each direction. An 800×600 image gives 400×300 = 120000
        ' samples.
        For y = 0 To bmp.Height - 1 Step 2
            For x = 0 To bmp.Width - 1 Step 2
                Dim p As Color = bmp.GetPixel(x, y)
                ' Each channel must differ by at most 39 to absorb JPEG noise.
                If Math.Abs(CInt(p.R) - couleur.R) < 40 And Math.Abs(CInt(p.G) - couleur.G) < 40 And Math.Abs(CInt(p.B) - couleur.B) < 40 Then n += 1
            Next
        Next
        Return n
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Any error while deleting is ignored, so cleanup never fails a test.
            System.IO.Directory.Delete(Racine, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
