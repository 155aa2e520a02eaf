Option Compare Text

''' <summary>
''' A clickable style preview in the agenda style drop-down. Clicking a selectable tile sets the
''' style of the control that opened the drop-down and closes it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class AgendaStyleThumbnail
    Inherits Control

    Public Enum StyleType
        Cover = 0
        DividerRepeat = 1
        DividerSingle = 2
    End Enum

    ''' <summary>
    ''' Padding in pixels on every side between the control's edge and the image; the control is
    ''' always sized to the image plus twice this, and the selection frame is drawn inside it.
    ''' </summary>
    Private Const border As Integer = 3
    Private _image As Image
    Private _selected As Boolean
    Private _hover As Boolean

    Public Sub New()
        DoubleBuffered = True
        Margin = New Padding(2)
        ' Default size before any image is set: 96 + 2 * 3 = 102 by 54 + 2 * 3 = 60 pixels.
        Size = New Size(96 + 2 * border, 54 + 2 * border)
        Cursor = Cursors.Hand
    End Sub

    Friend Property StyleName As String
    Friend Property Selectable As Boolean
    Friend Property ParentButton As AgendaStyleButton
    Friend Property ParentControl As AgendaStyleControl

    Friend Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            _selected = value
            Invalidate()
        End Set
    End Property

    Friend Property ImageCover As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
            ' The tile grows or shrinks to fit the image plus the border, e.g. a 120 x 68 image
            ' gives a 126 x 74 control; Nothing keeps the current size and paints only the
            ' background.
            If value IsNot Nothing Then Size = New Size(value.Width + 2 * border, value.Height + 2 * border)
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(BackColor)
        If _image IsNot Nothing Then e.Graphics.DrawImage(_image, border, border, Width - 2 * border, Height - 2 * border)
        If _selected OrElse _hover Then
            ' Selected takes precedence over hover for the frame colour; a 2-pixel pen drawn from
            ' (1, 1) with Width - 2 and Height - 2 keeps the whole frame inside the control.
            Using p As New Pen(If(_selected, CommonBL.ColorPPPBlue, CommonBL.ColorPPPBlueMid), 2)
                e.Graphics.DrawRectangle(p, 1, 1, Width - 2, Height - 2)
            End Using
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        ' Only selectable tiles get a hover frame.
        _hover = Selectable
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        _hover = False
        Invalidate()
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If Not Selectable Then Exit Sub
        Selected = True
        ' ParentControl takes precedence: when it is set, the button's StyleName is left alone; in
        ' either case the button's drop-down is closed if a button is set.
        If ParentControl IsNot Nothing Then
            ParentControl.StyleName = StyleName
            ParentControl.TriggerStyleChange()
        ElseIf ParentButton IsNot Nothing Then
            ParentButton.StyleName = StyleName
        End If
        If ParentButton IsNot Nothing Then ParentButton.CloseForm()
    End Sub
End Class
