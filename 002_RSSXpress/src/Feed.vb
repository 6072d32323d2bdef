''' <summary>
''' Holds the stored values for one feed: its number, folder, text and address fields, an unread
''' count, and auto-refresh and updated flags. Three constructors fill these fields. They differ in
''' how many values are given and in whether database-empty values become empty strings. After that,
''' every field is read and changed through paired Get/set methods that store or return the value
''' with no checks. The class only keeps values and does no reading, writing or fetching of its own.
''' </summary>
Public Class Feed
    '
    'Déclaration des paramètres Id,Folder,Title, Url, Description, Autorefresh
    '
    Dim id As Integer
    Dim folder As Integer
    Dim title As String
    Dim url As String
    Dim description As String
    Dim imageUrl As String
    Dim websiteUrl As String
    Dim autorefresh As Boolean
    Dim nbUnreadItems As Integer
    Dim updated As Boolean

    '
    'Constructeur
    '

    ' Ajout rapide d'un flux RSS (permanent et sur disque dur)
    ' Seules les informations (num, titre, url et description sont enregistrées avant d'être écrites sur le HD)
    ' Le Folder : 0=Flux RSS général, 1=Flux RSS générés via Popup ou sur la page de recherche
    '
    Public Sub New(ByVal num As Integer, ByVal folderNum As Integer, ByVal feedName As String, ByVal feedUrl As String, ByVal feedDescription As String, ByVal feedImageUrl As String, ByVal feedWebsiteUrl As String)
        ' This short form never assigns the unread count or auto-refresh, so they start at the
        ' language defaults of 0 and False. The updated flag is also set to False explicitly.
        id = num
        folder = folderNum
        title = feedName
        url = feedUrl
        updated = False
        ' Each of the three optional text fields is tested by its runtime type name. If the name
        ' is "DBNull", the field becomes "". Otherwise the argument is copied as given.
        If feedDescription.GetType().Name = "DBNull" Then
            description = ""
        Else
            description = feedDescription
        End If
        If feedImageUrl.GetType().Name = "DBNull" Then
            imageUrl = ""
        Else
            imageUrl = feedImageUrl
        End If
        If feedWebsiteUrl.GetType().Name = "DBNull" Then
            websiteUrl = ""
        Else
            websiteUrl = feedWebsiteUrl
        End If
    End Sub

    ' Chargement au démarrage (depuis le HD)
    '
    Public Sub New(ByVal num As Integer, ByVal folderNum As Integer, ByVal feedName As String, ByVal feedUrl As String, ByVal feedDescription As String, ByVal feedImageUrl As String, ByVal feedWebsiteUrl As String, ByVal feedNbUnreadItems As Integer, ByVal autorefreshValue As Boolean)
        ' This startup form copies every argument unchanged and has no DBNull handling, so callers
        ' must pass real strings. The updated flag always starts False here.
        id = num
        folder = folderNum
        title = feedName
        url = feedUrl
        description = feedDescription
        imageUrl = feedImageUrl
        websiteUrl = feedWebsiteUrl
        nbUnreadItems = feedNbUnreadItems
        autorefresh = autorefreshValue
        updated = False
    End Sub
    Public Sub New(ByVal num As Integer, ByVal folderNum As Integer, ByVal feedName As String, ByVal feedUrl As String, ByVal feedDescription As String, ByVal feedImageUrl As String, ByVal feedWebsiteUrl As String, ByVal feedNbUnreadItems As Integer, ByVal autorefreshValue As Boolean, ByVal updatedValue As Boolean)
        ' This form matches the startup form except that the updated flag comes from the caller
        ' rather than being forced to False.
        id = num
        folder = folderNum
        title = feedName
        url = feedUrl
        description = feedDescription
        imageUrl = feedImageUrl
        websiteUrl = feedWebsiteUrl
        nbUnreadItems = feedNbUnreadItems
        autorefresh = autorefreshValue
        updated = updatedValue
    End Sub

    '
    'Getters et Setters
    '
    Public Function GetId() As Integer
        Return id
    End Function
    Public Sub setId(ByVal num As Integer)
        id = num
    End Sub
    Public Function GetFolder() As Integer
        Return folder
    End Function
    Public Sub setFolder(ByVal folderId As Integer)
        folder = folderId
    End Sub
    Public Function GetTitle() As String
        Return title
    End Function
    Public Sub setTitle(ByVal feedtitle As String)
        title = feedtitle
    End Sub
    Public Function GetUrl() As String
        Return url
    End Function
    Public Sub setUrl(ByVal feedUrl As String)
        url = feedUrl
    End Sub
    Public Function GetDescription() As String
        Return description
    End Function
    Public Sub SetDescription(ByVal feedDescription As String)
        description = feedDescription
    End Sub
    Public Function GetImageUrl() As String
        Return imageUrl
    End Function
    Public Sub SetImageUrl(ByVal feedImageUrl As String)
        imageUrl = feedImageUrl
    End Sub
    Public Function GetWebsiteUrl() As String
        Return websiteUrl
    End Function
    Public Sub SetWebsiteUrl(ByVal feedWebsiteUrl As String)
        websiteUrl = feedWebsiteUrl
    End Sub
    Public Function getAutorefresh() As Boolean
        Return autorefresh
    End Function
    Public Sub setAutorefresh(ByVal autorefreshValue As Boolean)
        autorefresh = autorefreshValue
    End Sub
    Public Function GetNbUnreadItems() As Integer
        Return nbUnreadItems
    End Function
    ''' <summary>
    ''' There is no range check, so any integer, including a negative one, is kept as given.
    ''' </summary>
    Public Sub setNbUnreadItems(ByVal feedNbUnreadItems As Integer)
        nbUnreadItems = feedNbUnreadItems
    End Sub
    ''' <summary>
    ''' Nothing in this class changes the flag by itself; it moves only through a constructor or
    ''' setUpdated.
    ''' </summary>
    Public Function isUpdated() As Boolean
        Return updated
    End Function
    Public Function setUpdated(ByVal value As Boolean)
        updated = value
    End Function
End Class
