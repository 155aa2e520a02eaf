' Keeps themed ribbon images in a dictionary keyed by name, group-colour setting, theme and
' optional colour, and builds each one on first request. A lookup that misses goes through
' GetImage to CreateImagePlaceholder. That method fetches the image from GetRibbonImage, recolours
' a grey for the current theme, optionally swaps a second grey for a requested colour, and stores
' the result under the key. GetImageSource hands a cached bitmap to WPF through a PNG stream.
' RemoveImage, RemoveByName and ClearCache dispose the images they drop.
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices


Public Class ImageCache


#Region "Variables and properties"

    ''' <summary>
    ''' Image lookups treat a Nothing value the same as a missing key and rebuild the entry.
    ''' </summary>
    Private ReadOnly _cache As Dictionary(Of String, Image)

    ''' <summary>
    ''' Default grey that CreateImagePlaceholder replaces with a requested colour when no oldColor
    ''' is passed. It differs from the 121 grey the theme step remaps, so the two steps change
    ''' different pixels.
    ''' </summary>
    Friend Shared ColorPalette2016Swap As Color = Color.FromArgb(255, 114, 114, 114)
#End Region

#Region "Constructor and functions"
    Public Sub New()
        _cache = New Dictionary(Of String, Image)()
    End Sub
    Public Function GetImageBitmap(name As String) As Image

        Dim key = GetImageKeyFromName(name)
        ' Uses the colourless key, so only the uncoloured entry is returned. A miss rebuilds it
        ' through GetImage.
        If _cache.ContainsKey(key) AndAlso _cache(key) IsNot Nothing Then
            Return _cache(key)
        End If

        Return GetImage(name)
    End Function
    Public Function GetImageSource(name As String, Optional newColor As Color = Nothing) As System.Windows.Media.ImageSource


        Try
            Dim key = GetImageKeyFromName(name, newColor)
            ' GetImage recomputes this same key, so a miss both builds and caches the coloured
            ' image.
            Dim img As Image = If(Not _cache.ContainsKey(key) OrElse _cache(key) Is Nothing, GetImage(name, newColor), _cache(key))

            ' When no image could be built, img is Nothing, Save throws, and the Catch turns that
            ' into a Nothing result.
            Return ConvertImageToImageSource(img)
        Catch ex As Exception

        End Try

        Return Nothing

    End Function

    Private Function ConvertImageToImageSource(img As Image) As System.Windows.Media.ImageSource
        Using stream As New MemoryStream()
            img.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
            stream.Position = 0

            Dim bitmapImage = New System.Windows.Media.Imaging.BitmapImage()
            bitmapImage.BeginInit()
            bitmapImage.StreamSource = stream
            ' OnLoad decodes every pixel during EndInit, so the bitmap stays valid after the Using
            ' block disposes the stream.
            bitmapImage.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
            bitmapImage.EndInit()

            Return bitmapImage
        End Using

    End Function

    Public Function GetImage(key As String, Optional newColor As Color = Nothing) As Image

        Dim cacheKey = GetImageKeyFromName(key, newColor)
        If Not _cache.ContainsKey(cacheKey) OrElse _cache.Item(cacheKey) Is Nothing Then
            Return CreateImagePlaceholder(key, newColor:=newColor)
        End If

        Return _cache(cacheKey)
    End Function
    Default Public ReadOnly Property Item(key As String) As Image
        Get
            Return GetImage(key)
        End Get
    End Property
    Public Function ContainsName(name As String) As Boolean
        Dim key = GetImageKeyFromName(name)
        ' Checks only that the key is present, so an entry holding Nothing still counts.
        Return _cache.ContainsKey(key)
    End Function
    ''' <summary>
    ''' The key joins the name, the group colour setting, the current theme and any colour given, so
    ''' changing either gives new keys. Entries made under the old setting or theme stay until removed.
    ''' </summary>
    Public Function GetImageKeyFromName(name As String, Optional newColor As Color = Nothing) As String
        ' For example, name Save with the setting on gives Save_True_ followed by the theme.
        ' Passing Color.Red appends _-65536, its ARGB value, while the default Color.Empty adds
        ' nothing.
        Return name & "_" & My.Settings.ShapeFormatColouriseGroups & "_" & OfficeThemeColor.CurrentTheme & If(newColor <> Color.Empty, "_" & newColor.ToArgb, "")
    End Function
    Public Sub RemoveImage(key As String)
        ' Expects a full key from GetImageKeyFromName, not a bare name.
        If Not _cache.ContainsKey(key) Then
            Return
        End If

        _cache.Item(key)?.Dispose()
        _cache.Remove(key)
    End Sub
    Public Sub ClearCache()

        For Each cacheItem As Image In _cache.Values
            cacheItem?.Dispose()
        Next

        _cache.Clear()
    End Sub

