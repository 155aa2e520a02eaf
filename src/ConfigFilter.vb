' Runs a modal dialog that lets the user pick which configuration item groups to import, export or
' reset. The constructor sets the caption and intro text for the chosen mode. On Load,
' SetCheckBoxes turns the caller's Filters dictionary into checkbox state, and each entry decides
' whether its box is enabled. While the dialog is open, one shared CheckedChanged handler keeps
' the select-all box, the append/replace radio buttons and the OK button in step, guarded by the
' initialised and doSelectAll flags. On OK, PopulateFilterFromWindow writes the box states back
' into that same dictionary, which the caller then reads after DialogResult.OK.
Imports System.Collections.Generic
Public Class ConfigFilter

    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Stays False until SetCheckBoxes has assigned every box. Until then, the CheckedChanged
    ''' events raised by those assignments do not recompute the select-all or OK state halfway
    ''' through setup.
    ''' </summary>
    Private initialised As Boolean
    ''' <summary>
    ''' The shared item handler only does its work while this is True. It lowers the flag just for
    ''' the span of its own ChkSelectAll update.
    ''' </summary>
    Private doSelectAll As Boolean = True 'used to avoid recursive code

    ''' <summary>
    ''' Only the ProcessMode constructor sets this. The parameterless constructor leaves it at the
    ''' enum's first value, Import (0), so SetCheckBoxes then treats the dialog as non-resetting.
    ''' </summary>
    Private _ImportMode As ProcessMode
    ''' <summary>
    ''' Holds one Boolean per ItemFilter, with two meanings. Before the dialog runs, True means the
    ''' item is available and its checkbox is enabled. After OK, True means the user selected it.
    ''' </summary>
    Private _Filters As New Dictionary(Of ConfigReader.ItemFilter, Boolean)
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Enum ProcessMode As Int32
        [Import]
        [Export]
        [ResetFile]
        [ResetFactory]
    End Enum


    ''' <summary>
    ''' Reads the checkbox directly, so the value only means something in Import mode, the one mode
    ''' where the box is shown.
    ''' </summary>
    Protected Friend ReadOnly Property ResetDefaults As Boolean
        Get
            Return ChkSaveResetDefaults.Checked
        End Get
    End Property

    ''' <summary>
    ''' Keeps the designer captions and does not call InitialiseProductName, while _ImportMode stays
    ''' at Import.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Sub New(ImportMode As ProcessMode)
        MyBase.New()
        InitializeComponent()
        _ImportMode = ImportMode

        ' Import is the only branch that leaves the custom-colour append/replace choice visible.
        ' Every other branch hides its panel and both radio buttons.
        Select Case ImportMode
            Case ProcessMode.Import
                LblIntro.Text = "Select the settings to import. Note: This will overwrite all selected items! (use Export to backup first):"
                Me.Text = "Import Settings"
            Case ProcessMode.Export
                LblIntro.Text = "Select the settings you wish to export to another computer or share with colleagues:"
                Me.Text = "Export Settings"
                FlowLayoutPanel2.AutoSize = False
                FlowLayoutPanel2.Visible = False
                RbUserDefinedAppend.Visible = False
                RbUserDefinedReplace.Visible = False
            Case ProcessMode.ResetFactory
                LblIntro.Text = "Select the factory default settings you wish to reset:"
                Me.Text = "Reset Settings"
                FlowLayoutPanel2.AutoSize = False
                FlowLayoutPanel2.Visible = False
                RbUserDefinedAppend.Visible = False
                RbUserDefinedReplace.Visible = False
            ' This branch is reached by ResetFile.
            Case Else
                'reset default
                LblIntro.Text = "Select your saved default settings you wish to reset:"
                Me.Text = "Reset Settings"
                FlowLayoutPanel2.AutoSize = False
                FlowLayoutPanel2.Visible = False
                RbUserDefinedAppend.Visible = False
                RbUserDefinedReplace.Visible = False
        End Select
        ' Copies the mode-specific caption set above into the heading label, so the Select Case
        ' must run first.
        LblHeadingTitle.Text = Me.Text
        ChkSaveResetDefaults.Visible = ImportMode = ProcessMode.Import
        InitialiseProductName()
    End Sub

    ''' <summary>
    ''' Sets every ItemFilter to val and returns the live _Filters reference, not a copy, so the
    ''' dialog's later writes show through it. The first branch uses Add, which only runs on an
    ''' empty dictionary and so cannot hit a duplicate key. The second uses indexer assignment,
    ''' which also adds any key missing from a dictionary supplied through the Filters setter. For
    ''' example, calling ResetFilters(True) before ShowDialog enables every checkbox.
    ''' </summary>
    Protected Friend Function ResetFilters(val As Boolean) As Dictionary(Of ConfigReader.ItemFilter, Boolean)
        If _Filters.Count = 0 Then
            For Each filteritm As ConfigReader.ItemFilter In [Enum].GetValues(GetType(ConfigReader.ItemFilter))
                _Filters.Add(filteritm, val)
            Next
        Else
            For Each filteritm As ConfigReader.ItemFilter In [Enum].GetValues(GetType(ConfigReader.ItemFilter))
                _Filters(filteritm) = val
            Next
        End If
        Return _Filters
    End Function

    Protected Friend Property ToolTips As New Dictionary(Of ConfigReader.ItemFilter, String)

    ''' <summary>
    ''' The getter fills every enum value with False only when the dictionary is completely empty; a
    ''' partly filled dictionary is returned as it is. The setter swaps in the caller's instance, so
    ''' SetCheckBoxes reads it and PopulateFilterFromWindow writes into it in place. Every key
    ''' indexed by SetCheckBoxes and PopulateFilterFromWindow must exist before Load, or those
    ''' lookups throw KeyNotFoundException.
    ''' </summary>
    Protected Friend Property Filters As Dictionary(Of ConfigReader.ItemFilter, Boolean)
        Get
            If _Filters.Count = 0 Then
                For Each filteritm As ConfigReader.ItemFilter In [Enum].GetValues(GetType(ConfigReader.ItemFilter))
                    _Filters.Add(filteritm, False)
                Next
            End If
            Return _Filters
        End Get
        Set(value As Dictionary(Of ConfigReader.ItemFilter, Boolean))
            _Filters = value
        End Set
    End Property

    ''' <summary>
    ''' Maps each filter entry onto both the Checked and Enabled states of its checkbox. It then
    ''' decides whether the select-all box is shown and ticked.
    ''' </summary>
    Private Sub SetCheckBoxes()
        ' In both reset modes, available items start unchecked, so the user has to opt in to each
        ' reset. For example, with GeneralSettings True, ResetFactory gives an enabled but
        ' unchecked box and Import gives an enabled, checked box. With the entry False, the box is
        ' disabled and unchecked in every mode.
        Dim resetting As Boolean = {ProcessMode.ResetFactory, ProcessMode.ResetFile}.Contains(_ImportMode)
        ChkGeneralSettings.Checked = _Filters(ConfigReader.ItemFilter.GeneralSettings) AndAlso Not resetting
        ChkAutoFooter.Checked = _Filters(ConfigReader.ItemFilter.AutoFooter) AndAlso Not resetting
        ChkColoredShapes.Checked = _Filters(ConfigReader.ItemFilter.ColoredShapes) AndAlso Not resetting
        ChkColorToolbar.Checked = _Filters(ConfigReader.ItemFilter.ColorToolbar) AndAlso Not resetting
        ChkColorToolbarCustomColors.Checked = _Filters(ConfigReader.ItemFilter.ColorToolbarCustom) AndAlso Not resetting
        ChkColortoolbarThemeStdColors.Checked = _Filters(ConfigReader.ItemFilter.ColorToolbarThemeAndStandard) AndAlso Not resetting
        ChkEmail.Checked = _Filters(ConfigReader.ItemFilter.Email) AndAlso Not resetting
        ChkFormatToolbar.Checked = _Filters(ConfigReader.ItemFilter.FormatToolbar) AndAlso Not resetting
        ChkFormatTitle.Checked = _Filters(ConfigReader.ItemFilter.FormatTitle) AndAlso Not resetting
        ChkSlideLibrary.Checked = _Filters(ConfigReader.ItemFilter.SlideLibrary) AndAlso Not resetting
        ChkKeyboardShortcutSettings.Checked = _Filters(ConfigReader.ItemFilter.KeyboardShortcutSettings) AndAlso Not resetting
        ChkKeyboardShortcutMapping.Checked = _Filters(ConfigReader.ItemFilter.KeyboardShortcutMapping) AndAlso Not resetting
        ChkNoFlyZone.Checked = _Filters(ConfigReader.ItemFilter.NoFlyZone) AndAlso Not resetting
        ChkShapeAlignment.Checked = _Filters(ConfigReader.ItemFilter.ShapeAlignment) AndAlso Not resetting
        ChkStickyNotes.Checked = _Filters(ConfigReader.ItemFilter.StickyNotes) AndAlso Not resetting
        ChkTickCross.Checked = _Filters(ConfigReader.ItemFilter.TickCross) AndAlso Not resetting
        ChkTemplateLocations.Checked = _Filters(ConfigReader.ItemFilter.TemplateLocations) AndAlso Not resetting
        ChkMargins.Checked = _Filters(ConfigReader.ItemFilter.Margins) AndAlso Not resetting
        ChkParagraphStyles.Checked = _Filters(ConfigReader.ItemFilter.ParagraphStyles) AndAlso Not resetting
        ChkProofing.Checked = _Filters(ConfigReader.ItemFilter.ProofingSettings) AndAlso Not resetting
        ChkStampStyles.Checked = _Filters(ConfigReader.ItemFilter.StampStyles) AndAlso Not resetting

        ' Enabled depends only on the incoming entry, never on the mode. The user can therefore
        ' never tick an item the caller marked False.
        ChkGeneralSettings.Enabled = _Filters(ConfigReader.ItemFilter.GeneralSettings)
        ChkAutoFooter.Enabled = _Filters(ConfigReader.ItemFilter.AutoFooter)
        ChkColoredShapes.Enabled = _Filters(ConfigReader.ItemFilter.ColoredShapes)
        ChkColorToolbar.Enabled = _Filters(ConfigReader.ItemFilter.ColorToolbar)
        ChkColorToolbarCustomColors.Enabled = _Filters(ConfigReader.ItemFilter.ColorToolbarCustom)
        ' Both radio buttons start out following the custom-colour entry. The shared handler later
        ' narrows this so the box must also be checked.
        RbUserDefinedAppend.Enabled = _Filters(ConfigReader.ItemFilter.ColorToolbarCustom)
        RbUserDefinedReplace.Enabled = _Filters(ConfigReader.ItemFilter.ColorToolbarCustom)
        ChkColortoolbarThemeStdColors.Enabled = _Filters(ConfigReader.ItemFilter.ColorToolbarThemeAndStandard)
        ChkEmail.Enabled = _Filters(ConfigReader.ItemFilter.Email)
        ChkFormatToolbar.Enabled = _Filters(ConfigReader.ItemFilter.FormatToolbar)
        ChkFormatTitle.Enabled = _Filters(ConfigReader.ItemFilter.FormatTitle)
        ChkSlideLibrary.Enabled = _Filters(ConfigReader.ItemFilter.SlideLibrary)
        ChkKeyboardShortcutSettings.Enabled = _Filters(ConfigReader.ItemFilter.KeyboardShortcutSettings)
        ChkKeyboardShortcutMapping.Enabled = _Filters(ConfigReader.ItemFilter.KeyboardShortcutMapping)
        ChkNoFlyZone.Enabled = _Filters(ConfigReader.ItemFilter.NoFlyZone)
        ChkShapeAlignment.Enabled = _Filters(ConfigReader.ItemFilter.ShapeAlignment)
        ChkStickyNotes.Enabled = _Filters(ConfigReader.ItemFilter.StickyNotes)
        ChkTickCross.Enabled = _Filters(ConfigReader.ItemFilter.TickCross)
        ChkTemplateLocations.Enabled = _Filters(ConfigReader.ItemFilter.TemplateLocations)
        ChkMargins.Enabled = _Filters(ConfigReader.ItemFilter.Margins)
        ChkParagraphStyles.Enabled = _Filters(ConfigReader.ItemFilter.ParagraphStyles)
        ChkProofing.Enabled = _Filters(ConfigReader.ItemFilter.ProofingSettings)
        ChkStampStyles.Enabled = _Filters(ConfigReader.ItemFilter.StampStyles)
        ' Set only after every assignment above. The select-all and OK state therefore come from
        ' the next lines and from the Load handler, not from events fired during setup.
        initialised = True

        doSelectAll = True
        ' Shown only when at least two items are enabled. CountEnabled skips
        ' ChkColorToolbarCustomColors and ChkColortoolbarThemeStdColors, so if only ColorToolbar
        ' and ColorToolbarCustom are available, the count is 1 and select-all stays hidden.
        ChkSelectAll.Visible = CountEnabled() > 1
        ' This line can only set select-all to True; it never clears it.
        If ChkSelectAll.Visible AndAlso IsSelectAll() Then ChkSelectAll.Checked = True
    End Sub

    ''' <summary>
    ''' Sets every enabled box to the requested state and forces disabled boxes to unchecked,
    ''' covering all 21 item boxes. Each box whose value changes raises CheckedChanged, which reruns
    ''' the shared handler and updates the radio buttons and OK button.
    ''' </summary>
    Private Sub SelectAll(checked As Boolean)
        ChkGeneralSettings.Checked = If(Not ChkGeneralSettings.Enabled, False, checked)
        ChkAutoFooter.Checked = If(Not ChkAutoFooter.Enabled, False, checked)
        ChkColoredShapes.Checked = If(Not ChkColoredShapes.Enabled, False, checked)
        ChkColorToolbar.Checked = If(Not ChkColorToolbar.Enabled, False, checked)
        ChkColorToolbarCustomColors.Checked = If(Not ChkColorToolbarCustomColors.Enabled, False, checked)
        ChkColortoolbarThemeStdColors.Checked = If(Not ChkColortoolbarThemeStdColors.Enabled, False, checked)
        ChkEmail.Checked = If(Not ChkEmail.Enabled, False, checked)
        ChkFormatToolbar.Checked = If(Not ChkFormatToolbar.Enabled, False, checked)
        ChkFormatTitle.Checked = If(Not ChkFormatTitle.Enabled, False, checked)
        ChkKeyboardShortcutSettings.Checked = If(Not ChkKeyboardShortcutSettings.Enabled, False, checked)
        ChkKeyboardShortcutMapping.Checked = If(Not ChkKeyboardShortcutMapping.Enabled, False, checked)
        ChkNoFlyZone.Checked = If(Not ChkNoFlyZone.Enabled, False, checked)
        ChkShapeAlignment.Checked = If(Not ChkShapeAlignment.Enabled, False, checked)
        ChkSlideLibrary.Checked = If(Not ChkSlideLibrary.Enabled, False, checked)
        ChkStickyNotes.Checked = If(Not ChkStickyNotes.Enabled, False, checked)
        ChkTickCross.Checked = If(Not ChkTickCross.Enabled, False, checked)
        ChkTemplateLocations.Checked = If(Not ChkTemplateLocations.Enabled, False, checked)
        ChkMargins.Checked = If(Not ChkMargins.Enabled, False, checked)
        ChkParagraphStyles.Checked = If(Not ChkParagraphStyles.Enabled, False, checked)
        ChkProofing.Checked = If(Not ChkProofing.Enabled, False, checked)
        ChkStampStyles.Checked = If(Not ChkStampStyles.Enabled, False, checked)
    End Sub

    Private Function CountEnabledCtrl(ctrl As CheckBox) As Integer
        Return If(ctrl.Enabled, 1, 0)
    End Function
    ''' <summary>
    ''' Counts 19 boxes; the two colour-toolbar sub-boxes are not included.
    ''' </summary>
    Private Function CountEnabled() As Integer
        Return CountEnabledCtrl(ChkGeneralSettings) +
               CountEnabledCtrl(ChkAutoFooter) +
               CountEnabledCtrl(ChkColoredShapes) +
               CountEnabledCtrl(ChkColorToolbar) +
               CountEnabledCtrl(ChkEmail) +
               CountEnabledCtrl(ChkFormatToolbar) +
               CountEnabledCtrl(ChkFormatTitle) +
               CountEnabledCtrl(ChkKeyboardShortcutSettings) +
               CountEnabledCtrl(ChkKeyboardShortcutMapping) +
               CountEnabledCtrl(ChkNoFlyZone) +
               CountEnabledCtrl(ChkShapeAlignment) +
               CountEnabledCtrl(ChkSlideLibrary) +
               CountEnabledCtrl(ChkStickyNotes) +
               CountEnabledCtrl(ChkTickCross) +
               CountEnabledCtrl(ChkTemplateLocations) +
               CountEnabledCtrl(ChkMargins) +
               CountEnabledCtrl(ChkParagraphStyles) +
               CountEnabledCtrl(ChkProofing) +
               CountEnabledCtrl(ChkStampStyles)

    End Function
    Private Function CountCheckedCtrl(ctrl As CheckBox) As Integer
        Return If(ctrl.Checked, 1, 0)
    End Function
    ''' <summary>
    ''' Counts all 21 item boxes, including both colour-toolbar sub-boxes. OK therefore stays
    ''' enabled when only a sub-box is checked.
    ''' </summary>
    Private Function CountSelected() As Integer
        Return CountCheckedCtrl(ChkGeneralSettings) +
               CountCheckedCtrl(ChkAutoFooter) +
               CountCheckedCtrl(ChkColoredShapes) +
               CountCheckedCtrl(ChkColorToolbar) +
               CountCheckedCtrl(ChkColorToolbarCustomColors) +
               CountCheckedCtrl(ChkColortoolbarThemeStdColors) +
               CountCheckedCtrl(ChkEmail) +
               CountCheckedCtrl(ChkFormatToolbar) +
               CountCheckedCtrl(ChkFormatTitle) +
               CountCheckedCtrl(ChkKeyboardShortcutSettings) +
               CountCheckedCtrl(ChkKeyboardShortcutMapping) +
               CountCheckedCtrl(ChkNoFlyZone) +
               CountCheckedCtrl(ChkShapeAlignment) +
               CountCheckedCtrl(ChkSlideLibrary) +
               CountCheckedCtrl(ChkStickyNotes) +
               CountCheckedCtrl(ChkTickCross) +
               CountCheckedCtrl(ChkTemplateLocations) +
               CountCheckedCtrl(ChkMargins) +
               CountCheckedCtrl(ChkParagraphStyles) +
               CountCheckedCtrl(ChkProofing) +
               CountCheckedCtrl(ChkStampStyles)
    End Function
    ''' <summary>
    ''' A disabled box counts as satisfied, so unavailable items never stop select-all from being
    ''' ticked.
    ''' </summary>
    Private Function IsSelectable(ctrl As CheckBox) As Boolean
        Return Not ctrl.Enabled OrElse (ctrl.Enabled AndAlso ctrl.Checked)
    End Function
    ''' <summary>
    ''' Uses the same 19 boxes as CountEnabled, so the colour-toolbar sub-boxes never affect the
    ''' select-all tick. If every box is disabled, this returns True.
    ''' </summary>
    Private Function IsSelectAll() As Boolean
        Return IsSelectable(ChkGeneralSettings) AndAlso
            IsSelectable(ChkAutoFooter) AndAlso
            IsSelectable(ChkColoredShapes) AndAlso
            IsSelectable(ChkColorToolbar) AndAlso
            IsSelectable(ChkEmail) AndAlso
            IsSelectable(ChkFormatToolbar) AndAlso
            IsSelectable(ChkFormatTitle) AndAlso
            IsSelectable(ChkKeyboardShortcutSettings) AndAlso
            IsSelectable(ChkKeyboardShortcutMapping) AndAlso
            IsSelectable(ChkNoFlyZone) AndAlso
            IsSelectable(ChkShapeAlignment) AndAlso
            IsSelectable(ChkSlideLibrary) AndAlso
            IsSelectable(ChkStickyNotes) AndAlso
            IsSelectable(ChkTickCross) AndAlso
            IsSelectable(ChkTemplateLocations) AndAlso
            IsSelectable(ChkMargins) AndAlso
            IsSelectable(ChkParagraphStyles) AndAlso
            IsSelectable(ChkProofing) AndAlso
            IsSelectable(ChkStampStyles)

    End Function


    ''' <summary>
    ''' Writes each box's state into _Filters, which is the caller's own dictionary if it was
    ''' supplied through Filters. Disabled boxes were forced unchecked, so their items come back
    ''' False.
    ''' </summary>
    Private Sub PopulateFilterFromWindow()
        _Filters(ConfigReader.ItemFilter.GeneralSettings) = ChkGeneralSettings.Checked
        _Filters(ConfigReader.ItemFilter.AutoFooter) = ChkAutoFooter.Checked
        _Filters(ConfigReader.ItemFilter.ColoredShapes) = ChkColoredShapes.Checked
        _Filters(ConfigReader.ItemFilter.ColorToolbar) = ChkColorToolbar.Checked
        _Filters(ConfigReader.ItemFilter.ColorToolbarThemeAndStandard) = ChkColortoolbarThemeStdColors.Checked
        _Filters(ConfigReader.ItemFilter.ColorToolbarCustom) = ChkColorToolbarCustomColors.Checked
        ' Append and replace come back True only when the radio button is visible (Import mode),
        ' enabled (custom colours available and checked) and checked. Otherwise they are False,
        ' whatever the radio button's own Checked value is.
        _Filters(ConfigReader.ItemFilter.ColorToolbarCustomAppend) = RbUserDefinedAppend.Visible AndAlso RbUserDefinedAppend.Enabled AndAlso RbUserDefinedAppend.Checked
        _Filters(ConfigReader.ItemFilter.ColorToolbarCustomReplace) = RbUserDefinedReplace.Visible AndAlso RbUserDefinedReplace.Enabled AndAlso RbUserDefinedReplace.Checked
        _Filters(ConfigReader.ItemFilter.Email) = ChkEmail.Checked
        _Filters(ConfigReader.ItemFilter.FormatToolbar) = ChkFormatToolbar.Checked
        _Filters(ConfigReader.ItemFilter.FormatTitle) = ChkFormatTitle.Checked
        _Filters(ConfigReader.ItemFilter.SlideLibrary) = ChkSlideLibrary.Checked
        _Filters(ConfigReader.ItemFilter.KeyboardShortcutSettings) = ChkKeyboardShortcutSettings.Checked
        _Filters(ConfigReader.ItemFilter.KeyboardShortcutMapping) = ChkKeyboardShortcutMapping.Checked
        _Filters(ConfigReader.ItemFilter.NoFlyZone) = ChkNoFlyZone.Checked
        _Filters(ConfigReader.ItemFilter.ShapeAlignment) = ChkShapeAlignment.Checked
        _Filters(ConfigReader.ItemFilter.StickyNotes) = ChkStickyNotes.Checked
        _Filters(ConfigReader.ItemFilter.TickCross) = ChkTickCross.Checked
        _Filters(ConfigReader.ItemFilter.TemplateLocations) = ChkTemplateLocations.Checked
        _Filters(ConfigReader.ItemFilter.Margins) = ChkMargins.Checked
        _Filters(ConfigReader.ItemFilter.ParagraphStyles) = ChkParagraphStyles.Checked
        _Filters(ConfigReader.ItemFilter.ProofingSettings) = ChkProofing.Checked
        _Filters(ConfigReader.ItemFilter.StampStyles) = ChkStampStyles.Checked
    End Sub

    ''' <summary>
    ''' The filters must be updated before DialogResult is set, because setting it closes the modal
    ''' dialog and the caller then reads Filters.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        PopulateFilterFromWindow()
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Leaves _Filters exactly as the caller supplied it.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Wired to Click rather than CheckedChanged. The shared handler's programmatic assignment to
    ''' ChkSelectAll.Checked therefore does not call SelectAll and untick every item. By the time
    ''' Click is raised, Checked already holds the toggled value.
    ''' </summary>
    Private Sub ChkSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelectAll.Click
        SelectAll(ChkSelectAll.Checked)
    End Sub

    Private Sub ChkGeneralSettings_CheckedChanged(sender As Object, e As EventArgs) Handles _
        ChkGeneralSettings.CheckedChanged,
        ChkAutoFooter.CheckedChanged,
        ChkColoredShapes.CheckedChanged,
        ChkColorToolbar.CheckedChanged,
        ChkColorToolbarCustomColors.CheckedChanged,
        ChkColortoolbarThemeStdColors.CheckedChanged,
        ChkEmail.CheckedChanged,
        ChkFormatToolbar.CheckedChanged,
        ChkFormatTitle.CheckedChanged,
        ChkKeyboardShortcutSettings.CheckedChanged,
        ChkKeyboardShortcutMapping.CheckedChanged,
        ChkNoFlyZone.CheckedChanged,
        ChkShapeAlignment.CheckedChanged,
        ChkSlideLibrary.CheckedChanged,
        ChkStickyNotes.CheckedChanged,
        ChkTickCross.CheckedChanged,
        ChkTemplateLocations.CheckedChanged,
        ChkMargins.CheckedChanged,
        ChkParagraphStyles.CheckedChanged,
        ChkProofing.CheckedChanged,
        ChkStampStyles.CheckedChanged

        ' Ignores the events raised while SetCheckBoxes and the designer set up the boxes.
        If initialised AndAlso doSelectAll Then
            doSelectAll = False
            ChkSelectAll.Checked = IsSelectAll()
            doSelectAll = True
            ' The append/replace choice only makes sense while custom colours are both available
            ' and selected.
            RbUserDefinedAppend.Enabled = ChkColorToolbarCustomColors.Enabled AndAlso ChkColorToolbarCustomColors.Checked
            RbUserDefinedReplace.Enabled = ChkColorToolbarCustomColors.Enabled AndAlso ChkColorToolbarCustomColors.Checked
            SetEnabledButton()
        End If
    End Sub

    ''' <summary>
    ''' Disables OK when none of the 21 item boxes is checked and re-enables it as soon as one is.
    ''' It only assigns Enabled when the state actually changes.
    ''' </summary>
    Private Sub SetEnabledButton()
        If BtnOK.Enabled AndAlso CountSelected() = 0 Then
            BtnOK.Enabled = False
        ElseIf Not BtnOK.Enabled And CountSelected() >= 1 Then
            BtnOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' SetCheckBoxes must run first, so the checked states exist before SetEnabledButton counts
    ''' them.
    ''' </summary>
    Private Sub ConfigFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetCheckBoxes()
        SetEnabledButton()

    End Sub

    Private Sub LblIntro_Click(sender As Object, e As EventArgs) Handles LblIntro.Click

    End Sub

    Private Sub RbUserDefinedAppend_CheckedChanged(sender As Object, e As EventArgs) Handles RbUserDefinedAppend.CheckedChanged

    End Sub
End Class
