''' <summary>
''' A dropdown form that shows a panel of items next to the button held in ParentButton.
''' ParentButton must be set before the form loads, because positioning reads it. On load the client
''' area is sized to BorderPanel plus 2 pixels of height. The form is then placed below or above the
''' button, aligned to the button's left or right edge, and clipped to the screen under the cursor.
''' Pressing Escape or losing activation hides the form rather than closing it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class AgendaStyleLayoutForm
    Inherits QuaveVan.Common.DefaultDialog

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Friend Property ParentButton As Button
    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Hide()
        End If
    End Sub
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim ret = MyBase.CreateParams()
            ' WS_EX_COMPOSITED makes Windows paint the form and its child controls
            ' double-buffered, which reduces flicker while many thumbnails draw.
            ret.ExStyle = ret.ExStyle Or &H2000000 'WS_EX_COMPOSITED
            Return ret
        End Get
    End Property
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        SetLocationAndSize(BorderPanel)
    End Sub
    Private Sub SetLocationAndSize()

        Dim currentScreen = Windows.Forms.Screen.FromPoint(Windows.Forms.Cursor.Position)
        Dim locateOnScreen = ParentButton.PointToScreen(Point.Empty)
        ClientSize = New Size(BorderPanel.Width, BorderPanel.Height + 2)
        Dim loc As Point
        If locateOnScreen.Y + ParentButton.Height + Me.Height > currentScreen.Bounds.Height - 35 Then
            loc.Y = locateOnScreen.Y - Me.Height
        Else
            loc.Y = locateOnScreen.Y + ParentButton.Height
        End If

        If locateOnScreen.X + Me.Width > currentScreen.Bounds.Width Then
            loc.X = locateOnScreen.X + ParentButton.Width - Me.Width - 1
        Else
            loc.X = locateOnScreen.X + 1
        End If
        Me.Location = loc
    End Sub
    Private Sub SetLocationAndSize(panel As FlowLayoutPanel)
        Dim currentScreen = Windows.Forms.Screen.FromPoint(Windows.Forms.Cursor.Position)
        Dim locateOnScreen = ParentButton.PointToScreen(Point.Empty)
        Me.ClientSize = New Size(panel.Width, panel.Height + 2)
        Dim Loc As Point
        ' The form opens upward only when both conditions hold: the button's bottom, measured from
        ' the screen top, lies past 65% of the screen height less a 35-pixel margin, and the form
        ' would overflow that margin below. Example: on a 1080-pixel screen the limit is 0.65 *
        ' 1045 = 679. A 30-pixel button at 770 with a 400-pixel form reaches 1200 > 1045, so the
        ' form opens above and is cut to at most 770 pixels high.
        If locateOnScreen.Y - currentScreen.Bounds.Top + ParentButton.Height > (currentScreen.Bounds.Height - 35) * 0.65 AndAlso _
           locateOnScreen.Y - currentScreen.Bounds.Top + ParentButton.Height + Me.Height > currentScreen.Bounds.Height - 35 Then
            Dim availableHeight As Single = locateOnScreen.Y - currentScreen.Bounds.Top
            Me.Height = Math.Min(Me.Height, availableHeight)
            Loc.Y = locateOnScreen.Y - Me.Height
        Else
            Loc.Y = locateOnScreen.Y + ParentButton.Height
            ' Below the button, the height is capped at the room left to the screen bottom minus
            ' the same 35-pixel margin.
            Dim availableHeight As Single = currentScreen.Bounds.Bottom - Loc.Y - 35
            Me.Height = Math.Min(Me.Height, availableHeight)
        End If
        ' A form that would pass the screen's right edge ends one pixel inside the button's right
        ' edge; otherwise it starts one pixel right of the button's left edge.
        If locateOnScreen.X + Me.Width > currentScreen.Bounds.Right Then
            Loc.X = locateOnScreen.X + ParentButton.Width - Me.Width - 1
        Else
            Loc.X = locateOnScreen.X + 1
        End If
        ' Fixing MaximumSize at the clipped size keeps the form from growing back to the panel's
        ' full height.
        Me.MaximumSize = New Size(Me.Width, Me.Height)
        Me.Location = Loc
    End Sub
    ''' <summary>
    ''' Clicking outside the form deactivates it, which hides the dropdown.
    ''' </summary>
    Private Sub ColorPickerDropDown_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.Hide()
    End Sub

    Private Sub BorderPanel_Scroll(sender As Object, e As ScrollEventArgs) Handles BorderPanel.Scroll
    End Sub

    Private Sub BorderPanel_MouseWheel(sender As Object, e As MouseEventArgs) Handles BorderPanel.MouseWheel
    End Sub
End Class
