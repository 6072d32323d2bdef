Partial Class newFeed
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UrlBox As System.Windows.Forms.TextBox
    Friend WithEvents PageURL As System.Windows.Forms.Panel
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents CancelFeedButton As System.Windows.Forms.Button
    Friend WithEvents PageDescription As System.Windows.Forms.Panel
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents FoldersBox As System.Windows.Forms.ComboBox
    Friend WithEvents DoneButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents ExistingFolderRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NewFolderRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NewFolderTextBox As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.UrlBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PageURL = New System.Windows.Forms.Panel
        Me.CancelFeedButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.PageDescription = New System.Windows.Forms.Panel
        Me.NewFolderTextBox = New System.Windows.Forms.TextBox
        Me.NewFolderRadio = New System.Windows.Forms.RadioButton
        Me.ExistingFolderRadio = New System.Windows.Forms.RadioButton
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.TitleBox = New System.Windows.Forms.TextBox
        Me.FoldersBox = New System.Windows.Forms.ComboBox
        Me.FolderLabel = New System.Windows.Forms.Label
        Me.DoneButton = New System.Windows.Forms.Button
        Me.DescriptionBox = New System.Windows.Forms.TextBox
        Me.PageURL.SuspendLayout()
        Me.PageDescription.SuspendLayout()
        Me.SuspendLayout()
        '
        'UrlBox
        '
        Me.UrlBox.Location = New System.Drawing.Point(8, 96)
        Me.UrlBox.Name = "UrlBox"
        Me.UrlBox.Size = New System.Drawing.Size(336, 20)
        Me.UrlBox.TabIndex = 4
        Me.UrlBox.Text = "URL"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Feed URL"
        '
        'PageURL
        '
        Me.PageURL.BackColor = System.Drawing.Color.Transparent
        Me.PageURL.Controls.Add(Me.CancelFeedButton)
        Me.PageURL.Controls.Add(Me.NextButton)
        Me.PageURL.Controls.Add(Me.Label2)
        Me.PageURL.Controls.Add(Me.UrlBox)
        Me.PageURL.Location = New System.Drawing.Point(8, 8)
        Me.PageURL.Name = "PageURL"
        Me.PageURL.Size = New System.Drawing.Size(352, 240)
        Me.PageURL.TabIndex = 9
        '
        'CancelFeedButton
        '
        Me.CancelFeedButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelFeedButton.Location = New System.Drawing.Point(192, 216)
        Me.CancelFeedButton.Name = "CancelFeedButton"
        Me.CancelFeedButton.Size = New System.Drawing.Size(64, 24)
        Me.CancelFeedButton.TabIndex = 7
        Me.CancelFeedButton.Text = "Cancel"
        '
        'NextButton
        '
        Me.NextButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NextButton.Location = New System.Drawing.Point(272, 216)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(64, 24)
        Me.NextButton.TabIndex = 6
        Me.NextButton.Text = "Next"
        '
        'PageDescription
        '
        Me.PageDescription.BackColor = System.Drawing.Color.Transparent
        Me.PageDescription.Controls.Add(Me.NewFolderTextBox)
        Me.PageDescription.Controls.Add(Me.NewFolderRadio)
        Me.PageDescription.Controls.Add(Me.ExistingFolderRadio)
        Me.PageDescription.Controls.Add(Me.PreviousButton)
        Me.PageDescription.Controls.Add(Me.DescriptionLabel)
        Me.PageDescription.Controls.Add(Me.TitleLabel)
        Me.PageDescription.Controls.Add(Me.TitleBox)
        Me.PageDescription.Controls.Add(Me.FoldersBox)
        Me.PageDescription.Controls.Add(Me.FolderLabel)
        Me.PageDescription.Controls.Add(Me.DoneButton)
        Me.PageDescription.Controls.Add(Me.DescriptionBox)
        Me.PageDescription.Location = New System.Drawing.Point(8, 8)
        Me.PageDescription.Name = "PageDescription"
        Me.PageDescription.Size = New System.Drawing.Size(352, 240)
        Me.PageDescription.TabIndex = 10
        '
        'NewFolderTextBox
        '
        Me.NewFolderTextBox.Location = New System.Drawing.Point(48, 184)
        Me.NewFolderTextBox.Name = "NewFolderTextBox"
        Me.NewFolderTextBox.Size = New System.Drawing.Size(192, 20)
        Me.NewFolderTextBox.TabIndex = 14
        Me.NewFolderTextBox.Text = ""
        '
        'NewFolderRadio
        '
        Me.NewFolderRadio.Location = New System.Drawing.Point(32, 160)
        Me.NewFolderRadio.Name = "NewFolderRadio"
        Me.NewFolderRadio.Size = New System.Drawing.Size(208, 24)
        Me.NewFolderRadio.TabIndex = 13
        Me.NewFolderRadio.Text = "New folder:"
        '
        'ExistingFolderRadio
        '
        Me.ExistingFolderRadio.Location = New System.Drawing.Point(32, 112)
        Me.ExistingFolderRadio.Name = "ExistingFolderRadio"
        Me.ExistingFolderRadio.Size = New System.Drawing.Size(208, 24)
        Me.ExistingFolderRadio.TabIndex = 12
        Me.ExistingFolderRadio.Text = "Existing folder:"
        '
        'PreviousButton
        '
        Me.PreviousButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PreviousButton.Location = New System.Drawing.Point(192, 216)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Size = New System.Drawing.Size(64, 24)
        Me.PreviousButton.TabIndex = 11
        Me.PreviousButton.Text = "Previous"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 48)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(105, 16)
        Me.DescriptionLabel.TabIndex = 10
        Me.DescriptionLabel.Text = "Description"
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(8, 8)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(104, 16)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Title"
        '
        'TitleBox
        '
        Me.TitleBox.Location = New System.Drawing.Point(8, 24)
        Me.TitleBox.Name = "TitleBox"
        Me.TitleBox.Size = New System.Drawing.Size(328, 20)
        Me.TitleBox.TabIndex = 0
        Me.TitleBox.Text = ""
        '
        'FoldersBox
        '
        Me.FoldersBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FoldersBox.Location = New System.Drawing.Point(48, 136)
        Me.FoldersBox.MaxDropDownItems = 10
        Me.FoldersBox.Name = "FoldersBox"
        Me.FoldersBox.Size = New System.Drawing.Size(192, 21)
        Me.FoldersBox.Sorted = True
        Me.FoldersBox.TabIndex = 8
        '
        'FolderLabel
        '
        Me.FolderLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderLabel.Location = New System.Drawing.Point(8, 96)
        Me.FolderLabel.Name = "FolderLabel"
        Me.FolderLabel.Size = New System.Drawing.Size(88, 12)
        Me.FolderLabel.TabIndex = 7
        Me.FolderLabel.Text = "Folder"
        '
        'DoneButton
        '
        Me.DoneButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DoneButton.Location = New System.Drawing.Point(272, 215)
        Me.DoneButton.Name = "DoneButton"
        Me.DoneButton.Size = New System.Drawing.Size(64, 24)
        Me.DoneButton.TabIndex = 8
        Me.DoneButton.Text = "Done"
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(8, 64)
        Me.DescriptionBox.Name = "DescriptionBox"
        Me.DescriptionBox.Size = New System.Drawing.Size(328, 20)
        Me.DescriptionBox.TabIndex = 9
        Me.DescriptionBox.Text = ""
        '
        'newFeed
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(370, 256)
        Me.Controls.Add(Me.PageDescription)
        Me.Controls.Add(Me.PageURL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "newFeed"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New feed"
        Me.PageURL.ResumeLayout(False)
        Me.PageDescription.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
