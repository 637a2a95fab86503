'Fichier XML simple : les chemins partent de la racine ("xml/Chemin"), index choisit le noeud (0 = premier)
Public Class XMLFile
    ''' <summary>
    ''' Shared by every method. It is Nothing until CreateRoot or OpenFile is called, and again
    ''' after CloseFile.
    ''' </summary>
    Private document As System.Xml.XmlDocument

    Private Function Noeud(ByVal path As String, ByVal index As Integer) As System.Xml.XmlElement
        ' Item returns Nothing when fewer nodes match. Only GetElementValue checks for that; the
        ' other callers then throw NullReferenceException.
        Return CType(document.SelectNodes(path).Item(index), System.Xml.XmlElement)
    End Function

    Public Sub CreateRoot(ByVal name As String)
        document = New System.Xml.XmlDocument
        ' The declaration comes before the root, which is the document's only element at this
        ' level.
        document.AppendChild(document.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        document.AppendChild(document.CreateElement(name))
    End Sub

    Public Sub CreateElement(ByVal path As String, ByVal name As String, ByVal value As String, ByVal index As Integer)
        ' AppendChild returns the new element, whose text is then set.
        Noeud(path, index).AppendChild(document.CreateElement(name)).InnerText = value
    End Sub

    Public Sub CreateAttribute(ByVal path As String, ByVal name As String, ByVal value As String, ByVal index As Integer)
        Noeud(path, index).SetAttribute(name, value)
    End Sub

    Public Function GetAttribute(ByVal path As String, ByVal name As String, ByVal index As Integer) As String
        ' XmlElement.GetAttribute returns an empty string when the attribute is absent.
        Return Noeud(path, index).GetAttribute(name)
    End Function

    Public Function GetElementValue(ByVal path As String, ByVal name As String, ByVal index As Integer) As String
        ' Example: ("xml/Chemin", "Img2", 0) selects the first xml/Chemin/Img2.
        Dim n As System.Xml.XmlElement = Noeud(path & "/" & name, index)
        If n Is Nothing Then Return Nothing
        Return n.InnerText
    End Function

    Public Sub SetElementValue(ByVal path As String, ByVal name As String, ByVal value As String, ByVal index As Integer)
        Noeud(path & "/" & name, index).InnerText = value
    End Sub

    Public Sub OpenFile(ByVal file As String)
        document = New System.Xml.XmlDocument
        'Un flux plutôt qu'une adresse : le nom du fichier reste tel quel
        Using flux As System.IO.FileStream = System.IO.File.OpenRead(file)
            document.Load(flux)
        End Using
    End Sub

    Public Sub SaveFile(ByVal file As String)
        ' Overwrites the file if it exists.
        document.Save(file)
    End Sub

    Public Sub CloseFile()
        document = Nothing
    End Sub
End Class
