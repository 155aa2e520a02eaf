Option Compare Text
Option Strict Off

Imports System.ComponentModel
Imports NetOffice.PowerPointApi.Enums

Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports System.Windows.Forms
Imports System.Drawing
Imports NetOffice.OfficeApi

Namespace Features
Partial Public Class AgendaControl
    Inherits UserControl
    Implements IAgenda

    ''' <summary>
    ''' Moves a line one place down, but never into the last slot, so the trailing line stays at the
    ''' bottom; a line flagged as the last line is not moved at all.
    ''' </summary>
    Sub MoveLineDown(current As AgendaLine)
        If current.isLastLine = True Then
            Exit Sub
        End If

        Dim flowPanelChildIndex = flowPanel.Controls.IndexOf(current)
        ' With 5 controls (indices 0 to 4) the limit is 3: a line at index 2 moves to 3, and a
        ' line at index 3 stays put because index 4 belongs to the trailing line.
        If flowPanelChildIndex < flowPanel.Controls.Count - 1 - 1 Then
            flowPanel.Controls.SetChildIndex(current, flowPanelChildIndex + 1)
        End If
    End Sub

    ''' <summary>
    ''' Removes the line from the panel at once but only queues it; Build later passes both queues
    ''' to DeleteSlides, which decides whether the line's slides are kept or removed.
    ''' </summary>
    Sub Delete_Line(current As AgendaLine, Optional bDeleteSlides As Boolean = False) Implements IAgenda.Delete_Line
        If Not bDeleteSlides Then
            m_DeleteItemsKeepSlides.Add(current)
        Else
            m_DeleteItemsWithSlides.Add(current)
        End If

        Me.flowPanel.Controls.Remove(current)
    End Sub

    'D&D event
    Sub Drag_Drop(sender As Object, e As System.Windows.Forms.DragEventArgs) Implements IAgenda.Drag_Drop
        ' Works on a snapshot of the controls, because the panel is cleared and refilled below
        ' while the original order is still needed.
        Dim _controls(flowPanel.Controls.Count - 1) As Control
        flowPanel.Controls.CopyTo(_controls, 0)
        Dim mouse As Size = flowPanel.AutoScrollPosition
        Dim droppedIndex As Integer = -1
        Dim draggedLine As AgendaLine = CType(e.Data.GetData(GetType(AgendaLine)), AgendaLine)

        For i As Integer = 0 To _controls.Length - 1

            Dim line = CType(_controls(i), AgendaLine)

            ' The drop target is the first line that shows a separator: a lower separator means
            ' insert after that line (i + 1), and an upper separator means insert before it (i).
            If line.separator.Visible = True Then
                droppedIndex = i + 1
            ElseIf line.separatorTop.Visible = True Then
                droppedIndex = i
            End If

            If droppedIndex >= 0 Then
                ' The panel is rebuilt in three passes: the lines before the drop point, then the
                ' dragged block, then the remaining lines.
                flowPanel.Controls.Clear()

                For N As Integer = 0 To droppedIndex - 1
                    Dim sLine As AgendaLine = CType(_controls(N), AgendaLine)

                    If sLine Is draggedLine AndAlso _controls.Count = 0 Then

                        i = 0

                        Exit For
                    Else
                        ' When the dragged line is selected, every other selected line travels
                        ' with it, so those lines are skipped here and added in the block pass
                        ' instead.
                        If sLine IsNot draggedLine Then
                            If draggedLine.Selected = False OrElse sLine.Selected = False Then
                                ' A preceding line whose DropBelow is False is not re-added in
                                ' this pass, and droppedIndex is reset to 0, so the final pass
                                ' starts again from the first control.
                                If sLine.DropBelow = True Then
                                    flowPanel.Controls.Add(_controls(N))
                                Else
                                    droppedIndex = 0

                                End If
                            End If
                        End If
                    End If

                Next

                ' Adds the dragged line, together with every selected line when the dragged line
                ' is itself selected, and keeps their original relative order.
                For NI As Integer = 0 To _controls.Length - 1
                    Dim sLine As AgendaLine = CType(_controls(NI), AgendaLine)
                    If sLine Is draggedLine OrElse (draggedLine.Selected AndAlso sLine.Selected) Then
                        flowPanel.Controls.Add(_controls(NI))

                    End If
                Next

                For N As Integer = droppedIndex To _controls.Length - 1
                    Dim sLine As AgendaLine = CType(_controls(N), AgendaLine)
                    If sLine IsNot draggedLine Then
                        If draggedLine.Selected = False OrElse sLine.Selected = False Then
                            flowPanel.Controls.Add(_controls(N))

                        End If
                    End If
                Next

                ' Only the first line that shows a separator is handled; the scan stops after the
                ' rebuild.
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' buildInProgress keeps a second click from starting another build while slide generation is
    ''' still running.
    ''' </summary>
    Private Sub btnCreateAgenda_Click(sender As Object, e As EventArgs) Handles btnCreateAgenda.Click
        If buildInProgress Then Return
        Try
            buildInProgress = True
            ' Build(True) runs in create mode and needs at least one of cover slides or divider
            ' slides to be requested; otherwise only a warning is shown.
            If chkCreateCover.Checked OrElse chkCreateDividerSlides.Checked Then
                m_agenda.m_pane.Build(True)
            Else
                MyMsgBox("No slides are selected " &
                    "To generate. Select Generate Cover Slide " &
                    vbCrLf &
                    "Or Generate Divider Slides To create an agenda.", vbOKOnly + vbExclamation, "", False, False)
            End If

        Catch ex As Exception
        Finally
            ' The flag is cleared in Finally, so a failed build does not leave both Create and
            ' Update blocked.
            buildInProgress = False
        End Try
    End Sub

    Private Sub btnUpdateAgenda_Click(sender As Object, e As EventArgs) Handles btnUpdateAgenda.Click
        If buildInProgress Then Return
        Try
            buildInProgress = True
            ' When both slide options are unchecked, an update of an already initialised agenda
            ' would remove every agenda slide, so the user must confirm first; the default button
            ' is the second one (No).
            If initialised AndAlso Not chkCreateCover.Checked AndAlso Not chkCreateDividerSlides.Checked Then
                If vbYes = MyMsgBox("As 'Generate Cover Slide' and 'Generate Divider Slides' options both are unchecked, " &
                vbCrLf &
                    "the agenda is about to be deleted. " &
                    vbCrLf & vbCrLf &
                    "Are you sure you wish to delete all agenda slides from the presentation?", vbYesNoCancel + vbExclamation + vbDefaultButton2, "", False, False) Then

                    m_agenda.m_pane.Build(False)
                End If
            Else
                m_agenda.m_pane.Build(False)
            End If
        Catch ex As Exception
            ' The exception text and the current stack trace are logged as two separate entries,
            ' under the Agenda and Ribbon log types.
            SaveLog("Agenda", LogType.Agenda, ex.ToString, False)
            SaveLog("ERROR", LogType.Ribbon, "Environment.Stacktrace: " & Environment.StackTrace, False)
        Finally
            buildInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Any line that is still being edited or hovered is finished first, so its pending text is
    ''' committed before the panel is copied.
    ''' </summary>
    Private Sub [Build](createMode As Boolean) Implements IAgenda.Build
        For N = 0 To flowPanel.Controls.Count - 1
            Dim P = TryCast(flowPanel.Controls(N), AgendaLine)
            If P IsNot Nothing Then
                If P.GetStatus() = AgendaLine.Status.Editing OrElse P.GetStatus() = AgendaLine.Status.Hovering Then
                    P.OnFinishEditing(False)
                End If
            End If
        Next
        ' A single control means only the trailing line is present, so there are no real items to
        ' turn into slides.
        If flowPanel.Controls.Count = 1 Then
            MyMsgBox("More than one agenda item needs to be added to generate the slides.", vbExclamation, "", False, False)
            Return
        End If
        With m_agenda
            Dim _AgendaLines(flowPanel.Controls.Count - 1) As Control
            flowPanel.Controls.CopyTo(_AgendaLines, 0)
            ' Queued deletions are applied before the new line list is assigned, and both queues
            ' are then cleared so they are never applied twice.
            .DeleteSlides(m_DeleteItemsKeepSlides, m_DeleteItemsWithSlides)
            m_DeleteItemsKeepSlides.Clear()

            m_DeleteItemsWithSlides.Clear()
            .AgendaLines = Array.ConvertAll(_AgendaLines, Function(s) CType(s, AgendaLine))
            ' For the super-admin check, exceptions from CreateAgendaSlides are not caught here;
            ' for everyone else they are shown to admins or written to the log.
            If IsSuperAdminEmail("") Then
                .CreateAgendaSlides(createMode)
            Else
                Try
                    .CreateAgendaSlides(createMode)
                Catch ex As Exception
                    If IsAdminEmail("") Then
                        MyMsgBox(ex.ToString, vbInformation, "", False, False)

                    Else

                        SaveLog("ERROR", LogType.ShapeTools, "Agenda " & ex.ToString, False)

                    End If

                End Try

            End If
        End With


        ' The task pane is hidden after the build whether or not slide creation raised an error in
        ' the caught branch.
        If m_ParentTaskpane IsNot Nothing Then
            m_ParentTaskpane.Hide()
        End If
    End Sub
    ''' <summary>
    ''' When ChangesPending is set the user must confirm before the pane closes; either way, closing
    ''' returns PowerPoint to the slide view.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If ChangesPending Then
            If vbYes = MyMsgBox("Agenda changes have not been applied to the presentation. " &
                    vbCrLf & vbCrLf &
                    "Close the Agenda Wizard without making any changes to the presentation?", vbYesNoCancel + vbExclamation + vbDefaultButton2, "", False, False) Then

                m_ParentTaskpane.Hide()
                ActivatePane(AddinCore.Appl, PpViewType.ppViewSlide)

            End If


        Else
            m_ParentTaskpane.Hide()
            ActivatePane(AddinCore.Appl, PpViewType.ppViewSlide)

        End If

    End Sub

    ''' <summary>
    ''' The last control is left out (the loop ends at Length - 2), so the trailing line never adds
    ''' a name to the list.
    ''' </summary>
    Private Function GetAgendaItemNames() As List(Of String)
        Dim agendaNames As New List(Of String)
        Dim _AgendaLines(flowPanel.Controls.Count - 1) As Control

        flowPanel.Controls.CopyTo(_AgendaLines, 0)

        For N = 0 To _AgendaLines.Length - 1 - 1

            Dim agendaLine As AgendaLine = TryCast(_AgendaLines(N), AgendaLine)

            If agendaLine IsNot Nothing Then
                agendaNames.Add(agendaLine.AgendaItem)

            End If

        Next

        Return agendaNames
    End Function

    ''' <summary>
    ''' Does nothing until initialised is set, so control events raised while the form is loading do
    ''' not mark changes or touch the presentation.
    ''' </summary>
    Private Sub SetLayout(Optional updateChangesPending As Boolean = True)

        If initialised = False Then Return

        chkSameAsDividerSlide.Enabled = CreateCoverSlide AndAlso CreateDividerSlides

        ' The start number only applies to numbered formats, so it is disabled when level 1 uses
        ' no marker or a bullet.
        nudStartLevel1.Enabled = Not (Level1 = LevelFormat.None Or Level1 = LevelFormat.Bullet)


        ' The sample label shows how the index 1, 2, 3 is formatted for three nesting levels under
        ' the current format settings.
        Dim arr(2) As Integer
        arr(0) = 1
        arr(1) = 2
        arr(2) = 3
        If Not m_agenda Is Nothing Then
            lblSampleOutput.Text = m_agenda.FormatIndex(arr)
        Else
            lblSampleOutput.Text = ""
        End If


        ' ChangesPending is set by default so that Cancel asks for confirmation; callers pass
        ' False to refresh the layout without flagging a change.
        If updateChangesPending Then

            ChangesPending = True
        End If

        Dim scale2 = scalefactor
        ' Button sizes scale with the display factor: at a scalefactor of 1.5, each button becomes
        ' 33 by 33 pixels, and the table panel that holds the buttons is 99 pixels wide.
        Dim size As Single = 22 * scalefactor


        btnMoveUp.Width = CInt(size)
        btnMoveUp.Height = CInt(size)
        btnMoveDown.Width = CInt(size)
        btnMoveDown.Height = CInt(size)
        btnPromote.Width = CInt(size)
        btnPromote.Height = CInt(size)
        btnDemote.Width = CInt(size)
        btnDemote.Height = CInt(size)
        btnDelete.Width = CInt(size)
        btnDelete.Height = CInt(size)


        TableLayoutPanel4.Width = CInt(size * 3)


        ' Slide numbers are switched off when there are no divider slides and the presentation has
        ' at most one section; in any other case the checkbox is enabled.
        If Not CreateDividerSlides AndAlso CType(AddinCore.Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation).SectionProperties.Count <= 1 Then
            chkShowSlideNumbers.Checked = False
        Else
            chkShowSlideNumbers.Enabled = True
        End If

        'update enable/disable state of cover slide components 
        CoverSlideLayout.Enabled = CreateCoverSlide
        CoverStyleControl.Enabled = CreateCoverSlide
        ColorFontPrimaryCover.Enabled = CreateCoverSlide
        ColorFillPrimaryCover.Enabled = CreateCoverSlide
        ColorFontSecondaryCover.Enabled = CreateCoverSlide
        ColorFillSecondaryCover.Enabled = CreateCoverSlide
        chkSameAsDividerSlide.Enabled = CreateCoverSlide

        'update enable/disable state of divider slide components        
        DividerSlideLayout.Enabled = CreateDividerSlides

        DividerStyleControl.Enabled = CreateDividerSlides
        ColorFontPrimaryDivider.Enabled = CreateDividerSlides
        ColorFillPrimaryDivider.Enabled = CreateDividerSlides
        ColorFontSecondaryDivider.Enabled = CreateDividerSlides
        ColorFillSecondaryDivider.Enabled = CreateDividerSlides

        'update style previews
        CoverStyleControl.UpdateThumbnail()
        ' The previews are refreshed after the enabled states are set, and then line times and the
        ' heading layout are brought in line with the new options.
        DividerStyleControl.UpdateThumbnail()
        SyncChanges(False)
        UpdateHeadingLayout()

    End Sub

    ''' <summary>
    ''' One handler serves all three level combos, the start-number box and the separator text, so
    ''' any format change refreshes the layout and renumbers the items.
    ''' </summary>
    Private Sub level_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbLevel1.SelectedIndexChanged, cbLevel2.SelectedIndexChanged, cbLevel3.SelectedIndexChanged, nudStartLevel1.ValueChanged, cbSeparator.TextChanged
        If initialised = False Then Return

        SetLayout()

        AutoIndex()
    End Sub


    Private Sub linkLearnMore_LinkClicked(sender As Object, e As Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLearnMore.LinkClicked
        ' Opens the help address with the shell's default handler for it.
        Process.Start(AgendaHelpURL)

    End Sub

    Private Sub chkShowTimeslot_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowTimeslot.CheckedChanged
        Me.TimeSlotsChecked = chkShowTimeslot.Checked
    End Sub

    Private Sub chkShowPresenter_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPresenter.CheckedChanged
        PresentersChecked = chkShowPresenter.Checked
    End Sub

    Private Sub chkShowAgendaNumber_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAgendaNumber.CheckedChanged
        ShowIndexNumbersField = chkShowAgendaNumber.Checked
        AutoIndex()
    End Sub

    Private Sub rbFormatTOC_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkShowSlideNumbers_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSlideNumbers.CheckedChanged
        If initialised = False Then Return

        ' Slide numbers need divider slides; the user can turn both on together, and any other
        ' answer reverts the checkbox.
        If chkShowSlideNumbers.Checked AndAlso Not CreateDividerSlides Then
            Dim result As MsgBoxResult = MyMsgBox("Divider slides must be generated to activate slide numbers." &
                                       vbCrLf &
                                       vbCrLf &
                                       "Do you wish to enable Slide Numbering and turn on Divider Slides?",
                                       MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "", False, False)

            If result = MsgBoxResult.Yes Then
                'go ahead with slide number generation  
                CreateDividerSlides = True
                SyncSlideNumbers(False, chkShowSlideNumbers.Checked)
            Else
                ' Unchecking here raises CheckedChanged again, but the first condition is then
                ' false, so the handler does not prompt a second time.
                chkShowSlideNumbers.Checked = False
                SyncChanges(False)
            End If
        ElseIf chkShowSlideNumbers.Focused Then
            ' Only a change made while the checkbox has focus, meaning a user change, is pushed to
            ' the lines; programmatic changes are not passed on.
            SyncSlideNumbers(False, chkShowSlideNumbers.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Marks that the next slide-number change comes from this checkbox, so it is copied down to
    ''' the individual lines.
    ''' </summary>
    Private Sub chkShowSlideNumbers_GotFocus(sender As Object, e As EventArgs) Handles chkShowSlideNumbers.GotFocus

        SyncSlideNumberCheckToLines = True
    End Sub

    Private Sub chkShowSlideNumbers_LostFocus(sender As Object, e As EventArgs) Handles chkShowSlideNumbers.LostFocus

    End Sub

    ''' <summary>
    ''' Forces the start time onto 5-minute steps; mBusy is needed because setting Value below
    ''' raises this event again.
    ''' </summary>
    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles dtpStartTime.ValueChanged

        If mBusy Then Return
        mBusy = True

        Dim dt = dtpStartTime.Value
        ' Minutes and seconds within the hour are converted to seconds, so any value not divisible
        ' by 300 is not on a 5-minute mark (10:15 gives 900, 10:16 gives 960).
        Dim totalSeconds = dt.Minute * 60 + dt.Second
        Dim remainingSeconds As Integer = totalSeconds Mod 300

        If remainingSeconds <> 0 Then
            Dim diff = dt - mPrevDate
            ' A jump of 59 minutes means the minutes field wrapped downward within the same hour:
            ' from a previous 10:00, a wrap to 10:59 becomes 9:00 plus 55, which is 9:55.
            If diff.Minutes = 59 Then
                dtpStartTime.Value = mPrevDate.AddHours(-1)
                dtpStartTime.Value = dtpStartTime.Value.AddMinutes(55)

            ElseIf diff.Ticks < 0 Then
                ' Otherwise the direction of the change decides the step: from 10:15, 10:14
                ' becomes 10:10 and 10:16 becomes 10:20.
                dtpStartTime.Value = mPrevDate.AddMinutes(-5)
            Else
                dtpStartTime.Value = mPrevDate.AddMinutes(5)
            End If
        End If
        ' The stored value is the snapped time, so the next change is measured from a value on a
        ' 5-minute mark.
        mPrevDate = dtpStartTime.Value
        Me.SyncChanges(False)
        mBusy = False
    End Sub


    ''' <summary>
    ''' Walks the lines in panel order and pushes the time format and the start time to each one.
    ''' </summary>
    Public Sub SyncChanges(syncUp As Boolean) Implements IAgenda.SyncChanges

        Dim t = dtpStartTime.Value
        Dim checked As Boolean = True
        For i As Integer = 0 To flowPanel.Controls.Count - 1
            Dim line As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
            If line Is Nothing Then Continue For
            line.TimeFormat = TimeFormat
            ' Each line starts when the previous one ends: from 9:00, if the first line reports an
            ' EndTime of 9:20, the second line starts at 9:20.
            line.StartTime = t
            t = line.EndTime
            ' checked stays True only if every AgendaLine has its slide number ticked; an empty
            ' panel leaves it True.
            If Not line.SlideNumberChecked Then
                checked = False
            End If


            line.chkShowDivider.Visible = False
            ' Per-line slide number boxes are shown only while the main slide-number checkbox is
            ' enabled.
            line.chkSlideNumber.Visible = chkShowSlideNumbers.Enabled
        Next

        ' The main checkbox is updated from the lines only when syncUp is set and the lines'
        ' combined state differs from it.
        If checked <> Me.SlideNumbersChecked Then
            If syncUp Then
                SyncSlideNumbers(True, checked)
            End If
        End If

    End Sub

    Private Sub cbTimeFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTimeFormat.SelectedIndexChanged
        SyncChanges(False)
    End Sub

    ''' <summary>
    ''' Disabled controls raise no mouse events of their own, so the control's own MouseMove finds
    ''' the child under the pointer to show the tooltip of the disabled slide-number checkbox.
    ''' </summary>
    Private Sub chkShowSlideNumbers_MouseMove2(sender As Object, e As MouseEventArgs) Handles _
            Me.MouseMove
        sender = GetChildAtPoint(e.Location)
        If sender Is chkShowSlideNumbers AndAlso sender.Enabled = False Then

            Dim str As String = ToolTip1.GetToolTip(sender)
            ToolTip1.ShowAlways = True
            ToolTip1.Show(str, Me, e.Location)
            ' oldControl records that a tooltip is showing, so Hide runs once when the pointer
            ' leaves, not on every move.
            oldControl = sender
        Else
            If oldControl IsNot Nothing Then
                ToolTip1.Hide(Me)
                oldControl = Nothing
            End If

        End If
    End Sub
    Private Sub chkShowSlideNumbers_MouseLeave(sender As Object, e As EventArgs) Handles _
                chkShowSlideNumbers.MouseLeave
        ToolTip1.Hide(sender)
        oldControl = Nothing
    End Sub

    Private Sub btnPromote_Click(sender As Object, e As EventArgs) Handles btnPromote.Click
        PromoteSelected()
    End Sub

    ''' <summary>
    ''' Assumes every control in the panel is an AgendaLine; each selected line loses one indent
    ''' level and the items are then renumbered.
    ''' </summary>
    Public Sub PromoteSelected()
        For N = 0 To flowPanel.Controls.Count - 1
            Dim line = TryCast(flowPanel.Controls(N), AgendaLine)
            If line.Selected Then
                line.DecreaseIndent()
            End If
        Next
        AutoIndex()

    End Sub

    Public Sub DemoteSelected()
        For N = 0 To flowPanel.Controls.Count - 1
            Dim line = TryCast(flowPanel.Controls(N), AgendaLine)
            If line.Selected Then
                line.IncreaseIndent()
            End If
        Next
        AutoIndex()
    End Sub


    Private Sub btnDemote_Click(sender As Object, e As EventArgs) Handles btnDemote.Click
        DemoteSelected()
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        MoveUpAsGroup()
    End Sub

    ''' <summary>
    ''' Moves the first selected line, the lines selected with it and its deeper child lines up past
    ''' the nearest unselected line above at the same or a shallower depth.
    ''' </summary>
    Private Sub MoveUpAsGroup()



        Dim passedSelection As Boolean = True
        Dim deep As AgendaLine.Deep
        Dim selected As Boolean = False
        Dim levelsDiff As Integer = 0
        Dim endGroup = 0
        For i As Integer = 0 To flowPanel.Controls.Count - 1
            Dim line As AgendaLine = TryCast(flowPanel.Controls(i), AgendaLine)

            If line.Selected AndAlso Not selected Then
                deep = line._Deep
                ' levelsDiff is zero or negative, for example -2 when the nearest such line is two
                ' rows above the first selected line.
                levelsDiff = LevelsDifference(i, True, endGroup)
                Exit For

            End If
        Next

        For i As Integer = 0 To flowPanel.Controls.Count - 1
            Dim line As AgendaLine = TryCast(flowPanel.Controls(i), AgendaLine)

            If line.Selected Then
                If Not selected Then
                    deep = line._Deep
                    selected = True
                End If

                ' The loop runs once for each row of distance: with levelsDiff = -2 it calls
                ' MoveLineUp twice, and with 0 it does not run at all. A moved line only shifts
                ' rows above the current index, so the loop can keep going down the list.
                For n As Integer = -1 To levelsDiff Step -1
                    MoveLineUp(line)
                Next

            Else

                If passedSelection Then
                    If selected Then
                        ' The first unselected line at the same or a shallower depth ends the
                        ' group, and nothing after it is moved.
                        If line._Deep <= deep Then
                            selected = False
                            Exit For
                        End If
                    End If
                End If

                ' Unselected lines deeper than the group's first line are its children, so they
                ' move up the same distance with it.
                If (passedSelection AndAlso selected) And line._Deep > deep Then
                    For n As Integer = -1 To levelsDiff Step -1
                        MoveLineUp(line)
                    Next
                End If
            End If


        Next

        AutoIndex()


    End Sub

    ''' <summary>
    ''' Gives the signed distance a group must move to pass its neighbour. Upward, it returns a
    ''' negative offset to the nearest earlier unselected line at the same or a shallower depth, or
    ''' 0 if there is none.
    ''' </summary>
    Function LevelsDifference(startingLevel As Integer, above As Boolean, ByRef endGroup As Integer) As Integer

        Dim origDeep As AgendaLine.Deep
        endGroup = -1

        If above Then

            For n = startingLevel To 0 Step -1
                Dim nextLine As AgendaLine = TryCast(flowPanel.Controls(n), AgendaLine)

                If n = startingLevel Then
                    origDeep = nextLine._Deep

                Else

                    If nextLine._Deep <= origDeep AndAlso nextLine.Selected = False Then
                        Return n - startingLevel
                    End If
                End If


            Next
            Return 0
        Else
            Dim passedSelection As Boolean = False
            ' Downward, endGroup is set to the last row of the selected group, and the result is
            ' the size of the sibling block that follows it.
            For n = startingLevel To flowPanel.Controls.Count - 1
                Dim nextLine As AgendaLine = TryCast(flowPanel.Controls(n), AgendaLine)
                ' A line flagged IsNew stops the scan; if the group has not ended yet, endGroup
                ' becomes the row just before it and the result is 0.
                If nextLine.IsNew Then
                    If endGroup < 0 Then endGroup = n - 1
                    Return n - endGroup - 1
                End If
                If n = startingLevel Then
                    origDeep = nextLine._Deep

                Else

                    If Not passedSelection AndAlso nextLine._Deep <= origDeep AndAlso nextLine.Selected = False Then
                        endGroup = n - 1
                        passedSelection = True
                    ElseIf passedSelection And nextLine._Deep <= origDeep AndAlso nextLine.Selected = False Then
                        ' Example: selected row 1 at depth 1, row 2 deeper, row 3 at depth 1, row
                        ' 4 deeper, row 5 at depth 1. endGroup is 2 and the result is 5 - 2 - 1 =
                        ' 2.
                        Return n - endGroup - 1
                    End If
                End If
            Next

        End If
        ' Only the downward scan reaches this point; if no end of the group was found, the group
        ' runs to the row before the trailing line and does not move.
        If endGroup < 0 Then
            endGroup = flowPanel.Controls.Count - 1 - 1
            Return 0
        Else
            ' When the sibling block runs to the end of the panel, the distance is measured to the
            ' last control, and MoveLineDown then stops before the trailing slot.
            Return flowPanel.Controls.Count - 1 - startingLevel
        End If

    End Function

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        MoveDownAsGroup()
    End Sub
    ''' <summary>
    ''' Moves the first selected group, made of rows selectionStartLevel to endGroup, down past the
    ''' following sibling block.
    ''' </summary>
    Sub MoveDownAsGroup()


        Dim passedSelection As Boolean = False
        Dim endGroup As Integer
        Dim selectionStartLevel As Integer


        Dim diff As Integer = 0

        For i As Integer = 0 To flowPanel.Controls.Count - 1
            Dim line As AgendaLine = TryCast(flowPanel.Controls(i), AgendaLine)

            If line.Selected AndAlso Not passedSelection Then
                Dim origDeep = line._Deep

                selectionStartLevel = i

                diff = LevelsDifference(i, False, endGroup)

                Exit For
            End If

        Next

        If diff > 0 Then

            ' Rows are moved from the bottom up, so moving a lower row never changes the index of
            ' a row still to be moved: with rows 1 to 2 and diff 2, row 2 goes to 4 first, then
            ' row 1 to 3.
            For i As Integer = endGroup To selectionStartLevel Step -1

                Dim line As AgendaLine = TryCast(flowPanel.Controls(i), AgendaLine)

                For n As Integer = 1 To diff
                    MoveLineDown(line)
                Next
            Next

        End If

        AutoIndex()

    End Sub

    ''' <summary>
    ''' Reports whether any selected line (other than the last line) is followed by deeper lines
    ''' before the next line at its own depth; with selectItems set, those deeper lines are selected
    ''' as well.
    ''' </summary>
    Private Function HasChildAgendaItems(Optional selectItems As Boolean = False) As Boolean

        Dim selected As Boolean
        Dim deep As AgendaLine.Deep
        Dim hasChildItems As Boolean
        For i As Integer = 0 To flowPanel.Controls.Count - 1
            Dim line As AgendaLine = CType(flowPanel.Controls(i), AgendaLine)

            If line.Selected And Not line.isLastLine Then
                selected = True
                deep = line._Deep
            ElseIf selected AndAlso line._Deep = deep Then
                selected = False
            ElseIf selected AndAlso line._Deep > deep Then
                If selectItems Then
                    line.Selected = True
                    line.RefreshState()
                End If
                hasChildItems = True
            End If
        Next
        Return hasChildItems

    End Function

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DeleteSelectedRows()
    End Sub
    Sub DeleteSelectedRows()
        ' If the user agrees, child lines are added to the selection first, so they are deleted
        ' together with their parents.
        If HasChildAgendaItems() Then
            If vbYes = MyMsgBox("Do you wish to also delete sub-agenda items?", vbYesNoCancel + vbExclamation + vbDefaultButton2, "", False, False) Then

                HasChildAgendaItems(True)


            End If
        End If

        Dim DeleteIndex As Integer = Nothing
        DeleteIndex = -1

        ' Lines are deleted from the bottom up, so removing a control does not shift rows not yet
        ' visited; DeleteIndex ends at the lowest deleted row.
        For i As Integer = flowPanel.Controls.Count - 1 To 0 Step -1
            Dim line As AgendaLine = TryCast(flowPanel.Controls(i), AgendaLine)
            If line.Selected And Not line.isLastLine Then
                ' Deleted rows are queued with their slides kept, because Delete_Line is called
                ' without its optional flag.
                Delete_Line(line)
                DeleteIndex = i
            End If
        Next

        If flowPanel.Controls.Count > 1 Then
            ' The index is clamped so the next selection never lands on the trailing line: with 4
            ' controls left, a DeleteIndex of 3 becomes 2.
            If DeleteIndex > flowPanel.Controls.Count - 2 Then DeleteIndex = flowPanel.Controls.Count - 2


        End If


        If DeleteIndex >= 0 AndAlso flowPanel.Controls.Count > 0 Then
            Dim line As AgendaLine = TryCast(flowPanel.Controls(DeleteIndex), AgendaLine)
            line.Selected = True
            line.RefreshState()
            line.txtInput.Focus()

        End If


        ' The panel is never left empty; a fresh line is added when all controls are gone.
        If flowPanel.Controls.Count = 0 Then
            AddNewLine(Nothing, True, -1, True)
        End If
        SetLayout()
        AutoIndex()
    End Sub

    Private Sub chkShowSlideTitle_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSlideTitle.CheckedChanged
        Me.ShowSlideTitle = Me.chkShowSlideTitle.Checked

    End Sub

    Private Sub chkCreateDividerSlides_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateDividerSlides.CheckedChanged
        Dim setDividerLayout As Boolean = True
        ' If cover slides are on and CreateDividerSlides is still False at the moment the box
        ' becomes checked, the box is set back to unchecked.
        If initialised AndAlso CreateCoverSlide = True AndAlso CreateDividerSlides = False AndAlso chkCreateDividerSlides.Checked = True Then
            chkCreateDividerSlides.Checked = False
        End If

        If setDividerLayout Then
            ' The slide-number setting follows the divider checkbox, and every line's
            ' GenerateSlide flag is set to the same value.
            SyncSlideNumbers(False, chkCreateDividerSlides.Checked)


            Dim _AgendaLines(flowPanel.Controls.Count - 1) As Control

            flowPanel.Controls.CopyTo(_AgendaLines, 0)

            For N = 0 To _AgendaLines.Length - 1

                Dim agendaLine As AgendaLine = CType(_AgendaLines(N), AgendaLine)

                If agendaLine IsNot Nothing Then agendaLine.GenerateSlide = chkCreateDividerSlides.Checked

            Next

            SetLayout()
        End If

    End Sub

    Private Sub chkCreateCover_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateCover.CheckedChanged

        SetLayout()
    End Sub


    Public Sub Promote() Implements IAgenda.Promote
        '// Promote the currently selected level up one level.

        PromoteSelected()
    End Sub

    Public Sub Demote() Implements IAgenda.Demote
        DemoteSelected()
    End Sub

    Public Sub SizeChange()

    End Sub

    Private Sub StyleControl_SizeChanged(sender As Object, e As EventArgs) Handles Me.Resize
        Me.SizeChange()
    End Sub

    ''' <summary>
    ''' Hidden from the property grid and kept out of the designer's serialised code, so the value
    ''' is only set at run time.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(
    DesignerSerializationVisibility.Hidden)>
    Property _origDividerStyleName As String

    <Browsable(False), DesignerSerializationVisibility(
    DesignerSerializationVisibility.Hidden)>
    Property _origCoverStyleName As String

    ''' <summary>
    ''' Switches between the edit page and page 2, and the layout is suspended so all visibility and
    ''' style changes appear in one redraw.
    ''' </summary>
    Public Sub Navigate(newpage As Integer)
        SuspendLayout()

        ' Items are saved whenever the current page is the edit page, before any control on the
        ' page is hidden.
        If Page = EditPage Then
            SaveCurrentItems()
        End If


        Page1EditAgenda.Visible = newpage = EditPage
        Page2CoverSlide.Visible = newpage = 2
        Page5.Visible = False

        lblStep1.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorHeading
        lblStep2.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorHeading

        ' The step label of the target page is shown in bold and the other one in normal style.
        lblStep1.Font = New Font(lblStep1.Font, If(newpage = EditPage, lblStep1.Font.Style Or FontStyle.Bold, lblStep1.Font.Style And Not FontStyle.Bold))
        lblStep2.Font = New Font(lblStep2.Font, If(newpage = EditPage, lblStep2.Font.Style And Not FontStyle.Bold, lblStep2.Font.Style Or FontStyle.Bold))
        Underline.BackColor = AddinCore.OfficeThemeColor.ForegroundColorHeading

        Underline.BorderColor = AddinCore.OfficeThemeColor.ForegroundColorHeading
        Underline.Height = 2
        Underline.Top = lblStep2.Top + lblStep2.Height + 2


        BtnPrev.Enabled = newpage <> EditPage



        Select Case newpage
            Case EditPage

                Underline.Left = lblStep1.Left + lblStep1.Margin.Left
                Underline.Width = lblStep1.Width - 6
                If initialised Then UpdateLayout(False)

                ' The first line is selected the first time the edit page is shown, and also
                ' whenever the panel holds only one line.
                If (flowPanel.Controls.Count > 0 AndAlso agendaItemPageShown = False) OrElse Me.flowPanel.Controls.Count = 1 Then
                    Dim line As AgendaLine = flowPanel.Controls(0)
                    line.Selected = True
                    line.RefreshState()
                    agendaItemPageShown = True
                End If
                UpdateHeadingLayout()

            Case 2


                Underline.Left = lblStep2.Left + lblStep2.Margin.Left
                Underline.Width = lblStep2.Width - 3
                lblStep2.Focus()


        End Select
        ' The layout pickers are set up only the first time they are needed, from the stored
        ' master and layout names.
        If Not CoverSlideLayout.Initialised Then
            CoverSlideLayout.SetDesign(CoverSlideMasterName, CoverCustomLayoutName, False)
        End If

        If Not DividerSlideLayout.Initialised Then
            DividerSlideLayout.SetDesign(DividerSlideMasterName, DividerCustomLayoutName, False)
        End If

        ' Only one of Create and Update is shown, and only on page 2, chosen by the control's
        ' createMode.
        btnCreateAgenda.Visible = createMode AndAlso newpage = 2
        btnUpdateAgenda.Visible = Not createMode AndAlso newpage = 2

        BtnNext.Visible = newpage <> 2

        ' Page is assigned after the checks above, which compare against the page being left.
        Page = newpage

        _LastPageVisible = newpage
        UpdateLayout(False)

        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Both radio buttons raise this event on a switch, one for the button turning off and one for
    ''' the button turning on; only the checked sender acts, so the layout is assigned once.
    ''' </summary>
    Private Sub cbColumnSingle_CheckedChanged(sender As Object, e As EventArgs) Handles rbTOC.CheckedChanged, rbAgenda.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            AgendaMeetingLayout = CType(Me.rbAgenda.Checked, Boolean)
        End If


    End Sub

    Private Sub rbStyleItemList_CheckedChanged2(sender As Object, e As EventArgs)
        If CType(sender, RadioButton).Checked Then
            FilterItems()
        End If
    End Sub

    ''' <summary>
    ''' True maps to the agenda radio button and False to the table-of-contents button; because they
    ''' are in the same group, setting one clears the other.
    ''' </summary>
    <Browsable(False)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property MeetingAgenda As Boolean


        Get
            Return Me.rbAgenda.Checked
        End Get

        Set(ByVal value As Boolean)
            If value Then
                Me.rbAgenda.Checked = True
            Else
                Me.rbTOC.Checked = True
            End If


        End Set
    End Property

    Public Sub FilterItems()

    End Sub

    Private Sub lblStep1_MouseEnter(sender As Object, e As EventArgs) Handles lblStep1.MouseEnter, lblStep2.MouseEnter

        ' The hand cursor appears only over the step label of the page that is not currently
        ' shown, compared through the label's Tag.
        If Page <> sender.tag Then sender.Cursor = Cursors.Hand
    End Sub

End Class

End Namespace
