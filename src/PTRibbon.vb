' Keeps ribbon-side state for a PowerPoint add-in and toggles an enlarged view of slide footnotes.
' The constructor captures the active window handle and application and loads bullet settings.
' StopTasks tears down painter mode, the cancellation sources, the keyboard hook, the theme
' monitor and event handlers, then forces garbage collection. SetFootNoteViewer walks the selected
' slides, uses IsInFootNoteArea to pick each slide's footnote shape, and hands it to
' SetEnlargedFootNote. That method saves the shape's geometry in its tags before enlarging it and
' reads them back to restore it. Option Compare Text makes every string comparison here
' case-insensitive, including the tag values "YES" and "ON".
Option Compare Text

Imports System.Collections.Generic
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Linq
Imports PPTeXtensions = QuaveVan.PowerPointApi.Extensions.PowerPointExtensions
Imports QuaveVan.Utilities.ApiWrappers
Imports QuaveVan.ShapeExtensions
Imports System.Threading.Tasks
Imports Shape = NetOffice.PowerPointApi.Shape
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.LicenceMgt
Imports QuaveVan.Features
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports NetOffice.OutlookApi.Enums
Imports NetOffice.OfficeApi.Tools.Utils



Partial Public Class PTRibbon
    Implements IDisposable

    ''' <summary>
    ''' Declared WithEvents so methods in this partial class can bind to PowerPoint application
    ''' events with Handles clauses.
    ''' </summary>
    Friend WithEvents app As NetOffice.PowerPointApi.Application

    ''' <summary>
    ''' Shared across instances and Nothing until the ribbon has loaded; both invalidate wrappers
    ''' check for that and then do nothing.
    ''' </summary>
    Friend Shared myRibbon As NetOffice.OfficeApi.IRibbonUI

    Private LM As New LicenceMgt

    Protected Friend _Hwnd As Long
    Private Shared SlideNumbers As SlideNumbering
    Friend closingDocName As String
    Friend closingPresInProgress As Boolean = False

    Friend Shared shortCutOnboardingShown As Boolean = False
    Friend Shared attributesSaved As Boolean = False
    Friend ribbonShapeGalleryClicked As Boolean = False
    Friend isMeOrZeMode As Boolean = False
    Private prevWindowsActivated As Integer = 0

    Friend currentPresName As String
    Friend previousPresName As String
    Friend previousWindowName As String
    Private prevPresCount As Integer = 1

    Private Shared SavedShapes As New List(Of RectangleSingle)
    Private Shared SavedTables As New List(Of List(Of Single))

    ''' <summary>
    ''' Cancelled by StopTasks; a source that was never created is skipped there.
    ''' </summary>
    Private _cts1 As CancellationTokenSource
    Private _cts2 As CancellationTokenSource
    Private _token1 As CancellationToken
    Private _token2 As CancellationToken
    Friend frmConfig As Config

    Friend aWidth As Single()
    Friend sX As Single
    Friend sY As Single
    Friend sHeight, sWidth As Single

    Private lastSelType As NetOffice.PowerPointApi.Enums.PpSelectionType
    Private lastSelTable As NetOffice.OfficeApi.Enums.MsoTriState
    Private lastCount As Integer
    Private lastSlide As Integer
    Private lastWidth As Single

    Public Const cShapeName As String = "Filename comment"
    Public winInfo As NetOffice.PowerPointApi.Collection

    Friend oSelection As NetOffice.PowerPointApi.ShapeRange
    Friend grouped As Boolean = False

    Friend savedBullets As BulletList
    Dim borderWidth As Integer = 20

    Private minSizes As Dictionary(Of Integer, Single)

    ' Contains bit masks for System.Windows.Forms.Keys to filter all modifier keys.
    Private Const KEY_MASK As Integer = &HFF80

    ' The following values are from Winuser.h in the Windows Platform SDK.
    ' The modifier keys, as returned from the virtual key code in the
    ' KeyEventArgs.KeyData property of the KeyEventArgs object passed into
    ' the FormKeyUp event handler, are prefixed with VK_.
    Private Const VK_LSHIFT As Long = &HA0
    Private Const VK_RSHIFT As Long = &HA1
    Private Const VK_LCONTROL As Long = &HA2
    Private Const VK_RCONTROL As Long = &HA3
    Private Const VK_LMENU As Long = &HA4
    Private Const VK_RMENU As Long = &HA5

    ''' <summary>
    ''' Alternate names for the same codes as the VK_*MENU and VK_*CONTROL constants above, e.g.
    ''' VK_LALT and VK_LMENU are both &amp;HA4.
    ''' </summary>
    Private Const VK_LALT As Long = &HA4
    Private Const VK_RALT As Long = &HA5
    Private Const VK_LCTRL As Long = &HA2
    Private Const VK_RCTRL As Long = &HA3

#Region " Modifier Key Values "

    Public Const BothLeftAndRightKeys As Integer = 0, LeftKey As Integer = 1, RightKey As Integer = 2, LeftKeyOrRightKey As Integer = 3


#End Region

    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Any failure here is swallowed, so the object is still built, but app may be Nothing and
    ''' savedBullets may be unloaded.
    ''' </summary>
    Public Sub New()
        Try
            _Hwnd = CommonBL.GetActiveWindowHwnd()
            app = AddinCore.Appl

            savedBullets = New BulletList
            savedBullets.LoadSettings()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each teardown step has its own Try, so a failure in one step does not stop the later ones
    ''' from running.
    ''' </summary>
    Protected Friend Sub StopTasks()
        ' Cancel the token if the task is still running
        If Painter.StickyPainter OrElse Painter.MultiPainter Then
            Painter.ResetMultiPainter()
        End If

        If _cts1 IsNot Nothing Then
            ' Passing False lets every registered callback run before any of their exceptions are
            ' raised together as an AggregateException.
            _cts1.Cancel(False)
        End If
        If _cts2 IsNot Nothing Then
            _cts2.Cancel()
        End If

        Try
            If (Hotkeys.hookID <> IntPtr.Zero) Then
                Hotkeys.UnhookWindowsHookEx(Hotkeys.hookID)

                ' Zeroing the id makes a second call skip the unhook.
                Hotkeys.hookID = IntPtr.Zero
            End If
        Catch ex As Exception
        End Try

        Try
            If AddinCore.UIThemeChangeMonitor IsNot Nothing Then
                ' Closed, disposed and cleared, so a repeated StopTasks finds Nothing and skips
                ' this block.
                AddinCore.UIThemeChangeMonitor.Close()
                AddinCore.UIThemeChangeMonitor.Dispose()
                AddinCore.UIThemeChangeMonitor = Nothing
            End If
        Catch ex As Exception
        End Try

        Try
            RemoveHandler System.Windows.Forms.Application.ThreadException,
            AddressOf New ThreadExceptionHandler().Application_ThreadException

            RemoveHandler AppDomain.CurrentDomain.AssemblyResolve,
            AddressOf New ThreadExceptionHandler().CurrentDomain_AssemblyResolve
            ' Detaches DoSave so the shared save timer no longer triggers saves through this
            ' handler.
            RemoveHandler CommonBL._saveTimer.Elapsed, AddressOf CommonBL.DoSave

        Catch ex As Exception
        End Try

        Try
            ' A second collect after waiting for finalizers reclaims objects that only became
            ' unreachable once the first pass's finalizers had run, such as released COM wrappers.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks for InstallCertificate.exe beside the executing assembly and starts it hidden with
    ''' /rcs. The paths and any error are written to the log, and a missing exe is logged and ends
    ''' the method.
    ''' </summary>
    Private Sub RunInstallCertificateRcs()
        Try
            Dim dllPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            Dim dllDir As String = Path.GetDirectoryName(dllPath)
            CommonBL.SaveLog("DEBUG", LogType.LogError, dllPath, False)
            CommonBL.SaveLog("DEBUG", LogType.LogError, dllDir, False)
            Dim exePath As String = Path.Combine(dllDir, "InstallCertificate.exe")
            CommonBL.SaveLog("DEBUG", LogType.LogError, exePath, False)
            If Not File.Exists(exePath) Then
                CommonBL.SaveLog("DEBUG", LogType.LogError, "InstallCertificate.exe not found: " & exePath, False)
                Return
            End If

            Dim psi As New ProcessStartInfo() With {
                .FileName = exePath,
                .Arguments = "/rcs",
                .UseShellExecute = False,
                .CreateNoWindow = True,
                .WindowStyle = ProcessWindowStyle.Hidden
            }
            ' The Using block disposes only the Process handle; the started program keeps running
            ' and is not waited for.
            Using proc As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.LogError, "RunInstallCertificateRcs error: " & ex.ToString(), False)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the ribbon re-query the named control; does nothing until myRibbon is set.
    ''' </summary>
    Public Shared Sub InvalidateControlWrapper(ByVal controlName As String)
        If myRibbon IsNot Nothing Then
            myRibbon.InvalidateControl(controlName)
        End If
    End Sub

    Public Shared Sub InvalidateWrapper()
        ' If the 'new' control hasn't been added to this documents ribbonUI late binding will throw an exception; ignore..
        Try
            If myRibbon IsNot Nothing Then
                myRibbon.Invalidate()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the ribbon control Id; "galAdd" and any unknown Id take no action.
    ''' </summary>
    Friend Sub GalleryActions(control As NetOffice.OfficeApi.IRibbonControl)

        Select Case control.Id
            Case "galManage"

                ' Under Option Compare Text, a path that differs only in letter case still counts
                ' as the library already being open.
                If app.ActiveWindow.Presentation.FullName = CommonBL.shapesGalleryPathPPTFile Then
                    CommonBL.MyMsgBox("The Shapes Library is already open", vbInformation, "", False, False)
                Else
                    AddinCore.coreGalleryTools.GetActiveWindowTaskPaneControl.OpenGallery(False, CommonBL.shapesGalleryPathPPTFile, NetOffice.OfficeApi.Enums.MsoTriState.msoTrue)
                    CommonBL.MyMsgBox("The Shape Library source file has been opened. This will allow you to:" & vbCrLf &
                                            " - change the order of the Shapes Library: simply change the slide order" & vbCrLf &
                                            " - delete a shape from the Library: simply delete the corresponding slide" & vbCrLf &
                                            " - update a Shape's Library description: update the slide's Notes text" & vbCrLf & vbCrLf &
                                            "To update your changes to the Library just save this file" & vbCrLf & vbCrLf &
                                            "Close this Shapes Library file to return to your presentation", vbOKOnly, "", False, False)


                End If
            Case "galAdd"

        End Select

    End Sub

    ''' <summary>
    ''' Tests for the bottom-left band: Left between 0 and 100, Top more than 100 above the slide
    ''' bottom, and bottom edge less than 100 below it. With a slide height of 540, a shape at Left
    ''' 30, Top 500, Height 20 qualifies. Any error is logged and returns False.
    ''' </summary>
    Public Function IsInFootNoteArea(sh As NetOffice.PowerPointApi.Shape) As Boolean
        Try
            Dim ps As NetOffice.PowerPointApi.PageSetup = app.ActiveWindow.Presentation.PageSetup
            If ((sh.Left >= 0) And (sh.Left <= 100)) And (sh.Top > (ps.SlideHeight - 100)) And (sh.Top + sh.Height < ps.SlideHeight + 100) Then Return True
            Return False
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With isPressed True, saves the shape's geometry, font size and fill in its tags, then
    ''' enlarges and highlights it. With False, restores those values from the tags and deletes
    ''' them, so a restore needs an earlier enlarge on the same shape.
    ''' </summary>
    Public Sub SetEnlargedFootNote(ByVal shape As NetOffice.PowerPointApi.Shape, isPressed As Boolean, presSlide As NetOffice.PowerPointApi.Slide)
        Dim i, TotalLines As Integer
        Dim tr As NetOffice.PowerPointApi.TextRange
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Try
                If app.ActiveWindow.Selection.SlideRange.Count = 0 Then
                    CommonBL.MyMsgBox("Please first select a slide to enlarge the footnote.", vbInformation, "", False, False)
                    Exit Sub
                End If
            Catch ex As Exception
                CommonBL.MyMsgBox("Please first select a slide to enlarge the footnote on.", vbInformation, "", False, False)
                Exit Sub
            End Try

            Dim ps As NetOffice.PowerPointApi.PageSetup = app.ActiveWindow.Presentation.PageSetup

            If isPressed Then

                ' Values are stored as strings and converted back with CSng/CType in the restore
                ' branch.
                shape.Tags.Add("TOP", shape.Top.ToString)
                shape.Tags.Add("LEFT", shape.Left.ToString)
                shape.Tags.Add("HEIGHT", shape.Height.ToString)
                shape.Tags.Add("WIDTH", shape.Width.ToString)
                shape.Tags.Add("FONTSIZE", shape.TextFrame.TextRange.Font.Size.ToString)
                shape.Tags.Add("BACKCOLOR", shape.Fill.ForeColor.RGB.ToString)
                shape.Tags.Add("ENLARGEDFOOTER", "YES")
                shape.Tags.Add("VISIBLE", shape.Fill.Visible)

                ' Estimates the line count as one per paragraph plus one per full 60 characters
                ' (integer division). Paragraphs of 45 and 130 characters give (1+0)+(1+2) = 4, so
                ' the height is multiplied by 4.
                For i = 1 To shape.TextFrame.TextRange.Paragraphs.Count

                    tr = shape.TextFrame.TextRange
                    TotalLines = TotalLines + 1 + tr.Paragraphs(i).Characters.Count \ 60
                Next

                shape.Height *= TotalLines
                ' The box spans the slide with a margin on each side equal to its current Left;
                ' Left 20 on a 960-wide slide gives 920.
                shape.Width = ps.SlideWidth - 2 * shape.Left
                shape.TextFrame.TextRange.Font.Size *= 3
                shape.Left = CSng(shape.Tags("LEFT"))
                ' Keeps the bottom edge where it was and grows upward. With Top 500, Height 20 and
                ' 4 lines, the new height is 80 and Top becomes 500+20-80 = 440.
                shape.Top = CSng(shape.Tags("TOP")) + CSng(shape.Tags("HEIGHT")) - shape.Height
                shape.Fill.ForeColor.RGB = RGB(255, 192, 0)
                ' Brought to the front so the enlarged box covers other slide content.
                shape.ZOrder(NetOffice.OfficeApi.Enums.MsoZOrderCmd.msoBringToFront)
                ' The slide tag lets SetFootNoteViewer recognise a slide that already has an
                ' enlarged footnote.
                presSlide.Tags.Add("ENLARGED_FOOTNOTE", "ON")
            Else
                ' Reads back the strings saved in the enlarge branch; a missing tag makes the
                ' conversion throw, which is logged by the outer Catch.
                shape.Top = CType(shape.Tags("TOP"), Single)
                shape.Left = CType(shape.Tags("LEFT"), Single)
                shape.Width = CType(shape.Tags("WIDTH"), Single)
                shape.Height = CType(shape.Tags("HEIGHT"), Single)
                shape.TextFrame.TextRange.Font.Size = CType(shape.Tags("FONTSIZE"), Single)
                shape.Fill.ForeColor.RGB = CType(shape.Tags("BACKCOLOR"), Integer)
                shape.Fill.Visible = CType(shape.Tags("VISIBLE"), NetOffice.OfficeApi.Enums.MsoTriState)

                ' Removing the marker tags means later scans no longer treat this shape as
                ' enlarged.
                shape.Tags.Delete("TOP")
                shape.Tags.Delete("LEFT")
                shape.Tags.Delete("WIDTH")
                shape.Tags.Delete("HEIGHT")
                shape.Tags.Delete("FONTSIZE")
                shape.Tags.Delete("BACKCOLOR")
                shape.Tags.Delete("ENLARGEDFOOTER")

                presSlide.Tags.Delete("ENLARGED_FOOTNOTE")
                ' The box is sent to the back on restore, reversing the bring-to-front used while
                ' it was enlarged.
                shape.ZOrder(NetOffice.OfficeApi.Enums.MsoZOrderCmd.msoSendToBack)

            End If
            ps = Nothing
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub


    ''' <summary>
    ''' With isPressed True, enlarges the footnote on each selected slide, or restores it on a slide
    ''' already marked as enlarged. With False, restores the first tagged enlarged shape on each
    ''' selected slide. The first selected slide's footnote is selected again afterwards.
    ''' </summary>
    Friend Sub SetFootNoteViewer(isPressed As Boolean)

        Dim actionOccured As Boolean = False
        Try

            Dim i, j, slideIndex, slideHeight, slideFootNoteIndex As Integer
            Dim footnoteShape, selectShape As NetOffice.PowerPointApi.Shape
            Dim selectedSlide As NetOffice.PowerPointApi.Slide
            Dim hasFootnoteShape As Boolean = False

            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Try
                If app.ActiveWindow.Selection.SlideRange.Count = 0 Then
                    CommonBL.MyMsgBox("Please first select a slide to enlarge the footnote", vbInformation, "", False, False)
                    Exit Sub
                End If
            Catch ex As Exception
                CommonBL.MyMsgBox("Please first select a slide to enlarge the footnote", vbInformation, "", False, False)

                Exit Sub
            End Try

            With app.ActiveWindow.Selection
                ' Remembered so that only the first selected slide's footnote ends up in
                ' selectShape.
                slideFootNoteIndex = .SlideRange(1).SlideIndex
                selectShape = Nothing
                For j = 1 To .SlideRange.Count
                    slideHeight = 0
                    slideIndex = .SlideRange(j).SlideIndex

                    footnoteShape = Nothing

                    If Not isPressed Then
                        For i = 1 To app.ActivePresentation.Slides(slideIndex).Shapes.Count

                            ' The tag count is checked before reading ENLARGEDFOOTER.
                            If app.ActivePresentation.Slides(slideIndex).Shapes(i).Tags.Count > 0 Then

                                If app.ActivePresentation.Slides(slideIndex).Shapes(i).Tags("ENLARGEDFOOTER") = "YES" Then
                                    SetEnlargedFootNote(app.ActivePresentation.Slides(slideIndex).Shapes(i), isPressed, app.ActivePresentation.Slides(slideIndex))
                                    actionOccured = False
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        footnoteShape = Nothing
                        selectedSlide = app.ActivePresentation.Slides(slideIndex)
                        ' A slide already tagged as enlarged is restored rather than enlarged
                        ' again, and Continue For skips the footnote search for it.
                        If selectedSlide.Tags.Count > 0 AndAlso selectedSlide.Tags("ENLARGED_FOOTNOTE") = "ON" Then

                            For i = 1 To app.ActivePresentation.Slides(slideIndex).Shapes.Count

                                If app.ActivePresentation.Slides(slideIndex).Shapes(i).Tags.Count > 0 Then

                                    If app.ActivePresentation.Slides(slideIndex).Shapes(i).Tags("ENLARGEDFOOTER") = "YES" Then
                                        SetEnlargedFootNote(app.ActivePresentation.Slides(slideIndex).Shapes(i), False, app.ActivePresentation.Slides(slideIndex))
                                        actionOccured = True
                                        Exit For
                                    End If
                                End If
                            Next

                            If selectedSlide.Tags.Count > 0 Then

                                ' Under Option Compare Text, "On" also matches the "ON" written by
                                ' SetEnlargedFootNote.
                                If selectedSlide.Tags("ENLARGED_FOOTNOTE") = "On" Then
                                    selectedSlide.Tags.Delete("ENLARGED_FOOTNOTE")
                                End If
                            End If

                            hasFootnoteShape = False
                            Continue For

                        Else

                            ' Among shapes in the footnote area, keeps the one with the lowest
                            ' bottom edge, ignoring groups. With candidates whose bottoms are 520
                            ' and 530, the 530 one wins because slideHeight starts at 0 for each
                            ' slide.
                            For i = 1 To app.ActivePresentation.Slides(slideIndex).Shapes.Count
                                If IsInFootNoteArea(app.ActivePresentation.Slides(slideIndex).Shapes(i)) Then
                                    If app.ActivePresentation.Slides(slideIndex).Shapes(i).Top + app.ActivePresentation.Slides(slideIndex).Shapes(i).Height > slideHeight AndAlso app.ActivePresentation.Slides(slideIndex).Shapes(i).Type <> NetOffice.OfficeApi.Enums.MsoShapeType.msoGroup Then
                                        footnoteShape = app.ActivePresentation.Slides(slideIndex).Shapes(i)
                                        selectedSlide = app.ActivePresentation.Slides(slideIndex)
                                        slideHeight = footnoteShape.Top + footnoteShape.Height
                                        If slideFootNoteIndex = slideIndex Then
                                            selectShape = footnoteShape
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        If Not IsNothing(footnoteShape) Then
                            hasFootnoteShape = False
                            ' When enlarging, a shape already tagged as enlarged is left alone.
                            If Not ((footnoteShape.Tags.Count > 0 AndAlso footnoteShape.Tags.Item("ENLARGEDFOOTER") = "YES") And isPressed) Then
                                SetEnlargedFootNote(footnoteShape, isPressed, selectedSlide)
                                actionOccured = True
                            End If
                        Else

                            ' True here means no candidate was found. The flag is set again for
                            ' each slide, so the message below depends on the last slide
                            ' processed.
                            hasFootnoteShape = True

                        End If
                    End If
                Next

                ' The footnote is selected again only in normal view and only for shape, text or
                ' empty selections.
                Select Case app.ActiveWindow.Selection.Type
                    Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionNone, PpSelectionType.ppSelectionText
                        If app.ActiveWindow.ViewType = PpViewType.ppViewNormal Then
                            If Not IsNothing(selectShape) Then
                                selectShape.Select()
                            End If
                        End If
                End Select

                If isPressed Then
                    If hasFootnoteShape Then
                        CommonBL.MyMsgBox("No footer shape found in the expected area of selected slide(s). " + vbCrLf + vbCrLf + "Footer shape is expected in the bottom left of the slide and " + vbCrLf + "cannot be grouped with other shapes.", vbOKOnly, "No footer shape found", False, False)

                        ' Invalidating the button makes the ribbon re-query its state after
                        ' nothing could be enlarged.
                        InvalidateControlWrapper("SetFootnotesButton")

                    End If
                End If


            End With
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' The log entry is written in Finally, so it is also recorded when an error was caught
            ' after a shape had been changed.
            If actionOccured Then
                If isPressed Then
                    CommonBL.SaveLog("Footnote Viewer On", LogType.Action, "", False)
                End If
            End If

        End Try
    End Sub

End Class
