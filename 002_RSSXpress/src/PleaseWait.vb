''' <summary>
''' Small window shown while an OPML import runs; the import thread closes it.
''' </summary>
Public Class PleaseWait
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim optionsINI As New INIReader(Application.StartupPath & "\config\options.ini")
        Dim langueINI As New INIReader(Application.StartupPath & "\lang\" & optionsINI.ReadString("Parameters", "language") & ".lng")
        Me.Text = langueINI.ReadString("PleaseWait", "Title")
        MessageLabel.Text = langueINI.ReadString("PleaseWait", "ImportInProgress")
    End Sub

#Region " Windows Form Designer generated code "
    Friend WithEvents MessageLabel As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(12, 12)
        Me.MessageLabel.Name = "MessageLabel"
        Me.MessageLabel.Size = New System.Drawing.Size(260, 40)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PleaseWait
        '
        Me.ClientSize = New System.Drawing.Size(284, 64)
        Me.ControlBox = False
        Me.Controls.Add(Me.MessageLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PleaseWait"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
#End Region

    ''' <summary>
    ''' Called from the import thread: the window is closed on its own thread.
    ''' </summary>
    Public Shadows Sub Close()
        If InvokeRequired Then
            Invoke(New MethodInvoker(AddressOf Close))
        Else
            MyBase.Close()
        End If
    End Sub
End Class
