Option Explicit On 

Partial Class folderProperties
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle doit être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TitleBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelFeedButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents RefreshAutomatically As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TitleBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CancelFeedButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.RefreshAutomatically = New System.Windows.Forms.CheckBox()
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
        'CancelFeedButton
        '
        Me.CancelFeedButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelFeedButton.Location = New System.Drawing.Point(232, 96)
        Me.CancelFeedButton.Name = "CancelFeedButton"
        Me.CancelFeedButton.Size = New System.Drawing.Size(66, 24)
        Me.CancelFeedButton.TabIndex = 7
        Me.CancelFeedButton.Text = "Cancel"
        '
        'ApplyButton
        '
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ApplyButton.Location = New System.Drawing.Point(152, 96)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(66, 24)
        Me.ApplyButton.TabIndex = 6
        Me.ApplyButton.Text = "Apply"
        '
        'RefreshAutomatically
        '
        Me.RefreshAutomatically.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RefreshAutomatically.Location = New System.Drawing.Point(8, 56)
        Me.RefreshAutomatically.Name = "RefreshAutomatically"
        Me.RefreshAutomatically.Size = New System.Drawing.Size(288, 32)
        Me.RefreshAutomatically.TabIndex = 11
        Me.RefreshAutomatically.Text = "Refresh automatically all the feeds in this folder"
        '
        'folderProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(306, 128)
        Me.Controls.Add(Me.RefreshAutomatically)
        Me.Controls.Add(Me.TitleBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.CancelFeedButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "folderProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Folder properties"
        Me.ResumeLayout(False)

    End Sub

End Class
