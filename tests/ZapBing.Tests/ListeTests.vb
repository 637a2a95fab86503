'Démarrage, liste des images et ordre aléatoire (Sauvegarder_Bing, Charger_Bing, Rand)
Public Class ListeTests
    Inherits Banc

    <Fact>
    Public Sub Le_demarrage_montre_le_nombre_d_images_et_ecrit_les_deux_listes()
        Photo(Reglages.Repertorie_Bing & "a.jpg", 64, 48, Color.Red)
        Photo(Reglages.Repertorie_Bing & "b.png", 64, 48, Color.Blue)
        ' A non-image file must not be counted.
        System.IO.File.WriteAllText(Reglages.Repertorie_Bing & "notes.txt", "x")
        ' Without the list, Form3_Load takes the scanning branch.
        System.IO.File.Delete(Fich_ZapBing_Pictures_XML)
        ' Show raises Form3_Load on the default instance.
        Tray.Show()
        Assert.Equal("ZapBing [2]", Tray.ntInc.Text)
        Assert.True(Tray.ntInc.Visible)
        Assert.True(System.IO.File.Exists(Fich_ZapBing_Pictures_XML))
        Assert.True(System.IO.File.Exists(Fich_ZapBing_Random_XML))
    End Sub

    <Fact>
    Public Sub Chaque_image_sort_une_fois_par_cycle_et_le_reste_est_ignore()
        Dim cycle, i As Integer
        ' Created out of order; the list is sorted, so Img1 is a.jpg.
        For Each nom As String In {"c.jpg", "a.jpg", "b.png"}
            Photo(Reglages.Repertorie_Bing & nom, 32, 32, Color.Green)
        Next
        System.IO.File.WriteAllText(Reglages.Repertorie_Bing & "notes.txt", "x")
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        Assert.Equal(3, Nb_ZapBing_Pictures)
        Assert.EndsWith("a.jpg", xFile_ZapBing_Pictures.GetElementValue("xml/Chemin", "Img1", 0))
        ' Over two full cycles, each picture must come out exactly once per three draws.
        For cycle = 1 To 2
            Dim tirage As New List(Of String)
            For i = 1 To 3
                tirage.Add(System.IO.Path.GetFileName(Rand()))
            Next
            tirage.Sort()
            Assert.Equal({"a.jpg", "b.png", "c.jpg"}, tirage)
        Next
        'Charger_Bing relit la position dans le fichier aléatoire
        t_rnd_index = 0
        Charger_Bing()
        ' The saved position read back after two full cycles is 1.
        Assert.Equal(1, t_rnd_index)
    End Sub

    <Fact>
    Public Sub Une_image_disparue_reconstruit_la_liste()
        Dim i As Integer
        For Each nom As String In {"a.jpg", "b.jpg", "c.jpg"}
            Photo(Reglages.Repertorie_Bing & nom, 32, 32, Color.Green)
        Next
        Sauvegarder_Bing(Reglages.Repertorie_Bing)
        ' Deleted after listing, so a draw eventually reaches the missing file.
        System.IO.File.Delete(Reglages.Repertorie_Bing & "b.jpg")
        For i = 1 To 3
            If Rand() Is Nothing Then Exit For
        Next
        Assert.True(i <= 3)
        Assert.Equal(2, Nb_ZapBing_Pictures)
        ' The rebuilt list's nb attribute holds the new count as text.
        Assert.Equal("2", xFile_ZapBing_Pictures.GetAttribute("xml/Chemin", "nb", 0))
    End Sub

    <Fact>
    Public Sub TrierRapide_trie_de_l_index_1_a_la_fin()
        Dim t() As String = {"zz", "b", "c", "a", "b", "B"}
        ' Only indices 1 to 5 are sorted; "zz" at index 0 stays. Uppercase "B" comes before "a",
        ' and duplicates are kept.
        TrierRapide_TEXTE(1, 5, t)
        Assert.Equal({"zz", "B", "a", "b", "b", "c"}, t)
    End Sub
End Class
