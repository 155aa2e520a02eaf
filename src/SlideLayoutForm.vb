''' <summary>
''' Drop-down form placed against ParentButton on the screen under the cursor. On load,
''' SetLocationAndSize(104) chooses a height and side (below or above the button) and a width, and
''' then aligns the form horizontally. Escape closes it and losing activation hides it. ParentButton
''' must be set before the form loads.
''' </summary>
Public Class SlideLayoutForm
    Friend Property ParentButton As Button

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim param As CreateParams = MyBase.CreateParams
            ' Turns on composited painting, which double-buffers the form together with all of its
            ' child controls.
            param.ExStyle = param.ExStyle Or &H2000000
            ' WS_EX_COMPOSITED
            Return param
        End Get
    End Property

    Private _lastPosition As Point = New Point()

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        SetLocationAndSize(104)
    End Sub


    Private _layoutPanel As FlowLayoutPanel

    Protected Friend Property LayoutPanel As FlowLayoutPanel
        Get
            ' Falls back to ContentPanel while no panel has been assigned.
            If _layoutPanel Is Nothing Then Return ContentPanel
            Return _layoutPanel
        End Get
        Set(value As FlowLayoutPanel)
            _layoutPanel = value
        End Set
    End Property

    Protected Friend Sub SetLocationAndSize(ctrlWidth As Single)
        Dim newLocation As Point
        If Not _lastPosition.IsEmpty Then
            _lastPosition.Equals(Me.Location)
        End If
        Dim maxFormHeight As Single = 300
        Dim currentScreen = Screen.FromPoint(Cursor.Position)
        Dim parentButtonLocation = ParentButton.PointToScreen(Point.Empty)
        Dim buttonLocation = ParentButton.PointToScreen(ParentButton.Location)
        Me.PointToClient(buttonLocation)

        Dim heightBC As Single
        ' The above-or-below decision starts once the button's bottom passes 65% of the screen
        ' height less a 35-pixel margin. For example, on a 1080-pixel screen the limit is 679.25,
        ' and a 30-high button at Y=900 has 900+30+300 > 1045, so the form opens above it: its
        ' height is min(300, 900) = 300 and Y = 598.
        If parentButtonLocation.Y - currentScreen.Bounds.Top + ParentButton.Height > (currentScreen.Bounds.Height - 35) * 0.65 Then
            If parentButtonLocation.Y - currentScreen.Bounds.Top + ParentButton.Height + maxFormHeight > (currentScreen.Bounds.Height - 35) Then
                heightBC = parentButtonLocation.Y - currentScreen.Bounds.Top
                Me.Height = Math.Min(maxFormHeight, heightBC)
                newLocation.Y = parentButtonLocation.Y - Me.Height - 2
            Else
                newLocation.Y = parentButtonLocation.Y + ParentButton.Height
                ' When the form opens below the button, its height is capped at 300 and also by
                ' the space left down to the screen bottom minus 35.
                Dim heightBC2 As Single = currentScreen.Bounds.Bottom - newLocation.Y - 35
                Me.Height = Math.Min(maxFormHeight, heightBC2)
            End If
        Else
            newLocation.Y = parentButtonLocation.Y + ParentButton.Height
            Dim heightBC2 As Single = currentScreen.Bounds.Bottom - newLocation.Y - 35
            Me.Height = Math.Min(maxFormHeight, heightBC2)
        End If

        If ctrlWidth > 0 Then
            ' The width fits six items plus two scrollbar widths, so 104 gives 658 when the
            ' scrollbar is 17 pixels wide. A width of zero or less keeps the current width.
            Me.Width = ctrlWidth * 6 + 2 * SystemInformation.VerticalScrollBarWidth
            ContentPanel.AutoSize = True
        End If

        ' If the form would run past the screen's right edge, its right side is aligned with the
        ' button's right side instead.
        If parentButtonLocation.X + Me.Width > currentScreen.Bounds.Right Then
            newLocation.X = parentButtonLocation.X + ParentButton.Width - Me.Width - 1
        Else
            newLocation.X = parentButtonLocation.X - 3
        End If

        Me.Location = newLocation
        _lastPosition = Me.Location
    End Sub

    Private Sub ColorPickerDropDown_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        Me.Hide()
    End Sub
End Class
