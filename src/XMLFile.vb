''' <summary>
''' An XML file reached by paths such as "xml/Chemin": the index picks one of the nodes that the
''' path finds, and every value goes in and out as a string.
''' </summary>
Public Class XMLFile
    Private Document As New XmlDocument

    Private Function Noeud(ByVal Chemin As String, ByVal index As Integer) As XmlElement
        Return Document.SelectNodes(Chemin)(index)
    End Function

    Public Sub CreateRoot(ByVal Nom As String)
        Document = New XmlDocument
        Document.AppendChild(Document.CreateElement(Nom))
    End Sub

    Public Sub CreateAttribute(ByVal Chemin As String, ByVal Nom As String, ByVal Valeur As String, ByVal index As Integer)
        Noeud(Chemin, index).SetAttribute(Nom, Valeur)
    End Sub

    Public Sub CreateElement(ByVal Chemin As String, ByVal Nom As String, ByVal Valeur As String, ByVal index As Integer)
        Dim Element As XmlElement = Document.CreateElement(Nom)
        If Valeur <> Nothing Then Element.InnerText = Valeur
        Noeud(Chemin, index).AppendChild(Element)
    End Sub

    Public Function GetAttribute(ByVal Chemin As String, ByVal Nom As String, ByVal index As Integer) As String
        Return Noeud(Chemin, index).GetAttribute(Nom)
    End Function

    ''' <summary>
    ''' Nothing when the element is missing.
    ''' </summary>
    Public Function GetElementValue(ByVal Chemin As String, ByVal Nom As String, ByVal index As Integer) As String
        Dim Element As XmlNode = Noeud(Chemin, index).Item(Nom)
        If Element Is Nothing Then Return Nothing
        Return Element.InnerText
    End Function

    Public Sub SetElementValue(ByVal Chemin As String, ByVal Nom As String, ByVal Valeur As String, ByVal index As Integer)
        Noeud(Chemin, index).Item(Nom).InnerText = Valeur
    End Sub

    Public Sub OpenFile(ByVal Fichier As String)
        Document = New XmlDocument
        Document.Load(Fichier)
    End Sub

    Public Sub SaveFile(ByVal Fichier As String)
        Document.Save(Fichier)
    End Sub

    Public Sub CloseFile()
        Document = New XmlDocument
    End Sub
End Class
