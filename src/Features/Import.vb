' Imports image files chosen by the user into the active presentation, putting each image on its
' own new slide. Each image is centred, and its file name goes into the slide title and notes.
' ImagesToSingleSlides builds the slides and collects the inserted picture shapes. When the user
' agrees, it then passes that list to CropShapesOnSlide, which pads every picture's crop area out
' to the largest width and height in the batch.
Imports System.IO
Imports System.Web
Imports System.Windows
Imports System.Windows.Forms
Imports ApplicationSettings
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports Shape = NetOffice.PowerPointApi.Shape

Namespace Features
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Import
    Protected Friend Shared Sub ImagesToSingleSlides()
        Try
            If Not CheckWindowIsOpen(False, True, True) Then
                Exit Sub
            End If

            ' The setting gates the introductory message, and whatever value showMessage holds
            ' after the message call is written back into the same setting.
            Dim showMessage As Boolean = My.Settings.GalleryImportImagesMsg
            If showMessage Then
                MyMsgBox($"This feature will import multiple images from file into your presentation, one slide for each image.{vbNewLine}{vbNewLine}The name of each image will be added to the Slide note and title, ready for easy import as a Shape Library.", MsgBoxStyle.OkOnly, "Import multiple images to individual slides", My.Settings.GalleryImportImagesMsg, showMessage)
                My.Settings.GalleryImportImagesMsg = showMessage
            End If

            Dim ofd As New OpenFileDialog With {
                .Multiselect = True,
                .Filter = "Image Files (*.jpg;*.jpeg;*.png;*.gif;*.bmp)|*.jpg;*.jpeg;*.png;*.gif;*.bmp|All Files (*.*)|*.*"
            }

            Dim imageCount As Integer = 0
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim pres = Appl.ActivePresentation
                If pres.Slides.Count > 0 Then
                    Dim firstSlide As _Slide = Appl.ActiveWindow.Selection.GetSelectedSlide(True)
                    Dim firstSlideIndex As Integer = firstSlide.SlideIndex
                End If
                Dim alignShapes = False
                ' The answer defaults to No (second button), so images keep their own size unless
                ' the user opts in.
                If ofd.FileNames.Length > 0 Then alignShapes = MsgBoxResult.Yes = (MyMsgBox($"Images can be imported using their current size, or crop area added to become the same shape size (without changing image size){vbNewLine}{vbNewLine}Do you wish to adjust each image's crop area to create all shapes of the same size?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))

                Dim shapeList As New List(Of Shape)
                For Each imageFile As String In ofd.FileNames
                    Dim slide As Slide = Nothing
                    Try
                        ' New slides are appended after the last slide using the title-only
                        ' layout.
                        slide = pres.Slides.Add(pres.Slides.Count + 1, PpSlideLayout.ppLayoutTitleOnly)

                        Dim fileName As String = Path.GetFileNameWithoutExtension(imageFile)
                        Dim notesText As String = fileName

                        ' Deletion runs from the highest index down so removing a shape does not
                        ' shift the ones still to be checked; only the title is kept.
                        For i As Integer = slide.Shapes.Count To 1 Step -1
                            If slide.Shapes(i) <> slide.Shapes.Title Then slide.Shapes(i).Delete()
                        Next

                        Dim newImageShape As Shape

                        ' The image is embedded rather than linked, and no size is passed, so it
                        ' is inserted at its own size.
                        newImageShape = slide.Shapes.AddPicture(imageFile, False, True, 0, 0)
                        newImageShape.LockAspectRatio = True

                        ' Centring example: a slide 540 high and an image 300 high give Top = (540
                        ' - 300) / 2 = 120.
                        newImageShape.Top = (pres.PageSetup.SlideHeight - newImageShape.Height) / 2
                        newImageShape.Left = (pres.PageSetup.SlideWidth - newImageShape.Width) / 2

                        slide.Shapes.Title.TextFrame.TextRange.Text = fileName
                        slide.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text = notesText
                        shapeList.Add(newImageShape)
                        imageCount += 1
                    Catch ex As Exception
                        ' A failing image removes its half-built slide and is not counted, and the
                        ' loop moves on to the next file.
                        If slide IsNot Nothing Then slide.Delete()
                    End Try
                Next

                ' Cropping runs only after every image is inserted, because the target size
                ' depends on the whole list.
                If alignShapes Then CropShapesOnSlide(shapeList)

                If imageCount > 0 Then
                    MyMsgBox($"{imageCount} images imported, {imageCount } slides created. {vbNewLine}{vbNewLine}You can now import current presentation as a new Library.", MsgBoxStyle.Information)
                End If
            End If

        Catch ex As Exception
            MyMsgBox($"The images could not be imported.{vbNewLine}{vbNewLine}{ex.Message}", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The widest and the tallest shapes may be different images, and each sets one target
    ''' dimension.
    ''' </summary>
    Private Shared Sub CropShapesOnSlide(imageList As List(Of Shape))
        Dim maxHeightShap As Shape = Nothing
        Dim maxWidthShape As Shape = Nothing

        For Each image As Shape In imageList
            If maxHeightShap Is Nothing OrElse image.Height > maxHeightShap.Height Then
                maxHeightShap = image
            End If

            If maxWidthShape Is Nothing OrElse image.Width > maxWidthShape.Width Then
                maxWidthShape = image
            End If
        Next

        ' An empty list leaves both maxima as Nothing, so nothing is cropped.
        If maxHeightShap Is Nothing = False Then
            For Each shp In imageList

                If shp.Type = MsoShapeType.msoPicture Or shp.Type = MsoShapeType.msoGroup Then
                    ' Negative crop extends the frame. For example, with a widest width of 500 and
                    ' a shape width of 300, (500 - 300) / -2 = -100 is applied to each side,
                    ' giving 500 overall.
                    Dim fieldAmountTemp As Single = (maxWidthShape.Width - shp.Width) / -2
                    Dim tallAmountTemp As Single = (maxHeightShap.Height - shp.Height) / -2
                    shp.PictureFormat.CropLeft = fieldAmountTemp
                    shp.PictureFormat.CropRight = fieldAmountTemp

                    shp.PictureFormat.CropTop = tallAmountTemp
                    shp.PictureFormat.CropBottom = tallAmountTemp

                End If

            Next
        End If

    End Sub

End Class
End Namespace
