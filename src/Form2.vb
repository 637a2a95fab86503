'Page Bing : une fois chargée, les images jpg laissées dans le cache du navigateur rejoignent le répertoire Bing
Public Class Form2

    Private Sub WB_Bing_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WB_Bing.DocumentCompleted
        Dim fic, destination As String
        Form1.TSSL_Timer.Text = Trad_Lang(33)
        For Each fic In System.IO.Directory.GetFiles(My.Settings.Repertoire_IE_Temp_Perso, "*.jpg", System.IO.SearchOption.AllDirectories)
            destination = My.Settings.Repertorie_Bing & System.IO.Path.GetFileName(fic)
            If Not System.IO.File.Exists(destination) Then System.IO.File.Copy(fic, destination)
        Next
        If b_ClearIE Then ClearIE()
        Sauvegarder_Bing(My.Settings.Repertorie_Bing)
        Form1.TSSL_Timer.Text = Trad_Lang(13)
    End Sub
End Class
