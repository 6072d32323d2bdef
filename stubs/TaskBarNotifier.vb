' Stands in for the TaskBarNotifier popup control: a skinned popup window that rises from the bottom right of the
' working area, stays, and sinks again; its title and text can be clicked and its close button hides it.
Public Class TaskBarNotifier
    Inherits System.Windows.Forms.Form

    Public TitleRectangle, TextRectangle As Rectangle
    Public DrawTextFocusRect, KeepVisibleOnMouseOver, ReShowOnMouseOver As Boolean
    Public CloseButtonClickEnabled, TitleClickEnabled, TextClickEnabled As Boolean
    Public NormalTitleFont As New Font("Arial", 10, FontStyle.Bold)
    Public HoverTitleFont As New Font("Arial", 10, FontStyle.Bold Or FontStyle.Underline)
    Public NormalContentFont As New Font("Arial", 9)
    Public HoverContentFont As New Font("Arial", 9, FontStyle.Underline)
    Public NormalTitleColor As Color = Color.Black
    Public HoverTitleColor As Color = Color.Red
    Public NormalContentColor As Color = Color.Black
    Public HoverContentColor As Color = Color.DarkBlue

    Public Event TitleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event TextClick(ByVal sender As Object, ByVal e As EventArgs)

    Private Enum PopupState
        Hidden
        Appearing
        Visible
        Disappearing
    End Enum

    Private background, closeBitmap As Bitmap
    Private closeLocation As Point
    Private titleText, contentText As String
    Private showingMs, visibleMs, hidingMs As Integer
    Private state As PopupState = PopupState.Hidden
    Private WithEvents timer As New System.Windows.Forms.Timer
    Private mouseOver, overTitle, overText, overClose As Boolean
    Private Const StepMs As Integer = 10

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.DoubleBuffered = True
    End Sub

    ' The popup never takes the focus from the window the user works in
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Public Sub SetBackgroundBitmap(ByVal bmp As Bitmap, ByVal transparencyColor As Color)
        background = bmp
        Me.BackColor = transparencyColor
        Me.TransparencyKey = transparencyColor
        Me.Width = bmp.Width
    End Sub

    Public Sub SetCloseBitmap(ByVal bmp As Bitmap, ByVal transparencyColor As Color, ByVal position As Point)
        closeBitmap = bmp
        closeBitmap.MakeTransparent(transparencyColor)
        closeLocation = position
    End Sub

    Public Overloads Sub Show(ByVal title As String, ByVal text As String, ByVal msShowing As Integer, ByVal msVisible As Integer, ByVal msHiding As Integer)
        titleText = title
        contentText = text
        showingMs = msShowing
        visibleMs = msVisible
        hidingMs = msHiding
        If Not Me.Visible Then
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.SetBounds(area.Right - background.Width - 1, area.Bottom - 1, background.Width, 1)
            MyBase.Show()
            state = PopupState.Appearing
        ElseIf state = PopupState.Disappearing Then
            state = PopupState.Appearing
        End If
        timer.Stop()
        If state = PopupState.Visible Then timer.Interval = Math.Max(1, visibleMs) Else timer.Interval = StepMs
        timer.Start()
        Me.Invalidate()
    End Sub

    ' Rises while appearing, waits while visible (longer while the mouse is over it if asked), sinks while disappearing
    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Select Case state
            Case PopupState.Appearing
                Dim h As Integer = Math.Min(background.Height, Me.Height + Math.Max(1, background.Height * StepMs \ Math.Max(1, showingMs)))
                Me.SetBounds(Me.Left, area.Bottom - h, Me.Width, h)
                If h = background.Height Then
                    state = PopupState.Visible
                    timer.Interval = Math.Max(1, visibleMs)
                End If
            Case PopupState.Visible
                If Not (KeepVisibleOnMouseOver AndAlso mouseOver) Then
                    state = PopupState.Disappearing
                    timer.Interval = StepMs
                End If
            Case PopupState.Disappearing
                Dim h As Integer = Me.Height - Math.Max(1, background.Height * StepMs \ Math.Max(1, hidingMs))
                If h <= 0 Then
                    timer.Stop()
                    state = PopupState.Hidden
                    Me.Hide()
                Else
                    Me.SetBounds(Me.Left, area.Bottom - h, Me.Width, h)
                End If
        End Select
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        If background IsNot Nothing Then g.DrawImage(background, 0, 0, background.Width, background.Height)
        If closeBitmap IsNot Nothing Then
            Dim r As Rectangle = CloseRectangle()
            ' Only the normal part (offset 0) and the hover part (offset one width) are ever
            ' drawn. The TaskbarNotifier control also shows the third, pressed part while the
            ' button is held down.
            Dim source As New Rectangle(If(overClose AndAlso r.Width < closeBitmap.Width, r.Width, 0), 0, r.Width, r.Height)
            g.DrawImage(closeBitmap, r, source, GraphicsUnit.Pixel)
        End If
        Dim format As New StringFormat
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        format.Trimming = StringTrimming.EllipsisWord
        DrawText(g, titleText, TitleRectangle, overTitle, NormalTitleFont, HoverTitleFont, NormalTitleColor, HoverTitleColor, format)
        DrawText(g, contentText, TextRectangle, overText, NormalContentFont, HoverContentFont, NormalContentColor, HoverContentColor, format)
        If DrawTextFocusRect AndAlso overText Then ControlPaint.DrawFocusRectangle(g, TextRectangle)
    End Sub

    Private Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal rect As Rectangle, ByVal hover As Boolean, ByVal normalFont As Font, ByVal hoverFont As Font, ByVal normalColor As Color, ByVal hoverColor As Color, ByVal format As StringFormat)
        If text = "" Then Return
        Using brush As New SolidBrush(If(hover, hoverColor, normalColor))
            g.DrawString(text, If(hover, hoverFont, normalFont), brush, rect, format)
        End Using
    End Sub

    ' A close bitmap three times as wide as high holds the normal, hover and pressed states side by side
    Private Function CloseRectangle() As Rectangle
        If closeBitmap Is Nothing Then Return Rectangle.Empty
        Dim w As Integer = closeBitmap.Width
        If w >= 3 * closeBitmap.Height Then w = w \ 3
        Return New Rectangle(closeLocation, New Size(w, closeBitmap.Height))
    End Function

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        mouseOver = True
        ' Rises again when the mouse comes over it while it sinks
        If ReShowOnMouseOver AndAlso state = PopupState.Disappearing Then state = PopupState.Appearing
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        mouseOver = False
        overTitle = False
        overText = False
        overClose = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        overClose = CloseButtonClickEnabled AndAlso CloseRectangle.Contains(e.Location)
        overTitle = TitleClickEnabled AndAlso Not overClose AndAlso TitleRectangle.Contains(e.Location)
        overText = TextClickEnabled AndAlso Not overClose AndAlso Not overTitle AndAlso TextRectangle.Contains(e.Location)
        If overClose OrElse overTitle OrElse overText Then Me.Cursor = Cursors.Hand Else Me.Cursor = Cursors.Default
        Me.Invalidate()
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If overClose Then
            timer.Stop()
            state = PopupState.Hidden
            Me.Hide()
        ElseIf overTitle Then
            RaiseEvent TitleClick(Me, EventArgs.Empty)
        ElseIf overText Then
            RaiseEvent TextClick(Me, EventArgs.Empty)
        End If
        MyBase.OnMouseUp(e)
    End Sub

End Class
