' Dialog for choosing which galleries to filter by, using two checked lists. The upper
' CheckedListBox holds most galleries. The lower PPTCheckedListBox holds those whose name matches
' an entry in the cached download list but whose modified date differs. The constructor fills both
' gallery dictionaries through LoadGalleries, then the Load event builds the visible items and
' splits the height between the lists. OK merges the checked galleries of both lists and stores
' them, with a select-all flag, as JSON in user settings. Option Compare Text makes the = and <>
' string tests here ignore case.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports QuaveVan.Common
<ComVisible(False)> Public Class GalleryFilterSelector
    Inherits DefaultDialog

    ''' <summary>
    ''' Holds the same entries as PPTCheckedListBox.galleryDictionary; it is cleared and refilled on
    ''' every LoadGalleries call.
    ''' </summary>
    Protected Friend ValviLorLibraries As Dictionary(Of String, CheckedListBox.GalleryData) = New Dictionary(Of String, CheckedListBox.GalleryData)
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Runs before the Load event, so the dictionaries are filled before RefreshGalleryList
        ' reads them; with an empty cache this includes a download.
        LoadGalleries()
    End Sub
    Protected Friend Sub LoadGalleries()
        Dim myLayoutsRawData = My.Settings.LastGalleryList
        Dim myLayouts As DownloadGallery.GalleryItems() = Nothing
        ' An empty string or an empty JSON array both count as no cache, so the list is fetched
        ' and cached for later runs.
        If {"", "[]"}.Contains(myLayoutsRawData) Then
            ' load from cloud
            Using downloadSelector = New GalleryDownloadSelector()
                myLayouts = downloadSelector.DownloadGallery.galItems
            End Using
            My.Settings.LastGalleryList = JsonConvert.SerializeObject(myLayouts)
        Else
            myLayouts = JsonConvert.DeserializeObject(Of DownloadGallery.GalleryItems())(myLayoutsRawData)
        End If
        Dim galleryList As Dictionary(Of String, CheckedListBox.GalleryData) = CheckedListBox.galleryHelper.GetAllGalleries(True)
        ' All three dictionaries are cleared first so a reload after downloads does not hit
        ' duplicate keys from the previous pass.
        CheckedListBox.galleryDictionary.Clear()
        PPTCheckedListBox.galleryDictionary.Clear()
        ValviLorLibraries.Clear()
        For Each e In galleryList
            Dim downLoaded As Boolean = False
            If Not myLayouts Is Nothing Then
                For Each dnldPresent In myLayouts
                    ' Name matching ignores case because of Option Compare Text; a gallery goes to
                    ' the lower list only when the names match and the modified dates differ.
                    If dnldPresent.name = e.Value.DisplayName AndAlso dnldPresent.modified <> e.Value.ModifiedDate Then
                        PPTCheckedListBox.galleryDictionary.Add(e.Key, e.Value)
                        ValviLorLibraries.Add(e.Key, e.Value)
                        downLoaded = True
                    End If
                Next
            End If
            ' A gallery that matched no downloaded entry, or when no download list exists, goes to
            ' the upper list.
            If Not downLoaded Then CheckedListBox.galleryDictionary.Add(e.Key, e.Value)
        Next

    End Sub

    Public Property ListChanged() As Boolean = False

    Public Property SyncComplete() As Boolean = False

    Private Sub SelectGalleries_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        RefreshGalleryList()

    End Sub

    Private Sub RefreshGalleryList()
        Dim galleryList = CheckedListBox.galleryHelper.CurrentFilteredGalleries(False)
        If Me.CheckedListBox.InvokeRequired Then
            ' Item changes must happen on the control's UI thread, so calls from another thread
            ' are queued with BeginInvoke.
            Me.CheckedListBox.BeginInvoke(Sub()
                                              LayoutCheckboxes(galleryList.Count)
                                          End Sub)
        Else
            LayoutCheckboxes(galleryList.Count)
        End If


    End Sub

    Private Sub LayoutCheckboxes(counter As Object)

        CheckedListBox.Items.Clear()
        ' Handle select all:
        If counter = CheckedListBox.galleryDictionary.Count + PPTCheckedListBox.galleryDictionary.Count AndAlso Not My.Settings.galleryFilterListSelectAll Then
            My.Settings.galleryFilterListSelectAll = True
            CommonBL.SaveMySettings(False)
        End If

        CheckedListBox.Items.Clear()
        PPTCheckedListBox.Items.Clear()
        ' The "(Select All)" entry is added only to a non-empty list, so index 0 is that entry
        ' whenever the list has items.
        If CheckedListBox.galleryDictionary.Count > 0 Then CheckedListBox.Items.Add("(Select All)", My.Settings.galleryFilterListSelectAll)
        If PPTCheckedListBox.galleryDictionary.Count > 0 Then PPTCheckedListBox.Items.Add("(Select All)", My.Settings.galleryFilterListSelectAll)

        Dim isFirst = True
        For Each key In CheckedListBox.galleryDictionary.Keys
            CheckedListBox.Items.Add(CheckedListBox.galleryDictionary(key).DisplayName, CheckedListBox.galleryHelper.IsSelected(key))
            isFirst = isFirst AndAlso CheckedListBox.galleryHelper.IsSelected(key)
        Next
        ' isFirst stays True only if every gallery is selected, e.g. three selected galleries
        ' check index 0 even when the saved flag was off.
        If CheckedListBox.galleryDictionary.Count <> 0 AndAlso isFirst Then CheckedListBox.SetItemCheckState(0, CheckState.Checked)

        ' Now QuaveVan Libraries:
        isFirst = True
        For Each key In PPTCheckedListBox.galleryDictionary.Keys
            PPTCheckedListBox.Items.Add(PPTCheckedListBox.galleryDictionary(key).DisplayName, CheckedListBox.galleryHelper.IsSelected(key))
            isFirst = isFirst AndAlso CheckedListBox.galleryHelper.IsSelected(key)
        Next
        If PPTCheckedListBox.galleryDictionary.Count > 0 Then
            If isFirst Then PPTCheckedListBox.SetItemCheckState(0, CheckState.Checked)
        End If

        AdjustCheckListHeights()
    End Sub

    Private Sub Window_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AdjustCheckListHeights()

    End Sub

    Private Sub AdjustCheckListHeights()
        Dim totalHeight = BtnOK.Top - CommonBL.ButtonGap - CheckedListBox.Top
        ' A count of 1 or less means the lower list has at most its "(Select All)" entry, so it is
        ' hidden and the upper list takes the full height.
        If PPTCheckedListBox.Items.Count <= 1 Then
            PPTCheckedListBox.Visible = False
            PPTLabel.Visible = False
            CheckedListBox.Height = totalHeight
            CheckedListBox.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left
        Else
            Dim fixedBorder = 12
            Dim fixedGap = 6
            Dim fixedHeaderHeight = PPTLabel.Height + fixedBorder + fixedGap
            ' Max(1, …) keeps the divisor at least 2. For example, 9 upper and 3 lower items give
            ' a factor of 0.75.
            Dim factor = Math.Max(1, CheckedListBox.Items.Count) / (Math.Max(1, CheckedListBox.Items.Count) + Math.Max(1, PPTCheckedListBox.Items.Count))

            PPTCheckedListBox.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left
            ' The upper list is not bottom-anchored while split, because the resize handler
            ' recomputes both heights.
            CheckedListBox.Anchor = AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Left

            PPTCheckedListBox.Visible = True
            PPTLabel.Visible = True
            ' The 0.2 floor keeps the upper list usable. With totalHeight 400 and a label height
            ' of 20, 362 remains, and a factor of 0.75 gives 272.
            CheckedListBox.Height = CInt((totalHeight - fixedHeaderHeight) * Math.Max(factor, 0.2))
            PPTLabel.Top = CheckedListBox.Top + CheckedListBox.Height + fixedBorder
            PPTCheckedListBox.Top = PPTLabel.Top + PPTLabel.Height + fixedGap
            ' The lower list fills the space down to ButtonGap above the OK button.
            PPTCheckedListBox.Height = CheckedListBox.Top + totalHeight - PPTCheckedListBox.Top

        End If

    End Sub


    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Dim selectedGalleries = CheckedListBox.SelectedGalleries()
        For Each el In PPTCheckedListBox.SelectedGalleries()
            selectedGalleries.Add(el.Key, el.Value)
        Next
        If selectedGalleries.Count = 0 Then
            CommonBL.MyMsgBox("Please select one or more libraries to filter", MsgBoxStyle.Exclamation, "", False, False)
            ' DialogResult None keeps the dialog open so the user can pick a library.
            DialogResult = DialogResult.None
            Exit Sub
        Else
            ' The statements below still run after Close returns, so the flag and selection are
            ' saved on this path.
            Close()
        End If

        ' Select-all is stored as true only when each list is either empty or has its "(Select
        ' All)" entry checked.
        If (CheckedListBox.Items.Count = 0 OrElse (CheckedListBox.Items.Count > 0 AndAlso CheckedListBox.GetItemCheckState(0) = CheckState.Checked)) AndAlso (PPTCheckedListBox.Items.Count = 0 OrElse (PPTCheckedListBox.Items.Count > 0 AndAlso PPTCheckedListBox.GetItemCheckState(0) = CheckState.Checked)) Then
            My.Settings.galleryFilterListSelectAll = True
        Else
            My.Settings.galleryFilterListSelectAll = False
        End If
        ' https://stackoverflow.com/questions/2949969/newtonsoftjson-deserializing-dictionary-string-string-gives-error
        Dim selectedGalleriesJson = My.Settings.galleryFilterListJson
        My.Settings.galleryFilterListJson = JsonConvert.SerializeObject(selectedGalleries)
        CommonBL.SaveMySettings(False)
    End Sub

    Private Sub Form1_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> Windows.Forms.DialogResult.OK AndAlso ListChanged Then
            ' Yes clears ListChanged and lets the form close. No or Cancel sets e.Cancel to keep
            ' it open.
            If vbYes = CommonBL.MyMsgBox("Are you sure you wish to exit without applying changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "", False, False) Then
                ListChanged = False
            Else
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub BtnDownloadGalleries_Click(sender As Object, e As EventArgs) Handles btnDownloadGalleries.Click

        ' Removing before adding keeps a single subscription, so repeated clicks do not run the
        ' completion handler more than once.
        RemoveHandler GalleryControl.AllDownloadsCompleted, AddressOf AllDownloadsCompleted
        AddHandler GalleryControl.AllDownloadsCompleted, AddressOf AllDownloadsCompleted
        GalleryControl.DownloadValviLorGalleries(True, False)
    End Sub

    Private Sub AllDownloadsCompleted(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            ' The completion event may arrive on a worker thread, so the handler re-posts itself
            ' onto the form's UI thread.
            Me.BeginInvoke(New EventHandler(AddressOf AllDownloadsCompleted), sender, e)
            Return
        End If

        LoadGalleries()
        RefreshGalleryList()
        SyncComplete = True
        ' The rebuild is not a user edit, so ListChanged is reset to stop the closing prompt.
        ListChanged = False
    End Sub

    Private Sub CheckedListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PPTCheckedListBox.SelectedIndexChanged, CheckedListBox.SelectedIndexChanged
        ' Shared by both lists; any change of selected index marks the dialog as having unapplied
        ' changes.
        ListChanged = True
    End Sub
End Class
