Partial Class About
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents ChangeLogLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents IntroLabel As System.Windows.Forms.Label
    Friend WithEvents BetaTestersLabel As System.Windows.Forms.Label
    Friend WithEvents BetaTestersContentLabel As System.Windows.Forms.Label
    Friend WithEvents CodingLabel As System.Windows.Forms.Label
    Friend WithEvents CodingContentLabel As System.Windows.Forms.Label
    Friend WithEvents DesigningLabel As System.Windows.Forms.Label
    Friend WithEvents DesigningContentLabel As System.Windows.Forms.Label
    Friend WithEvents VersionNumber As System.Windows.Forms.Label
    Friend WithEvents TranslationLabel As System.Windows.Forms.Label
    Friend WithEvents TranslationAuthorsLabel As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(About))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Ok = New System.Windows.Forms.Button()
        Me.IntroLabel = New System.Windows.Forms.Label()
        Me.ChangeLogLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.CodingLabel = New System.Windows.Forms.Label()
        Me.BetaTestersLabel = New System.Windows.Forms.Label()
        Me.CodingContentLabel = New System.Windows.Forms.Label()
        Me.BetaTestersContentLabel = New System.Windows.Forms.Label()
        Me.DesigningLabel = New System.Windows.Forms.Label()
        Me.DesigningContentLabel = New System.Windows.Forms.Label()
        Me.VersionNumber = New System.Windows.Forms.Label()
        Me.TranslationLabel = New System.Windows.Forms.Label()
        Me.TranslationAuthorsLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.Button1.Location = New System.Drawing.Point(368, 232)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 32)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Check for new version"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(184, 241)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Version"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.Location = New System.Drawing.Point(368, 56)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(112, 16)
        Me.LinkLabel2.TabIndex = 1
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Official forums"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.Location = New System.Drawing.Point(368, 40)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(112, 16)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Official website"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Ok
        '
        Me.Ok.BackColor = System.Drawing.SystemColors.Control
        Me.Ok.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Ok.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ok.Location = New System.Drawing.Point(384, 8)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(80, 24)
        Me.Ok.TabIndex = 3
        Me.Ok.Text = "Ok"
        '
        'IntroLabel
        '
        Me.IntroLabel.BackColor = System.Drawing.Color.Transparent
        Me.IntroLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IntroLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IntroLabel.Location = New System.Drawing.Point(168, 16)
        Me.IntroLabel.Name = "IntroLabel"
        Me.IntroLabel.Size = New System.Drawing.Size(192, 80)
        Me.IntroLabel.TabIndex = 5
        Me.IntroLabel.Text = "RSS Xpress is a computer software which is made available free of charge. You are" & _
        " invited to share it with your friends and colleagues, but you have to distribut" & _
        "e the original install files without modifying them."
        '
        'ChangeLogLinkLabel
        '
        Me.ChangeLogLinkLabel.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.ChangeLogLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.ChangeLogLinkLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChangeLogLinkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeLogLinkLabel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.ChangeLogLinkLabel.Location = New System.Drawing.Point(368, 72)
        Me.ChangeLogLinkLabel.Name = "ChangeLogLinkLabel"
        Me.ChangeLogLinkLabel.Size = New System.Drawing.Size(112, 16)
        Me.ChangeLogLinkLabel.TabIndex = 7
        Me.ChangeLogLinkLabel.TabStop = True
        Me.ChangeLogLinkLabel.Text = "Change Log"
        Me.ChangeLogLinkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CodingLabel
        '
        Me.CodingLabel.BackColor = System.Drawing.Color.Transparent
        Me.CodingLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodingLabel.Location = New System.Drawing.Point(48, 111)
        Me.CodingLabel.Name = "CodingLabel"
        Me.CodingLabel.Size = New System.Drawing.Size(160, 16)
        Me.CodingLabel.TabIndex = 9
        Me.CodingLabel.Text = "Coding"
        '
        'BetaTestersLabel
        '
        Me.BetaTestersLabel.BackColor = System.Drawing.Color.Transparent
        Me.BetaTestersLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BetaTestersLabel.Location = New System.Drawing.Point(296, 172)
        Me.BetaTestersLabel.Name = "BetaTestersLabel"
        Me.BetaTestersLabel.Size = New System.Drawing.Size(168, 16)
        Me.BetaTestersLabel.TabIndex = 10
        Me.BetaTestersLabel.Text = "Beta testers"
        '
        'CodingContentLabel
        '
        Me.CodingContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CodingContentLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodingContentLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CodingContentLabel.Location = New System.Drawing.Point(48, 136)
        Me.CodingContentLabel.Name = "CodingContentLabel"
        Me.CodingContentLabel.Size = New System.Drawing.Size(40, 16)
        Me.CodingContentLabel.TabIndex = 11
        Me.CodingContentLabel.Text = "Nimbo"
        '
        'BetaTestersContentLabel
        '
        Me.BetaTestersContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.BetaTestersContentLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BetaTestersContentLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BetaTestersContentLabel.Location = New System.Drawing.Point(296, 200)
        Me.BetaTestersContentLabel.Name = "BetaTestersContentLabel"
        Me.BetaTestersContentLabel.Size = New System.Drawing.Size(168, 32)
        Me.BetaTestersContentLabel.TabIndex = 12
        Me.BetaTestersContentLabel.Text = "Orbix,  Tallen, Verdo, JK, Mirel, Quillon"
        '
        'DesigningLabel
        '
        Me.DesigningLabel.BackColor = System.Drawing.Color.Transparent
        Me.DesigningLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesigningLabel.Location = New System.Drawing.Point(48, 172)
        Me.DesigningLabel.Name = "DesigningLabel"
        Me.DesigningLabel.Size = New System.Drawing.Size(160, 16)
        Me.DesigningLabel.TabIndex = 13
        Me.DesigningLabel.Text = "Designing"
        '
        'DesigningContentLabel
        '
        Me.DesigningContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.DesigningContentLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DesigningContentLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DesigningContentLabel.Location = New System.Drawing.Point(48, 200)
        Me.DesigningContentLabel.Name = "DesigningContentLabel"
        Me.DesigningContentLabel.Size = New System.Drawing.Size(80, 16)
        Me.DesigningContentLabel.TabIndex = 14
        Me.DesigningContentLabel.Text = "Quillon, Nimbo"
        '
        'VersionNumber
        '
        Me.VersionNumber.BackColor = System.Drawing.Color.Transparent
        Me.VersionNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionNumber.Location = New System.Drawing.Point(256, 241)
        Me.VersionNumber.Name = "VersionNumber"
        Me.VersionNumber.Size = New System.Drawing.Size(64, 16)
        Me.VersionNumber.TabIndex = 15
        Me.VersionNumber.Text = "Version"
        Me.VersionNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TranslationLabel
        '
        Me.TranslationLabel.BackColor = System.Drawing.Color.Transparent
        Me.TranslationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TranslationLabel.Location = New System.Drawing.Point(296, 110)
        Me.TranslationLabel.Name = "TranslationLabel"
        Me.TranslationLabel.Size = New System.Drawing.Size(168, 16)
        Me.TranslationLabel.TabIndex = 16
        Me.TranslationLabel.Text = "English translation"
        '
        'TranslationAuthorsLabel
        '
        Me.TranslationAuthorsLabel.BackColor = System.Drawing.Color.Transparent
        Me.TranslationAuthorsLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TranslationAuthorsLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TranslationAuthorsLabel.Location = New System.Drawing.Point(296, 136)
        Me.TranslationAuthorsLabel.Name = "TranslationAuthorsLabel"
        Me.TranslationAuthorsLabel.Size = New System.Drawing.Size(120, 16)
        Me.TranslationAuthorsLabel.TabIndex = 17
        Me.TranslationAuthorsLabel.Text = "Nimbo"
        '
        'About
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(498, 280)
        Me.Controls.Add(Me.TranslationAuthorsLabel)
        Me.Controls.Add(Me.TranslationLabel)
        Me.Controls.Add(Me.VersionNumber)
        Me.Controls.Add(Me.CodingContentLabel)
        Me.Controls.Add(Me.DesigningContentLabel)
        Me.Controls.Add(Me.DesigningLabel)
        Me.Controls.Add(Me.BetaTestersContentLabel)
        Me.Controls.Add(Me.BetaTestersLabel)
        Me.Controls.Add(Me.CodingLabel)
        Me.Controls.Add(Me.ChangeLogLinkLabel)
        Me.Controls.Add(Me.IntroLabel)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About RSS Xpress"
        Me.ResumeLayout(False)

    End Sub

End Class