#End Region

    Protected Friend Function CreateImagePlaceholder(imageName As String, Optional alwaysColor As Boolean = False, Optional newColor As Color = Nothing, Optional oldColor As Color = Nothing) As Image

        Try

            Dim image = GetRibbonImage(imageName)

            Dim key = GetImageKeyFromName(imageName, newColor)
            Dim isContained = _cache.ContainsKey(key)

            If Not image Is Nothing Then
                Dim themeColor = OfficeThemeColor.CurrentTheme
                Dim sourceImage = image

                ' Pixels of 121 grey are recoloured per theme.
                Select Case themeColor
                    Case ThemeChange.OfficeThemeColors.DarkGray
                        image = RemapColor(image, Color.FromArgb(255, 121, 121, 121), OfficeThemeColor.BackgroundColorTabHover)
                    Case ThemeChange.OfficeThemeColors.Black
                        ' On the black theme the grey becomes pure white, then pixels of 254 grey
                        ' become transparent. The new white pixels stay opaque.
                        image = RemapColor(image, Color.FromArgb(255, 121, 121, 121), Color.FromArgb(255, 255, 255, 255), Color.FromArgb(255, 254, 254, 254))
                    Case Else
                        image = RemapColor(image, Color.FromArgb(255, 121, 121, 121), Color.FromArgb(255, 58, 58, 58))
                End Select

                If newColor <> Color.Empty Then
                    If My.Settings.ShapeFormatColouriseGroups OrElse alwaysColor Then
                        Dim themedImage = image
                        image = RemapColor(themedImage, If(oldColor <> Color.Empty, oldColor, ColorPalette2016Swap), newColor)
                        ' Disposes the intermediate themed bitmap once a newer one replaces it. It
                        ' never disposes sourceImage, which the theme step returns unchanged when
                        ' it fails.
                        If image IsNot themedImage AndAlso themedImage IsNot sourceImage Then themedImage.Dispose()
                    End If
                End If

                If isContained Then
                    _cache.Item(key) = image
                Else
                    _cache.Add(key, image)
                End If

                Return image
            End If
        Catch ex As Exception

        End Try
        
        ' Reached when GetRibbonImage gives Nothing or any step throws. Nothing is cached in that
        ' case.
        Return Nothing


    End Function

    ''' <summary>
    ''' On success this draws into a new bitmap of the input's size and leaves the input undisposed.
    ''' On an exception it returns the input itself, which callers detect by comparing references.
    ''' </summary>
    Protected Friend Shared Function RemapColor(image As Image, oldColor As Color, newColor As Color, Optional transparentColor As System.Nullable(Of Color) = Nothing) As Image

        Try

            Dim imageWidth = image.Width
            Dim imageHeight = image.Height
            Dim gifImage = New Bitmap(imageWidth, imageHeight)

            Using g = Graphics.FromImage(gifImage)

                ' A target with zero alpha is handled by making oldColor transparent on a copy
                ' rather than through a remap table.
                If newColor.A = 0 Then
                    Using gifImageCopy As New Bitmap(image)
                        gifImageCopy.MakeTransparent(oldColor)
                        g.DrawImage(gifImageCopy, 0, 0, imageWidth, imageHeight)
                    End Using
                Else
                    Using remapper As New Imaging.ImageAttributes()
                        Dim remapTable = {New Imaging.ColorMap() With {.OldColor = oldColor, .NewColor = newColor}}
                        remapper.SetRemapTable(remapTable, Imaging.ColorAdjustType.[Default])
                        g.DrawImage(image, New Rectangle(0, 0, imageWidth, imageHeight), 0, 0, imageWidth, imageHeight, GraphicsUnit.Pixel, remapper)
                    End Using
                End If

                ' Runs after the remap, so it acts on pixels that are already recoloured.
                If transparentColor.HasValue Then
                    'NOTE: 
                    'need to copy of original image as we cant reuse them elsewhere otherwise 
                    Using gifImageCopy As New Bitmap(gifImage)
                        gifImageCopy.MakeTransparent(transparentColor.Value)
                        g.Clear(Color.Transparent)
                        g.DrawImage(gifImageCopy, 0, 0, imageWidth, imageHeight)
                    End Using
                End If

            End Using

            Return gifImage

        Catch ex As Exception

        End Try

        Return image

    End Function

    ''' <summary>
    ''' Matching on prefixes lets one call drop an image's entries for every colour, theme and
    ''' setting.
    ''' </summary>
    Protected Friend Sub RemoveByName(namePrefix As String())

        ' ToList takes a snapshot of the keys, so removing entries inside the loop does not break
        ' the enumeration.
        For Each key In _cache.Keys.ToList()
            If key.StartsWithAny(namePrefix) Then
                _cache(key)?.Dispose()
                _cache.Remove(key)
            End If
        Next
    End Sub
End Class
