Partial Class feedProperties
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents UrlBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelFeedButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents RefreshAutomaticallyThisFeed As System.Windows.Forms.CheckBox
    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UrlBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DescriptionBox = New System.Windows.Forms.TextBox()
        Me.CancelFeedButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.RefreshAutomaticallyThisFeed = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'TitleBox
        '
        Me.TitleBox.Location = New System.Drawing.Point(8, 24)
        Me.TitleBox.Name = "TitleBox"
        Me.TitleBox.Size = New System.Drawing.Size(288, 20)
        Me.TitleBox.TabIndex = 0
        Me.TitleBox.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Title"
        '
        'UrlBox
        '
        Me.UrlBox.Location = New System.Drawing.Point(8, 104)
        Me.UrlBox.Name = "UrlBox"
        Me.UrlBox.Size = New System.Drawing.Size(288, 20)
        Me.UrlBox.TabIndex = 4
        Me.UrlBox.Text = "URL"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Feed URL"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Description"
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(8, 64)
        Me.DescriptionBox.Name = "DescriptionBox"
        Me.DescriptionBox.Size = New System.Drawing.Size(288, 20)
        Me.DescriptionBox.TabIndex = 9
        Me.DescriptionBox.Text = ""
        '
        'CancelFeedButton
        '
        Me.CancelFeedButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelFeedButton.Location = New System.Drawing.Point(232, 168)
        Me.CancelFeedButton.Name = "CancelFeedButton"
        Me.CancelFeedButton.Size = New System.Drawing.Size(66, 24)
        Me.CancelFeedButton.TabIndex = 7
        Me.CancelFeedButton.Text = "Cancel"
        '
        'ApplyButton
        '
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ApplyButton.Location = New System.Drawing.Point(152, 168)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(66, 24)
        Me.ApplyButton.TabIndex = 6
        Me.ApplyButton.Text = "Apply"
        '
        'RefreshAutomaticallyThisFeed
        '
        Me.RefreshAutomaticallyThisFeed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RefreshAutomaticallyThisFeed.Location = New System.Drawing.Point(8, 136)
        Me.RefreshAutomaticallyThisFeed.Name = "RefreshAutomaticallyThisFeed"
        Me.RefreshAutomaticallyThisFeed.Size = New System.Drawing.Size(288, 24)
        Me.RefreshAutomaticallyThisFeed.TabIndex = 11
        Me.RefreshAutomaticallyThisFeed.Text = "Refresh automatically this feed"
        '
        'feedProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(306, 200)
        Me.Controls.Add(Me.RefreshAutomaticallyThisFeed)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DescriptionBox)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.UrlBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.CancelFeedButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "feedProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Feed properties"
        Me.ResumeLayout(False)

  End Sub

End Class
