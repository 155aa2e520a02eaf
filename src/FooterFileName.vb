' Keeps a filename label on every slide master of the active PowerPoint presentation and reads its
' placement and mode from the add-in settings. Update is the entry point: it walks each design's
' slide master from the last shape to the first and finds shapes named by the footerName setting.
' It deletes them when auto-update is off, and rewrites them through SetFooter when the text is
' stale or a refresh is forced. It adds a new label through SetFooter when auto-update is on and a
' master has none. Position and AutoUpdate wrap the stored settings that both methods read.
Option Compare Text
Imports QuaveVan.ProofingLib.Extensions.OpenDoc
Imports OpenXmlPowerTools
Imports DocumentFormat.OpenXml
Imports System.Text.RegularExpressions
Imports DocumentFormat.OpenXml.Wordprocessing
Imports DocumentFormat.OpenXml.Validation
Imports System.Windows.Forms
Imports System.Drawing
Imports DocumentFormat.OpenXml.Packaging
Imports System.Windows
Imports QuaveVan.ProofingLib.Helpers
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FooterFileName

    ''' <summary>
    ''' Maps a stored Placeholder value (3) to Auto, so callers never see Placeholder. Any other
    ''' stored integer is cast through unchanged. The setter writes the setting without calling
    ''' SaveMySettings, unlike AutoUpdate.
    ''' </summary>
    Public Shared Property Position() As Location
        Get
            If My.Settings.FooterPosition = Location.Placeholder Then
                Return Location.Auto
            Else
                Return CType(My.Settings.FooterPosition, Location)
            End If
        End Get
        Set(ByVal value As Location)
            My.Settings.FooterPosition = value
        End Set
    End Property

    Public Shared Property AutoUpdate() As Boolean
        Get
            ' True only for the mode "Silent". Option Compare Text makes the test
            ' case-insensitive, so "silent" also counts. An empty mode reads as False.
            Return My.Settings.FooterMode = "Silent"
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                My.Settings.FooterMode = "Silent"
            Else
                My.Settings.FooterMode = "Off"
            End If
            ' Saves straight away, so a toggle from the ribbon persists without a separate save
            ' call.
            SaveMySettings(False)
        End Set
    End Property

    ''' <summary>
    ''' Passing force rewrites every existing label and also re-applies its name, position and font,
    ''' because SetFooter then gets bTextOnly = False.
    ''' </summary>
    Shared Sub Update(Optional ByVal force As Boolean = False)
        Try
            ' Nothing is done unless the window check passes.
            If CheckWindowIsOpen(False, True, False) = False Then Exit Sub
            Dim bFound As Boolean = False
            For i As Integer = 1 To Appl.ActivePresentation.Designs.Count

                Dim sm As NetOffice.PowerPointApi._Master = Appl.ActivePresentation.Designs.Item(i).SlideMaster

                bFound = False
                ' Walks backwards because sh.Delete removes items from this collection; a forward
                ' index would skip the shape that slides into the deleted slot.
                For iShape As Integer = sm.Shapes.Count To 1 Step -1

                    ' Each shape has its own Try, so one failing shape does not stop the scan of
                    ' the rest of the master.
                    Try
                        Dim sh As NetOffice.PowerPointApi.Shape = sm.Shapes(iShape)
                        If sh.Name = My.Settings.footerName Then
                            bFound = True
                            If Not AutoUpdate Then
                                sh.Delete()
                            Else
                                ' AndAlso binds tighter than OrElse, so this reads as (text
                                ' differs from the presentation name) OrElse force. For example, a
                                ' label reading "Old.pptx" on "New.pptx" gets rewritten, while a
                                ' matching label is left alone unless force is set.
                                If AutoUpdate = True AndAlso (sh.TextFrame.TextRange.Text <> Appl.ActiveWindow.Presentation.Name) OrElse force = True Then
                                    Try
                                        SetFooter(sm, sh, Not force)
                                        SaveLog("Footer update on save (silent)", LogType.Action, "", False)
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next

                ' bFound is reset for each master, so a master that has no label gets one even
                ' when another master already has one.
                If AutoUpdate = True AndAlso bFound = False Then

                    Try

                        SetFooter(sm, Nothing, True)
                        SaveLog("Footer update on save (silent)", LogType.Action, "No footer exists", False)
                        Continue For
                    Catch ex As Exception
                        Continue For
                    End Try

                End If
                If Not AutoUpdate Then
                End If

            Next
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Called with sh = Nothing to create a label, or with an existing shape to refresh it. When
    ''' bTextOnly is True, only the text changes on an existing shape.
    ''' </summary>
    Private Shared Sub SetFooter(ByVal sm As NetOffice.PowerPointApi.Master, ByVal sh As NetOffice.PowerPointApi.Shape, bTextOnly As Boolean)

        Dim sFilename As String
        Try
            If Appl.ActiveWindow.Presentation IsNot Nothing Then
                Dim sPath As String = Appl.ActiveWindow.Presentation.FullName
                ' The two gallery files are never labelled. The Finally block still runs
                ' RefreshSlide after this Exit Sub.
                If sPath = CommonBL.shapesGalleryPathPPTFile Or sPath = CommonBL.corporateGalleryPathPPTFile Then
                    Exit Sub
                End If
            End If
            ' An empty mode means the user has never chosen. Their answer is stored through
            ' AutoUpdate, and both ribbon controls are invalidated so they show the new state.
            If My.Settings.FooterMode = "" Then
                AutoUpdate = MyMsgBox(ProductName & " can silently add/update the filename in the " & vbCrLf &
                    "footer upon Save or Print. Do you wish to set Footer = Silent updates?" & vbCrLf & vbCrLf &
                    "Note: Setting can be turned on or off at any time on the " & ProductName & " ribbon, Footer group.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton1,
                    "One-off setup - Choose footer filename setting", False, False) = MsgBoxResult.Yes

                SaveMySettings(False)
                AddinCore.InvalidateControlWrapper("FooterUpdate")
                AddinCore.InvalidateControlWrapper("FooterUpdateRibbonInsert")
            End If

            sFilename = Appl.ActiveWindow.Presentation.Name

            Dim iLeft As Single
            Dim iTop As Single
            Select Case Position
                Case Location.Auto

                    iLeft = Features.NoFlyZone.Left
                    ' Auto puts the label 13 points above the bottom edge of the master.
                    iTop = sm.Height - 13
                Case Location.Manual
                    iLeft = My.Settings.FooterOffsetX
                    ' The Y offset is measured up from the bottom edge: a 540-point master with an
                    ' offset of 20 gives Top = 520. For a stored value other than Auto or Manual,
                    ' both coordinates stay 0.
                    iTop = sm.Height - My.Settings.FooterOffsetY

            End Select
            If sh IsNot Nothing Then 'Footer exists
                ' The text is replaced every time; renaming, moving and restyling happen only when
                ' bTextOnly is False.
                sh.TextFrame.TextRange.Text = sFilename
                If Not bTextOnly Then
                    sh.Name = My.Settings.footerName
                    sh.Left = iLeft
                    sh.Top = iTop

                    With sh.TextFrame.TextRange.Font
                        .Size = My.Settings.FooterSize
                        .Name = My.Settings.FooterFont
                        .Color.RGB = My.Settings.FooterColor
                    End With
                End If
                Appl.ActiveWindow.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewNormal
            Else

                Try
                    ' Guards creation: for a Position other than Auto or Manual, no new shape is
                    ' added.
                    If Position = Location.Manual OrElse Position = Location.Auto Then
                        ' The new shape is an 87 by 8.482 point rectangle. With fill, line and
                        ' word wrap turned off below, only the text shows, and a long filename
                        ' runs past the box instead of wrapping.
                        Dim shapeNew As NetOffice.PowerPointApi.Shape = sm.Shapes.AddShape(NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle, iLeft, iTop, 87, 8.482)
                        With shapeNew
                            .Name = My.Settings.footerName
                            .Fill.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                            .Line.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                            With .TextFrame
                                .MarginTop = 0
                                .MarginLeft = 0
                                .WordWrap = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                            End With
                            With .TextFrame.TextRange
                                .ParagraphFormat.Alignment = NetOffice.PowerPointApi.Enums.PpParagraphAlignment.ppAlignLeft
                                .Text = sFilename
                                With .Font

                                    .Size = My.Settings.FooterSize
                                    .Name = My.Settings.FooterFont
                                    .Color.RGB = My.Settings.FooterColor
                                End With
                            End With
                        End With
                    End If
                    Appl.ActiveWindow.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewNormal
                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            Slidefeatures.RefreshSlide()
        End Try

    End Sub

    ''' <summary>
    ''' Looks only at the presentation's primary SlideMaster. It returns the last text-effect shape
    ''' found there, or Nothing when there is none or no presentation.
    ''' </summary>
    Protected Friend Shared Function FindFilenamePlaceholderShape() As NetOffice.PowerPointApi.Shape
        Dim prs As NetOffice.PowerPointApi.Presentation = Appl.ActivePresentation
        Dim oPlaceholder As NetOffice.PowerPointApi.Shape = Nothing
        If prs Is Nothing Then
            Return Nothing
        End If

        Dim sm As NetOffice.PowerPointApi.Master = prs.SlideMaster
        For Each mSh As NetOffice.PowerPointApi.Shape In sm.Shapes
            If mSh.Type = NetOffice.OfficeApi.Enums.MsoShapeType.msoTextEffect Then
                oPlaceholder = mSh
            End If
        Next
        Return oPlaceholder
    End Function


    <System.Runtime.InteropServices.ComVisible(False)>
    Public Enum Location
        ''' <summary>
        ''' Position stores these integers in My.Settings.FooterPosition.
        ''' </summary>
        Auto = 1
        Manual = 2
        Placeholder = 3
    End Enum

End Class
