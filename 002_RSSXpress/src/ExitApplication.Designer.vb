Partial Class ExitApplication

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents AreYouSureYouWantToQuit As System.Windows.Forms.Label
    Friend WithEvents ButtonYes As System.Windows.Forms.Button
    Friend WithEvents ButtonNo As System.Windows.Forms.Button
    Friend WithEvents DoNotAskAgainThisQuestion As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.AreYouSureYouWantToQuit = New System.Windows.Forms.Label
        Me.ButtonYes = New System.Windows.Forms.Button
        Me.ButtonNo = New System.Windows.Forms.Button
        Me.DoNotAskAgainThisQuestion = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'AreYouSureYouWantToQuit
        '
        Me.AreYouSureYouWantToQuit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AreYouSureYouWantToQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreYouSureYouWantToQuit.Location = New System.Drawing.Point(16, 16)
        Me.AreYouSureYouWantToQuit.Name = "AreYouSureYouWantToQuit"
        Me.AreYouSureYouWantToQuit.Size = New System.Drawing.Size(256, 24)
        Me.AreYouSureYouWantToQuit.TabIndex = 0
        Me.AreYouSureYouWantToQuit.Text = "Are you sure you want to quit ?"
        Me.AreYouSureYouWantToQuit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonYes
        '
        Me.ButtonYes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonYes.Location = New System.Drawing.Point(56, 80)
        Me.ButtonYes.Name = "ButtonYes"
        Me.ButtonYes.Size = New System.Drawing.Size(72, 24)
        Me.ButtonYes.TabIndex = 1
        Me.ButtonYes.Text = "Yes"
        '
        'ButtonNo
        '
        Me.ButtonNo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonNo.Location = New System.Drawing.Point(152, 80)
        Me.ButtonNo.Name = "ButtonNo"
        Me.ButtonNo.Size = New System.Drawing.Size(72, 24)
        Me.ButtonNo.TabIndex = 2
        Me.ButtonNo.Text = "No"
        '
        'DoNotAskAgainThisQuestion
        '
        Me.DoNotAskAgainThisQuestion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DoNotAskAgainThisQuestion.Location = New System.Drawing.Point(40, 48)
        Me.DoNotAskAgainThisQuestion.Name = "DoNotAskAgainThisQuestion"
        Me.DoNotAskAgainThisQuestion.Size = New System.Drawing.Size(208, 24)
        Me.DoNotAskAgainThisQuestion.TabIndex = 3
        Me.DoNotAskAgainThisQuestion.Text = "Do not ask again this question"
        '
        'ExitApplication
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 120)
        Me.ControlBox = False
        Me.Controls.Add(Me.DoNotAskAgainThisQuestion)
        Me.Controls.Add(Me.ButtonNo)
        Me.Controls.Add(Me.ButtonYes)
        Me.Controls.Add(Me.AreYouSureYouWantToQuit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "ExitApplication"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RSS Xpress"
        Me.ResumeLayout(False)

    End Sub

End Class
