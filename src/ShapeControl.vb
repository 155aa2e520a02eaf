Option Compare Text
Imports System.Runtime.InteropServices

''' <summary>
''' The shape tools task pane: ToolStrips of the add-in's shape commands. Each item's Name and
''' AccessibleName hold the command id that AddinCore.ButtonActions runs; Hotkeys fills the tooltips.
''' </summary>
<ComVisible(True)>
<ProgId("QuaveVan.ShapeControl")>
<Guid("6C0B2D1E-4F7A-4B7E-9C51-3A8E2F1D7B40")>
Partial Public Class ShapeControl

    Friend ToolGroups As New List(Of ToolGroup)

    ''' <summary>
    ''' Group name followed by its command ids. The four "last used" items run the variant held in
    ''' the matching setting (see LastUsedCommand).
    ''' </summary>
    Private Shared ReadOnly Groups As String()() = {
        New String() {"Align", "ObjectsAlignLeft", "ObjectsAlignCenterHorizontal", "ObjectsAlignRight", "ObjectsAlignTop", "ObjectsAlignMiddleVertical", "ObjectsAlignBottom"},
        New String() {"Distribute", "HorizontalSpacingEqual", "VerticalSpacingEqual", "SameHeight", "SameWidth", "SameHeightWidth", "Swap"},
        New String() {"Arrange", "ObjectBringToFront", "ObjectSendToBack", "ObjectFlipHorizontal", "ObjectFlipVertical", "ObjectRotateLeft90", "ObjectRotateGallery", "ObjectsGroup", "ObjectsUngroup"},
        New String() {"Insert", "ShapeRectangle", "ShapeOval", "TextBoxInsert", "ShapeChevron", "ShapePentagon", "HarveyBallMenu", "AddStamp", "AddStickyNoteMenu"},
        New String() {"Format", "MarginsReapply", "RememberPosition", "SetPosition", "NavigateBack"}}

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Try
            BuildToolGroups()
            UpdateColorTheme()
            Hotkeys.UpdateHelpText(ToolGroups)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
    End Sub

    Private Sub BuildToolGroups()
        For Each grp In Groups
            Dim ts As New ToolStrip With {.Name = grp(0), .GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.None,
                .AutoSize = True, .Renderer = New ToolStripProfessionalRenderer(New BorderlessProfessionalColors())}
            For i = 1 To grp.Length - 1
                Dim id As String = grp(i)
                Dim btn As New ToolStripButton With {.Name = id, .AccessibleName = id, .DisplayStyle = ToolStripItemDisplayStyle.Image}
                btn.ToolTipText = CommandLabel(id)
                btn.Image = CommandImage(id)
                ' A missing image still leaves a clickable item with its label.
                If btn.Image Is Nothing Then btn.DisplayStyle = ToolStripItemDisplayStyle.Text : btn.Text = btn.ToolTipText
                AddHandler btn.Click, AddressOf ToolButton_Click
                ts.Items.Add(btn)
            Next
            ToolsPanel.Controls.Add(ts)
            ToolGroups.Add(New ToolGroup With {.Name = grp(0), .ToolStrip = ts})
        Next
        UpdateNavButtons(False)
    End Sub

    Private Shared Function CommandLabel(id As String) As String
        Try
            Dim txt As String = AddinCore.GetRibbonLabelText(LastUsedCommand(id))
            Return If(String.IsNullOrEmpty(txt), id, txt)
        Catch ex As Exception
            Return id
        End Try
    End Function

    Private Shared Function CommandImage(id As String) As Image
        Try
            Return AddinCore.GetRibbonImage(LastUsedCommand(id))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The menu items stand for the variant used last; every other id is its own command.
    ''' </summary>
    Private Shared Function LastUsedCommand(id As String) As String
        Select Case id
            Case "HarveyBallMenu" : Return My.Settings.ShapeFormatLastHarveyBall
            Case "AddStamp" : Return My.Settings.ShapeFormatLastStamp
            Case "AddStickyNoteMenu" : Return My.Settings.ShapeFormatLastStickyNote
            Case "MarginsReapply" : Return If(My.Settings.MarginsLastUsed = "", id, My.Settings.MarginsLastUsed)
            Case Else : Return id
        End Select
    End Function

    Private Sub ToolButton_Click(sender As Object, e As EventArgs)
        Dim id As String = CType(sender, ToolStripItem).Name
        Try
            If id = "NavigateBack" Then
                AddinCore.coreShapeTools?.NavigateBack()
            Else
                AddinCore.ButtonActions(LastUsedCommand(id), Nothing, False, True, Nothing, False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every item's image, e.g. after the stamp and sticky-note icons were painted.
    ''' </summary>
    Protected Friend Sub UpdateRibbonIcons()
        For Each grp In ToolGroups
            For Each itm As ToolStripItem In grp.ToolStrip.Items
                Dim img As Image = CommandImage(itm.Name)
                If img IsNot Nothing Then itm.Image = img : itm.DisplayStyle = ToolStripItemDisplayStyle.Image
            Next
        Next
    End Sub

    Protected Friend Sub UpdateColorTheme()
        If AddinCore.OfficeThemeColor Is Nothing Then Return
        Me.BackColor = AddinCore.OfficeThemeColor.BackgroundColorSidePanes
        Me.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(False)
        For Each grp In ToolGroups
            grp.ToolStrip.BackColor = Me.BackColor
            grp.ToolStrip.ForeColor = Me.ForeColor
        Next
    End Sub

    Protected Friend Sub UpdateNavButtons(canGoBack As Boolean)
        For Each grp In ToolGroups
            If grp.ToolStrip.Items.ContainsKey("NavigateBack") Then grp.ToolStrip.Items("NavigateBack").Enabled = canGoBack
        Next
    End Sub

    ''' <summary>
    ''' Strips run across the pane when it is docked top or bottom, and down it otherwise.
    ''' </summary>
    Protected Friend Sub SetupToolStripAspectLayout(horizontal As Boolean)
        ToolsPanel.FlowDirection = If(horizontal, FlowDirection.LeftToRight, FlowDirection.TopDown)
        For Each grp In ToolGroups
            grp.ToolStrip.LayoutStyle = If(horizontal, ToolStripLayoutStyle.HorizontalStackWithOverflow, ToolStripLayoutStyle.Flow)
        Next
    End Sub
End Class
