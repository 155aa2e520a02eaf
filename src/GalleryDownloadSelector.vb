Option Compare Text

Imports System.ComponentModel

<System.Runtime.InteropServices.ComVisible(False)>
Partial Public Class GalleryDownloadSelector : Inherits Common.DefaultDialog

    Protected Friend DownloadGallery As DownloadGallery
    Private galleriesToDownload As New Dictionary(Of String, CheckedListBox.GalleryData)
    Public Event AllDownloadsCompleted As EventHandler
    'Modes added
    ' 3 = Both new and updates, this is default
    ' 2 = Just Updates. i.e. previously downloaded but with new shapes/slides
    ' 1 = Just new ones not downloaded before
    Private _Mode As String = 3
    Protected Friend Property Mode() As String
        Get
            Return _Mode
        End Get
        Set(value As String)
            _Mode = value

            ' Set checkboxes appropriately depending on mode
            Select Case _Mode
                Case 3
                    rbChanges.Checked = True
                    rbNew.Checked = True
                Case 2
                    rbChanges.Checked = True
                    rbNew.Checked = False
                Case 1
                    rbNew.Checked = True
                    rbChanges.Checked = False
            End Select
        End Set
    End Property
    Private filterApplied As Boolean = False

    Public Property DownloadAllSelected As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim dt = CommonBL.UnixToDatetime(0)
        DownloadGallery = New DownloadGallery(True, dt)

    End Sub

    Private Sub FilterGalleryList(mode As DownloadGallery.GalleryMode)


        ' Get list based on selected filter. 
        ' Distinguish between "Add", "Update" and "Both"
        ' Then re-add to listbox

        Dim galleries = DownloadGallery.ShowGalleries(mode)

        ' A Nothing result keeps the previous items and checks in the list.
        If galleries IsNot Nothing Then
            DownloadCheckedListBox.galleryDictionary = galleries

            DownloadCheckedListBox.Items.Clear()

            ' "(Select All)" is added only for two or more galleries, so list indices run one
            ' ahead of the dictionary keys only in that case.
            If DownloadCheckedListBox.galleryDictionary.Count > 1 Then
                DownloadCheckedListBox.Items.Add("(Select All)", False)
            End If

            For Each key As String In DownloadCheckedListBox.galleryDictionary.Keys
                ' Item without filepath
                DownloadCheckedListBox.Items.Add(DownloadCheckedListBox.galleryDictionary(key).DisplayName, False)
            Next
            DownloadCheckedListBox.ResetActions()
        End If

        ' The filter boxes are shown only when both new and updated libraries exist; otherwise the
        ' list moves up into the panel's space.
        If DownloadGallery.AvailableNew AndAlso DownloadGallery.AvailableChange Then
            Panel1.Visible = True
            DownloadCheckedListBox.Top = Panel1.Top + Panel1.Height + CommonBL.ButtonGap
        Else
            Panel1.Visible = False
            DownloadCheckedListBox.Top = Panel1.Top
        End If

        ' Keeps the list's bottom edge ButtonGap above the size label after Top moves.
        DownloadCheckedListBox.Height = LblDownloadSize.Top - CommonBL.ButtonGap - DownloadCheckedListBox.Top

        ' Items are re-added unchecked, so after a refilter OK stays disabled until something is
        ' checked.
        If DownloadCheckedListBox.CheckedItems.Count = 0 Then
            BtnOK.Enabled = False
        Else
            BtnOK.Enabled = True
        End If
    End Sub


    Protected Friend Sub Download()
        ' Each call adds another handler, so calling Download twice raises AllDownloadsCompleted
        ' twice per completion.
        AddHandler DownloadGallery.AllDownloadsCompleted, AddressOf DownloadComplete
        DownloadGallery.DownloadValviLorGalleries(galleriesToDownload)
    End Sub


    Protected Friend Sub DownloadComplete(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        RaiseEvent AllDownloadsCompleted(sender, e)
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ' Need to capture selected galleries so that they continue to the download stage
        ' But as the form becomes invisible, the selected galleries can't be accessed
        ' through checkedListBox. So pass them over into GalleriesToDownload dictionary

        ' Check if all items selected
        Dim count = DownloadCheckedListBox.galleryDictionary.Count
        ' Copied out before Hide and Close, while the list can still be read.
        galleriesToDownload = DownloadCheckedListBox.SelectedGalleries
        ' galleryDictionary holds no "(Select All)" entry, so this compares gallery counts only.
        DownloadAllSelected = (count = galleriesToDownload.Count)

        Hide()
        Close()
    End Sub

    Private Sub DownloadCheckedListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DownloadCheckedListBox.SelectedIndexChanged
        LabelDownloadSize.Text = DownloadCheckedListBox.SelectionSize
        If DownloadCheckedListBox.CheckedItems.Count = 0 Then
            BtnOK.Enabled = False
        Else
            BtnOK.Enabled = True
        End If
    End Sub

    Private Sub DoFilter()
        If rbNew.Checked = True AndAlso rbChanges.Checked = True Then
            FilterGalleryList(DownloadGallery.GalleryMode.Both)
        ElseIf rbNew.Checked = True Then
            FilterGalleryList(DownloadGallery.GalleryMode.Add)
        ElseIf rbChanges.Checked = True Then
            FilterGalleryList(DownloadGallery.GalleryMode.Update)
        Else
            FilterGalleryList(DownloadGallery.GalleryMode.None)
        End If
        filterApplied = True
        LabelDownloadSize.Text = DownloadCheckedListBox.SelectionSize
    End Sub

    Private Sub RbNew_CheckedChanged_1(sender As Object, e As EventArgs) Handles rbNew.CheckedChanged, rbChanges.CheckedChanged
        DoFilter()
    End Sub
End Class
