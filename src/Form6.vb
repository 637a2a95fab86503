'Surface de travail cachée : tailles et redimensionnement des images (Mod_ImageMagick, InitializePictureBox)
Public Class Form6

End Class
