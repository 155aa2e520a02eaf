' Dialog for choosing where agenda items are pre-filled from, with a text preview for each source.
' The preview texts live in ParentControl.previewList, keyed by PreFill. PopulatePreviews fills
' that list from the parent's import methods and enables only the sources whose text is non-empty;
' it runs on every activation. The radio handlers and the PrefillSelection setter call each other:
' a handler sets ReloadAgendaItems and assigns the property, and the setter checks the matching
' radio only when it is unchecked, so the exchange stops after one round. Option Compare Text
' makes every string = and <> here case-insensitive.
Option Compare Text

Imports QuaveVan.Features
Imports QuaveVan.Features.AgendaControl

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class AgendaImport
    Inherits Common.DefaultDialog
    ''' <summary>
    ''' Set to True by every radio handler that acts on a selection; nothing in this class sets it
    ''' back to False.
    ''' </summary>
    Friend ReloadAgendaItems As Boolean

    Sub New(_parentControl As Object)
        ' ParentControl is assigned before InitializeComponent. If designer code sets a radio's
        ' Checked, its handler runs during initialisation and reads ParentControl.previewList.
        ParentControl = _parentControl
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private _prefillSelection As AgendaControl.PreFill = PreFill.None
    ''' <summary>
    ''' Stays False until the first Activated event has finished, so only the first PopulatePreviews
    ''' pass can auto-select PreFill.Current.
    ''' </summary>
    Private _activatedOnce As Boolean
    Friend Property PrefillSelection As AgendaControl.PreFill
        Get
            Return _prefillSelection
        End Get
        Set(value As AgendaControl.PreFill)
            ' The first read fills an empty list. That call can itself set PreFill.Current (see
            ' PopulatePreviews), but the assignment below then overwrites it with value.
            If ParentControl.previewList.Count = 0 Then
                PopulatePreviews(False)
            End If
            _prefillSelection = value

            Select Case value
                Case PreFill.Blank
                    ' Setting Checked raises the handler, which sets ReloadAgendaItems and calls
                    ' this setter again. The radio is already checked by then, so the recursion
                    ' stops there.
                    If Not rbBlank.Checked Then rbBlank.Checked = True
                    tbItemPreview.Text = ""
                Case PreFill.Clipboard
                    If Not rbClipboard.Checked Then rbClipboard.Checked = True
                    ' A source with no entry in previewList shows an empty preview instead of
                    ' throwing.
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.Clipboard), ParentControl.previewList.Item(PreFill.Clipboard), "")
                Case PreFill.SectionNames
                    If Not rbSectionNames.Checked Then rbSectionNames.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.SectionNames), ParentControl.previewList.Item(PreFill.SectionNames), "")
                Case PreFill.SlideContent
                    If Not rbSlideContent.Checked Then rbSlideContent.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.SlideContent), ParentControl.previewList.Item(PreFill.SlideContent), "")
                Case PreFill.SlideTitles
                    If Not rbSlideTitles.Checked Then rbSlideTitles.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.SlideTitles), ParentControl.previewList.Item(PreFill.SlideTitles), "")
                Case PreFill.SlideTitlesAll
                    If Not rbAllSlideTitles.Checked Then rbAllSlideTitles.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.SlideTitlesAll), ParentControl.previewList.Item(PreFill.SlideTitlesAll), "")
                Case PreFill.Wizard
                    ' rbWizardSlides has an empty handler, so this selection leaves
                    ' ReloadAgendaItems unchanged.
                    If Not rbWizardSlides.Checked Then rbWizardSlides.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.Wizard), ParentControl.previewList.Item(PreFill.Wizard), "")
                Case PreFill.Existing
                    If Not rbExistingAgenda.Checked Then rbExistingAgenda.Checked = True
                    tbItemPreview.Text = If(ParentControl.previewList.ContainsKey(PreFill.Existing), ParentControl.previewList.Item(PreFill.Existing), "")
            End Select

        End Set
    End Property

    Public Property ParentControl As AgendaControl

    Private Sub rbBlank_CheckedChanged(sender As Object, e As EventArgs) Handles rbBlank.CheckedChanged
        ' CheckedChanged also fires for the radio being unchecked; only the newly checked one
        ' acts.
        If rbBlank.Checked Then
            tbItemPreview.Text = ""
            ReloadAgendaItems = True 'use clears existing agenda items
            PrefillSelection = PreFill.Blank
        End If
    End Sub

    Private Sub rbWizardSlides_CheckedChanged(sender As Object, e As EventArgs) Handles rbWizardSlides.CheckedChanged
    End Sub

    Private Sub rbSlideTitles_CheckedChanged(sender As Object, e As EventArgs) Handles rbSlideTitles.CheckedChanged
        If rbSlideTitles.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.SlideTitles
        End If
    End Sub
    Private Sub rbAllSlideTitles_CheckedChanged(sender As Object, e As EventArgs) Handles rbAllSlideTitles.CheckedChanged
        If rbAllSlideTitles.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.SlideTitlesAll
        End If
    End Sub

    Private Sub rbClipboard_CheckedChanged(sender As Object, e As EventArgs) Handles rbClipboard.CheckedChanged
        If rbClipboard.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.Clipboard
        End If
    End Sub

    Private Sub rbSlideContent_CheckedChanged(sender As Object, e As EventArgs) Handles rbSlideContent.CheckedChanged
        If rbSlideContent.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.SlideContent
        End If
    End Sub

    Private Sub rbSectionNames_CheckedChanged(sender As Object, e As EventArgs) Handles rbSectionNames.CheckedChanged
        If rbSectionNames.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.SectionNames
        End If
    End Sub

    Private Sub rbExistingAgenda_CheckedChanged(sender As Object, e As EventArgs) Handles rbExistingAgenda.CheckedChanged
        If rbExistingAgenda.Checked Then
            ReloadAgendaItems = True
            PrefillSelection = PreFill.Existing
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Friend Sub PopulatePreviews(force As Boolean)
        ' Nothing happens until the parent has an agenda object.
        If ParentControl.m_agenda IsNot Nothing Then
            Dim currentItems As String = ParentControl.GetSavedItems()
            ' A count of 2 or less means at most the Clipboard and Current entries exist, so all
            ' seven sources are built. For example, an empty list gets seven entries on first
            ' activation, and later activations take the ElseIf branch.
            If ParentControl.previewList.Count <= 2 Then
                AddPreview(PreFill.Wizard, ParentControl.m_agenda.ReadAgendaWizardCreatedSlidesText())
                AddPreview(PreFill.SlideTitles, ParentControl.ImportFromSlideTitles(False, True))
                AddPreview(PreFill.SlideTitlesAll, ParentControl.ImportFromSlideTitles(False, False))
                AddPreview(PreFill.Clipboard, ParentControl.ImportFromText(Nothing, "", False, True))
                AddPreview(PreFill.SlideContent, ParentControl.ImportSlideContent(False))
                AddPreview(PreFill.SectionNames, ParentControl.ImportFromSectionNames(False))
                AddPreview(PreFill.Current, currentItems)
            ElseIf ParentControl.initialised Then
                ' Only the two sources that can change between activations are refreshed.
                AddPreview(PreFill.Clipboard, ParentControl.ImportFromText(Nothing, "", False, True))
                AddPreview(PreFill.Current, currentItems)
            End If

            rbSlideTitles.Enabled = ParentControl.previewList.ContainsKey(PreFill.SlideTitles) AndAlso ParentControl.previewList.Item(PreFill.SlideTitles) <> ""
            rbAllSlideTitles.Enabled = ParentControl.previewList.ContainsKey(PreFill.SlideTitlesAll) AndAlso ParentControl.previewList.Item(PreFill.SlideTitlesAll) <> ""
            ' Clipboard is offered only when its text differs from the current items. Under Option
            ' Compare Text, "Intro" and "intro" count as equal, so the radio stays disabled.
            rbClipboard.Enabled = ParentControl.previewList.ContainsKey(PreFill.Clipboard) AndAlso ParentControl.previewList.Item(PreFill.Clipboard) <> "" AndAlso ParentControl.previewList.Item(PreFill.Clipboard) <> ParentControl.previewList.Item(PreFill.Current)
            rbSlideContent.Enabled = ParentControl.previewList.ContainsKey(PreFill.SlideContent) AndAlso ParentControl.previewList.Item(PreFill.SlideContent) <> ""
            rbSectionNames.Enabled = ParentControl.previewList.ContainsKey(PreFill.SectionNames) AndAlso ParentControl.previewList.Item(PreFill.SectionNames) <> ""
            ' The existing-agenda option is always hidden, whatever previewList holds.
            rbExistingAgenda.Visible = False

            ' If the clipboard changed so that the checked Clipboard option is now disabled,
            ' checking Blank runs its handler, which clears the preview and sets
            ' ReloadAgendaItems.
            If rbClipboard.Checked AndAlso rbClipboard.Enabled = False Then
                If rbBlank.Enabled Then
                    rbBlank.Checked = True
                End If
            ElseIf Not _activatedOnce AndAlso ParentControl.GetCurrentItems() = currentItems AndAlso currentItems <> "" Then
                PrefillSelection = PreFill.Current
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a new entry or overwrites an existing one, so repeated population never throws on a
    ''' duplicate key.
    ''' </summary>
    Private Sub AddPreview(prefil As AgendaControl.PreFill, text As String)
        If ParentControl.previewList.ContainsKey(prefil) = False Then
            ParentControl.previewList.Add(prefil, text)
        Else
            ParentControl.previewList.Item(prefil) = text
        End If
    End Sub

    Private Sub AgendaImport_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Previews are rebuilt before _activatedOnce is set, so this first pass can still choose
        ' Current.
        PopulatePreviews(False)
        _activatedOnce = True
    End Sub
End Class
