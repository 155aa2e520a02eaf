' Ribbon callbacks for a PowerPoint add-in. One routine shows or hides the gallery, color and
' shape task panes according to each pane's PaneShowable flag and saves the outcome to settings.
' The others handle toggle clicks and report pressed state for the vertical text-alignment buttons
' and for an enlarged-footnote slide tag. A toggle click runs ButtonActions and then invalidates
' the control, so the ribbon asks the getters for fresh state. Errors are logged through SaveLog
' and never rethrown, so a getter that fails reports unpressed. Option Compare Text makes the
' string comparisons here case-insensitive, so a tag value of "ON" or "on" also counts as "On".
Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice
Imports NetOffice.DXLikeObjects
Imports QuaveVan.ColorTaskpane
Imports QuaveVan.FormatTaskpane
Imports QuaveVan.GalleryTaskpane
Imports QuaveVan.RibbonOther
Imports QuaveVan.ShapeTaskpane

Partial Public Class AddinCore
    ''' <summary>
    ''' Holds the application handle that SetVertAlignButton reads; while it is Nothing that getter
    ''' raises a NullReferenceException, logs it and reports unpressed.
    ''' </summary>
    Protected Friend Shared PTR As PTRibbon
#Region "Shared Var"

#End Region

#Region "COM Exposed"
#Region "Reset Taskpane Actions"

    ''' <summary>
    ''' Panes that are Nothing are skipped and their settings are left as they were. An exception in
    ''' one pane skips the later panes and the final save.
    ''' </summary>
    Protected Friend Shared Sub ShowOrHideAllTaskPanes()
        Try
            If Not IsNothing(coreGalleryTools) Then
                ' The flag is set True first and set back to False in the Else branch, so it
                ' always ends up matching PaneShowable for a pane that exists.
                My.Settings.galleryToolsPaneShow = True
                If coreGalleryTools.PaneShowable Then
                    coreGalleryTools.Show()
                    ' Only the gallery pane rebuilds its content after being shown.
                    coreGalleryTools.SetupShapeGallery(True, False, Nothing)
                Else
                    My.Settings.galleryToolsPaneShow = False
                    If Not IsNothing(coreGalleryTools) Then coreGalleryTools.Hide()
                End If
            End If

            If Not IsNothing(coreColorTools) Then
                My.Settings.colorToolsPaneShow = True
                If coreColorTools.PaneShowable Then
                    coreColorTools.Show()
                Else
                    My.Settings.colorToolsPaneShow = False
                    If Not IsNothing(coreColorTools) Then coreColorTools.Hide()
                End If
            End If

            If Not IsNothing(coreShapeTools) Then
                My.Settings.shapeToolsPaneShow = True
                If coreShapeTools.PaneShowable Then
                    coreShapeTools.Show()
                Else
                    My.Settings.shapeToolsPaneShow = False
                    If Not IsNothing(coreShapeTools) Then coreShapeTools.Hide()
                End If
            End If

            ' Settings are saved once, after all three panes have been handled.
            SaveMySettings(False)
        Catch ex As Exception
            SaveLog("Error", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Invalidating the clicked control makes the ribbon call its getPressed callback again, so the
    ''' button shows the state that ButtonActions left behind.
    ''' </summary>
    Public Sub SetToggleAction(control As NetOffice.OfficeApi.IRibbonControl, isPressed As Boolean)
        ButtonActions(control.Id, Nothing, isPressed, True, Nothing, False)
        PTRibbon.InvalidateControlWrapper(control.Id)
    End Sub
    ''' <summary>
    ''' Reports True only when the selection is text outside a table and the first shape's vertical
    ''' anchor matches the button. Every path for a shape selection, an unknown control id or any
    ''' other selection type ends in False.
    ''' </summary>
    Public Function SetVertAlignButton(control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            If PTR.app.ActiveWindow.Selection.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionText Then
                With PTR.app.ActiveWindow.Selection
                    If .ShapeRange.HasTable <> MsoTriState.msoTrue Then
                        Select Case control.Id
                            Case "TextAlignTop"
                                ' When this button reports pressed, its two sibling buttons are
                                ' invalidated so they show as unpressed. For example, if text is
                                ' anchored top, querying TextAlignTop returns True, and
                                ' TextAlignMiddleVertical and TextAlignBottom are then queried
                                ' again and return False.
                                If .ShapeRange(1).TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop Then
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignMiddleVertical")
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignBottom")
                                    Return True
                                Else
                                    Return False
                                End If
                            Case "TextAlignMiddleVertical"
                                If .ShapeRange(1).TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle Then
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignTop")
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignBottom")
                                    Return True
                                Else
                                    Return False
                                End If
                            Case "TextAlignBottom"
                                If .ShapeRange(1).TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorBottom Then
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignTop")
                                    Call PTRibbon.InvalidateControlWrapper("TextAlignMiddleVertical")
                                    Return True
                                Else
                                    Return False
                                End If
                            Case Else
                                ' An unknown id leaves the Select and falls through to the final
                                ' Return False.
                                Exit Select
                        End Select
                    Else
                        Return False
                    End If
                End With
            ElseIf PTR.app.ActiveWindow.Selection.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes Then

                With PTR.app.ActiveWindow.Selection.ShapeRange
                    If .HasTable = MsoTriState.msoTrue Then
                        Return False
                    ElseIf .HasTextFrame <> MsoTriState.msoFalse Then
                        Return False
                    End If
                End With
            Else
                Return False
            End If
            Return False
        Catch ex As Exception
            SaveLog("Error", LogType.LogError, ex.ToString, False)
            Return False
        Finally
            ' Runs on every call, including the returns inside Try, so each query writes a debug
            ' log entry.
            SaveLog("DEBUG", LogType.Ribbon, "setPressedFinaished", False)
        End Try
    End Function
    ''' <summary>
    ''' Reports pressed when the slide of the current selection has the ENLARGED_FOOTNOTE tag set to
    ''' "On". Outside normal view it always returns False.
    ''' </summary>
    Public Shared Function setFootnoteButton(control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            ' Returns early when no window is open, because ActiveWindow would raise an error with
            ' no window.
            If Appl.Windows.Count = 0 Then Return False
            If Appl.ActiveWindow.ViewType = PowerPointApi.Enums.PpViewType.ppViewNormal Then
                Select Case Appl.ActiveWindow.Selection.Type
                    Case PowerPointApi.Enums.PpSelectionType.ppSelectionNone : Return False
                    Case PowerPointApi.Enums.PpSelectionType.ppSelectionSlides
                        ' Only the first slide of the selection decides the result. AndAlso skips
                        ' the tag lookup when the slide has no tags at all.
                        If CType(Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation) _
                                .Slides(Appl.ActiveWindow.Selection.SlideRange(1).SlideIndex).Tags.Count > 0 AndAlso
                            CType(Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation) _
                                .Slides(Appl.ActiveWindow.Selection.SlideRange(1).SlideIndex) _
                                .Tags("ENLARGED_FOOTNOTE") = "On" Then
                            Return True
                        Else
                            Return False
                        End If
                    Case PowerPointApi.Enums.PpSelectionType.ppSelectionShapes, PowerPointApi.Enums.PpSelectionType.ppSelectionText
                        If CType(Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation) _
                                .Slides(Appl.ActiveWindow.Selection.SlideRange(1).SlideIndex).Tags.Count > 0 Then
                            If CType(Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation) _
                                .Slides(Appl.ActiveWindow.Selection.SlideRange(1).SlideIndex) _
                                .Tags("ENLARGED_FOOTNOTE") = "On" Then
                                Return True
                            Else
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    Case Else
                        Return False
                End Select
            End If
            Return False
        Catch ex As System.Runtime.InteropServices.COMException
            Return False
        Catch ex As Exception
            SaveLog("Error", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function
#End Region 'COM Exposed

End Class 'AddinCore
