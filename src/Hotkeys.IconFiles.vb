' Renders one PNG icon for each entry in shortcutsByAction into the folder in
' tmpShortcutIconsFolderNew, then copies a few fixed resource images there as well. Colour actions
' get a bitmap from the resources, recoloured with the shortcut's Color. Other actions take the
' ribbon image or a resource image. GetLocation names each file, so writer and readers agree on
' paths. DeleteResourceFiles removes this folder and the older one. With Option Compare Text, the
' name comparisons below ignore case.
Option Compare Text

Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class Hotkeys

    ''' <summary>
    ''' Nothing in this file assigns this path, so it must be set before ConvertResourcesToFiles or
    ''' GetLocation run.
    ''' </summary>
    Private Shared tmpShortcutIconsFolderNew As String

    Private Shared Sub ConvertResourcesToFiles()
        If Not My.Computer.FileSystem.DirectoryExists(tmpShortcutIconsFolderNew) Then
            My.Computer.FileSystem.CreateDirectory(tmpShortcutIconsFolderNew)
        End If
        Dim location As String = ""
        Dim name As String = ""
        Dim code As String = ""

        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "convertResourcesToFiles - shortcutsByAction contains ColorFont#FF000000 " & shortcutsByAction.ContainsKey("ColorFont#FF000000"), False)

        For Each shortcut In shortcutsByAction
            Try
                name = shortcut.Value.Action
                ' After this call, name picks the icon resource, while code is only logged.
                AddinCore.SplitControlComponents(name, code)
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "name: " & name & " action:" & shortcut.Value.Action & " code:" & code, False)

                Dim smallIcon As Bitmap = Nothing

                ' With text comparison, "colorfont" still takes the colour branch.
                Select Case name
                    Case "ColorFill", "ColorOutline", "ColorFont"
                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, name & " x.key:" & shortcut.Key & " x.value.Action:" & shortcut.Value.Action & " colorcode:" & code, False)
                        Try
                            ' The "Print32" resource is tried before the plain "Print" one.
                            smallIcon = DirectCast(My.Resources.ResourceManager.GetObject(name & "Print32"), Bitmap)
                            If IsNothing(smallIcon) Then
                                smallIcon = DirectCast(My.Resources.ResourceManager.GetObject(name & "Print"), Bitmap)
                            End If

                            Dim sourceIcon = smallIcon
                            smallIcon = ColorizedIcon(shortcut.Key, sourceIcon)
                            ' The resource bitmap is released once the colourised copy exists.
                            ' Only the copy is drawn and later disposed.
                            sourceIcon.Dispose()
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.LogError, "Colorize icon: " & name & " " & ex.ToString, False)
                        End Try

                    Case Else
                        ' Ribbon image first, then "<name>32", then the bare name. The first one
                        ' that is not Nothing wins.
                        smallIcon = AddinCore.GetRibbonImage(name)
                        If IsNothing(smallIcon) Then
                            smallIcon = DirectCast(My.Resources.ResourceManager.GetObject(name & "32"), Bitmap)
                            If IsNothing(smallIcon) Then
                                smallIcon = DirectCast(My.Resources.ResourceManager.GetObject(name), Bitmap)
                            End If
                        End If
                End Select

                If Not IsNothing(smallIcon) Then
                    ' Magenta pixels become transparent before scaling, so the PNG keeps them
                    ' see-through.
                    smallIcon.MakeTransparent(Color.Magenta)
                    ' Every shortcut icon is redrawn at 32x32 whatever its source size. A 16x16
                    ' resource is scaled up twofold.
                    Using destImage As New Bitmap(32, 32)
                        Using grDest As Graphics = Graphics.FromImage(destImage)
                            grDest.DrawImage(smallIcon, 0, 0, 32, 32)
                        End Using

                        ' The file is named after the full action, not the split name. So
                        ' "ColorFont#FF000000" gets its own file, and shortcuts with the same
                        ' action write the same path.
                        location = GetLocation(shortcut.Value.Action)
                        destImage.Save(location, System.Drawing.Imaging.ImageFormat.Png)

                    End Using
                    ' Only the colour icons are this loop's own bitmaps; the others may be shared.
                    If name = "ColorFill" OrElse name = "ColorOutline" OrElse name = "ColorFont" Then smallIcon.Dispose()
                End If

            Catch ex As Exception
                ' A failed entry is logged and the loop goes on with the next shortcut.
                CommonBL.SaveLog("ERROR", LogType.LogError, "Current image: " & name & " " & ex.ToString, False)
            End Try
        Next
        ' These images keep their own size. Because this loop runs second, its files replace any
        ' shortcut icon whose action has one of these names.
        Dim otherImages() As String = {"ppt_logo_at200_transp_bg", "ColorFill", "ColorFont", "ColorOutline"}
        For Each currentImage In otherImages
            Try
                ' If a resource is missing, smallIcon is Nothing and the Width access throws. The
                ' catch below logs it.
                Using smallIcon As Bitmap = DirectCast(My.Resources.ResourceManager.GetObject(currentImage), Bitmap)
                CommonBL.SaveLog("DEBUG", LogType.LogError, currentImage, False)

                Using destImage As New Bitmap(smallIcon, smallIcon.Width, smallIcon.Height)
                    Using grDest As Graphics = Graphics.FromImage(destImage)
                        grDest.DrawImage(smallIcon, 0, 0, smallIcon.Width, smallIcon.Height)
                    End Using

                    location = GetLocation(currentImage)
                    destImage.Save(location, System.Drawing.Imaging.ImageFormat.Png)
                End Using
                End Using
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try
        Next
    End Sub


    ''' <summary>
    ''' The WPF colour step of ConvertResourcesToFiles, in a method of its own so the icons are
    ''' written where WPF is missing.
    ''' </summary>
    Private Shared Function ColorizedIcon(key As String, smallIcon As Bitmap) As Bitmap
        ' The key comes from iterating shortcutsByAction, so the lookup finds its entry.
        Return ColorTaskpane.BL.Toolkit.GetColorizedIconAsBitmap(shortcutsByAction(key).Color, smallIcon)
    End Function

    ''' <summary>
    ''' Both folders are deleted with their contents. Errors are logged, not raised.
    ''' </summary>
    Private Shared Sub DeleteResourceFiles()
        Try
            If My.Computer.FileSystem.DirectoryExists(tmpShortcutIconsFolderNew) Then
                My.Computer.FileSystem.DeleteDirectory(tmpShortcutIconsFolderNew, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            If My.Computer.FileSystem.DirectoryExists(tmpShortcutIconsFolderOld) Then
                My.Computer.FileSystem.DeleteDirectory(tmpShortcutIconsFolderOld, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "deleteResourceFiles " & ex.ToString, False)
        End Try
    End Sub

    Private Shared Function GetLocation(ByVal action As String) As String
        ' For example, the action "Bold" maps to "<folder>\Bold.png".
        Return My.Computer.FileSystem.CombinePath(tmpShortcutIconsFolderNew, action & ".png")
    End Function

End Class
