' A screen eyedropper dialog. A timer repeatedly captures a small square of screen around the
' cursor, enlarges it into the preview picture box, and shows the color at its center in the RGB
' text boxes, the swatch panel and the coordinate label. Sampling runs while bActivePicking is
' true. A left button press seen on a tick freezes the current color, stops the timer and shows
' the reselect button, which starts the cycle again. OK passes the last sampled color on and
' closes the dialog.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Image = System.Drawing.Image
Imports System.Windows.Forms
Imports System.Media

<ComVisible(False)>
Public Class ColorPicker
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Gates sampling in the timer: cleared when the left button is seen, set again by the reselect
    ''' button.
    ''' </summary>
    Private bActivePicking As Boolean = True
    Friend _ScreenShot As Bitmap = Nothing
    ''' <summary>
    ''' Copy of drawingColor built with FromRgb, so it has the same channels as drawingColor but is
    ''' always fully opaque.
    ''' </summary>
    Dim selectedColor As System.Windows.Media.Color
    Dim drawingColor As Color

    Const selectedMsg = vbCrLf & "Selected color:"
    Dim ScreenPreviewBmp As Bitmap ' Screen preview
    Const selectingMsg = "No color selected" & vbCrLf & "(Double click to select)"
    Const selectingImageMsg = "Image Zoom" & vbCrLf & "(Try moving your mouse)"
    Const selectingImageMsgSecond = "Image Zoom"
    Public Sub New()

        ' This call is required by the designer.
        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()
        colorPreview.Text = selectingMsg
        ImageZoomLabel.Text = selectingImageMsg
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Any exception during sampling is swallowed, so the labels and swatch keep the values from
    ''' the last tick that succeeded. The button check runs after sampling, so the frozen color is
    ''' the one sampled on that same tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If bActivePicking Then
            Try
                Dim center = Utility.GetCursorPostionOnScreen

                'Get enlarged screen preview (to show what beneath our cursor)
                Dim previousPreview As Bitmap = ScreenPreviewBmp
                UpdateEnlargedScreenPreview(center)
                PictureBox1.Image = ScreenPreviewBmp
                ' The old preview is disposed only after the picture box holds the new one, so the
                ' box never shows a disposed image.
                If previousPreview IsNot Nothing AndAlso previousPreview IsNot ScreenPreviewBmp Then
                    previousPreview.Dispose()
                End If
                ' Get the color at the center of the enlarged preview
                drawingColor = ScreenPreviewBmp.GetPixel(ScreenPreviewBmp.Width / 2, ScreenPreviewBmp.Height / 2)
                selectedColor = System.Windows.Media.Color.FromRgb(drawingColor.R, drawingColor.G, drawingColor.B)
                R.Text = selectedColor.R
                G.Text = selectedColor.G
                B.Text = selectedColor.B
                Panel1.BackColor = drawingColor
                'display coordinates of the cursor
                Label5.Text = "X: " + center.X.ToString() + " Y: " + center.Y.ToString()

            Catch ex As Exception
            End Try
        Else
            Timer1.Stop()
        End If


        ' Control.MouseButtons reads the global button state, so a left press anywhere on screen
        ' freezes the pick, not only one inside this form.
        If Control.MouseButtons = MouseButtons.Left Then

            bActivePicking = False

            colorPreview.Text = selectedMsg
            ImageZoomLabel.Text = selectingImageMsg
            ReselectButton.Visible = True
            Timer1.Stop()
        End If


    End Sub
    ''' <summary>
    ''' Update the screen preview.
    ''' </summary>
    ''' <param name="cursorLocation">Mouse cursor location</param>
    Friend Sub UpdateEnlargedScreenPreview(cursorLocation As Point)
        'A small screen bitmap.  We will take a small screen shot, then enalrge it
        Const SmallBMPsz As Integer = 16

        'Enlarge ratio (PictureBox width vs. bmp preview).
        Dim EnlargeRatio As Integer = CInt(PictureBox1.Size.Width / SmallBMPsz)

        'The center (where the cursor is) in the enlarged bmp.
        Dim CeterSz As Integer = EnlargeRatio / 2 - 0

        'Determine part of the screen we are about to capture
        _ScreenShot = New Bitmap(SmallBMPsz, SmallBMPsz)
        ' EnlargeRatio is the picture box width divided by 16 and rounded. A width of 130 gives
        ' 8.125, so the ratio is 8 and the preview is 128x128. The temporary capture is always
        ' disposed in Finally, while ScreenPreviewBmp is handed to the caller to show and later
        ' dispose.
        Try

        'Copy region from the screen
        Using graph As Graphics = Graphics.FromImage(_ScreenShot)
            ' The source corner is offset by half the block. A cursor at (500,300) copies
            ' (492,292) to (507,307), which puts the cursor pixel at index 8.
            graph.CopyFromScreen(New Point(cursorLocation.X - SmallBMPsz / 2,
                                   cursorLocation.Y - SmallBMPsz / 2), New Point(0, 0), _ScreenShot.Size)
            graph.Flush()
        End Using

        'Resize image
        ScreenPreviewBmp = New Bitmap(_ScreenShot.Width * EnlargeRatio, _ScreenShot.Width * EnlargeRatio)
        Using graph = Graphics.FromImage(ScreenPreviewBmp)
            ' Nearest-neighbor scaling keeps each screen pixel a solid block, so the center read
            ' gets an exact screen color rather than a blend.
            graph.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor

            graph.DrawImage(_ScreenShot, 0, 0, _ScreenShot.Width * EnlargeRatio, _ScreenShot.Width * EnlargeRatio)

            'Draw the center
            Dim c As Integer = PictureBox1.Size.Width / 2
            Using centerPen As New Pen(Color.Black, 1)
                ' Outlines a square one enlarged pixel wide, placed around the midpoint of the
                ' picture box.
                graph.DrawRectangle(centerPen, c - CeterSz, c - CeterSz, EnlargeRatio + 0, EnlargeRatio + 0)
            End Using
        End Using

        Finally
            _ScreenShot.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Restores the picking state and restarts the timer, using the shorter zoom label.
    ''' </summary>
    Private Sub EyedropperButton_Click_1(sender As Object, e As EventArgs) Handles ReselectButton.Click
        bActivePicking = True
        colorPreview.Text = selectingMsg
        ImageZoomLabel.Text = selectingImageMsgSecond
        ReselectButton.Visible = False
        Timer1.Start()

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Hands over the color from the most recent successful tick.
        QuaveVan.GUI.EditColorWindow.RGB_Value(selectedColor)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Only positive integers are applied, because Timer.Interval rejects zero or less. Any other
    ''' text leaves the interval unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        Dim newInterval As Integer
        If Integer.TryParse(TextBox1.Text, newInterval) AndAlso newInterval > 0 Then
            Timer1.Interval = newInterval
        End If
    End Sub

    ''' <summary>
    ''' Writes the event name to Label4 and shows a message box through CommonBL.MyMsgBox.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Label4.Text = "Mouse Click"
        CommonBL.MyMsgBox("Mouse click", MsgBoxStyle.Information, "", False, False)

    End Sub

    ''' <summary>
    ''' This handler and the following ones each write the name of their mouse event to Label4.
    ''' </summary>
    Private Sub Button2_MouseDown(sender As Object, e As MouseEventArgs)
        Label4.Text = "Mouse Down"

    End Sub

    Private Sub Button2_MouseHover(sender As Object, e As EventArgs)
        Label4.Text = "Mouse Hover"

    End Sub

    Private Sub Button2_MouseMove(sender As Object, e As MouseEventArgs)
        Label4.Text = "Mouse Move"

    End Sub

    Private Sub Button2_MouseUp(sender As Object, e As MouseEventArgs)
        Label4.Text = "Mouse Up"

    End Sub

    Private Sub ColorPreview_Click(sender As Object, e As EventArgs) Handles colorPreview.Click

    End Sub


End Class
