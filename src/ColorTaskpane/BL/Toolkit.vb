' Converts between Office color values, WPF colors and GDI+ bitmaps, and builds recolored icons
' and cursors. Toolkit's shared functions chain together: GetColorizedIcon fills a rectangle with
' a color, masks it by the icon's alpha and renders it into a RenderTargetBitmap.
' GetColorizedIconAsBitmap passes that result through GetBitmap to get a PNG-backed GDI+ bitmap,
' and GetIcon wraps an unchanged bitmap as a WPF Image. WinFXCursorFromBitmap owns a native icon
' handle made from a bitmap and frees it with DestroyIcon when the handle is released.
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Interop
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports NetOffice.PowerPointApi

Namespace ColorTaskpane.BL
    <ComVisible(False)>
    Public Class Toolkit
        Friend Shared Function GetColorFromThemeColor(themeColor As NetOffice.OfficeApi.ThemeColor) As Color
            ' Office keeps red in the low byte of RGB, so despite the variable names the low byte
            ' is passed first to FromRgb and becomes red; 0x0000FF yields pure red.
            Dim b As Byte = CByte(themeColor.RGB And &HFF&)
            Dim g As Byte = CByte((themeColor.RGB And &HFF00&) >> 8)
            Dim r As Byte = CByte((themeColor.RGB And &HFF0000) >> 16)
            Return Color.FromRgb(b, g, r)
        End Function

        Friend Shared Function GetColorFromThemeColor(themeColor As NetOffice.OfficeApi.ThemeColor, tintIndex As Integer) As Color
            ' The helper's result is late-bound, so its A, R, G and B members are resolved only at
            ' run time.
            Dim colorExcel As Object = QuaveVan.Features.Colors.ColorHelper.GetThemeColor(themeColor.ThemeColorSchemeIndex, tintIndex)
            Return Color.FromArgb(CByte(colorExcel.A), CByte(colorExcel.R), CByte(colorExcel.G), CByte(colorExcel.B))
        End Function

        Friend Shared Function GetColorFromRgb(r As Byte, g As Byte, b As Byte) As Color
            Return Color.FromRgb(r, g, b)
        End Function

        Friend Shared Function GetBgrIntegerFromColor(color As Color) As Integer
            ' Packs back into Office's layout with red lowest, the reverse of the first overload:
            ' R=0x12, G=0x34, B=0x56 gives 0x563412.
            Return CInt(color.B) << 16 Or CInt(color.G) << 8 Or CInt(color.R)
        End Function

        Friend Shared Function GetIcon(icon As System.Drawing.Bitmap) As System.Windows.Controls.Image

            Dim ms As New MemoryStream()

            icon.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            ms.Flush()
            ' The stream must be rewound after Save, or the decoder would start reading at its
            ' end.
            ms.Seek(0, SeekOrigin.Begin)

            ' OnLoad makes EndInit decode the whole stream at once, so the image does not read
            ' from the stream afterwards.
            Dim bi As New BitmapImage With {
                .CacheOption = BitmapCacheOption.OnLoad
            }
            bi.BeginInit()
            bi.StreamSource = ms
            bi.EndInit()
            Dim resultImg As New System.Windows.Controls.Image With {
                .Source = bi,
                .Height = icon.Height,
                .Width = icon.Width
            }

            ms = Nothing
            Return resultImg
        End Function

        Friend Shared Function GetColorizedIconAsBitmap(color As Color, icon As System.Drawing.Bitmap) As System.Drawing.Bitmap
            Return GetBitmap(CType(GetColorizedIcon(color, icon).Source, RenderTargetBitmap))
        End Function

        Friend Shared Function GetColorizedIcon(color As Color, icon As System.Drawing.Bitmap) As System.Windows.Controls.Image

            Dim RTB As RenderTargetBitmap = Nothing
            Dim dv As New DrawingVisual()
            Dim result As System.Windows.Controls.Image = Nothing
            Try

                Using dc As DrawingContext = dv.RenderOpen()
                    ' The rectangle's size in device-independent units equals the icon's pixel
                    ' size, and rendering at 96 DPI later maps them one to one.
                    dc.DrawRectangle(New SolidColorBrush(color), Nothing, New System.Windows.Rect(0, 0, icon.Width, icon.Height))
                    Using ms As New MemoryStream()
                        icon.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        ms.Flush()
                        ms.Seek(0, SeekOrigin.Begin)
                        ' The icon's alpha becomes the opacity mask, so the solid fill shows only
                        ' where the icon is opaque, keeping its outline in the new color; OnLoad
                        ' lets the stream close at End Using.
                        dv.OpacityMask = New ImageBrush(BitmapFrame.Create(ms, BitmapCreateOptions.None, BitmapCacheOption.OnLoad))
                        dv.Opacity = 1
                    End Using
                End Using
                Try
                    RTB = New RenderTargetBitmap(icon.Width, icon.Height, 96.0, 96.0, PixelFormats.Pbgra32)
                    RTB.Render(dv)
                Catch ex As Exception
                    ' On failure the GDI handle count is logged, RTB stays Nothing and the
                    ' returned Image has no source.
                    CommonBL.SaveLog("ERROR", LogType.LogError, $"GDI handles {CommonBL.GetGDIHandleCount()} {ex.ToString()}", False)
                End Try
                result = New System.Windows.Controls.Image With {
                    .Source = RTB,
                    .Height = icon.Height,
                    .Width = icon.Width
                }
            Catch ex As Exception
            End Try
            ' Looks up a non-public field by name and disposes it if it is IDisposable; the null
            ' checks make this a no-op when RTB is Nothing or the field is absent.
            TryCast(RTB?.GetType().GetField("_renderTargetBitmap", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(RTB), IDisposable)?.Dispose()
            Return result
        End Function

        Friend Shared Function GetBitmap(render As RenderTargetBitmap) As System.Drawing.Bitmap
            Using outStream = New MemoryStream()
                Dim enc As BitmapEncoder = New PngBitmapEncoder()
                enc.Frames.Add(BitmapFrame.Create(render))
                enc.Save(outStream)
                outStream.Position = 0
                Return New System.Drawing.Bitmap(outStream)
            End Using
        End Function

        Friend Shared Function GetShapeRangeFromSelection(selection As Selection) As ShapeRange
            ' When the selection is inside a group, the child range holds the selected shapes
            ' instead of the top-level range.
            If selection.HasChildShapeRange Then
                Return selection.ChildShapeRange
            End If
            Return selection.ShapeRange
        End Function


    End Class

    <ComVisible(False)>
    Public Class WinFXCursorFromBitmap
        Inherits SafeHandle

        <DllImportAttribute("user32.dll")>
        Private Shared Function DestroyIcon(icon As IntPtr) As Boolean
        End Function

        Public Sub New(bitmap As System.Drawing.Bitmap)
            ' Starts invalid with ownsHandle True, so ReleaseHandle runs once the icon handle is
            ' set.
            MyBase.New(IntPtr.Zero, True)
            handle = bitmap.GetHicon()
        End Sub

        Public Shared Function CreateCursor(bitmap As System.Drawing.Bitmap) As Object
            Return CursorInteropHelper.Create(New WinFXCursorFromBitmap(bitmap))
        End Function

        Public Overrides ReadOnly Property IsInvalid() As Boolean
            Get
                Return Me.handle = IntPtr.Zero
            End Get
        End Property

        Protected Overrides Function ReleaseHandle() As Boolean
            If Me.IsInvalid Then
                Return False
            End If
            Dim result = DestroyIcon(Me.handle)
            ' Clearing the handle makes IsInvalid true, so a later release call returns False
            ' instead of destroying the icon again.
            handle = IntPtr.Zero
            Return result
        End Function
    End Class
End Namespace
