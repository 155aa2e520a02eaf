' Runs a dialog where the user picks which shape attributes a format painter should paste, as bits
' of the PasteItem flags, along with alignment, animation replace or append, and single or
' multiple painting. Checkboxes in one group box are tied to flags by name ("chk" plus the enum
' member name), and a box whose name begins with another box's name counts as that box's child,
' which drives the parent/child and Select All syncing. The Mapping property reads and writes the
' flag set straight from those boxes, with no stored copy. Load fills the boxes from a caller
' preset or saved settings, enables them according to the Show and No fields, then syncs parents;
' closing with OK copies the choices into the Final fields and may save them as defaults. Option
' Compare Text makes the = and <> string tests on control names case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Features
<ComVisible(False)>
Public Class PaintFormat
    Inherits QuaveVan.Common.DefaultDialog


    ''' <summary>
    ''' Single bits run from 1 up to 134217728 (2^27), and the later members are unions of them,
    ''' e.g. Fill = 4 + 8 + 16 = 28. All = 268435455 sets all 28 bits, and AllExceptPosition is All
    ''' minus Position: 268435455 - 12288 = 268423167. Composite members are also looked up as
    ''' checkbox names in GetMapping and SetMapping.
    ''' </summary>
    <Flags>
    <ComVisible(False)>
    Public Enum PasteItem As Long
        None = 0
        AdjustmentsSameAngles = 1
        Animations = 2
        FillColor = 4
        FillSolidPattern = 8
        FillTransparency = 16
        LineBeginArrow = 32
        LineColor = 64
        LineDashType = 128
        LineEndArrow = 256
        LineSolidPattern = 512
        LineTransparency = 1024
        LineWidth = 2048
        PositionHorizontal = 4096
        PositionVertical = 8192
        SizeHeight = 16384
        SizeRotation = 32768
        SizeWidth = 65536
        TableColumnWidth = 131072
        TableRowHeight = 262144
        TextboxFont = 524288
        TextboxMargins = 1048576
        TextboxParagraphFormat = 2097152
        TextboxTextDirection = 4194304
        TextboxVertAlign = 8388608
        TextboxWrappings = 16777216
        AdjustmentsShapeStyles = 33554432
        AdjustmentsShapeType = 67108864
        AdjustmentsChart = 134217728
        Adjustments = 234881025 'AdjustmentsSameAngles + AdjustmentsShapeStyles + AdjustmentsShapeType + AdjustmentsChart
        Fill = 28 'FillColor, FillSolidPattern, FillTransparency
        Line = 4064 'LineBeginArrow + LineColor + LineDashType + LineEndArrow + LineSolidPattern + LineTransparency + LineWidth
        Position = 12288     'PositionHorizontal + PositionVertical
        Size = 114688     'SizeHeight + SizeRotation + SizeWidth
        Textbox = 33030144 'TextboxFont + TextboxMargins + TextboxParagraphFormat + TextboxTextDirection + TextboxVertAlign + TextboxWrappings
        Table = 393216 'TableColumnWidth + TableRowHeight
        Style = 33034236 'Fill + Line + Textbox
        ShapeAndAngles = 67108865 'AdjustmentsShapeType + AdjustmentsSameAngles
        SizeLocation = 520192 'Position + Size + Table
        AllExceptPosition = 268423167
        All = 268435455 'Fill + Line + Position + Size + Textbox + Table + Adjustments + Animations
    End Enum

    ''' <summary>
    ''' Vertical choices use bits 1 to 4 and horizontal ones bits 8 to 32, so one of each can share
    ''' a single value, e.g. Top + Center = 17.
    ''' </summary>
    <Flags>
    <ComVisible(False)>
    Public Enum Alignment
        Top = 1
        Middle = 2
        Bottom = 4
        Left = 8
        Center = 16
        Right = 32
    End Enum

    ''' <summary>
    ''' These switches are read only in Load, where they decide which checkbox families stay enabled
    ''' and whether the solid-pattern boxes are relabelled, so they take effect only if set before
    ''' the form loads.
    ''' </summary>
    Public ShowTableFields As Boolean = False
    Public ShowTextboxFields As Boolean = False
    Public ShowArrowFields As Boolean = False
    Public ShowSlideFieldsOnly As Boolean = False
    Public NoLine As Boolean = False
    Public NoFill As Boolean = False
    ''' <summary>
    ''' Compared by value against each checkbox's Tag in GetMapping; boxes carrying it are left out
    ''' of the summed flags.
    ''' </summary>
    Private ReadOnly groupTag As Object = "Group"

    Private BoxHeight As Integer = 0
    Private WindowHeight As Integer = 0

    ''' <summary>
    ''' The group box whose direct child controls are the checkboxes; every name lookup and scan in
    ''' this class goes through it.
    ''' </summary>
    Private ReadOnly ControlForCheckboxes As GroupBox

    ''' <summary>
    ''' Results for the caller after OK; within this class only CloseForm assigns them, so a
    ''' cancelled dialog leaves their earlier values.
    ''' </summary>
    Protected Friend FinalAttributes As PasteItem
    Protected Friend FinalAlignment As Alignment
    Protected Friend FinalAnimationReplace As Boolean
    Protected Friend MultiPainter As Boolean

    Public Sub New()
        InitializeComponent()
        ControlForCheckboxes = Me.GroupBox1

        BoxHeight = Me.GroupBox1.Height

        WindowHeight = Me.Height
        ' -1 marks no saved defaults and is replaced with AllExceptPosition, so a first run
        ' preselects everything except the two position flags.
        If My.Settings.ShapeFormatPainterDefaults = -1 Then
            My.Settings.ShapeFormatPainterDefaults = PasteItem.AllExceptPosition
        End If

    End Sub

    ''' <summary>
    ''' A nonzero preset set before Load takes precedence over the saved defaults; None (0) means
    ''' the saved defaults are used.
    ''' </summary>
    Protected Friend DefaultSelection As PasteItem = PasteItem.None

    Private Sub PasteAttributes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BypassScreen.Checked = My.Settings.ShapeFormatPasteShortcut
        Dim hotkey As String = ""
        ' The bypass hint is shown only when a key combination is registered for the advanced
        ' painter action.
        If QuaveVan.Hotkeys.shortcutsByAction.ContainsKey("PaintFormatAdvanced") Then
            hotkey = Hotkeys.shortcutsByAction("PaintFormatAdvanced").KeyComboDescription
        End If

        If hotkey <> "" Then
            BypassScreen.Text = $"Use shortcut keys ({hotkey}) to bypass this window"
            BypassScreen.Visible = True
        Else
            BypassScreen.Visible = False
        End If

        ' The enum is tested as a Boolean, so any nonzero preset counts as set. Mapping is applied
        ' before the enabling loop below, so SetMapping writes to boxes in their designer Enabled
        ' state and the loop then clears any box it disables.
        If DefaultSelection Then
            Mapping = DefaultSelection
        Else
            Mapping = My.Settings.ShapeFormatPainterDefaults
        End If

        Dim existingAlignment As Alignment = My.Settings.ShapeFormatPainterDefaultsAlignment
        RbLeft.Checked = existingAlignment.HasFlag(Alignment.Left)
        RbCenter.Checked = existingAlignment.HasFlag(Alignment.Center)
        RbRight.Checked = existingAlignment.HasFlag(Alignment.Right)
        RbTop.Checked = existingAlignment.HasFlag(Alignment.Top)
        RbMiddle.Checked = existingAlignment.HasFlag(Alignment.Middle)
        RbBottom.Checked = existingAlignment.HasFlag(Alignment.Bottom)

        RbReplace.Checked = My.Settings.ShapeFormatPainterDefaultsAnimationReplace
        RbAppend.Checked = Not My.Settings.ShapeFormatPainterDefaultsAnimationReplace

        RbMultiPainter.Checked = Not My.Settings.ShapeFormatPainterDefaultsSingleSelect
        rbSinglePainter.Checked = My.Settings.ShapeFormatPainterDefaultsSingleSelect


        ' Enables each checkbox by name prefix: position boxes are always on, fill and line boxes
        ' follow ShowSlideFieldsOnly, and textbox and table boxes need their Show flags. Boxes
        ' matching no prefix keep their designer Enabled state.
        For Each b As CheckBox In GetAllCheckBoxes()
            If b.Name.StartsWith("chkPosition") Then
                b.Enabled = True
            ElseIf b.Name.StartsWith("chkFill") Then
                b.Enabled = Not ShowSlideFieldsOnly
                ' With NoFill the solid-pattern box is relabelled and every other fill child is
                ' disabled, while chkFill itself keeps the state set above.
                If NoFill Then
                    If b.Name = chkFillSolidPattern.Name Then
                        b.Text = "No Fill"
                    ElseIf b.Name <> chkFill.Name Then
                        b.Enabled = False
                    End If
                Else
                    b.Enabled = Not ShowSlideFieldsOnly
                End If
            ElseIf b.Name.StartsWith("chkLine") Then
                b.Enabled = Not ShowSlideFieldsOnly
                If NoLine Then
                    If b.Name = chkLineSolidPattern.Name Then
                        b.Text = "No Line"
                    ElseIf b.Name <> chkLine.Name Then
                        b.Enabled = False
                    End If
                Else
                    b.Enabled = Not ShowSlideFieldsOnly
                End If
            ElseIf b.Name.StartsWith("chkSize") Then
                ' Rotation is the only size box turned off for slide-only or table use; height and
                ' width stay enabled.
                b.Enabled = If(b.Name = "chkSizeRotation", Not (ShowSlideFieldsOnly OrElse ShowTableFields), True)
            ElseIf b.Name.StartsWith("chkTextbox") Then
                b.Enabled = ShowTextboxFields
            ElseIf b.Name.StartsWith("chkTable") Then
                b.Enabled = ShowTableFields
            End If

            ' Clearing disabled boxes drops any preset or saved flag for an attribute that is
            ' unavailable in this run.
            If b.Enabled = False Then b.Checked = False
        Next

        ' Setting Checked in code raises CheckedChanged but not Click, so the Click-driven parent
        ' sync did not run during SetMapping. These calls bring panels, parents and Select All
        ' into line afterwards.
        SetupSpacingAndLayout()
        UpdateStateOfAllParentCheckBoxes()

    End Sub

    ''' <summary>
    ''' Matches the alignment and animation option panels to their checkboxes once at load; after
    ''' that the CheckedChanged handlers keep them in step.
    ''' </summary>
    Private Sub SetupSpacingAndLayout()
        ControlForCheckboxes.SuspendLayout()
        VerticalPanel.Enabled = chkPositionVertical.Checked
        LblAlignVertical.Enabled = chkPositionVertical.Checked

        HorizontalPanel.Enabled = chkPositionHorizontal.Checked
        LblAlignHorizontal.Enabled = chkPositionHorizontal.Checked
        AnimationsPanel.Enabled = chkAnimations.Checked
        LblTableTip.Enabled = ShowTableFields

        ControlForCheckboxes.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Collects only direct children of the group box, so checkboxes nested inside its panels are
    ''' not included; the list is rebuilt on every call.
    ''' </summary>
    Private Function GetAllCheckBoxes() As List(Of CheckBox)
        Dim chkList As New List(Of CheckBox)
        For Each ctrl In ControlForCheckboxes.Controls
            If TypeOf ctrl Is CheckBox Then chkList.Add(DirectCast(ctrl, CheckBox))
        Next
        Return chkList
    End Function

    ''' <summary>
    ''' Sets every enabled box whose name extends ctrl's name, e.g. chkFill reaches chkFillColor but
    ''' not itself; disabled children are left alone.
    ''' </summary>
    Private Sub CheckSubItems(ctrl As Control, checked As Boolean)
        For Each chk In GetAllCheckBoxes()
            If chk.Enabled = True AndAlso chk.Name.StartsWith(ctrl.Name) AndAlso chk.Name <> ctrl.Name Then
                chk.Checked = checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pushes the parent's new state to its children by the same name-prefix rule, forcing disabled
    ''' children to Unchecked rather than leaving them as they were. Always returns True.
    ''' </summary>
    Private Function SyncChildrenCheckboxes(control As CheckBox) As Boolean
        Dim TopState As CheckState = control.CheckState
        For Each chk In GetAllCheckBoxes()
            If chk.Name.StartsWith(control.Name) AndAlso chk.Name <> control.Name Then

                If chk.Enabled = True Then chk.CheckState = TopState _
                Else chk.CheckState = CheckState.Unchecked

            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Recomputes a parent from its children: with N enabled children it becomes Checked only if
    ''' all N are checked, otherwise Unchecked, never Indeterminate. E.g. chkFill with three enabled
    ''' children, two of them checked, becomes Unchecked and False is returned. With no enabled
    ''' children the parent is untouched and True is returned, since 0 = 0. A disabled parent
    ''' returns False at once.
    ''' </summary>
    Private Function SyncParentCheckboxes(control As CheckBox) As Boolean
        Dim isParent As Boolean
        If control.Enabled = False Then Return False

        Dim enabled As Integer = 0
        Dim checked As Integer = 0
        Dim chkCount As Integer = 0
        For Each chk In GetAllCheckBoxes()
            If chk.Name.StartsWith(control.Name) AndAlso chk.Name <> control.Name Then

                If chk.Enabled = True Then
                    enabled += 1
                    If chk.Checked Then checked += 1
                End If
                chkCount += 1
            End If
        Next

        If enabled > 0 Then
            control.CheckState = If(enabled = checked, CheckState.Checked, CheckState.Unchecked)
        End If

        isParent = (enabled = checked)
        Return isParent

    End Function

    ''' <summary>
    ''' A CheckBox toggles itself before raising Click, so TopState is the new state. Every enabled
    ''' box in the group, chkSelectAll included, takes that state and disabled ones are cleared; OK
    ''' is enabled only when the result is Checked.
    ''' </summary>
    Private Sub chkSelectAll_Click(sender As Object, e As EventArgs) Handles chkSelectAll.Click
        Dim TopState As CheckState = chkSelectAll.CheckState

        For Each chk In GetAllCheckBoxes()
            If chk.Enabled = True Then chk.CheckState = TopState _
            Else chk.CheckState = CheckState.Unchecked
        Next
        chkSelectAll.CheckState = TopState
        btnOK.Enabled = chkSelectAll.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Counts enabled boxes other than Select All and RememberSettings, parent boxes included.
    ''' Select All becomes Checked only when at least one is checked and none is unchecked; a mix or
    ''' an empty set gives Unchecked. OK needs at least one checked box.
    ''' </summary>
    Private Sub UpdateStateOfSelectAllCheckbox()
        Dim enabledCheckboxes As New List(Of Boolean)
        For Each chk In GetAllCheckBoxes()
            If chk.Name <> chkSelectAll.Name AndAlso chk.Name <> RememberSettings.Name AndAlso chk.Enabled Then enabledCheckboxes.Add(chk.Checked)
        Next

        Dim checked As Integer = enabledCheckboxes.Where(Function(x) x = True).Count
        Dim unchecked As Integer = enabledCheckboxes.Where(Function(x) x = False).Count

        If checked = 0 Then chkSelectAll.CheckState = CheckState.Unchecked _
        Else If unchecked = 0 Then chkSelectAll.CheckState = CheckState.Checked _
        Else chkSelectAll.CheckState = CheckState.Unchecked

        btnOK.Enabled = checked > 0
    End Sub

    ''' <summary>
    ''' Used after changes made in code: fixes each parent from its children, then Select All from
    ''' the result.
    ''' </summary>
    Private Sub UpdateStateOfAllParentCheckBoxes()
        SyncParentCheckboxes(chkPosition)
        SyncParentCheckboxes(chkSize)
        SyncParentCheckboxes(chkTable)
        SyncParentCheckboxes(chkFill)
        SyncParentCheckboxes(chkTextbox)
        SyncParentCheckboxes(chkLine)
        SyncParentCheckboxes(chkAdjustments)
        SyncParentCheckboxes(chkAnimations)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    ''' <summary>
    ''' Clicks on parent boxes push the parent's state down to its children, then Select All is
    ''' recounted. chkAnimations is also handled by AdjustmentsclickUpdate.
    ''' </summary>
    Private Sub chkPosition_Click(sender As Object, e As EventArgs) Handles chkPosition.Click, chkSize.Click, chkLine.Click, chkFill.Click, chkTextbox.Click, chkTable.Click, chkAnimations.Click, chkAdjustments.Click
        SyncChildrenCheckboxes(DirectCast(sender, CheckBox))
        UpdateStateOfSelectAllCheckbox()
    End Sub


    ''' <summary>
    ''' Clicks on child boxes, here and in the handlers below, go the other way: the parent is
    ''' recomputed from its children before Select All is recounted.
    ''' </summary>
    Private Sub chkPositionLeft_Click(sender As Object, e As EventArgs) Handles chkPositionHorizontal.Click, chkPositionVertical.Click
        SyncParentCheckboxes(chkPosition)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub TableClickUpdate(sender As Object, e As EventArgs) Handles chkTableColumnWidth.Click, chkTableRowHeight.Click
        SyncParentCheckboxes(chkTable)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub chkFillTransparency_Click(sender As Object, e As EventArgs) Handles chkFillSolidPattern.Click, chkFillTransparency.Click, chkFillColor.Click
        SyncParentCheckboxes(chkFill)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub chkSizeHeight_Click(sender As Object, e As EventArgs) Handles chkSizeHeight.Click, chkSizeWidth.Click, chkSizeRotation.Click
        SyncParentCheckboxes(chkSize)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub chkLine_Click(sender As Object, e As EventArgs) Handles chkLineWidth.Click, chkLineColor.Click, chkLineTransparency.Click, chkLineDashType.Click, chkLineBeginArrow.Click, chkLineEndArrow.Click, chkLineSolidPattern.Click, chkLineSolidPattern.Click
        SyncParentCheckboxes(chkLine)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub chkAdjustmentsSameAngles_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdjustmentsSameAngles.Click, chkAdjustmentsShapeStyles.Click, chkAdjustmentsShapeType.Click, chkAdjustmentsChart.Click
        SyncParentCheckboxes(chkAdjustments)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub TextboxclickUpdate(sender As Object, e As EventArgs) Handles chkTextboxWrappings.Click, chkTextboxVertAlign.Click, chkTextboxTextDirection.Click, chkTextboxParagraphFormat.Click, chkTextboxMargins.Click, chkTextboxFont.Click
        SyncParentCheckboxes(chkTextbox)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub AdjustmentsclickUpdate(sender As Object, e As EventArgs) Handles chkAnimations.Click
        SyncParentCheckboxes(chkAnimations)
        UpdateStateOfSelectAllCheckbox()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
    End Sub

    ''' <summary>
    ''' Only a close with OK is checked. An empty Mapping cancels the close and keeps the dialog
    ''' open; otherwise CloseForm records the choices before the form goes away. Any other result
    ''' leaves the Final fields and settings untouched.
    ''' </summary>
    Private Sub PasteFormat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If DialogResult = Windows.Forms.DialogResult.OK Then
            If Mapping = 0 Then
                MyMsgBox("Select on or more attributes to apply", MsgBoxStyle.Critical, "", False, False)
                e.Cancel = True
            Else
                CloseForm()
            End If

        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
    End Sub

    Private Function CloseForm() As Boolean

        'save checkbox states as default for next time i.e. default = checked in this menu
        If chkPosition.Checked Then
            ' When position flags will be applied and the prompt setting is on, the selection pane
            ' is opened if it is not already shown, and the warning then mentions it.
            If My.Settings.ShapeFormatPromptSameLocation Then
                Dim note As String = ""
                If Not AddinCore.GetButtonPressedMso("SelectionPane") Then
                    AddinCore.ButtonActions("SelectionPaneToggle", Nothing, False, False, Nothing, False)
                    note = $"{vbCrLf}{vbCrLf}FYI: You can always view the list of all selected shapes{vbCrLf}on the ""Selection"" pane displayed."
                End If

                MyMsgBox(
$"As the shapes will move to a common position, it may
look like some shapes have disappearred.

To find these shapes after the move, look behind the 
top-most shape.{note}
", MsgBoxStyle.Exclamation, "Same Position", True, My.Settings.ShapeFormatPromptSameLocation)
            End If
        End If

        ' Mapping is read live from the checkboxes here, after the position warning.
        FinalAttributes = Mapping
        MultiPainter = RbMultiPainter.Checked

        ' Built by adding the bits of the checked radio buttons; e.g. Top and Center checked give
        ' 1 + 16 = 17.
        FinalAlignment = 0
        FinalAlignment += If(RbTop.Checked, Alignment.Top, 0)
        FinalAlignment += If(RbMiddle.Checked, Alignment.Middle, 0)
        FinalAlignment += If(RbBottom.Checked, Alignment.Bottom, 0)
        FinalAlignment += If(RbLeft.Checked, Alignment.Left, 0)
        FinalAlignment += If(RbCenter.Checked, Alignment.Center, 0)
        FinalAlignment += If(RbRight.Checked, Alignment.Right, 0)

        FinalAnimationReplace = RbReplace.Checked

        ' Defaults are overwritten only when RememberSettings is ticked, while the bypass
        ' preference below is stored and settings are saved on every OK close.
        If RememberSettings.Checked Then
            My.Settings.ShapeFormatPainterDefaults = FinalAttributes
            My.Settings.ShapeFormatPainterDefaultsAlignment = FinalAlignment
            My.Settings.ShapeFormatPainterDefaultsAnimationReplace = FinalAnimationReplace
            My.Settings.ShapeFormatPainterDefaultsSingleSelect = RbSinglePainter.Checked
        End If

        My.Settings.ShapeFormatPasteShortcut = Me.BypassScreen.Checked

        SaveMySettings(False)
        ' Always returns False, and FormClosing ignores the result.
        Return False

    End Function

    Private Sub linkLearnMore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLearnMore.LinkClicked
        Process.Start(CommonBL.FormatPainterHelpURL)
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string when cancelled, so Cancel or a blank entry simply asks
    ''' again. The existing value is passed as the box title.
    ''' </summary>
    Private Function GetName(existingValue As String) As String
        Dim fileName = ""
        Do While fileName = ""
            fileName = InputBox("Enter the name for the selected attributes:", existingValue, "")
        Loop
        Return fileName
    End Function


    ''' <summary>
    ''' There is no backing field: reading sums the checked boxes and writing sets them, so the
    ''' value always reflects the current form state.
    ''' </summary>
    Private Property Mapping() As PasteItem
        Get
            Return GetMapping()
        End Get
        Set(ByVal value As PasteItem)
            SetMapping(value)
        End Set
    End Property


    ''' <summary>
    ''' Walks every PasteItem value, composites included, except All and None, and finds the
    ''' checkbox named chk plus the member name. Values with no such box are skipped, and a control
    ''' of another type throws and is skipped by the Catch. Enabled, checked boxes are summed with +
    ''' rather than Or, so each bit must be counted once; boxes tagged groupTag are skipped,
    ''' Animations excepted. Adding chkFill (28) and its three children (4 + 8 + 16) would give 56,
    ''' which sets bit 32, LineBeginArrow.
    ''' </summary>
    Private Function GetMapping() As PasteItem
        Dim returnValue As PasteItem = 0
        For Each cb As PasteItem In [Enum].GetValues(GetType(PasteItem))
            Try
                If cb <> PasteItem.All AndAlso cb <> 0 Then
                    Dim chk As CheckBox = DirectCast(ControlForCheckboxes.Controls($"chk{cb.ToString}"), CheckBox)
                    If chk Is Nothing Then Continue For
                    If chk.Enabled AndAlso chk.Checked Then
                        If Me.groupDetails AndAlso chk.Tag <> groupTag Then
                            returnValue += cb
                        ElseIf Me.groupDetails AndAlso cb = PasteItem.Animations Then
                            returnValue += cb
                        End If
                    End If
                End If
            Catch ex As Exception
                Continue For
            End Try
        Next

        Return returnValue
    End Function

    ''' <summary>
    ''' Checks each enabled box exactly when pi holds all bits of its value, since HasFlag needs
    ''' every bit. pi = 28 checks chkFill and its three children, while pi = 4 checks chkFillColor
    ''' but leaves chkFill clear. Disabled boxes keep their state.
    ''' </summary>
    Private Sub SetMapping(pi As PasteItem)

        For Each cb As PasteItem In [Enum].GetValues(GetType(PasteItem))
            Try
                If cb <> PasteItem.All AndAlso cb <> 0 Then
                    Dim chk As CheckBox = DirectCast(ControlForCheckboxes.Controls($"chk{cb.ToString}"), CheckBox)
                    If chk Is Nothing Then Continue For
                    If chk.Enabled Then
                        chk.Checked = pi.HasFlag(cb)
                    End If
                End If
            Catch ex As Exception
                Continue For
            End Try
        Next
    End Sub

    Private showMore As Boolean = True
    Private groupDetails As Boolean = True

    ''' <summary>
    ''' Also runs on changes made in code, so the vertical options panel follows SetMapping and the
    ''' sync routines as well as user clicks.
    ''' </summary>
    Private Sub chkPositionTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkPositionVertical.CheckedChanged
        VerticalPanel.Enabled = chkPositionVertical.Checked

    End Sub

    Private Sub chkPositionLeft_CheckedChanged(sender As Object, e As EventArgs) Handles chkPositionHorizontal.CheckedChanged
        HorizontalPanel.Enabled = chkPositionHorizontal.Checked
    End Sub

    Private Sub chkAnimations_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnimations.CheckedChanged
        AnimationsPanel.Enabled = chkAnimations.Checked
    End Sub

    Private Sub RememberSettings_CheckedChanged(sender As Object, e As EventArgs) Handles RememberSettings.CheckedChanged
    End Sub
End Class
End Namespace
