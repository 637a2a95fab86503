'Surface de travail cachée : tailles et redimensionnement des images (Mod_ImageMagick, InitializePictureBox)
Public Class Form6

    'Mono ne met pas une PictureBox AutoSize à la taille de son image : il demande seulement la mise en page de
    'la fenêtre, une fois la PictureBox créée, et y passe les contrôles cachés. La surface la crée et suit l'image ici.
    Public Sub New()
        InitializeComponent()
        Dim fenetre As IntPtr = PictureBox1.Handle
    End Sub

    Private Sub Form6_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        If PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize And PictureBox1.Image IsNot Nothing Then PictureBox1.Size = PictureBox1.Image.Size
    End Sub
End Class
