Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

''' <summary>
''' A preview tile of one custom layout (design masterIndex, layout layoutIndex) for the slide
''' layout drop-down: the layout's shapes drawn as outlines with their text, and its name.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class SlideLayoutThumbnail
    Inherits Control

    ''' <summary>
    ''' The tile is TileWidth pixels wide, and the preview inside it is 8 pixels narrower. OnPaint
    ''' draws the preview at offset 4, which leaves a 4-pixel margin on each side for the selection
    ''' border.
    ''' </summary>
    Friend Const TileWidth As Integer = 104
    ''' <summary>
    ''' The master's own shapes drawn once and reused for every tile; Nothing rebuilds it.
    ''' </summary>
    Public Shared Property BackgroundShapesImage As Image
    ''' <summary>
    ''' Holds the master index that the cached BackgroundShapesImage was drawn for. Render redraws
    ''' the cache whenever a tile for a different master is built.
    ''' </summary>
    Private Shared _backgroundMaster As Integer

    Private _selected As Boolean
    Friend ReadOnly MasterIndex As Integer
    Friend ReadOnly LayoutIndex As Integer
    Friend ReadOnly DesignName As String
    Friend ReadOnly LayoutName As String
    ''' <summary>
    ''' Rendered once in the constructor. OnPaint only copies this bitmap and never queries
    ''' PowerPoint again.
    ''' </summary>
    Friend ReadOnly Preview As Image

    Public Sub New(masterIndex As Integer, layoutIndex As Integer)
        Me.MasterIndex = masterIndex
        Me.LayoutIndex = layoutIndex
        DoubleBuffered = True
        Margin = New Padding(0)
        Cursor = Cursors.Hand
        Dim pres As Presentation = AddinCore.Appl.ActivePresentation
        Dim design As Design = pres.Designs(masterIndex)
        Dim layout As CustomLayout = design.SlideMaster.CustomLayouts(layoutIndex)
        DesignName = design.Name
        LayoutName = layout.Name
        Dim w As Integer = TileWidth - 8
        ' Keeps the slide's aspect ratio. For example, a 96-pixel preview of a 960×540 slide gives
        ' 96*540/960 = 54, so the tile is 54+24 = 78 pixels tall; the extra 24 pixels hold the
        ' layout name.
        Dim h As Integer = CInt(w * pres.PageSetup.SlideHeight / pres.PageSetup.SlideWidth)
        Size = New Size(TileWidth, h + 24)
        ' Render runs only after w and h are known, and it may replace the shared background cache
        ' as a side effect.
        Preview = Render(pres, design, masterIndex, layout, w, h)
    End Sub

    Friend Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(value As Boolean)
            _selected = value
            ' Invalidate makes the border repaint in its selected or unselected style.
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Draws each shape as a grey outline scaled from points to pixels, with its text wrapped in
    ''' the outline at 4 points. Shapes without text get only the outline.
    ''' </summary>
    Private Shared Sub DrawShapes(g As Graphics, shapes As Shapes, scale As Single, placeholdersOnly As Boolean)
        For i As Integer = 1 To shapes.Count
            Dim shp As Shape = shapes(i)
            ' With placeholdersOnly False only non-placeholders are drawn, and with True only
            ' placeholders, so the two calls in Render never draw the same shape twice.
            If placeholdersOnly <> (shp.Type = MsoShapeType.msoPlaceholder) Then Continue For
            Dim r As New RectangleF(shp.Left * scale, shp.Top * scale, shp.Width * scale, shp.Height * scale)
            Using p As New Pen(Color.Gray)
                g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
            If shp.HasTextFrame AndAlso shp.TextFrame.TextRange.Text <> "" Then
                Using f As New System.Drawing.Font("Segoe UI", 4.0F)
                    g.DrawString(shp.TextFrame.TextRange.Text, f, Brushes.DimGray, r)
                End Using
            End If
        Next
    End Sub

    Private Shared Function Render(pres As Presentation, design As Design, masterIndex As Integer, layout As CustomLayout, w As Integer, h As Integer) As Image
        ' Converts points to pixels; for example, a 96-pixel preview of a 960-point-wide slide
        ' gives a scale of 0.1.
        Dim scale As Single = w / pres.PageSetup.SlideWidth
        ' Tiles built in turn for the same master reuse one background. Setting
        ' BackgroundShapesImage to Nothing forces it to be redrawn.
        If BackgroundShapesImage Is Nothing OrElse _backgroundMaster <> masterIndex Then
            Dim bg As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bg)
                g.Clear(Color.White)
                DrawShapes(g, design.SlideMaster.Shapes, scale, False)
            End Using
            BackgroundShapesImage = bg
            _backgroundMaster = masterIndex
        End If
        Dim bm As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(bm)
            ' The layout's shapes go over the master background, and its placeholders are drawn
            ' last so they sit on top of its other shapes.
            g.DrawImage(BackgroundShapesImage, 0, 0, w, h)
            DrawShapes(g, layout.Shapes, scale, False)
            DrawShapes(g, layout.Shapes, scale, True)
        End Using
        Return bm
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(BackColor)
        e.Graphics.DrawImage(Preview, 4, 4)
        ' A selected tile gets a 2-pixel border in the blue colour; any other tile gets a 1-pixel
        ' light grey border one pixel outside the preview.
        Using p As New Pen(If(_selected, CommonBL.ColorPPPBlue, Color.LightGray), If(_selected, 2, 1))
            e.Graphics.DrawRectangle(p, 3, 3, Preview.Width + 1, Preview.Height + 1)
        End Using
        ' The name is centred in an 18-pixel strip below the preview and ends in an ellipsis when
        ' it is too long.
        TextRenderer.DrawText(e.Graphics, LayoutName, Font, New Rectangle(0, Preview.Height + 6, Width, 18), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.EndEllipsis)
    End Sub
End Class
