' Stands in for the Rss library (RssFeed and its channels, items and categories): downloads a feed and reads
' RSS 0.91/0.92/2.0 and RSS 1.0 (RDF) with System.Xml. Input that is not RSS throws.
Imports System.Net
Imports System.Xml

Namespace Global.Rss

    Public Class RssFeed
        Public ReadOnly Channels As New List(Of RssChannel)

        Public Shared Function Read(ByVal url As String) As RssFeed
            Return Read(url, Nothing)
        End Function

        Public Shared Function Read(ByVal url As String, ByVal proxy As WebProxy) As RssFeed
            Dim request As WebRequest = WebRequest.Create(url)
            If proxy IsNot Nothing Then request.Proxy = proxy
            Dim doc As XmlDocument = RssXml.Load(request)
            Dim root As XmlElement = doc.DocumentElement
            Dim feed As New RssFeed
            If root.LocalName = "rss" Then
                For Each channel As XmlElement In RssXml.Children(root, "channel")
                    feed.Channels.Add(New RssChannel(channel, channel, channel))
                Next
            ElseIf root.LocalName = "RDF" Then
                ' RSS 1.0: the items and the image stand beside the channel, not inside it
                For Each channel As XmlElement In RssXml.Children(root, "channel", RssXml.Rss10)
                    feed.Channels.Add(New RssChannel(channel, root, root))
                Next
            End If
            If feed.Channels.Count = 0 Then Throw New FormatException(url & " is not an RSS feed")
            Return feed
        End Function
    End Class

    Public Class RssChannel
        Public Title, Description, Link As String
        Public Image As RssImage
        Public ReadOnly Items As New RssItemCollection

        Friend Sub New(ByVal channel As XmlElement, ByVal itemParent As XmlElement, ByVal imageParent As XmlElement)
            Dim ns As String = channel.NamespaceURI
            Title = RssXml.Text(channel, "title", ns)
            Description = RssXml.Text(channel, "description", ns)
            Link = RssXml.Text(channel, "link", ns)
            For Each image As XmlElement In RssXml.Children(imageParent, "image", ns)
                If RssXml.Text(image, "url", ns) <> "" Then Me.Image = New RssImage(RssXml.Text(image, "url", ns))
            Next
            For Each item As XmlElement In RssXml.Children(itemParent, "item", ns)
                Items.Add(New RssItem(item))
            Next
        End Sub
    End Class

    Public Class RssImage
        Public Url As String

        Friend Sub New(ByVal url As String)
            Me.Url = url
        End Sub
    End Class

    Public Class RssItem
        Public Title, Description, Link As String
        Public ReadOnly Categories As New List(Of RssCategory)

        Friend Sub New(ByVal item As XmlElement)
            Dim ns As String = item.NamespaceURI
            Title = RssXml.Text(item, "title", ns)
            Description = RssXml.Text(item, "description", ns)
            Link = RssXml.Text(item, "link", ns)
            For Each category As XmlElement In RssXml.Children(item, "category", ns)
                Categories.Add(New RssCategory(category.InnerText))
            Next
        End Sub
    End Class

    Public Class RssCategory
        Public Name As String

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class RssItemCollection
        Inherits List(Of RssItem)
    End Class

    ' XML helpers shared with the Atom stand-in: load without fetching DTDs, find child elements by name and namespace
    Friend NotInheritable Class RssXml
        Friend Const Rss10 As String = "http://purl.org/rss/1.0/"

        Friend Shared Function Load(ByVal request As WebRequest) As XmlDocument
            Dim settings As New XmlReaderSettings
            settings.DtdProcessing = DtdProcessing.Ignore
            settings.XmlResolver = Nothing
            Dim doc As New XmlDocument
            Using response As WebResponse = request.GetResponse(), reader As XmlReader = XmlReader.Create(response.GetResponseStream(), settings)
                doc.Load(reader)
            End Using
            Return doc
        End Function

        Friend Shared Function Children(ByVal parent As XmlElement, ByVal name As String, Optional ByVal ns As String = "") As List(Of XmlElement)
            Dim found As New List(Of XmlElement)
            For Each node As XmlNode In parent.ChildNodes
                If node.NodeType = XmlNodeType.Element AndAlso node.LocalName = name AndAlso node.NamespaceURI = ns Then found.Add(CType(node, XmlElement))
            Next
            Return found
        End Function

        ' The text of the first child element with this name, "" when there is none
        Friend Shared Function Text(ByVal parent As XmlElement, ByVal name As String, ByVal ns As String) As String
            Dim found As List(Of XmlElement) = Children(parent, name, ns)
            If found.Count = 0 Then Return ""
            Return found(0).InnerText.Trim()
        End Function
    End Class

End Namespace
