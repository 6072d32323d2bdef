Partial Class DownloadNewVersion
    Inherits System.Windows.Forms.Form
    Private WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents StateLabel As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Private ProgressBar1 As System.Windows.Forms.ProgressBar
    Private NewVersionAvailableLabel As System.Windows.Forms.Label

#Region " Code généré par le Concepteur Windows Form "

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.NewVersionAvailableLabel = New System.Windows.Forms.Label
        Me.StateLabel = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(240, 128)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(113, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Download"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 88)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(336, 30)
        Me.ProgressBar1.TabIndex = 2
        Me.ProgressBar1.TabStop = False
        '
        'NewVersionAvailableLabel
        '
        Me.NewVersionAvailableLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NewVersionAvailableLabel.Location = New System.Drawing.Point(16, 16)
        Me.NewVersionAvailableLabel.Name = "NewVersionAvailableLabel"
        Me.NewVersionAvailableLabel.Size = New System.Drawing.Size(336, 64)
        Me.NewVersionAvailableLabel.TabIndex = 3
        Me.NewVersionAvailableLabel.Text = "A new version of RSS XPress is available. It will bring bug fixes and new feature" & _
        "s. So it is highly recommended to install it now. Click on the button ""Download" & _
        """ to download and install the new version"
        '
        'StateLabel
        '
        Me.StateLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StateLabel.Location = New System.Drawing.Point(16, 132)
        Me.StateLabel.Name = "StateLabel"
        Me.StateLabel.Size = New System.Drawing.Size(208, 36)
        Me.StateLabel.TabIndex = 4
        Me.StateLabel.Text = "Ready to download"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(240, 160)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(113, 24)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Later"
        '
        'DownloadNewVersion
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 192)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.StateLabel)
        Me.Controls.Add(Me.NewVersionAvailableLabel)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DownloadNewVersion"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RSS Xpress"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
