Imports System.Drawing.Drawing2D

''' <summary>
''' Image helpers for ribbon icons.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class ImageHelper

    ''' <summary>
    ''' The image centred, unscaled, on a transparent canvas of the given size (a smaller canvas
    ''' crops it evenly).
    ''' </summary>
    Public Shared Function ExpandCanvas(image As System.Drawing.Image, width As Integer, height As Integer) As System.Drawing.Image
        If image Is Nothing OrElse width <= 0 OrElse height <= 0 Then Return image
        Dim canvas As New System.Drawing.Bitmap(width, height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Using g = System.Drawing.Graphics.FromImage(canvas)
            g.Clear(System.Drawing.Color.Transparent)
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.DrawImage(image, CInt((width - image.Width) / 2), CInt((height - image.Height) / 2), image.Width, image.Height)
        End Using
        Return canvas
    End Function

End Class
