' Stands in for the Atom.Core library (AtomFeed, AtomEntry, AtomLink): downloads a feed and reads Atom 0.3 and 1.0
' with System.Xml (helpers in Rss.vb). Input that is not Atom throws.
Imports System.Net
Imports System.Xml
Imports Rss

Namespace Global.Atom.Core

    Public Enum Relationship
        Alternate = 0
        Other = 1
    End Enum

    Public Class AtomFeed
        Public Title, Tagline As AtomContentConstruct
        Public ReadOnly Links As New List(Of AtomLink)
        Public ReadOnly Entries As New List(Of AtomEntry)

        Public Shared Function Load(ByVal url As String) As AtomFeed
            Return Load(WebRequest.Create(url))
        End Function

        Public Shared Function Load(ByVal request As WebRequest) As AtomFeed
            Dim root As XmlElement = RssXml.Load(request).DocumentElement
            Dim ns As String = root.NamespaceURI
            If root.LocalName <> "feed" OrElse (ns <> "http://www.w3.org/2005/Atom" AndAlso ns <> "http://purl.org/atom/ns#") Then
                Throw New FormatException(request.RequestUri.ToString & " is not an Atom feed")
            End If
            Dim feed As New AtomFeed
            feed.Title = AtomContentConstruct.Read(root, "title")
            ' Atom 1.0 calls the tagline "subtitle"
            feed.Tagline = AtomContentConstruct.Read(root, "tagline")
            If feed.Tagline Is Nothing Then feed.Tagline = AtomContentConstruct.Read(root, "subtitle")
            If feed.Tagline Is Nothing Then feed.Tagline = New AtomContentConstruct("")
            If feed.Title Is Nothing Then feed.Title = New AtomContentConstruct("")
            AtomLink.ReadAll(root, feed.Links)
            For Each entry As XmlElement In RssXml.Children(root, "entry", ns)
                feed.Entries.Add(New AtomEntry(entry))
            Next
            Return feed
        End Function
    End Class

    Public Class AtomEntry
        Public Title, Summary As AtomContentConstruct
        Public ReadOnly Links As New List(Of AtomLink)

        Friend Sub New(ByVal entry As XmlElement)
            Title = AtomContentConstruct.Read(entry, "title")
            If Title Is Nothing Then Title = New AtomContentConstruct("")
            ' Summary stays Nothing when the entry has neither summary nor content
            Summary = AtomContentConstruct.Read(entry, "summary")
            If Summary Is Nothing Then Summary = AtomContentConstruct.Read(entry, "content")
            AtomLink.ReadAll(entry, Links)
        End Sub
    End Class

    Public Class AtomContentConstruct
        Public Content As String

        Friend Sub New(ByVal content As String)
            Me.Content = content
        End Sub

        ' Nothing when the parent has no such element; inline XHTML/XML content is kept as markup
        Friend Shared Function Read(ByVal parent As XmlElement, ByVal name As String) As AtomContentConstruct
            Dim found As List(Of XmlElement) = RssXml.Children(parent, name, parent.NamespaceURI)
            If found.Count = 0 Then Return Nothing
            Dim e As XmlElement = found(0)
            If e.GetAttribute("type") = "xhtml" OrElse e.GetAttribute("mode") = "xml" Then Return New AtomContentConstruct(e.InnerXml.Trim())
            Return New AtomContentConstruct(e.InnerText.Trim())
        End Function
    End Class

    Public Class AtomLink
        Public Rel As Relationship
        Public HRef As String

        Friend Shared Sub ReadAll(ByVal parent As XmlElement, ByVal links As List(Of AtomLink))
            For Each e As XmlElement In RssXml.Children(parent, "link", parent.NamespaceURI)
                Dim link As New AtomLink
                link.HRef = e.GetAttribute("href")
                ' A link without rel is an alternate link
                If e.GetAttribute("rel") = "" OrElse e.GetAttribute("rel") = "alternate" Then link.Rel = Relationship.Alternate Else link.Rel = Relationship.Other
                links.Add(link)
            Next
        End Sub
    End Class

End Namespace
