' Draws a one-pixel line inside a Label, horizontal or vertical, by overriding OnPaint. Paint
' reads the Horizontal flag, BorderColor and the shadowed Height and Padding, which hide the base
' Label members, so they place the line without resizing the control. OnPaint does not read the
' shadowed Text, Anchor and AutoSize fields.
<System.Runtime.InteropServices.ComVisible(False)>
Partial Public Class LineControl
    Inherits System.Windows.Forms.Label

    Private ReadOnly defaultLineColor As System.Drawing.Color = SystemColors.ControlLight

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This Height only positions the line; the control's real size stays in MyBase.Height.
    ''' </summary>
    Public Shadows Property Height As Integer = 3
    <System.ComponentModel.Category("My Properties")>
    <System.ComponentModel.Description("Padding around the LineControl")>
    Public Shadows Property Padding As System.Windows.Forms.Padding = New System.Windows.Forms.Padding(1, 1, 1, 1)
    Public Shadows Text As String = ""
    <System.ComponentModel.DefaultValue(13)>
    Public Shadows Anchor As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
    Public Shadows AutoSize As Boolean = False

    <System.ComponentModel.DefaultValue(True)>
    <System.ComponentModel.Category("My Properties")>
    <System.ComponentModel.Description("Whether the line is horizontal (true) or vertical (false)")>
    Public Property Horizontal As Boolean = True

    Private _BorderColor As System.Drawing.Color = SystemColors.ControlLight
    <System.ComponentModel.Category("My Properties")>
    <System.ComponentModel.Description("Color of the line")>
    Public Property BorderColor() As System.Drawing.Color
        Get
            Return Me._BorderColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._BorderColor = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' An empty BorderColor falls back to defaultLineColor, so the pen always gets a visible
        ' color.
        Dim l = New Pen(If(BorderColor.IsEmpty, defaultLineColor, BorderColor))
        ' Height and Padding are the shadowed members, so a horizontal line sits at y = Height - 1 (2 by
        ' default), not at the control's real bottom edge; a vertical line sits at x = Height - 1.
        If Horizontal Then
            ' With a 100-pixel-wide control and defaults, this draws from (1, 2) to (100, 2).
            e.Graphics.DrawLine(l, New Point(Padding.Left, Height - 1), New Point(Me.Width, Height - 1))
        Else
            ' The end uses MyBase.Height, the real height, not the shadowed one.
            e.Graphics.DrawLine(l, New Point(Height - 1, Padding.Top), New Point(Height - 1, MyBase.Height))
        End If
        ' A new pen is made on every paint, so it is disposed here to release its GDI+ handle.
        l.Dispose()
    End Sub

End Class
