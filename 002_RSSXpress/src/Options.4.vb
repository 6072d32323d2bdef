Imports System.IO
Imports Microsoft.Win32

Partial Public Class Options
    Inherits Form

    Private Sub updateLanguageOptions()

        Me.Text = langueINI.ReadString("MainMenu", "Options")

        ' tab "action"
        ActionsGroupBox.Text = langueINI.ReadString("Options", "Actions")
        minimizeOnClose.Text = langueINI.ReadString("Options", "MinimizedInSystrayOnClose")
        ActivateTheNewTabCheckBox.Text = langueINI.ReadString("Options", "ActivateTheNewTab")
        ConfirmExitCheckBox.Text = langueINI.ReadString("Options", "ConfirmWhenExiting")
        runOnStartup.Text = langueINI.ReadString("Options", "RunRSSXpressOnStartup")
        startMinimized.Text = langueINI.ReadString("Options", "StartMinimizedToTray")
        checkMsgsOnStartup.Text = langueINI.ReadString("Options", "CheckMessagesOnStartup")
        apply.Text = langueINI.ReadString("General", "Apply")
        cancel.Text = langueINI.ReadString("General", "Cancel")
        popupNotificationGroupBox.Text = langueINI.ReadString("Options", "PopupNotifications")
        popupNotification.Text = langueINI.ReadString("Options", "Activate")
        SoundNotificationGroupBox.Text = langueINI.ReadString("Options", "SoundNotifications")
        RefreshFrequencyGroupBox.Text = langueINI.ReadString("Options", "RefreshFrequency")
        Label5.Text = langueINI.ReadString("Options", "minutes")
        KeepTheNewsOfTheLabel.Text = langueINI.ReadString("Options", "KeepTheNewsOfThe")
        lastDays.Text = langueINI.ReadString("Options", "LastDays")
        DeleteReadNewsWhenExitingCheckBox.Text = langueINI.ReadString("Options", "DeleteReadNewsWhenExiting")
        TimeBeforeClosingLabel.Text = langueINI.ReadString("Options", "TimeBeforeClosing")
        Label9.Text = langueINI.ReadString("Options", "seconds")

        ' tab "appearance"
        TabPageAppearance.Text = langueINI.ReadString("Options", "Appearance")
        ChangeSoundButton.Text = langueINI.ReadString("Options", "Change")
        testSoundButton.Text = langueINI.ReadString("Options", "Test")
        FileLabel.Text = langueINI.ReadString("Options", "File")
        FileLabel2.Text = langueINI.ReadString("Options", "File")
        playSound.Text = langueINI.ReadString("Options", "PlayASoundWhenNewMessagesArrive")

        ' tab "connection"
        TabPageConnection.Text = langueINI.ReadString("Options", "Connection")
        ProxySettingGroupBox.Text = langueINI.ReadString("Options", "ProxySetting")
        proxyPortLabel.Text = langueINI.ReadString("Options", "Port")
        proxyAdressLabel.Text = langueINI.ReadString("Options", "Address")
        useProxy.Text = langueINI.ReadString("Options", "UseAProxyForMyConnection")

        ' tab "startup"
        TabPageStartup.Text = langueINI.ReadString("Options", "Startup")
        StartupGroupBox.Text = langueINI.ReadString("Options", "Startup")
        checkNewVersion.Text = langueINI.ReadString("Options", "CheckForNewVersionOfRSSXpress")
        expandAllNodes.Text = langueINI.ReadString("Options", "ExpandAllTheNodes")

        ' tab advanced
        TabPageAdvanced.Text = langueINI.ReadString("Options", "Advanced")
        OpenFullNewsClicking.Text = langueINI.ReadString("Options", "OpenFullNewsClicking")
        openInDefaultBrowser.Text = langueINI.ReadString("Options", "OpenInDefaultBrowserWhenDoubleClickingOnAnItem")
        secondsLabel.Text = langueINI.ReadString("Options", "seconds")
        TimeBeforeBarkingNewsReadGroupBox.Text = langueINI.ReadString("Options", "TimeBeforeMarkingANewsAsRead")

        ' tab parameters
        TabPageParameters.Text = langueINI.ReadString("Options", "Parameters")
        LanguageGroupBox.Text = langueINI.ReadString("Options", "Language")
        NewsRemovalGroupBox.Text = langueINI.ReadString("Options", "NewsRemoval")
        KeepAllNews.Text = langueINI.ReadString("Options", "KeepAllTheNewsInTheDatabase")

        SaveFileDialog.Title = langueINI.ReadString("Options", "ChooseAFileName")
        TreeviewFontGroupBox.Text = langueINI.ReadString("Options", "TreeviewFont")
        TreeviewFontButton.Text = langueINI.ReadString("Options", "ChangeTheFont")
        ListviewFontGroupBox.Text = langueINI.ReadString("Options", "ListviewFont")
        ListviewFontButton.Text = langueINI.ReadString("Options", "ChangeTheFont")


        ' tab news preview
        MoreNewsPreviewLabel.Text = langueINI.ReadString("Options", "MoreNewsPreview")
        NewsPreviewGroupBox.Text = langueINI.ReadString("Options", "NewsPreview")
        NewsPreviewFileLabel.Text = langueINI.ReadString("Options", "File")
        DefaultNewsPreviewButton.Text = langueINI.ReadString("Options", "Default")

        ' tab notifier
        TabPageNotifier.Text = langueINI.ReadString("Options", "Notifier")
        TestNotifierButton.Text = langueINI.ReadString("Options", "Test")
        DefaultNotifierButton.Text = langueINI.ReadString("Options", "Default")
        MoreNotifiersLabel.Text = langueINI.ReadString("Options", "MoreNotifiers")

        ' tab advanced
        RefreshPriorityGroupBox.Text = langueINI.ReadString("Options", "RefreshPriority")
        LowestPriorityLabel.Text = langueINI.ReadString("Options", "Lowest")
        HighestPriorityLabel.Text = langueINI.ReadString("Options", "Highest")
        AnonymousStatsGroupBox.Text = langueINI.ReadString("Options", "AnonymousStats")
        EnableAnonymousStats.Text = langueINI.ReadString("Options", "Activate")
        MouseClicksGroupBox.Text = langueINI.ReadString("Options", "MouseClicks")
        WhenDescriptionLessThan.Text = langueINI.ReadString("Options", "WhenDescriptionLessThan")
        Characters.Text = langueINI.ReadString("Options", "Characters")
        AntipopupGroupBox.Text = langueINI.ReadString("Options", "Antipopup")
        ActivateAntipopup.Text = langueINI.ReadString("Options", "AdviseMeWhenApopupIsTryingToOpen")

    End Sub

	''' <summary>
	''' Load only applies the translated texts. The stored settings are loaded by init, which the
	''' caller runs on its own.
	''' </summary>
	Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		updateLanguageOptions()
	End Sub

    Public Sub init()
        ' callerForm must be set before init is called. Its icon, timer, tree view and list view
        ' are all used by this form.
        Me.Icon = callerForm.Icon

        ' APPEARANCE TAB
        minimizeOnClose.Checked = INI.ReadString("Appearance", "minimizeOnClose")
        ActivateTheNewTabCheckBox.Checked = INI.ReadString("Parameters", "DisplayTheOpenTab")
        ConfirmExitCheckBox.Checked = INI.ReadString("Parameters", "ConfirmExit")
        popupNotification.Checked = INI.ReadString("Appearance", "popupNotification")
        timePopup.Text = INI.ReadString("Appearance", "timePopup")
        ' The dependent controls are only disabled here, never enabled. When popups are on they
        ' keep the state set in the designer.
        If popupNotification.Checked = False Then
            timePopup.Enabled = False
            DefaultNotifierButton.Enabled = False
            TestNotifierButton.Enabled = False
        End If

        playSound.Checked = INI.ReadString("Appearance", "playSound")
        soundFile.Text = INI.ReadString("Appearance", "soundFile")
        If playSound.Checked = False Then
            ChangeSoundButton.Enabled = False
            testSoundButton.Enabled = False
        End If

        ' STARTUP TAB
        runOnStartup.Checked = lancementAutoActif()
        startMinimized.Checked = INI.ReadString("Startup", "startMinimized")
        checkMsgsOnStartup.Checked = INI.ReadString("Startup", "checkMsgsOnStartup")
        expandAllNodes.Checked = INI.ReadString("Startup", "expandAllNodes")
        checkNewVersion.Checked = INI.ReadString("Startup", "checkNewVersion")

        ' PARAMETERS TAB
        frequencyUpdates.Text = INI.ReadString("Parameters", "frequencyUpdates")
        KeepAllNews.Checked = INI.ReadString("Parameters", "keepAllNews")
        nbDaysNewsArchived.Text = INI.ReadString("Parameters", "nbDaysNewsArchived")
        DeleteReadNewsWhenExitingCheckBox.Checked = INI.ReadString("Parameters", "DeleteReadNewsWhenExiting")

        ' CONNECTION TAB
        useProxy.Checked = INI.ReadString("Connection", "useProxy")
        proxyAddress.Text = INI.ReadString("Connection", "proxyAddress")
        proxyPort.Text = INI.ReadString("Connection", "proxyPort")
        If useProxy.Checked Then
            proxyAddress.Enabled = True
            proxyPort.Enabled = True
        Else
            proxyAddress.Enabled = False
            proxyPort.Enabled = False
        End If

        ' TAB ADVANCED
        OpenFullNewsClicking.Checked = INI.ReadString("Advanced", "OpenFullNewsClicking")
        If OpenFullNewsClicking.Checked Then
            DescriptionCharLimit.Enabled = True
        Else
            DescriptionCharLimit.Enabled = False
        End If
        ' The limit is loaded whatever its enabled state, so turning the option on later shows the
        ' saved value.
        DescriptionCharLimit.Text = INI.ReadString("Advanced", "OpenFullNewsClickingCharLimit")
        openInDefaultBrowser.Checked = INI.ReadString("Advanced", "openInDefaultBrowser")
        TimeBeforeNewsReadTextBox.Text = INI.ReadString("Advanced", "timeBeforeNewsRead")
        ' The TrackBar throws if the stored value is outside its Minimum to Maximum range.
        RefreshPriorityTrackBar.Value = INI.ReadInteger("Advanced", "RefreshPriority")
        ActivateAntipopup.Checked = INI.ReadString("Advanced", "activateAntipopup")
        EnableAnonymousStats.Checked = INI.ReadString("Advanced", "EnableAnonymousStats")

        ' select appearance tab by default
        TabControl.SelectedTab = TabControl.TabPages(0)

        '--- load the languages

        LanguageComboBox.Items.Clear()

        ' languages ComboBox
        Dim f As String
        ' Each language file adds the part of its name before the first dot, so "fr.ini" gives
        ' "fr" and "en.us.ini" gives "en". This folder must exist, or GetFiles throws.
        Dim Dirs() As String = Directory.GetFiles(Application.StartupPath & "\lang\")
        For Each f In Dirs
            Dim fGroups() As String = f.Split("\")
            Try
                ' A file name with no dot makes IndexOf return -1, and Substring then throws. The
                ' Catch below skips such files.
                LanguageComboBox.Items.Add(fGroups(fGroups.Length - 1).Substring(0, fGroups(fGroups.Length - 1).IndexOf(".")))
            Catch ex As Exception
				' there is an unknown file in the languages directory
				' that is not an ini file => nevermind
			End Try
		Next f

		' select the language in the combobox
		LanguageComboBox.SelectedItem = INI.ReadString("Parameters", "language")

        ' notifier files ComboBox
        NotifierFile.Items.Clear()

        Dim Rep, A As String
        Dim Rep2(), B(), a2() As String
        Rep2 = Directory.GetDirectories(Application.StartupPath & "\notifiers\")
        Dim C As Integer
        For Each Rep In Rep2
            B = Directory.GetFiles(Rep)
            For C = 0 To B.Length - 1
                a2 = B(C).Split("\")
                A = a2(a2.Length - 1)
                Dim l1 As String = ""
                Dim l2 As String = ""
                Dim lImagePath As String = ""
                Try
                    ' A file name with no dot throws here, and a file name shorter than three
                    ' characters throws on the extension check. The Catch skips both.
                    l1 = a2(a2.Length - 1).Substring(0, a2(a2.Length - 1).IndexOf("."))
                    lImagePath = a2(a2.Length - 2)
                    ' The extension check uses the last three letters in lower case. ".png"
                    ' matches, but ".jpeg" ends in "peg" and is ignored.
                    l2 = A.ToLower.Substring(A.Length - 3, 3)
                    If l1.ToLower <> "close" Then
                        If l2 = "bmp" OrElse l2 = "jpg" OrElse l2 = "png" OrElse l2 = "gif" Then
                            ' An entry is "folder\basename", such as "Blue\back" for
                            ' notifiers\Blue\back.png. Exit For keeps one entry per folder: the
                            ' first image file that is not named "close".
                            NotifierFile.Items.Add(lImagePath & "\" & l1)
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next C
        Next Rep

        ' default value
        NotifierFile.Items.Add(langueINI.ReadString("Options", "Default"))

        ' choose the notifier file in the combobox
        NotifierFile.SelectedItem = INI.ReadString("Notifier", "notifierFile")
        ' if selectedIndex=-1, then select the default item
        If NotifierFile.SelectedIndex = -1 Then
            ' This runs when the stored value is empty or names a folder that is gone. Both cases
            ' fall back to the default entry.
            NotifierFile.SelectedItem = langueINI.ReadString("Options", "Default")
        End If

        ' News Preview Displays
        NewsPreviewFile.Items.Clear()
        Dim Rep3() As String

        Rep3 = Directory.GetDirectories(Application.StartupPath & "\news_preview\")
        For Each Rep In Rep3
            B = Directory.GetFiles(Rep)
            For C = 0 To B.Length - 1
                a2 = B(C).Split("\")
                A = a2(a2.Length - 1)
                ' These files are not wrapped in a Try as in the notifier loop. Every file in a
                ' news_preview subfolder must therefore have a dot and a name of at least three
                ' characters, or init throws.
                Dim l1 As String = a2(a2.Length - 1).Substring(0, a2(a2.Length - 1).IndexOf("."))
                Dim lImagePath As String = a2(a2.Length - 2)
                ' Only names ending in "htm" match, so ".html" files are not listed. As with
                ' notifiers, the first match per folder gives "folder\basename".
                If l1.ToLower <> "close" AndAlso A.ToLower.Substring(A.Length - 3, 3) = "htm" Then
                    NewsPreviewFile.Items.Add(lImagePath & "\" & l1)
                    Exit For
                End If
            Next C
        Next Rep

        ' add the default list
        NewsPreviewFile.Items.Add(langueINI.ReadString("Options", "Default"))

        ' choose the list to display
        NewsPreviewFile.SelectedItem = INI.ReadString("Appearance", "newsPreview")
        ' if selectedIndex=-1, then select the default item
        If NewsPreviewFile.SelectedIndex = -1 Then
            NewsPreviewFile.SelectedItem = langueINI.ReadString("Options", "Default")
        End If


        'read the treeview font in the ini file
        'and set it to the label that displays the font
        'Update: now the treeview controls the font of the items
        'also the text colors(foreground)
        TreeviewTestLabel.Font = New System.Drawing.Font(INI.ReadString("Advanced", "treeviewFontName").ToString(), Single.Parse(INI.ReadString("Advanced", "treeviewFontSize").ToString()), FontStyle.Bold)
        ' Color.FromName does not throw on an unknown name. It returns a color with an all-zero
        ' ARGB value.
        TreeviewTestLabel.ForeColor = Color.FromName(INI.ReadString("Advanced", "treeviewFontColor"))
        'read the listview font in the ini file
        'and set it to the label that displays the font
        'Update: now the listview controls the font of the items
        'also the text colors(foreground)
        ListviewTestLabel.Font = New System.Drawing.Font(INI.ReadString("Advanced", "listviewFontName").ToString(), Single.Parse(INI.ReadString("Advanced", "listviewFontSize").ToString()), FontStyle.Bold)
        ListviewTestLabel.ForeColor = Color.FromName(INI.ReadString("Advanced", "listviewFontColor"))

        ' The flags are cleared after the controls are filled. Only changes made in this session
        ' then trigger the relaunch message.
        languageChanged = False
        TreeListviewfontChanged = False


    End Sub

    ''' <summary>
    ''' Apply writes every setting before closing. Cancel only closes, so nothing changed in the
    ''' form is saved.
    ''' </summary>
    Private Sub apply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles apply.Click
        updateOptions()
        Me.Close()
    End Sub

    Public Sub lancementAuto()
        Dim Key As RegistryKey
        If lancementAutoActif() = False Then
            ' The key is opened writable. The value name is the product name and its data is the
            ' executable path. An existing entry is left unchanged, even if its path differs.
            Key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            Key.SetValue(Application.ProductName, Application.ExecutablePath)
            Key.Close()
        End If
    End Sub

    Private Sub lancementPasAuto()
        Dim Key As RegistryKey
        If lancementAutoActif() = True Then
            Key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' DeleteValue is told to throw if the value is missing. The lancementAutoActif check
            ' above keeps that from happening.
            Key.DeleteValue(Application.ProductName, True)
            Key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Startup is counted as on only when the Run key holds a non-empty value under
    ''' Application.ProductName.
    ''' </summary>
    Private Function lancementAutoActif() As Boolean
        Dim Key As RegistryKey
        Key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
        ' GetValue returns Nothing when the value is missing, and in VB Nothing = "" is True. A
        ' missing value and an empty value both count as off.
        If Key.GetValue(Application.ProductName) = "" Then
            lancementAutoActif = False
        Else
            lancementAutoActif = True
        End If
        Key.Close()
    End Function

    Private Sub updateOptions()
        updateMinimizeOnClose()
        updateDisplayTheOpenTab()
        updateConfirmExit()
        updatePopupNotification()
        updateTimePopup()
        updateSound()
        updateNotifierFile()
        updateRunOnStartup()
        updateStartMinimized()
        updateCheckMsgsOnStartup()
        updateExpandAllNodes()
        updateCheckNewVersion()
        UpdateLanguage()
        UpdateFrequencyUpdates()
        updateKeepAllNews()
        UpdateNbDaysNewsArchived()
        UpdateDeleteReadNewsWhenExiting()
        UpdateRunOnStart()
        lancementAutoActif()
        UpdateProxy()
        UpdateOpenInDefaultBrowser()
        UpdateOpenFullNewsClicking()
        UpdateCharacters()
        UpdateRefreshPriority()
        UpdateActivateAntipopup()
        UpdateTimeBeforeNewsRead()
        UpdateEnableAnonymousStats()
        UpdateFonts()
        UpdateNewsPreview()

        ' Only the status bar text updates at once. A new language or font takes effect after a
        ' relaunch.
        If languageChanged OrElse TreeListviewfontChanged Then
            callerForm.StatusBarLanguagePanel.Text = LanguageComboBox.Text
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "PleaseRelaunchTheApplication"), "RSS Xpress")
        End If

    End Sub

    ' SAVE THE SETTINGS MADE IN THE INTERFACE
    '==============================================
    Private Sub updateMinimizeOnClose()
        INI.Write("Appearance", "minimizeOnClose", minimizeOnClose.Checked)
    End Sub
    Private Sub updateDisplayTheOpenTab()
        INI.Write("Parameters", "DisplayTheOpenTab", ActivateTheNewTabCheckBox.Checked)
    End Sub
    Private Sub updateConfirmExit()
        INI.Write("Parameters", "ConfirmExit", ConfirmExitCheckBox.Checked)
    End Sub
    Private Sub updatePopupNotification()
        INI.Write("Appearance", "popupNotification", popupNotification.Checked)
    End Sub
    Private Sub updateTimePopup()
        INI.Write("Appearance", "timePopup", timePopup.Text)
    End Sub
    Private Sub updateSound()
        INI.Write("Appearance", "playSound", playSound.Checked)
        INI.Write("Appearance", "soundFile", soundFile.Text)
    End Sub
    Private Sub updateNotifierFile()
        ' translates localized "default string" into an empty string
        ' before writing the result in the ini file
        If NotifierFile.Text <> langueINI.ReadString("Options", "Default") Then
            INI.Write("Notifier", "notifierFile", NotifierFile.Text)
        Else
            INI.Write("Notifier", "notifierFile", "")
        End If

        ' update the form callerform handling of notifiers
        callerForm.Init_Notifier()
    End Sub
    Private Sub updateRunOnStartup()
        INI.Write("Startup", "runOnStartup", runOnStartup.Checked)
    End Sub
    Private Sub updateStartMinimized()
        INI.Write("Startup", "startMinimized", startMinimized.Checked)
    End Sub
    Private Sub updateCheckMsgsOnStartup()
        INI.Write("Startup", "checkMsgsOnStartup", checkMsgsOnStartup.Checked)
    End Sub
    Private Sub updateExpandAllNodes()
        INI.Write("Startup", "expandAllNodes", expandAllNodes.Checked)
    End Sub
    Private Sub updateCheckNewVersion()
        INI.Write("Startup", "checkNewVersion", checkNewVersion.Checked)
    End Sub
    Private Sub UpdateLanguage()
        ' The old value is read before the write below. Writing first would make the two always
        ' equal, and the relaunch message would never show.
        If LanguageComboBox.Text <> INI.ReadString("Parameters", "language") Then
            languageChanged = True
        End If
        INI.Write("Parameters", "language", LanguageComboBox.Text)
    End Sub
    Private Sub UpdateFrequencyUpdates()
        INI.Write("Parameters", "frequencyUpdates", frequencyUpdates.Text)
        ' a minute = 60000 ms = 60 seconds * 1000 ms
        callerForm.Timer1.Interval = CDbl(INI.ReadString("Parameters", "frequencyUpdates")) * 60000
        ' Start makes the timer run with the new interval from now on.
        callerForm.Timer1.Start()
    End Sub
    Private Sub updateKeepAllNews()
        INI.Write("Parameters", "keepAllNews", KeepAllNews.Checked)
    End Sub
    Private Sub UpdateNbDaysNewsArchived()
        INI.Write("Parameters", "nbDaysNewsArchived", nbDaysNewsArchived.Text)
    End Sub
    Private Sub UpdateDeleteReadNewsWhenExiting()
        INI.Write("Parameters", "DeleteReadNewsWhenExiting", DeleteReadNewsWhenExitingCheckBox.Checked)
    End Sub
    Private Sub UpdateRunOnStart()
        If runOnStartup.Checked = True Then
            lancementAuto()
        Else
            lancementPasAuto()
        End If
    End Sub
    Private Sub UpdateProxy()
        INI.Write("Connection", "useProxy", useProxy.Checked)
        INI.Write("Connection", "proxyAddress", proxyAddress.Text)
        INI.Write("Connection", "proxyPort", proxyPort.Text)
    End Sub
    Private Sub UpdateOpenInDefaultBrowser()
        INI.Write("Advanced", "OpenInDefaultBrowser", openInDefaultBrowser.Checked)
    End Sub
    Private Sub UpdateOpenFullNewsClicking()
        INI.Write("Advanced", "OpenFullNewsClicking", OpenFullNewsClicking.Checked)
    End Sub
    Private Sub UpdateCharacters()
        INI.Write("Advanced", "OpenFullNewsClickingCharLimit", DescriptionCharLimit.Text)
    End Sub
    Private Sub UpdateRefreshPriority()
        INI.Write("Advanced", "RefreshPriority", RefreshPriorityTrackBar.Value)
    End Sub
    Private Sub UpdateActivateAntipopup()
        INI.Write("Advanced", "activateAntipopup", ActivateAntipopup.Checked)
    End Sub
    Private Sub UpdateTimeBeforeNewsRead()
        INI.Write("Advanced", "timeBeforeNewsRead", TimeBeforeNewsReadTextBox.Text)
    End Sub
    Private Sub UpdateEnableAnonymousStats()
        INI.Write("Advanced", "EnableAnonymousStats", EnableAnonymousStats.Checked)
    End Sub

    Private Sub UpdateFonts()
        'first test to see if the font in the treeview is different from the default font
        'if it is, then it will save it to the ini. else it won't
        If callerForm.TreeView1.Font.Name = TreeviewTestLabel.Font.Name AndAlso callerForm.TreeView1.Font.Size = TreeviewTestLabel.Font.Size AndAlso callerForm.TreeView1.ForeColor.Name = TreeviewTestLabel.ForeColor.Name Then
        Else
            'save the treeview font name into the ini
            INI.Write("Advanced", "treeviewFontName", TreeviewTestLabel.Font.Name.ToString)
            'save the treeview font size into the ini
            INI.Write("Advanced", "treeviewFontSize", TreeviewTestLabel.Font.Size.ToString)

            'save the treeview font Color into the ini
            INI.Write("Advanced", "treeviewFontColor", TreeviewTestLabel.ForeColor.Name.ToString)

            'set the value to true(indicating that we have successfully changed the font
            TreeListviewfontChanged = True
        End If

        'now test to see if the font in the listview is different from the default font
        'if it is, then it will save it to the ini. else it won't
        If callerForm.ListView1.Font.Name = ListviewTestLabel.Font.Name AndAlso callerForm.ListView1.Font.Size = ListviewTestLabel.Font.Size AndAlso callerForm.ListView1.ForeColor.Name = ListviewTestLabel.ForeColor.Name Then
        Else
            'save the listview font name into the ini
            INI.Write("Advanced", "listviewFontName", ListviewTestLabel.Font.Name.ToString)
            'save the listview font size into the ini
            INI.Write("Advanced", "listviewFontSize", ListviewTestLabel.Font.Size.ToString)

            'save the listview font color into the ini
            INI.Write("Advanced", "listviewFontColor", ListviewTestLabel.ForeColor.Name.ToString)

            'set the value to true(indicating that we have successfully changed the font
            TreeListviewfontChanged = True
        End If

    End Sub

    Private Sub UpdateNewsPreview()
        ' translates localized "default string" into an empty string
        ' before writing the result in the ini file
        If NewsPreviewFile.Text <> langueINI.ReadString("Options", "Default") Then
            INI.Write("Appearance", "newsPreview", NewsPreviewFile.Text)
        Else
            INI.Write("Appearance", "newsPreview", "")
        End If

        ' update the form callerform handling of news preview
        callerForm.Init_News_Preview()
    End Sub


    '=======================================================

    Private Sub cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancel.Click
        Me.Close()
    End Sub

    Private Sub KeepAllNews_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeepAllNews.CheckStateChanged
        If KeepAllNews.Checked Then
            nbDaysNewsArchived.Enabled = False
            MessageBox.Show(langueINI.ReadString("MsgboxMessage", "KeepAllNewsAlertMessage"), "RSS Xpress", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            nbDaysNewsArchived.Enabled = True
        End If

    End Sub

    Private Sub useProxy_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles useProxy.CheckStateChanged
        If useProxy.Checked Then
            proxyAddress.Enabled = True
            proxyPort.Enabled = True
        Else
            proxyAddress.Enabled = False
            proxyPort.Enabled = False
        End If
    End Sub

    Private Sub OpenFullNewsClicking_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenFullNewsClicking.CheckStateChanged
        If OpenFullNewsClicking.Checked Then
            DescriptionCharLimit.Enabled = True
        Else
            DescriptionCharLimit.Enabled = False
        End If
    End Sub

    Private Sub frequencyUpdates_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles frequencyUpdates.Validating
        Try
            Integer.Parse(sender.text)

            ' Values below 5 throw the same exception as non-numeric text, so both show one error
            ' message.
            If Integer.Parse(sender.text) < 5 Then
                Throw New FormatException
            End If

            ' An empty string clears any error shown earlier.
            ErrorProvider1.SetError(sender, "")

        Catch ex As FormatException
            ErrorProvider1.SetError(sender, langueINI.ReadString("Options", "YouHaveToTypeAnInteger>") & " " & 5.ToString)
            ' Cancelling keeps the focus in the box until a valid value is entered.
            e.Cancel = True
        End Try
    End Sub

End Class
