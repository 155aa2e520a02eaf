Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' Button that shows the chosen colour as a bar under its image and opens ColorPickerDropDown.
''' A pick from the drop-down sets ColorDef and raises ColorChanged.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ColorPickerButton
    Inherits Button

    Public Enum ColorType
        Fill = 0
        Font = 1
        Outline = 2
    End Enum

    Public Event ColorChanged(sender As Object, e As EventArgs)

    Private _colorDef As ColorDef
    Private _showText As Boolean = True
    Private _text As String = ""
    Private _baseImage As Image
    Private frm As ColorPickerDropDown
    Protected Friend showingForm As Boolean = False

    Public Property Style As ColorType = ColorType.Fill
    Public Property ShowNoFillMenu As Boolean

    Public Property ColorDef As ColorDef
        Get
            Return _colorDef
        End Get
        Set(value As ColorDef)
            _colorDef = value
            UpdateColorImage()
        End Set
    End Property

    ''' <summary>
    ''' With ShowText False the button shows its image only; the text is kept for when it is turned
    ''' on again.
    ''' </summary>
    Public Property ShowText As Boolean
        Get
            Return _showText
        End Get
        Set(value As Boolean)
            _showText = value
            MyBase.Text = If(value, _text, "")
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = If(value, "")
            MyBase.Text = If(_showText, _text, "")
        End Set
    End Property

    ''' <summary>
    ''' Draws the chosen colour as a bar along the bottom of the designer image (or of a blank
    ''' 16 x 16 image); a transparent or empty colour leaves the bar as an outline.
    ''' </summary>
    Private Sub UpdateColorImage()
        If _baseImage Is Nothing Then _baseImage = If(Image, New Bitmap(16, 16))
        Dim bm As New Bitmap(_baseImage.Width, _baseImage.Height)
        Using g As Graphics = Graphics.FromImage(bm)
            g.DrawImage(_baseImage, 0, 0, _baseImage.Width, _baseImage.Height)
            Dim barHeight As Integer = Math.Max(3, _baseImage.Height \ 5)
            Dim bar As New Rectangle(0, _baseImage.Height - barHeight, _baseImage.Width - 1, barHeight - 1)
            If _colorDef IsNot Nothing AndAlso Not _colorDef.IsTransparent() Then
                Using b As New SolidBrush(Color.FromArgb(255, _colorDef.Colour))
                    g.FillRectangle(b, bar.X, bar.Y, bar.Width + 1, bar.Height + 1)
                End Using
            Else
                g.DrawRectangle(Pens.Gray, bar)
            End If
        End Using
        Image = bm
        If _colorDef IsNot Nothing Then
            Try
                AccessibleDescription = _colorDef.ToText()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A click while this button's drop-down is open closes it; any other click opens a new one.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If showingForm AndAlso frm IsNot Nothing AndAlso frm.Visible Then
            CloseForm()
        Else
            DisplayForm()
        End If
    End Sub

    Sub DisplayForm()
        frm = New ColorPickerDropDown(Me)
        showingForm = True
        frm.Show(FindForm())
    End Sub

    Friend Sub CloseForm()
        showingForm = False
        If frm IsNot Nothing Then
            frm.Close()
            frm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Called by the drop-down with the picked colour; Nothing means No Fill (Transparent).
    ''' </summary>
    Protected Friend Sub SetColorFromDropdown(cd As ColorDef)
        ColorDef = If(cd, New ColorDef(Color.Transparent))
        RaiseEvent ColorChanged(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso frm IsNot Nothing Then
            frm.Dispose()
            frm = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
