''' <summary>
''' Composes a new bitmap around an input image. It can pad the image out to the active
''' presentation's slide aspect ratio, fill a background, draw a border, center the image, and
''' append a dropdown arrow on the right. The Style setter assigns Border, BackgroundColor,
''' ShowDropdownImage and UseSlideProportions together, so setting Style after any of these
''' overwrites them. GenerateIcon reads those flags and returns the composed bitmap, or the input
''' image itself if drawing throws. Dispose releases only the border pen.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ButtonImage
    Implements IDisposable
    Friend Property ShowDropdownImage As Boolean
    Friend Property UseSlideProportions As Boolean
    Friend Property BackgroundColor As Color = Color.Transparent
    Friend Property Border As Boolean
    Friend Property BorderColor As Pen = New Pen(Color.FromArgb(127, 157, 185))
    Friend Property Text As String
    Friend Property Padding As Windows.Forms.Padding = New Windows.Forms.Padding(2)
    Friend Enum ButtonImageStyle
        None
        DropdownButton
        SlideProportion
    End Enum

    Private _style As ButtonImageStyle = ButtonImageStyle.None
    Friend Property Style As ButtonImageStyle
        Get
            Return _style
        End Get
        Set(value As ButtonImageStyle)
            _style = value
            Select Case value
                Case ButtonImageStyle.DropdownButton
                    Me.Border = True
                    Me.BackgroundColor = Color.White
                    Me.ShowDropdownImage = True
                    Me.UseSlideProportions = True
                Case ButtonImageStyle.SlideProportion
                    Me.Border = False
                    Me.BackgroundColor = Color.White
                    Me.ShowDropdownImage = False
                    Me.UseSlideProportions = True
                Case Else
                    Me.Border = False
                    Me.BackgroundColor = Color.Transparent
                    Me.ShowDropdownImage = False
                    Me.UseSlideProportions = False
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Builds the output in steps: widen or heighten to the slide ratio, center the source, add
    ''' padding and border space, then add room for the arrow before drawing.
    ''' </summary>
    Protected Friend Function GenerateIcon(inputImg As Image) As Bitmap
        Dim scaleFactor As Single = 1
        Dim baseRect = New Rectangle(0, 0, inputImg.Width * scaleFactor, inputImg.Height * scaleFactor)
        Dim outputRect = New Rectangle(0, 0, baseRect.Width, _
                                       baseRect.Height)
        Dim sourceDropDownArrow As Image = My.Resources.ColorPickerDropdownArrow
        Dim dropDownImage As New Bitmap(sourceDropDownArrow, New Size(sourceDropDownArrow.Width * scaleFactor, sourceDropDownArrow.Height * scaleFactor)) ' default size
        Dim outputRectWithoutDropdown As Rectangle
        Dim resultImage As Bitmap

        If UseSlideProportions Then
            ' A 16:9 ratio stays in use when reading the active presentation's page setup throws,
            ' for example when no presentation is open.
            Dim slideProportion As New Size With {.Height = 9, .Width = 16}
            Try
                slideProportion.Height = AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight
                slideProportion.Width = AddinCore.Appl.ActivePresentation.PageSetup.SlideWidth
            Catch ex As Exception
            End Try
            ' Only one side grows. For a 96 by 54 input on a 720 by 540 slide, 540 / 720 * 96 = 72
            ' exceeds 54, so the height becomes 72. For a 96 by 80 input at 16:9, the width
            ' becomes 16 / 9 * 80 = 142.
            If outputRect.Height < slideProportion.Height / slideProportion.Width * outputRect.Width Then
                outputRect.Height = slideProportion.Height / slideProportion.Width * outputRect.Width
            ElseIf outputRect.Width < slideProportion.Width / slideProportion.Height * outputRect.Height Then
                outputRect.Width = slideProportion.Width / slideProportion.Height * outputRect.Height
            End If
        End If
        ' Centers the source inside the enlarged area; for 96 by 54 in 96 by 72 the image lands at
        ' (0, 9).
        baseRect.Location = New Point((outputRect.Width - baseRect.Width) / 2, (outputRect.Height - baseRect.Height) / 2)
        outputRectWithoutDropdown = outputRect
        ' With padding 2 and a border, the steps below give a 104 by 80 output for a 96 by 72
        ' area. The border rectangle sits at (2, 2) with size 100 by 76, and the image is shifted
        ' to (4, 13). Without a border the output is 100 by 76 and the image moves by 2 pixels.
        If Border Then
            baseRect.Offset(Padding.Left, Padding.Top)
            outputRectWithoutDropdown.Offset(Padding.Left, Padding.Top)
            outputRectWithoutDropdown.Inflate(Padding.Left, Padding.Top)
        End If
        outputRect = outputRectWithoutDropdown
        outputRect.Inflate(Padding.Left, Padding.Top)
        outputRect.Offset(Padding.Left, Padding.Top)
        outputRectWithoutDropdown.Offset(Padding.Left, Padding.Top)
        baseRect.Offset(Padding.Left, Padding.Top)
        ' The arrow adds its own width on the right, and the output height is raised to the
        ' arrow's height if that is taller.
        If ShowDropdownImage Then
            'make room for the dropdown arrow:
            outputRect.Width += dropDownImage.Width
            outputRect.Height = Math.Max(outputRect.Height, dropDownImage.Height)
        End If
        resultImage = New Bitmap(outputRect.Width, outputRect.Height)

        Try
            Using g = Graphics.FromImage(resultImage)
                ' A new bitmap starts fully transparent, so the fill is skipped for a transparent
                ' background.
                If BackgroundColor <> Color.Transparent Then g.Clear(BackgroundColor)
                If Border Then
                    g.DrawRectangle(BorderColor, outputRectWithoutDropdown)
                End If
                g.DrawImage(inputImg, baseRect)

                If ShowDropdownImage Then
                    ' Right-aligns the arrow and centers it vertically in the full output height.
                    g.DrawImage(dropDownImage, outputRect.Width - dropDownImage.Width, CInt((outputRect.Height - dropDownImage.Height) / 2))
                End If
                g.Save()
            End Using

        Catch ex As Exception
            ' On failure the caller receives the input image object itself, not a copy.
            resultImage = inputImg
        End Try
        dropDownImage.Dispose()
        sourceDropDownArrow.Dispose()
        Return resultImage
    End Function


    Sub Dispose() Implements IDisposable.Dispose
        BorderColor.Dispose()
    End Sub
End Class
