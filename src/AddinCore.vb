' Decides whether a ribbon control is enabled by checking a series of gates in order: the search
' filter, whether any presentation is open, a few always-evaluated sender ids, two settings
' switches, and then the active window's selection matched against flags packed into the control's
' Tag. After that, per-sender rules can override the Tag-based result, and a last visibility check
' applies. Option Compare Text makes every sender-id and "Y" comparison case-insensitive. Any
' unexpected exception is logged and the control is disabled.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Net.Http
Imports System.Web
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports Newtonsoft.Json
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports QuaveVan.CommonBL
Imports QuaveVan.Features
Imports QuaveVan.Toolbox
Imports ppShapes = QuaveVan.Toolbox

Partial Public Class AddinCore

    Public Function GetEnabled(control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            Dim senderId As String
            senderId = GetSenderId(control.Id)
            Dim fromVal As Integer
            Dim toVal As Integer
            Dim addinEnabled As Boolean
            Dim objCurSelection As NetOffice.PowerPointApi.Enums.PpSelectionType
            Dim shapeIndex As Integer

            Try
                ' When a search filter is active, controls that do not match it are disabled.
                ' Errors from the match are swallowed and the checks continue.
                If SearchText <> "" Then
                    If Not MatchSearchText(senderId) Then
                        Return False
                    End If
                End If
            Catch ex As Exception
            End Try

            ' Keep buttons enabled irrespective of presentation - for disabling will use newtemplate button
            Try
                ' With no presentation open, only FileNewTemplate stays enabled. The presentation
                ' count is checked before any window or selection is read.
                If Appl.Presentations.Count = 0 Then
                    Return senderId = "FileNewTemplate"
                End If
            Catch ex As Exception
            End Try

            ' These sender ids are decided before the settings switch and the Tag flags. Their
            ' result depends only on whether a sorted table or a selected thumbnail is found.
            Select Case senderId
                Case "SortTableReSortExistingCriteria", "SortTableAddSecondaryColumnAscending", "SortTableAddSecondaryColumnDescending"
                    Return Tables.GetShapeIfSorted(Nothing, False) IsNot Nothing
                Case "ResetShapeElement", "UpdateShapeElement"
                    shapeIndex = -1
                    Return Toolbox.Guides.GetSelectedItemThumbnail(shapeIndex, 500) IsNot Nothing
            End Select
            ' Unless both contextSensitiveButtonEnabled and bugCatchFF are on, every remaining
            ' control is enabled and the Tag is never read.
            If Not My.Settings.contextSensitiveButtonEnabled OrElse Not My.Settings.bugCatchFF Then Return True
            ' Starts disabled, so each branch below only needs to switch the control on.
            GetEnabled = False
            With Appl
                '*** disable add-in if an option box is open OR the presentation is in read-view or slide show mode
                '*** Using try/catch - as the following line of code will trigger an error if a dialog box is open
                Try
                    ' Reading the selection type throws while a dialog is open, so the catch below
                    ' marks the add-in as unusable instead of failing the whole call.
                    If IsActiveWindow() Then
                        objCurSelection = .ActiveWindow.Selection.Type
                        addinEnabled = True
                    Else
                        addinEnabled = False
                    End If

                Catch ex As Exception
                    addinEnabled = False
                End Try

                ' The Tag is read by 1-based position. Character 9 covers no open windows, 4
                ' covers no selection outside slide view, 5 covers slide view or a slide
                ' selection, 6 covers non-table shapes, 7 covers tables, and 8 covers text.
                If .Windows.Count = 0 Then
                    If Mid(control.Tag, 9, 1) = "Y" Then
                        GetEnabled = True
                    End If
                ElseIf .Visible = MsoTriState.msoFalse Then
                    GetEnabled = False
                ElseIf addinEnabled = True Then
                    Select Case .ActiveWindow.Selection.Type
                        Case PpSelectionType.ppSelectionNone
                            '***check the value for a slide
                            If .ActiveWindow.ActivePane.ViewType = PpViewType.ppViewSlide Then
                                If Mid(control.Tag, 5, 1) = "Y" Then
                                    GetEnabled = True
                                End If
                            ElseIf Mid(control.Tag, 4, 1) = "Y" Then
                                GetEnabled = True
                            End If
                        Case PpSelectionType.ppSelectionSlides 'Some selection
                            If Mid(control.Tag, 5, 1) = "Y" Then
                                GetEnabled = True
                            End If
                        Case PpSelectionType.ppSelectionShapes 'Selecting shapes
                            ' Characters 10-12 and 13-15 hold the minimum and maximum shape count,
                            ' so the Tag must be at least 15 characters long. For example,
                            ' "001002" in those positions enables the control for one or two
                            ' selected shapes. A non-numeric range makes CInt throw outside the
                            ' inner Try, so the outer catch logs the error and returns False.
                            If Len(control.Tag) >= 15 Then
                                fromVal = CInt(Mid(control.Tag, 10, 3))
                                toVal = CInt(Mid(control.Tag, 13, 3))
                                Try
                                    '*** condition if multiple shapes are selected
                                    If .ActiveWindow.Selection.ShapeRange.Count >= fromVal _
                                        AndAlso .ActiveWindow.Selection.ShapeRange.Count <= toVal Then
                                        If .ActiveWindow.Selection.ShapeRange.HasTable Then
                                            '*** condition to enable/disable a table object
                                            If Mid(control.Tag, 7, 1) = "Y" Then GetEnabled = True
                                        Else
                                            '*** condition to enable/disable a non-text and non-table object
                                            If Mid(control.Tag, 6, 1) = "Y" Then GetEnabled = True
                                        End If
                                    End If
                                Catch ex As Exception
                                    GetEnabled = False
                                End Try
                            Else
                                GetEnabled = False
                            End If
                        ' A text selection in notes page view leaves the control disabled.
                        Case PpSelectionType.ppSelectionText
                            Try
                                If .ActiveWindow.ActivePane.ViewType <> PpViewType.ppViewNotesPage Then
                                    If .ActiveWindow.Selection.ShapeRange.HasTable Then
                                        '*** condition to enable/disable a table slide on the slide tag
                                        If Mid(control.Tag, 7, 1) = "Y" Then GetEnabled = True
                                    ElseIf Mid(control.Tag, 8, 1) = "Y" Then
                                        GetEnabled = True
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                    End Select

                    ' These overrides run only when the window and selection were readable. Some
                    ' cases replace the Tag result entirely (charts, shortcuts, RelaunchRequired),
                    ' while others can only turn it off (SetPosition, the panes, sticky notes and
                    ' stamps, and the picture cases). PasteDataAsATable keeps the Tag result
                    ' unchanged.
                    Select Case senderId
                        Case "SetPosition"
                            ' SetPosition stays disabled until PTRibbon.attributesSaved is set.
                            If Not PTRibbon.attributesSaved And GetEnabled Then GetEnabled = False
                        Case "ShapesPaneToggle", "GalleryPaneToggle", "ColorPaneToggle",
                            "AddStickyNote", "AddStickyNote2", "AddStickyNote3", "AddStickyNote4", "AddStickyNote5", "AddStickyNote6",
                            "AddStickyNote1a", "AddStickyNote2a", "AddStickyNote3a", "AddStickyNote4a", "AddStickyNote5a", "AddStickyNote6a",
                            "AddStamp1", "AddStamp2", "AddStamp3", "AddStamp4", "AddStamp5", "AddStamp6", "AddStamp7", "AddStamp8", "DeleteStamp"
                            ' The pane, sticky note and stamp controls are further blocked in
                            ' notes, handout, notes master, slide sorter and print preview views.
                            If Not GetEnabled Then Return GetEnabled
                            Select Case Appl.ActiveWindow.ViewType
                                Case PpViewType.ppViewNotesPage, PpViewType.ppViewHandoutMaster, PpViewType.ppViewNotesMaster, PpViewType.ppViewSlideSorter,
                                    PpViewType.ppViewPrintPreview : GetEnabled = False
                            End Select
                        Case "Charts", "marimekko",
                            "waterfall", "Charts2", "marimekko2", "waterfall2", "Charts3", "marimekko3", "waterfall3", "Charts4", "Charts5"
                            GetEnabled = LicenceMgt.IsChartsEnabled()
                        Case "ChartPaneToggle", "ChartPaneToggle2"
                            GetEnabled = LicenceMgt.IsChartsEnabled()
                        Case "Shortcuts", "ShowShortcutConfig", "ShowShortcutConfig2", "ShortcutHelp", "EnableMcKShortcuts", "EnableBainShortcuts"
                            GetEnabled = Hotkeys.FeatureToggle
                        Case "ShowShortcutOutput", "EditShortcuts"
                            ' Only the Full, Created and Pharma licence modes can enable these two
                            ' controls, and even then only when the shortcut feature toggle is on.
                            Select Case LicenceMgt.GetLicenceMode
                                Case LicenceType.Full, LicenceType.Created, LicenceType.Pharma : GetEnabled = Hotkeys.FeatureToggle
                                Case Else : GetEnabled = False
                            End Select
                        Case "PictureCrop"
                            Select Case .ActiveWindow.Selection.Type
                                Case PpSelectionType.ppSelectionShapes
                                    ' Cropping needs exactly one selected shape, and that shape
                                    ' must be a picture.
                                    If .ActiveWindow.Selection.ShapeRange.Count = 1 Then
                                        If .ActiveWindow.Selection.ShapeRange.Type <> MsoShapeType.msoPicture Then Return False
                                    Else
                                        Return False
                                    End If
                                Case Else : Return False
                            End Select
                        Case "PicturesCompress"
                            Select Case .ActiveWindow.Selection.Type
                                Case PpSelectionType.ppSelectionShapes
                                    Dim isImage = False
                                    ' Compression is enabled if at least one shape in the
                                    ' selection, indexed from 1, is a picture.
                                    For i = 1 To .ActiveWindow.Selection.ShapeRange.Count
                                        If .ActiveWindow.Selection.ShapeRange(i).Type = MsoShapeType.msoPicture Then isImage = True
                                    Next
                                    If Not isImage Then Return False
                                Case Else : Return False
                            End Select
                        Case "PasteDataAsATable"
                        Case "RelaunchRequired"
                            GetEnabled = My.Settings.upgradePending
                    End Select

                End If
            End With
            ' An enabled control that GetVisible reports as hidden stays enabled only under the
            ' Full licence. Early returns above bypass this check.
            If GetEnabled Then
                If Not GetVisible(control) Then
                    If LicenceMgt.GetLicenceMode = LicenceType.Full Then Return True
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Logging without rethrowing means a failing check simply disables the control instead
            ' of breaking the ribbon callback.
            SaveLog("ERRORLOG", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function
End Class
