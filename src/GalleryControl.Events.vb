Option Compare Text

Imports System.ComponentModel

Partial Public Class GalleryControl

    ''' <summary>
    ''' Item under the pointer at MouseDown. MouseUp compares its index with the item under the
    ''' pointer at release, so only a press and release on the same item counts as a click. It is
    ''' reset after every MouseUp.
    ''' </summary>
    Private mouseDownItem As ListViewItem
    ''' <summary>
    ''' Item whose tooltip MouseHover opened. MouseMove clears it and hides the tip once the pointer
    ''' leaves that item's bounds.
    ''' </summary>
    Private hoverItem As ListViewItem

#Region "Pane"

    ''' <summary>
    ''' Load can fire more than once, so the initialised flag limits setup to the first call. The
    ''' background update check starts only if three things hold: the alert setting is on, the
    ''' worker is idle, and the last check plus the minimum period (in hours) is already past. For
    ''' example, with a last check at 10:00 UTC and a period of 24, it runs again only after 10:00
    ''' UTC the next day.
    ''' </summary>
    Private Sub GalleryControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        If initialised Then Exit Sub
        initialised = True
        ' Restoring the checkbox here raises CheckedChanged, but that handler returns early
        ' because the setting already equals the new state, so nothing is saved again.
        cbUseSourceFormatting.Checked = My.Settings.galleryUseSourceFormatting
        LoadSearchHistory()
        SetFilterLabelText()
        LoadGallery()
        cg.RunCorporateGalleryCheck(My.Settings.showCorpGalleryMsg, False)
        If My.Settings.galleryPPPAlert AndAlso Not BackgroundWorkerCheckGalleryUpdates.IsBusy AndAlso
            My.Settings.galleryPPPAlertLastCheckedUTC.AddHours(My.Settings.galleryPPPAlertMinCheckPeriod) < Date.UtcNow Then
            BackgroundWorkerCheckGalleryUpdates.RunWorkerAsync()
        End If
    End Sub

    Private Sub GalleryControl_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Loads the gallery on the first time the pane becomes visible after Load, while
        ' galleryPaneInitiated is still False.
        If Visible AndAlso initialised AndAlso Not galleryPaneInitiated Then LoadGallery()
    End Sub

    Private Sub GalleryControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Math.Max keeps the list at least 50 px in each direction, with a 3 px margin. For
        ' example, a flow panel 40 px wide still gives a list 50 px wide.
        ShapeGallery.Width = Math.Max(50, SelectLibraryFlowPanel.ClientSize.Width - 3)
        ShapeGallery.Height = Math.Max(50, SelectLibraryFlowPanel.ClientSize.Height - ShapeGallery.Top - 3)
        ' The search box spans the width less its left margin on both sides and 20 px. The clear
        ' button pbX sits 20 px inside the box's right edge, so it overlays the text box.
        tbSearch.Width = Math.Max(50, ClientSize.Width - 2 * tbSearch.Left - 20)
        pbX.Left = tbSearch.Right - pbX.Width - 20
        ' Only Auto sizing depends on the pane size; fixed icon sizes are left as they are when
        ' resizing.
        If My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Auto Then SetIconsSize(False)
    End Sub

    Private Sub GalleryControl_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        ToolTip1.Hide(Me)
    End Sub

    Private Sub GalleryControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Asks a running update check to stop, then empties the image list that held the item
        ' pictures.
        If BackgroundWorkerCheckGalleryUpdates.IsBusy Then BackgroundWorkerCheckGalleryUpdates.CancelAsync()
        ImageList1.Images.Clear()
    End Sub

    Private Sub ScreenInfo_ScaleChange(value As Single) Handles ScreenInfo.ScaleChange
        ' A display scale change always recomputes icon sizes, whatever size mode is chosen.
        SetIconsSize(True)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, so the notification icon is updated through BeginInvoke on the UI
    ''' thread. The IsHandleCreated check is there because BeginInvoke needs a window handle. The
    ''' icon shows only when both the new-libraries flag and the alert setting are True.
    ''' </summary>
    Private Sub BackgroundWorkerCheckGalleryUpdates_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorkerCheckGalleryUpdates.DoWork
        DownloadValviLorGalleries(False, True)
        If IsHandleCreated Then BeginInvoke(Sub() pbNotification.Visible = My.Settings.galleryPPPAlertNew AndAlso My.Settings.galleryPPPAlert)
    End Sub

    ''' <summary>
    ''' Shared by five menu items. Select Case True takes the first Case whose test is True, and any
    ''' other sender falls back to Auto. The choice is saved before it is applied.
    ''' </summary>
    Private Sub IconSize_Click(sender As Object, e As EventArgs) Handles AutoToolStripMenuItem.Click, SmallToolStripMenuItem.Click, MediumToolStripMenuItem.Click, LargeToolStripMenuItem.Click, ExtraLargeToolStripMenuItem.Click
        Select Case True
            Case sender Is SmallToolStripMenuItem : My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Small
            Case sender Is MediumToolStripMenuItem : My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Medium
            Case sender Is LargeToolStripMenuItem : My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Large
            Case sender Is ExtraLargeToolStripMenuItem : My.Settings.galleryIconsSize = GUI.PanelIconsSizes.ExtraLarge
            Case Else : My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Auto
        End Select
        CommonBL.SaveMySettings(False)
        SetIconsSize(True)
    End Sub

#End Region

#Region "Tooltips"

    Private Sub ShowTip(ctrl As Control, text As String)
        ' Places the tip just below the control (y = height + 2) for 4000 ms.
        ToolTip1.Show(text, ctrl, 0, ctrl.Height + 2, 4000)
    End Sub

    Private Sub Tip_MouseEnter(sender As Object, e As EventArgs) Handles BtnSaveShape.MouseEnter, BtnSelectGallery.MouseEnter, cbUseSourceFormatting.MouseEnter, pbNotification.MouseEnter, tbSearch.MouseEnter, lblFilter.MouseEnter
        ' lblFilter and tbSearch both fall to Case Else, which shows the filter label's text under
        ' the search box.
        Select Case True
            Case sender Is BtnSaveShape : ShowTip(BtnSaveShape, "Add the selected shapes or slide to your Personal Library")
            Case sender Is BtnSelectGallery : ShowTip(BtnSelectGallery, "Choose the libraries listed in this pane")
            Case sender Is cbUseSourceFormatting : ShowTip(cbUseSourceFormatting, "Keep the library item's own formatting when it is inserted")
            Case sender Is pbNotification : ShowTip(pbNotification, "New or updated libraries can be downloaded")
            Case Else : ShowTip(tbSearch, lblFilter.Text)
        End Select
    End Sub

    Private Sub Tip_MouseLeave(sender As Object, e As EventArgs) Handles BtnSaveShape.MouseLeave, BtnSelectGallery.MouseLeave, cbUseSourceFormatting.MouseLeave, pbNotification.MouseLeave, tbSearch.MouseLeave
        ToolTip1.Hide(CType(sender, Control))
    End Sub

    Private Sub MenuTip_MouseEnter(sender As Object, e As EventArgs) Handles MenuDelete.MouseEnter, MenuRename.MouseEnter
        Dim item = CType(sender, ToolStripMenuItem)
        ' Shows the item's own ToolTipText to the right of the context menu (x = menu width),
        ' level with the hovered item's top.
        ToolTip1.Show(item.ToolTipText, RightClickContextMenu, RightClickContextMenu.Width, item.Bounds.Top, 4000)
    End Sub

    Private Sub MenuTip_MouseLeave(sender As Object, e As EventArgs) Handles MenuDelete.MouseLeave, MenuRename.MouseLeave
        ToolTip1.Hide(RightClickContextMenu)
    End Sub

#End Region

#Region "Library list"

    Private Sub ShapeGallery_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs) Handles ShapeGallery.RetrieveVirtualItem
        ' The list runs in virtual mode, so each display index is served from
        ' ListViewItemsFiltered. The list's item count must therefore match that filtered list, or
        ' this lookup would go out of range.
        e.Item = ListViewItemsFiltered(e.ItemIndex)
    End Sub

    Private Sub ShapeGallery_MouseDown(sender As Object, e As MouseEventArgs) Handles ShapeGallery.MouseDown
        mouseDownItem = ShapeGallery.GetItemAt(e.X, e.Y)
        ' Selecting on press highlights the item before the button is released.
        If mouseDownItem IsNot Nothing Then mouseDownItem.Selected = True
    End Sub

    ''' <summary>A left click on an item inserts it into the active slide.</summary>
    Private Sub ShapeGallery_MouseUp(sender As Object, e As MouseEventArgs) Handles ShapeGallery.MouseUp
        Dim item As ListViewItem = ShapeGallery.GetItemAt(e.X, e.Y)
        ' Inserts only on a left-button release over the same item index that was pressed. A right
        ' click, or a drag from one item to another, inserts nothing. The item's Tag string is
        ' what FastPaste receives.
        If e.Button = MouseButtons.Left AndAlso item IsNot Nothing AndAlso mouseDownItem IsNot Nothing AndAlso item.Index = mouseDownItem.Index Then
            FastPaste(CStr(item.Tag), cbUseSourceFormatting.Checked)
        End If
        mouseDownItem = Nothing
    End Sub

    Private Sub ShapeGallery_MouseHover(sender As Object, e As EventArgs) Handles ShapeGallery.MouseHover
        ' MouseHover carries no coordinates, so the cursor's screen position is converted to list
        ' coordinates. The tip is offset 12 px so it does not sit under the pointer.
        Dim p As Point = ShapeGallery.PointToClient(Cursor.Position)
        hoverItem = ShapeGallery.GetItemAt(p.X, p.Y)
        If hoverItem IsNot Nothing Then ToolTip1.Show(hoverItem.ToolTipText, ShapeGallery, p.X + 12, p.Y + 12, 4000)
    End Sub

    Private Sub ShapeGallery_MouseMove(sender As Object, e As MouseEventArgs) Handles ShapeGallery.MouseMove
        If hoverItem IsNot Nothing AndAlso Not hoverItem.Bounds.Contains(e.Location) Then
            hoverItem = Nothing
            ToolTip1.Hide(ShapeGallery)
        End If
    End Sub

    Private Sub ShapeGallery_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ShapeGallery.SelectedIndexChanged
        ToolTip1.Hide(ShapeGallery)
    End Sub

    Private Sub ShapeGallery_KeyDown(sender As Object, e As KeyEventArgs) Handles ShapeGallery.KeyDown
        Dim tag As String = ""
        ' With no selected gallery shape, every key is left to the list. Enter pastes using the
        ' checkbox's formatting choice. Delete goes through the context menu's Delete handler,
        ' including its library check and confirmation. Handled stops further processing of those
        ' two keys.
        If SelectedGalleryShape(tag) Is Nothing Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            FastPaste(tag, cbUseSourceFormatting.Checked)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Delete Then
            MenuDelete_Click(MenuDelete, EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub RightClickContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles RightClickContextMenu.Opening
        Dim tag As String = ""
        Dim item As GalleryShape = SelectedGalleryShape(tag)
        Dim any As Boolean = item IsNot Nothing
        ' Rename and Delete are offered only for items whose file is the personal shapes library
        ' or the pinned library.
        Dim own As Boolean = any AndAlso (item.Filename = CommonBL.shapesGalleryPathPPTFile OrElse item.Filename = CommonBL.favoriteGalleryPathPPTFile)
        MenuPaste.Enabled = any
        MenuPasteSourceFormat.Enabled = any
        MenuRename.Enabled = own
        MenuDelete.Enabled = own
        MenuPin.Visible = any
        ' An item already in the pinned library file shows Unpin; any other item shows Pin.
        MenuPin.Text = If(any AndAlso item.Filename = CommonBL.favoriteGalleryPathPPTFile, "Unpin", "Pin")
        ' Each corporate label is its Tag prefix plus the chosen library name, or "Corporate" when
        ' none is chosen. For example, an empty dropdown gives the prefix followed by "Corporate".
        copyToCorporate.Text = copyToCorporate.Tag & If(ddCorpShapes.Text = "", "Corporate", ddCorpShapes.Text)
        moveToCorporate.Text = moveToCorporate.Tag & If(ddCorpShapes.Text = "", "Corporate", ddCorpShapes.Text)
    End Sub

    Private Sub MenuPaste_Click(sender As Object, e As EventArgs) Handles MenuPaste.Click, MenuPasteSourceFormat.Click
        Dim tag As String = ""
        ' The source-formatting item always keeps source formatting and the plain item never does;
        ' the checkbox is ignored here.
        If SelectedGalleryShape(tag) IsNot Nothing Then FastPaste(tag, sender Is MenuPasteSourceFormat)
    End Sub

    ''' <summary>Pinning copies the item to the front of the list (the pinned library, also the ribbon's Library gallery); unpinning removes that copy.</summary>
    Private Sub MenuPin_Click(sender As Object, e As EventArgs) Handles MenuPin.Click
        Dim tag As String = ""
        Dim item As GalleryShape = SelectedGalleryShape(tag)
        If item Is Nothing Then Exit Sub
        ' An item in the pinned file is removed from it; any other item is copied into it.
        ' FastCopySlide is given SlideNumber - 1, whereas FastDelete gets SlideNumber itself.
        If item.Filename = CommonBL.favoriteGalleryPathPPTFile Then
            FastDelete(item.Filename, item.SlideNumber)
        Else
            FastCopySlide(item.Filename, CommonBL.favoriteGalleryPathPPTFile, item.SlideNumber - 1, True)
        End If
        LoadGallery()
        ' Refreshes the ribbon's Gallery control so it reflects the pinned library's new contents.
        If AddinCore.myRibbon IsNot Nothing Then AddinCore.myRibbon.InvalidateControl("Gallery")
    End Sub

    ''' <summary>Copies the item into the corporate library chosen in ddCorpShapes (its file in the corporate folder); Move also takes it out of its own library once the copy is in.</summary>
    Private Sub CopyToCorporate_Click(sender As Object, e As EventArgs) Handles copyToCorporate.Click, moveToCorporate.Click
        Dim tag As String = ""
        Dim item As GalleryShape = SelectedGalleryShape(tag)
        If item Is Nothing Then Exit Sub
        ' The target is corpGalleryServerLocation combined with the chosen library folder and the
        ' corporate library file name. AndAlso means the source is deleted only for Move, and only
        ' when the copy returned True.
        If FastCopySlide(item.Filename, IO.Path.Combine(My.Settings.corpGalleryServerLocation, ddCorpShapes.Text, CommonBL.corporateGalleryPPTFile), item.SlideNumber - 1, True) AndAlso
            sender Is moveToCorporate Then FastDelete(item.Filename, item.SlideNumber)
        LoadGallery()
    End Sub

    Private Sub MenuRename_Click(sender As Object, e As EventArgs) Handles MenuRename.Click
        Dim tag As String = ""
        Dim item As GalleryShape = SelectedGalleryShape(tag)
        If item Is Nothing Then Exit Sub
        ' The InputBox starts with the current name. A trimmed empty result, which is also what
        ' Cancel returns, or an unchanged name exits without writing.
        Dim newName As String = Trim(InputBox("Enter the new name of this Library item", "Rename", item.DescriptionPlain))
        If newName = "" OrElse newName = item.DescriptionPlain Then Exit Sub
        FastRename(item.Filename, item.SlideNumber, cc.Encrypt(newName, False, 0))
        LoadGallery()
    End Sub

    Private Sub MenuDelete_Click(sender As Object, e As EventArgs) Handles MenuDelete.Click
        Dim tag As String = ""
        Dim item As GalleryShape = SelectedGalleryShape(tag)
        ' Repeats the menu's own-library rule, because the Delete key reaches this method without
        ' the menu's enabling.
        If item Is Nothing OrElse Not (item.Filename = CommonBL.shapesGalleryPathPPTFile OrElse item.Filename = CommonBL.favoriteGalleryPathPPTFile) Then Exit Sub
        If CommonBL.MyMsgBox("Delete '" & item.DescriptionPlain & "' from the Library?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "", False, False) <> MsgBoxResult.Yes Then Exit Sub
        ' Unlike Pin and Move, this path passes the slide to FastDelete through
        ' addSlideUpdateQueue as a SlideData entry, not as arguments.
        addSlideUpdateQueue.Enqueue(New SlideData With {.Filename = item.Filename, .SlideNumber = item.SlideNumber})
        FastDelete()
        LoadGallery()
    End Sub

    Private Sub ddCorpShapes_Click(sender As Object, e As EventArgs) Handles ddCorpShapes.Click
        ' The corporate libraries are the folders in the corporate share.
        ddCorpShapes.Items.Clear()
        ' The list is rebuilt on every click. If the share does not exist, it stays empty. Each
        ' subfolder's name becomes one entry.
        If Not IO.Directory.Exists(My.Settings.corpGalleryServerLocation) Then Exit Sub
        For Each folder In IO.Directory.GetDirectories(My.Settings.corpGalleryServerLocation)
            ddCorpShapes.Items.Add(IO.Path.GetFileName(folder))
        Next
    End Sub

    Private Sub ddCorpShapes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddCorpShapes.SelectedIndexChanged
        ' Stores the chosen corporate library in the settings and saves them at once.
        My.Settings.selectedGallery = ddCorpShapes.Text
        CommonBL.SaveMySettings(False)
    End Sub

#End Region

#Region "Buttons"

    Private Sub BtnSelectGallery_Click(sender As Object, e As EventArgs) Handles BtnSelectGallery.Click
        ' Reloads only when ChangeFilter returns True.
        If galleryHelper.ChangeFilter() Then LoadGallery()
    End Sub

    Private Sub ChkIconsOnly_Click(sender As Object, e As EventArgs) Handles ChkIconsOnly.Click
        My.Settings.GalleryPPPIconsOnly = ChkIconsOnly.Checked
        CommonBL.SaveMySettings(False)
        ' The offer appears only when icons-only was just turned on, some icon libraries are
        ' unselected, and the message setting is on. Answering Yes adds those libraries and
        ' reloads, returning early. Every other path just re-filters the current items with
        ' ShowItems.
        If ChkIconsOnly.Checked AndAlso galleryHelper.IconGalleriesUnselected.Count > 0 AndAlso My.Settings.GalleryShowIconSelectionLibraryUnselectedMsg Then
            If CommonBL.MyMsgBox("Some icon libraries are not selected. Add them to the libraries listed?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "", False, False) = MsgBoxResult.Yes Then
                galleryHelper.AddUnselectedIconGalleries()
                LoadGallery()
                Exit Sub
            End If
        End If
        ShowItems()
    End Sub

    Private Sub cbUseSourceFormatting_CheckedChanged(sender As Object, e As EventArgs) Handles cbUseSourceFormatting.CheckedChanged
        ' Skips the save when the setting already matches, for example when Load sets the box from
        ' the setting.
        If My.Settings.galleryUseSourceFormatting = cbUseSourceFormatting.Checked Then Exit Sub
        My.Settings.galleryUseSourceFormatting = cbUseSourceFormatting.Checked
        CommonBL.SaveMySettings(False)
    End Sub

    Private Sub BtnDownloadValviLorGalleries_Click(sender As Object, e As EventArgs) Handles BtnDownloadValviLorGalleries.Click
        ' The manual download passes (True, False), the reverse of the background check's (False,
        ' True).
        DownloadValviLorGalleries(True, False)
    End Sub

    Private Sub pbNotification_Click(sender As Object, e As EventArgs) Handles pbNotification.Click
        ' Hides the notification before downloading, so the icon goes away once it is used.
        pbNotification.Visible = False
        DownloadValviLorGalleries(True, False)
    End Sub

#End Region

#Region "Search"

    Private Sub lblFilter_Click(sender As Object, e As EventArgs) Handles lblFilter.Click, tbSearch.Click
        ' Clicking either the placeholder label or the box hides the placeholder and moves focus
        ' to the box.
        lblFilter.Visible = False
        tbSearch.Focus()
    End Sub

    Private Sub lblFilter_VisibleChanged(sender As Object, e As EventArgs) Handles lblFilter.VisibleChanged
        ' The clear button shows only while the placeholder is hidden and there is text to clear.
        pbX.Visible = Not lblFilter.Visible AndAlso tbSearch.Text <> ""
    End Sub

    Private Sub tbSearch_GotFocus(sender As Object, e As EventArgs) Handles tbSearch.GotFocus
        lblFilter.Visible = False
    End Sub

    Private Sub tbSearch_LostFocus(sender As Object, e As EventArgs) Handles tbSearch.LostFocus
        ' The placeholder returns only when the box is left empty. The history list is reloaded
        ' only if SaveSearchHistory returns True.
        lblFilter.Visible = tbSearch.Text = ""
        If SaveSearchHistory(tbSearch.Text) Then LoadSearchHistory()
    End Sub

    Private Sub tbSearch_KeyUp(sender As Object, e As KeyEventArgs) Handles tbSearch.KeyUp
        If e.KeyCode = Keys.Escape Then
            tbSearch.Text = ""
        ElseIf e.KeyCode = Keys.Enter AndAlso SaveSearchHistory(tbSearch.Text) Then
            Dim text As String = tbSearch.Text
            LoadSearchHistory()
            tbSearch.Text = text
            tbSearch.SelectionStart = text.Length
        End If
        ' Re-filters only when the text differs from lastFilterText, so keys that leave the text
        ' unchanged, such as arrows, cause no refilter.
        If tbSearch.Text <> lastFilterText Then ShowItems()
        pbX.Visible = tbSearch.Text <> ""
    End Sub

    ''' <summary>
    ''' TextUpdate covers typing and SelectedIndexChanged covers picking a history entry. Both
    ''' re-filter under the same lastFilterText test.
    ''' </summary>
    Private Sub tbSearch_TextUpdate(sender As Object, e As EventArgs) Handles tbSearch.TextUpdate, tbSearch.SelectedIndexChanged
        If tbSearch.Text <> lastFilterText Then ShowItems()
        pbX.Visible = tbSearch.Text <> ""
    End Sub

    Private Sub pbX_Click(sender As Object, e As EventArgs) Handles pbX.Click, pbX.DoubleClick
        ' Clearing always re-filters and hides the clear button. The placeholder returns only if
        ' the box does not have focus. DoubleClick is handled too, so a fast second click still
        ' clears.
        tbSearch.Text = ""
        ShowItems()
        pbX.Visible = False
        lblFilter.Visible = Not tbSearch.Focused
    End Sub

#End Region

End Class
