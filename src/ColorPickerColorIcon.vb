Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' One 13 x 13 swatch of the colour drop-down. Value names a theme slot and tint level
''' ("Accent1,2") or a colour ("192, 0, 0"); "" leaves the swatch empty until ColorDef is set.
''' ColorToTop and ColorToBottom join the swatch to its neighbours in a tint column.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ColorPickerColorIcon
    Inherits Control

    Private _colorDef As ColorDef
    Private _value As String = ""
    Private _hover As Boolean

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        Size = New Size(13, 13)
    End Sub

    Public Property ParentDropdown As ColorPickerDropDown

    Public Property ColorToTop As Boolean
    Public Property ColorToBottom As Boolean

    Public Property ColorDef As ColorDef
        Get
            Return _colorDef
        End Get
        Set(value As ColorDef)
            _colorDef = value
            Invalidate()
        End Set
    End Property

    Public Property Value As String
        Get
            Return _value
        End Get
        Set(value As String)
            _value = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' Reads Value into ColorDef, so theme swatches follow the active presentation's theme. An empty
    ''' or unreadable Value leaves ColorDef as it is.
    ''' </summary>
    Protected Friend Sub ResolveValue()
        If _value = "" Then Exit Sub
        Dim cd As New ColorDef(_value)
        If Not cd.IsEmpty() Then ColorDef = cd
    End Sub

    Protected Friend ReadOnly Property HasColor As Boolean
        Get
            Return _colorDef IsNot Nothing AndAlso Not _colorDef.IsEmpty()
        End Get
    End Property

    Protected Friend Property Selected As Boolean

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rect As New Rectangle(0, 0, Width - 1, Height - 1)
        If HasColor Then
            Using b As New SolidBrush(Color.FromArgb(255, _colorDef.Colour))
                e.Graphics.FillRectangle(b, rect)
            End Using
        End If
        ' Edges inside a tint column are left open so the column reads as one strip.
        Using p As New Pen(If(_hover OrElse Selected, Color.FromArgb(242, 148, 54), Color.FromArgb(197, 197, 197)))
            e.Graphics.DrawLine(p, rect.Left, rect.Top, rect.Left, rect.Bottom)
            e.Graphics.DrawLine(p, rect.Right, rect.Top, rect.Right, rect.Bottom)
            If Not ColorToTop OrElse _hover OrElse Selected Then e.Graphics.DrawLine(p, rect.Left, rect.Top, rect.Right, rect.Top)
            If Not ColorToBottom OrElse _hover OrElse Selected Then e.Graphics.DrawLine(p, rect.Left, rect.Bottom, rect.Right, rect.Bottom)
        End Using
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        _hover = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        _hover = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' A click on a swatch that holds a colour reports it to the drop-down.
    ''' </summary>
    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If HasColor AndAlso ParentDropdown IsNot Nothing Then
            ParentDropdown.PickColor(Me)
        End If
    End Sub
End Class
