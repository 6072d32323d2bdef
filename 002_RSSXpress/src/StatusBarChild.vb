''' <summary>
''' Keeps a control (the progress bar) inside one pane of a status bar: the pane is drawn by its
''' owner, and each drawing puts the control over the pane, margin pixels inside its edges.
''' </summary>
Public Class StatusBarChild
    ' The panel's index in bar.Panels (Pane2 = Panels(2), the third one).
    Public Enum PaneIndex
        Pane0
        Pane1
        Pane2
    End Enum

    Private child As Control
    Private panel As StatusBarPanel
    Private margin As Integer

    Public Sub New(ByVal child As Control, ByVal bar As StatusBar, ByVal margin As Integer, ByVal pane As PaneIndex)
        Me.child = child
        Me.margin = margin
        panel = bar.Panels(pane)
        panel.Style = StatusBarPanelStyle.OwnerDraw
        bar.Controls.Add(child)
        AddHandler bar.DrawItem, AddressOf bar_DrawItem
        bar.Invalidate()
    End Sub

    Private Sub bar_DrawItem(ByVal sender As Object, ByVal e As StatusBarDrawItemEventArgs)
        If e.Panel Is panel Then
            child.Bounds = Rectangle.Inflate(e.Bounds, -margin, -margin)
        End If
    End Sub
End Class
