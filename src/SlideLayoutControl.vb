Option Compare Text
Imports NetOffice.PowerPointApi

''' <summary>
''' Picks the slide master (design) and custom layout of the agenda cover or divider slides. The
''' button shows the chosen layout; its drop-down is a SlideLayoutForm with one tile per layout.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class SlideLayoutControl
    Inherits UserControl

    Public Event SlideLayoutChanged As EventHandler

    Private WithEvents LayoutButton As System.Windows.Forms.Button
    Private WithEvents frm As SlideLayoutForm

    Public Sub New()
        ' The minimum width is the width of one thumbnail tile, so even a short layout name keeps
        ' room for the preview image.
        LayoutButton = New System.Windows.Forms.Button With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .FlatStyle = FlatStyle.Flat,
            .TextImageRelation = TextImageRelation.ImageAboveText, .Margin = New System.Windows.Forms.Padding(0), .Location = New System.Drawing.Point(0, 0),
            .MinimumSize = New Size(SlideLayoutThumbnail.TileWidth, 60)}
        LayoutButton.FlatAppearance.BorderColor = Color.LightGray
        Controls.Add(LayoutButton)
    End Sub

    Friend Property Initialised As Boolean

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedCustomLayoutName As String

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property SelectedSlideMasterDesignName As String

    ''' <summary>
    ''' Selects the layout by design and layout name; an unknown pair selects the presentation's
    ''' first layout. raiseChange raises SlideLayoutChanged.
    ''' </summary>
    Public Sub SetDesign(masterName As String, layoutName As String, raiseChange As Boolean)
        ' Set before the lookup, so it is True even when no layout can be selected.
        Initialised = True
        Dim pres As Presentation = AddinCore.Appl.ActivePresentation
        Dim idx As Integer() = FindIndexes(masterName, layoutName)
        ' An unknown pair falls back to the first layout of the first design. With no design, or
        ' no layouts in it, the method returns and the previous selection and button stay as they
        ' were.
        If idx Is Nothing AndAlso pres.Designs.Count > 0 AndAlso pres.Designs(1).SlideMaster.CustomLayouts.Count > 0 Then idx = {1, 1}
        If idx Is Nothing Then Exit Sub
        SelectedSlideMasterDesignName = pres.Designs(idx(0)).Name
        SelectedCustomLayoutName = pres.Designs(idx(0)).SlideMaster.CustomLayouts(idx(1)).Name
        Using tile As New SlideLayoutThumbnail(idx(0), idx(1))
            LayoutButton.Image = tile.Preview
        End Using
        LayoutButton.Text = SelectedCustomLayoutName
        If raiseChange Then RaiseEvent SlideLayoutChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns 1-based {design, layout} indexes of the first match, e.g. {2, 3}, or Nothing. Option
    ''' Compare Text makes both name comparisons case-insensitive.
    ''' </summary>
    Private Shared Function FindIndexes(designName As String, layoutName As String) As Integer()
        Dim pres As Presentation = AddinCore.Appl.ActivePresentation
        For d As Integer = 1 To pres.Designs.Count
            If pres.Designs(d).Name <> designName Then Continue For
            For l As Integer = 1 To pres.Designs(d).SlideMaster.CustomLayouts.Count
                If pres.Designs(d).SlideMaster.CustomLayouts(l).Name = layoutName Then Return {d, l}
            Next
        Next
        Return Nothing
    End Function

    Private Sub LayoutButton_Click(sender As Object, e As EventArgs) Handles LayoutButton.Click
        ' A click while the drop-down is open just closes it, so the button toggles the list.
        If frm IsNot Nothing AndAlso frm.Visible Then
            frm.Close()
            Exit Sub
        End If
        ' A fresh form is built each time it opens. It gets one tile per layout across all
        ' designs, and the tile matching the current names is marked selected.
        frm = New SlideLayoutForm With {.ParentButton = LayoutButton}
        Dim pres As Presentation = AddinCore.Appl.ActivePresentation
        For d As Integer = 1 To pres.Designs.Count
            For l As Integer = 1 To pres.Designs(d).SlideMaster.CustomLayouts.Count
                Dim meta As New SlideLayout.CustomLayoutMetadata With {.MasterIndex = d, .LayoutIndex = l, .Name = pres.Designs(d).SlideMaster.CustomLayouts(l).Name}
                Dim tile As SlideLayoutThumbnail = meta.SlideLayoutThumbnailControl
                tile.Selected = tile.DesignName = SelectedSlideMasterDesignName AndAlso tile.LayoutName = SelectedCustomLayoutName
                AddHandler tile.Click, AddressOf Tile_Click
                frm.ContentPanel.Controls.Add(tile)
            Next
        Next
        frm.Show()
    End Sub

    Private Sub Tile_Click(sender As Object, e As EventArgs)
        Dim tile As SlideLayoutThumbnail = CType(sender, SlideLayoutThumbnail)
        ' The form closes before SetDesign, which then raises SlideLayoutChanged.
        frm.Close()
        SetDesign(tile.DesignName, tile.LayoutName, True)
    End Sub
End Class
