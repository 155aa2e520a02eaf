' Shows the current agenda style as a thumbnail button and opens a dropdown form that lists every
' style in StyleDefinition.Styles. Assigning a different StyleName redraws the image through
' UpdateThumbnail, which scales the style's cover and frames it with a ButtonImage in dropdown
' style. On mouse-up the button toggles the dropdown. The fields frm and showingForm remember
' between clicks which form this button opened, and DisplayForm builds a fresh
' AgendaStyleLayoutForm each time.
Option Compare Text
Imports QuaveVan.Features
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class AgendaStyleButton
    Inherits Button

    Public Sub New()
        StyleImageWidth = 96
    End Sub
    Friend Property StyleImageWidth As Integer
    Private frm As AgendaStyleLayoutForm
    Protected Friend showingForm As Boolean = False
    Private dropdownDeactivatedOnHover As Boolean = False
    Friend Property StyleName As String
        Get
            Return _styleName
        End Get
        Set(value As String)
            ' Under Option Compare Text this comparison ignores case, so a change in letter case
            ' alone neither stores the value nor redraws; Nothing compares equal to an empty
            ' string here.
            If _styleName <> value Then
                _styleName = value
                UpdateThumbnail()
            End If
        End Set
    End Property
    Private _styleName As String
    Friend Property StyleType As AgendaStyleThumbnail.StyleType
    Friend Property ParentControl As AgendaStyleControl
    Friend Sub UpdateThumbnail()
        If StyleName = "" Then Exit Sub
        If Not StyleDefinition.Styles.ContainsKey(StyleName) Then Exit Sub
        Dim sourceImage = StyleDefinition.Styles(StyleName).ImageCover
        If sourceImage Is Nothing Then Exit Sub
        ' Keeps the cover's aspect ratio at the fixed width: a 400 by 225 cover at width 96 gives
        ' a height of 96 / 400 * 225 = 54.
        Dim SourceHeight As Single = StyleImageWidth / sourceImage.Width * sourceImage.Height
        Using _bm As New Bitmap(sourceImage, New Size(StyleImageWidth, SourceHeight))
            Using bi As New ButtonImage
                bi.Style = ButtonImage.ButtonImageStyle.DropdownButton
                Me.Image = bi.GenerateIcon(_bm)
            End Using
        End Using
        Me.AutoSize = True
        Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub
    Private Sub btnImage_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub
    ''' <summary>
    ''' When the hover flag is set, mouse-up only clears it. Otherwise, if the form this button
    ''' opened is showing, mouse-up closes it, and in every other case a new dropdown opens.
    ''' </summary>
    Private Sub btnImage_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If dropdownDeactivatedOnHover Then
            dropdownDeactivatedOnHover = False
        ElseIf showingForm AndAlso frm.ParentButton.Equals(Me) Then
            showingForm = False
            frm.Close()
        Else
            DisplayForm()
        End If
    End Sub

    Sub DisplayForm()
        frm = New AgendaStyleLayoutForm
        frm.ParentButton = Me
        SlideLayoutThumbnail.BackgroundShapesImage = Nothing
        frm.BorderPanel.Controls.Clear()
        Dim thumbWidth As Single = 0
        For Each key As String In StyleDefinition.Styles.Keys
            Dim thumb As New AgendaStyleThumbnail
            With thumb
                .StyleName = StyleDefinition.Styles.Item(key).StyleName
                .Selectable = True
                ' Marks the entry whose name matches this button's StyleName, ignoring case
                ' because of Option Compare Text.
                .Selected = Me.StyleName = StyleDefinition.Styles.Item(key).StyleName
            End With
            thumb.ParentButton = Me
            thumb.ParentControl = Me.ParentControl
            Using bi As New ButtonImage
                bi.Style = ButtonImage.ButtonImageStyle.SlideProportion
                thumb.ImageCover = bi.GenerateIcon(StyleDefinition.Styles(key).ImageCover)
            End Using
            If thumbWidth = 0 Then thumbWidth = thumb.Width
            frm.BorderPanel.Controls.Add(thumb)
        Next

        ' The flag is set before Show, so a mouse-up during or after showing takes the close
        ' branch.
        showingForm = True
        frm.Show()
    End Sub
    Friend Sub CloseForm()
        showingForm = False
        frm.Close()
    End Sub
End Class
