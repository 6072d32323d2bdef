' A tab page that hosts a WebBrowser ActiveX control under a flat navigation toolbar, with an
' address box and a close picture, for showing a news or search page. The constructor builds the
' controls and hides the email button when the news id is 0. It then replaces the tooltips with
' localized text and finally navigates to the given URL. Toolbar clicks are dispatched on each
' button's Tag string, and the address box follows completed navigations and navigates when Enter
' is pressed. Pop-ups are confirmed with the user when the anti-popup option is on, and the close
' picture or a double-click disposes the tab.
Option Explicit On
Option Strict Off

Imports System.Reflection
Imports RSSXpress.Form1
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Class TabPageBrowser
    Inherits TabPage

    Friend WithEvents navigation As ToolBar
    Friend WithEvents imagesMenu As ImageList
    Friend WithEvents buttonPrevious As ToolBarButton
    Friend WithEvents buttonNext As ToolBarButton
    Friend WithEvents buttonReload As ToolBarButton
    Friend WithEvents separator1 As ToolBarButton
    Friend WithEvents buttonEmail As ToolBarButton
    Friend WithEvents ClosePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents urlBox As System.Windows.Forms.TextBox
    Friend WithEvents tabBrowser As AxSHDocVw.AxWebBrowser
    Dim optionsINI As INIReader = New INIReader(System.Windows.Forms.Application.StartupPath & "\config\options.ini")
    ''' <summary>
    ''' The language file path is built from the saved option, so a value of "English" opens
    ''' lang\English.lng.
    ''' </summary>
    Dim langueINI As INIReader = New INIReader(System.Windows.Forms.Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")

    ''' <summary>
    ''' Only absolute http or https addresses are passed to Process.Start, which opens them with the
    ''' system's default handler. Anything else, for example a relative path or a file: URI, shows
    ''' the localized error and returns; Convert.ToString turns Nothing into an empty string, which
    ''' also fails TryCreate. A Win32Exception, meaning no handler was found, is ignored silently,
    ''' while any other failure shows the same message.
    ''' </summary>
    Public Sub VisitLink(ByVal url As Object)
        ' open the link with the default browser if found
        Dim link As String = Convert.ToString(url)
        Dim target As Uri = Nothing
        If Not Uri.TryCreate(link, UriKind.Absolute, target) OrElse _
           (target.Scheme <> Uri.UriSchemeHttp AndAlso target.Scheme <> Uri.UriSchemeHttps) Then
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
            Return
        End If
        Try
            Process.Start(target.AbsoluteUri)
        Catch eW32 As System.ComponentModel.Win32Exception
            ' no browser found
        Catch ex As Exception
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "UnableToOpenTheLinkThatWasClicked"))
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the English tooltips set in the constructor, using its own readers for
    ''' options.ini and the language file rather than the class fields. The email button borrows the
    ''' InformFriend text from the list view context menu section.
    ''' </summary>
    Private Sub language()
        Dim optionsINI As New INIReader(System.Windows.Forms.Application.StartupPath & "\config\options.ini")
        Dim langueINI As New INIReader(System.Windows.Forms.Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")

        buttonPrevious.ToolTipText = langueINI.ReadString("Browser", "GoBackOnePage")
        buttonNext.ToolTipText = langueINI.ReadString("Browser", "GoForwardOnePage")
        buttonReload.ToolTipText = langueINI.ReadString("Browser", "ReloadCurrentPage")
        buttonEmail.ToolTipText = langueINI.ReadString("ListviewContextMenu", "InformFriend")
    End Sub

    Public Sub New(ByVal title As String, ByVal url As String, ByVal imageslist As System.Windows.Forms.ImageList, ByVal idNews As Integer)
        AutoScroll = False
        Me.Text = title
        ToolTipText = title

        tabBrowser = New AxSHDocVw.AxWebBrowser
        ' The ActiveX control is added and configured between BeginInit and EndInit; Dock Fill
        ' makes the fixed Location and Size irrelevant once the page lays out.
        CType(Me.tabBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Controls.Add(Me.tabBrowser)
        Me.tabBrowser.ContainingControl = CType(Me.Container, ContainerControl)
        Me.tabBrowser.Enabled = True
        Me.tabBrowser.Location = New System.Drawing.Point(100, 100)
        Me.tabBrowser.Size = New System.Drawing.Size(416, 192)
        Me.tabBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabBrowser.TabIndex = 0
        CType(Me.tabBrowser, System.ComponentModel.ISupportInitialize).EndInit()

        ClosePictureBox = New PictureBox
        Controls.Add(ClosePictureBox)
        urlBox = New TextBox
        Controls.Add(urlBox)
        navigation = New ToolBar
        Controls.Add(navigation)
        buttonPrevious = New ToolBarButton
        buttonNext = New ToolBarButton
        buttonReload = New ToolBarButton
        separator1 = New ToolBarButton
        buttonEmail = New ToolBarButton

        ' Image indexes 0 to 3 refer to the caller's image list, so that list needs at least four
        ' images in the order back, forward, reload, email.
        buttonPrevious.ImageIndex = 0
        ' These Tag strings are the keys matched in navigation_ButtonClick.
        buttonPrevious.Tag = "previous"
        buttonPrevious.ToolTipText = "Go back one page"

        buttonNext.ImageIndex = 1
        buttonNext.Tag = "forward"
        buttonNext.ToolTipText = "Go forward one page"

        buttonReload.ImageIndex = 2
        buttonReload.Tag = "reload"
        buttonReload.ToolTipText = "Reload current page"

        separator1.Style = ToolBarButtonStyle.Separator

        buttonEmail.ImageIndex = 3
        buttonEmail.Tag = "email"
        buttonEmail.ToolTipText = "Inform a friend of this news by email"

        navigation.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        navigation.Buttons.AddRange(New ToolBarButton() {Me.buttonPrevious, Me.buttonNext, Me.buttonReload, Me.separator1, Me.buttonEmail})
        navigation.ButtonSize = New System.Drawing.Size(32, 32)
        navigation.DropDownArrows = True
        navigation.ImageList = imageslist
        navigation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        navigation.Location = New System.Drawing.Point(0, 0)
        navigation.Name = "toolbar1"
        navigation.ShowToolTips = True
        navigation.Size = New System.Drawing.Size(500, 32)
        navigation.TabIndex = 0

        urlBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        urlBox.Dock = System.Windows.Forms.DockStyle.Top
        urlBox.Location = New System.Drawing.Point(12, 12)
        urlBox.Name = "urlBox"
        urlBox.Size = New System.Drawing.Size(200, 20)
        urlBox.TabIndex = 2
        urlBox.TabStop = False

        ClosePictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ClosePictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Dim _executingAssembly As Assembly = Assembly.GetExecutingAssembly()

        ' The close icon is read from an embedded resource, so the resource name must match the
        ' assembly's default namespace plus the file name.
        ClosePictureBox.Image = System.Drawing.Image.FromStream(_executingAssembly.GetManifestResourceStream("RSSXpress.close.png"))
        ClosePictureBox.Location = New System.Drawing.Point(180, 6)
        ClosePictureBox.Name = "ClosePictureBox"
        ClosePictureBox.Size = New System.Drawing.Size(14, 14)
        ClosePictureBox.TabIndex = 1
        ClosePictureBox.TabStop = False

        ' Tag keeps the news id; 0 marks a search page, which gets no separator or email button.
        ' The comparison on an Object relies on Option Strict Off.
        Me.Tag = idNews
        If Me.Tag = 0 Then 'Si on appel une page de recherche, on ne rajoute pas de boutons (répéter, envoyer par mail)
            separator1.Visible = False
            buttonEmail.Visible = False
        End If

        ' Localization runs before navigation, so the tooltips are already translated when the
        ' page starts loading.
        language()
        tabBrowser.Navigate(url)
    End Sub

    Private Sub navigation_ButtonClick(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles navigation.ButtonClick

        ' The WebBrowser raises a COMException when there is no history in the requested
        ' direction; catching it makes Previous or Next do nothing in that case.
        Select Case e.Button.Tag
            Case "previous"

                Try
                    tabBrowser.GoBack()
                Catch ex As COMException

                End Try

            Case "forward"

                Try
                    tabBrowser.GoForward()
                Catch ex As COMException

                End Try

            Case "reload"
                tabBrowser.CtlRefresh()

            Case "email"
                ' Walks three parents up to reach the main form and reuses its list view context
                ' menu handler, passing ListView1 as the sender.
                Dim Frm As RSSXpress.Form1 = CType(Me.Parent.Parent.Parent, Form1)
                Frm.ListviewMenuInformFriendByEmail_Click(Frm.ListView1, Nothing)
        End Select
    End Sub

    Private Sub tabBrowser_NavigateComplete21(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles tabBrowser.NavigateComplete2
        ' Keeps the address box in step with the browser after each completed navigation,
        ' including ones started by links or history.
        urlBox.Text = tabBrowser.LocationURL
    End Sub

    Private Sub urlBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles urlBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' The typed text is handed to the browser as is, with no check of its scheme.
            tabBrowser.Navigate(urlBox.Text)
        End If
    End Sub

    Private Sub tabBrowser_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles tabBrowser.NewWindow2
        ' CBool parses the stored string, for example "True"; a missing or non-boolean value
        ' throws. When the option is off, new windows open without asking.
        If CBool(optionsINI.ReadString("Advanced", "activateAntipopup")) Then
            Dim reponse = MessageBox.Show(langueINI.ReadString("MsgboxMessage", "DoYouWantToAllowThisPopup"), langueINI.ReadString("MsgboxMessage", "PopupDetected"), _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question)
            If reponse = System.Windows.Forms.DialogResult.No Then
                ' Setting cancel stops the browser from opening the new window.
                e.cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves both the close picture and a double-click on the page; disposing the page
    ''' removes it from its tab control.
    ''' </summary>
    Private Sub TabPageBrowser_DoubleClick__ClosePicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClosePictureBox.Click, Me.DoubleClick
        Me.Dispose()
    End Sub

    Private Sub navigation_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles navigation.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right button press on the toolbar clears the parent's context menu so it does not
            ' appear over the toolbar; nothing here restores it afterwards.
            Me.Parent.ContextMenu = Nothing
        End If
    End Sub
End Class
