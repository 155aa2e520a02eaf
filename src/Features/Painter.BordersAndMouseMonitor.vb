' Copies line formatting onto PowerPoint table cell borders, either from a shape's outline or from
' another cell's borders, and polls the mouse to spot press-and-release cycles of the primary
' button. PaintBorders builds a list of source-to-destination edge pairs and hands each pair to
' PaintBorder. PaintLineToBorder applies one shape line to several edges of a cell. Each painter
' times its steps into PerfMonitor and logs each failing attribute on its own, so one bad property
' does not stop the rest. MouseMonitor must be started with Start before its timer ticks drive the
' state machine that raises MouseReleased. Finish stops that timer again.
Option Compare Text

Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.Features.PaintFormat
Imports QuaveVan.Tools
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports PowerPoint = NetOffice.PowerPointApi
Imports Tools = QuaveVan.Tools
Imports System.Windows.Input
Imports System.Windows.Interop
Imports Microsoft.Win32.SafeHandles
Imports System.Windows.Forms
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi

Namespace Features

    Partial Public Class Painter
        ''' <summary>
        ''' PaintBorder does not copy a source weight equal to this value. It has no initializer
        ''' here, and a Shared ReadOnly field can only be set in its declaration or in a shared
        ''' constructor.
        ''' </summary>
        Private Shared ReadOnly MissingBorderWeight As Long

        ''' <summary>
        ''' Copies one shape's outline onto several edges of a destination cell. Bottom and right
        ''' are always painted. Left and top are painted only when the cell position flags them, so
        ''' a cell without those flags keeps its left and top edges.
        ''' </summary>
        Private Shared Sub PaintLineToBorder(ByRef sourceShp As PowerPoint.Shape, ByRef destinationTableCell As TableExtensions.CellPosition)
            Dim timerTotal = Stopwatch.StartNew
            Try
                ' Nothing is painted unless the Line paste flag is set. The total time is still
                ' recorded below.
                If AttributesToApply.HasFlag(PasteItem.Line) Then
                    ' Each inner pair calls Collection.Add(item, key) with a Nothing key, so these
                    ' two items are unkeyed, like the single-argument Adds below. For Each yields
                    ' them in insertion order.
                    Dim lstBorderTypes As New Microsoft.VisualBasic.Collection From {
                        {PpBorderType.ppBorderBottom, Nothing},
                        {PpBorderType.ppBorderRight, Nothing}
                    }
                    If destinationTableCell.Left Then lstBorderTypes.Add(PpBorderType.ppBorderLeft)
                    If destinationTableCell.Top Then lstBorderTypes.Add(PpBorderType.ppBorderTop)
                    For Each borderType As PpBorderType In lstBorderTypes
                        Dim sw = Stopwatch.StartNew()
                        ' The value is compared before it is set, so an edge that already matches
                        ' is not written again.
                        If destinationTableCell.Cell.Borders(borderType).Visible <> sourceShp.Line.Visible Then
                            destinationTableCell.Cell.Borders(borderType).Visible = sourceShp.Line.Visible
                        End If
                        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - Visible", sw.ElapsedMilliseconds)
                        ' An invisible source line only hides the borders and leaves their other
                        ' attributes as they were.
                        If sourceShp.Line.Visible Then
                            Dim sw1 = Stopwatch.StartNew()
                            ' Each attribute gets its own Try, so a failure is logged under its
                            ' attribute name and the next attribute is still applied.
                            Try
                                If destinationTableCell.Cell.Borders(borderType).Transparency <> sourceShp.Line.Transparency Then
                                    destinationTableCell.Cell.Borders(borderType).Transparency = sourceShp.Line.Transparency
                                End If
                            Catch ex As Exception
                                CaptureException(MethodBase.GetCurrentMethod.Name & " Transparency", ex)
                            End Try
                            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - Transparency", sw1.ElapsedMilliseconds)

                            Dim sw2 = Stopwatch.StartNew()
                            PaintColorFormat(sourceShp.Line.ForeColor, destinationTableCell.Cell.Borders(borderType).ForeColor)
                            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - ForeColor", sw2.ElapsedMilliseconds)

                            Dim sw3 = Stopwatch.StartNew()
                            PaintColorFormat(sourceShp.Line.BackColor, destinationTableCell.Cell.Borders(borderType).BackColor, True)
                            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - BackColor", sw3.ElapsedMilliseconds)
                            Try
                                ' The Mixed values mean the source reports no single value, so
                                ' those attributes are left alone rather than written.
                                If sourceShp.Line.Pattern <> MsoPatternType.msoPatternMixed AndAlso destinationTableCell.Cell.Borders(borderType).Pattern <> sourceShp.Line.Pattern Then
                                    destinationTableCell.Cell.Borders(borderType).Pattern = sourceShp.Line.Pattern
                                End If
                            Catch ex As Exception
                                CaptureException(MethodBase.GetCurrentMethod.Name & " Pattern", ex)
                            End Try
                            Try
                                If sourceShp.Line.Style <> MsoLineStyle.msoLineStyleMixed AndAlso destinationTableCell.Cell.Borders(borderType).Style <> sourceShp.Line.Style Then
                                    destinationTableCell.Cell.Borders(borderType).Style = sourceShp.Line.Style
                                End If
                            Catch ex As Exception
                                CaptureException(MethodBase.GetCurrentMethod.Name & " Style", ex)
                            End Try
                            Try
                                If sourceShp.Line.DashStyle <> MsoLineDashStyle.msoLineDashStyleMixed AndAlso destinationTableCell.Cell.Borders(borderType).DashStyle <> sourceShp.Line.DashStyle Then
                                    destinationTableCell.Cell.Borders(borderType).DashStyle = sourceShp.Line.DashStyle
                                End If
                            Catch ex As Exception
                                CaptureException(MethodBase.GetCurrentMethod.Name & " DashStyle", ex)
                            End Try
                            Try
                                ' Unlike pattern, style and dash style, the weight has no
                                ' mixed-value guard.
                                If destinationTableCell.Cell.Borders(borderType).Weight <> sourceShp.Line.Weight Then
                                    destinationTableCell.Cell.Borders(borderType).Weight = sourceShp.Line.Weight
                                End If
                            Catch ex As Exception
                                CaptureException(MethodBase.GetCurrentMethod.Name & " Weight", ex)
                            End Try
                        End If
                    Next
                End If
            Catch ex As Exception
                ' A failure outside the per-attribute blocks stops the remaining edges. It is
                ' logged under the method name alone.
                CaptureException(MethodBase.GetCurrentMethod.Name, ex)
            End Try
            ' This sits after the Try, so the total time is recorded whether or not an exception
            ' was caught.
            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, timerTotal.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Item1 of borderMap names the source cell's edge and Item2 names the destination edge.
        ''' For example, (ppBorderLeft, ppBorderRight) copies the source's left border onto the
        ''' destination's right border.
        ''' </summary>
        Private Shared Sub PaintBorder(ByRef sourceTableCell As Cell, ByRef destinationTableCell As TableExtensions.CellPosition, borderMap As Tuple(Of PpBorderType, PpBorderType))
            Dim timerTotal = Stopwatch.StartNew
            Try
                If AttributesToApply.HasFlag(PasteItem.Line) Then
                    ' A visibility mismatch is resolved by setting Transparency to 0 (visible
                    ' source) or 1 (hidden source) instead of writing Visible.
                    If destinationTableCell.Cell.Borders(borderMap.Item2).Visible <> sourceTableCell.Borders(borderMap.Item1).Visible Then
                        If sourceTableCell.Borders(borderMap.Item1).Visible Then
                            destinationTableCell.Cell.Borders(borderMap.Item2).Transparency = 0
                        Else
                            destinationTableCell.Cell.Borders(borderMap.Item2).Transparency = 1
                        End If
                    End If
                    ' This reads the method-wide stopwatch, so the "Visible" time counts from the
                    ' method's start.
                    PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - Visible", timerTotal.ElapsedMilliseconds)
                    ' Attributes are copied only from a visible source edge that is not fully
                    ' transparent. A source with Transparency 1 leaves the destination's color,
                    ' pattern, style and weight unchanged.
                    If sourceTableCell.Borders(borderMap.Item1).Visible AndAlso sourceTableCell.Borders(borderMap.Item1).Transparency <> 1 Then
                        Dim sw1 = Stopwatch.StartNew()
                        Try
                            If destinationTableCell.Cell.Borders(borderMap.Item2).Transparency <> sourceTableCell.Borders(borderMap.Item1).Transparency Then
                                destinationTableCell.Cell.Borders(borderMap.Item2).Transparency = sourceTableCell.Borders(borderMap.Item1).Transparency
                            End If
                        Catch ex As Exception
                            CaptureException(MethodBase.GetCurrentMethod.Name & " Transparency", ex)
                        End Try
                        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - Transparency", sw1.ElapsedMilliseconds)

                        Dim sw2 = Stopwatch.StartNew()
                        PaintColorFormat(sourceTableCell.Borders(borderMap.Item1).ForeColor, destinationTableCell.Cell.Borders(borderMap.Item2).ForeColor)
                        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - ForeColor", sw2.ElapsedMilliseconds)

                        Dim sw3 = Stopwatch.StartNew()
                        PaintColorFormat(sourceTableCell.Borders(borderMap.Item1).BackColor, destinationTableCell.Cell.Borders(borderMap.Item2).BackColor, True)
                        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & " - BackColor", sw3.ElapsedMilliseconds)
                        Try
                            If sourceTableCell.Borders(borderMap.Item1).Pattern <> MsoPatternType.msoPatternMixed AndAlso destinationTableCell.Cell.Borders(borderMap.Item2).Pattern <> sourceTableCell.Borders(borderMap.Item1).Pattern Then
                                destinationTableCell.Cell.Borders(borderMap.Item2).Pattern = sourceTableCell.Borders(borderMap.Item1).Pattern
                            End If
                        Catch ex As Exception
                            CaptureException(MethodBase.GetCurrentMethod.Name & " Pattern", ex)
                        End Try
                        Try
                            If sourceTableCell.Borders(borderMap.Item1).Style <> MsoLineStyle.msoLineStyleMixed AndAlso destinationTableCell.Cell.Borders(borderMap.Item2).Style <> sourceTableCell.Borders(borderMap.Item1).Style Then
                                destinationTableCell.Cell.Borders(borderMap.Item2).Style = sourceTableCell.Borders(borderMap.Item1).Style
                            End If
                        Catch ex As Exception
                            CaptureException(MethodBase.GetCurrentMethod.Name & " Style", ex)
                        End Try
                        Try
                            If sourceTableCell.Borders(borderMap.Item1).DashStyle <> MsoLineDashStyle.msoLineDashStyleMixed AndAlso destinationTableCell.Cell.Borders(borderMap.Item2).DashStyle <> sourceTableCell.Borders(borderMap.Item1).DashStyle Then
                                destinationTableCell.Cell.Borders(borderMap.Item2).DashStyle = sourceTableCell.Borders(borderMap.Item1).DashStyle
                            End If
                        Catch ex As Exception
                            CaptureException(MethodBase.GetCurrentMethod.Name & " DashStyle", ex)
                        End Try
                        Try
                            ' The weight is written only when it differs from the destination's
                            ' and is not equal to MissingBorderWeight.
                            If destinationTableCell.Cell.Borders(borderMap.Item2).Weight <> sourceTableCell.Borders(borderMap.Item1).Weight AndAlso MissingBorderWeight <> sourceTableCell.Borders(borderMap.Item1).Weight Then
                                destinationTableCell.Cell.Borders(borderMap.Item2).Weight = sourceTableCell.Borders(borderMap.Item1).Weight
                            End If
                        Catch ex As Exception
                            CaptureException(MethodBase.GetCurrentMethod.Name & " Weight", ex)
                        End Try
                    End If
                End If
            Catch ex As Exception
                CaptureException(MethodBase.GetCurrentMethod.Name, ex)
            End Try
            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, timerTotal.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Paints every pair in borderMapping onto the destination cell through PaintBorder. With
        ''' no mapping, each edge is copied to the same edge.
        ''' </summary>
        Private Shared Sub PaintBorders(ByRef sourceTableCell As Cell, ByRef destinationTableCell As TableExtensions.CellPosition, Optional ByVal borderMapping As List(Of Tuple(Of PpBorderType, PpBorderType)) = Nothing)
            Dim timerTotal = Stopwatch.StartNew
            Try
                If AttributesToApply.HasFlag(PasteItem.Line) Then
                    ' A Nothing or empty list gets the default same-edge mapping. A caller's empty
                    ' list is filled in place, so the caller sees these entries afterward.
                    If borderMapping Is Nothing Then borderMapping = New List(Of Tuple(Of PpBorderType, PpBorderType))
                    If borderMapping.Count = 0 Then
                        borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderBottom, PpBorderType.ppBorderBottom))
                        borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderRight, PpBorderType.ppBorderRight))
                        borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderDiagonalUp, PpBorderType.ppBorderDiagonalUp))
                        borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderDiagonalDown, PpBorderType.ppBorderDiagonalDown))
                        ' Left is included only for cells flagged Left. Top is included when the
                        ' cell is flagged either Top or Bottom.
                        If destinationTableCell.Left Then borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderLeft, PpBorderType.ppBorderLeft))
                        If destinationTableCell.Top OrElse destinationTableCell.Bottom Then borderMapping.Add(Tuple.Create(Of PpBorderType, PpBorderType)(PpBorderType.ppBorderTop, PpBorderType.ppBorderTop))
                    End If

                    ' Pairs are painted in list order. PaintBorder catches its own failures, so
                    ' one failing edge does not stop the others.
                    For Each b In borderMapping
                        PaintBorder(sourceTableCell, destinationTableCell, b)
                    Next
                End If
            Catch ex As Exception
                CaptureException(MethodBase.GetCurrentMethod.Name, ex)
            End Try
            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, timerTotal.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Polls the primary mouse button on a Windows Forms timer while the sticky painter is on.
        ''' It raises MouseReleased once for each press-and-release, and it tracks how the slide
        ''' selection moves away from the selection taken at Start.
        ''' </summary>
        <ComVisible(False)>
        Public Class MouseMonitor
            Implements IDisposable
            ''' <summary>
            ''' This is a Windows Forms timer, so Tick runs on the thread that owns the message
            ''' loop. It is replaced on each Start.
            ''' </summary>
            Private WithEvents MouseUpCheck As Timer
            Public MouseDown As Boolean = False
            Public MouseDownElapsed As Long = 0
            Private ReadOnly pressed = &H8000
            Private primaryMouseButton As Integer ' 1 for right handed, 2 for left handed
            ''' <summary>
            ''' This is the baseline for HasSelectionChanged. It is re-taken whenever the active
            ''' presentation changes, so switching windows is not reported as a selection change.
            ''' </summary>
            Private selectionOnNewActiveWindow As SelectionExtensions.CurrentSelection
            ''' <summary>
            ''' The selection captured at Start. It is the comparison point until SelectionLast is
            ''' set.
            ''' </summary>
            Protected Friend SelectionAtStart As SelectionExtensions.CurrentSelection
            ''' <summary>
            ''' The selection after the most recent detected change. It takes precedence over
            ''' SelectionAtStart in comparisons.
            ''' </summary>
            Protected Friend SelectionLast As SelectionExtensions.CurrentSelection
            Protected Friend CurrentPresentation As PowerPoint.Presentation
            Protected Friend MouseDownCommand As String
            Public Event MouseReleased As EventHandler

            <ComVisible(False)>
            Public Enum EventState
                NotStarted
                Waiting
                MouseDown
                MouseUp
                Running
                Finished
            End Enum

            ''' <summary>
            ''' The tick drives Waiting, MouseDown, Running and MouseUp. Start sets Waiting and
            ''' Finish returns to NotStarted. No tick changes NotStarted or Finished.
            ''' </summary>
            Private state As EventState = EventState.NotStarted

            Private currCursor As Object ' a System.Windows.Input.Cursor, held as Object so the class loads without WPF
            Private curHandle As SafeFileHandle

            ''' <summary>
            ''' True from the tick that sees the button pressed until the release handlers have
            ''' finished running.
            ''' </summary>
            Protected Friend ReadOnly Property Started As Boolean
                Get
                    Return {EventState.MouseDown, EventState.Running}.Contains(state)
                End Get
            End Property

            ''' <summary>
            ''' Reads the current state of the primary button rather than waiting for an event.
            ''' Polling it from the tick is what detects presses and releases.
            ''' </summary>
            Public Function IsMouseDown() As Boolean
                Try
                    ' The key state is masked with pressed and compared to it, so the result is
                    ' True only when every bit of that mask is set.
                    Return ((Addin.GetAsyncKeyState(primaryMouseButton) And pressed) = pressed)
                Catch ex As TypeLoadException
                    ' No user32 (Dll/EntryPointNotFound: the stand-in host on Mono): no button is held.
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Begins a new press-and-release cycle for the given command and starts polling at the
            ''' given interval in milliseconds.
            ''' </summary>
            Public Sub Start(ByVal command As String, Optional ByVal interval As Double = 10)
                ' Detects when the mouse button has been released
                MouseDownCommand = command
                ' Disposing the old timer before replacing it stops a previous Start from leaving
                ' a second timer ticking.
                MouseUpCheck?.Dispose()
                MouseUpCheck = New Timer
                ' With swapped buttons the primary button is the physical right button, so key
                ' code 2 is polled instead of 1.
                primaryMouseButton = If(Addin.GetSystemMetrics(Addin.SM_SWAPBUTTON) <> 0, 2, 1)
                ' The presentation, the start selection and the window baseline are all captured
                ' before state becomes Waiting, so the first tick compares against this moment.
                CurrentPresentation = AddinCore.Appl.ActivePresentation
                SaveFirstSelection()
                selectionOnNewActiveWindow = AddinCore.CurrentSelection.GetCurrentSelection
                state = EventState.Waiting

                ' CInt rounds half to even, so 10.5 gives 10 ms and 11.5 gives 12 ms.
                MouseUpCheck.Interval = CInt(interval)
                MouseUpCheck.Start()

            End Sub

            Private Sub SaveFirstSelection()
                ' used only to save first slide details for comparison in SelectionChanged during mouse down
                SelectionAtStart = AddinCore.CurrentSelection.GetCurrentSelection
            End Sub

            ''' <summary>
            ''' Each read may update its baselines. Call it once per check rather than reading it
            ''' twice.
            ''' </summary>
            Protected Friend ReadOnly Property HasSelectionChanged As Boolean
                Get
                    ' When no baseline exists or another presentation has become active, the
                    ' baseline is re-taken and False is returned. The first read in a new window
                    ' never reports a change.
                    If selectionOnNewActiveWindow Is Nothing OrElse AddinCore.Appl.ActivePresentation <> selectionOnNewActiveWindow.Presentation Then
                        selectionOnNewActiveWindow = AddinCore.CurrentSelection.GetCurrentSelection
                        Return False ' do not check for selection changes across windows
                    Else
                        ' Compares against the latest known change, or the start selection if
                        ' none. On a change SelectionLast moves forward. Example: start with shape
                        ' A and select B, and one read returns True. The next read with B still
                        ' selected returns False.
                        Dim result = SelectionChanged(If(SelectionLast, SelectionAtStart))
                        If result Then SelectionLast = AddinCore.CurrentSelection.GetCurrentSelection
                        Return result
                    End If
                End Get
            End Property

            ''' <summary>
            ''' Returns True at the first difference found: presentation, slide ID, shape or cell
            ''' counts, then shape IDs and cell positions index by index.
            ''' </summary>
            Private Function SelectionChanged(previousSelection As SelectionExtensions.CurrentSelection) As Boolean
                ' Compares most recent slide selection with what was saved (selection at the start of an action). Important for Painter/Mover
                ' A possible alternative to using these shape and cell comparision methods is to just use the shape name
                ' and it is possible that Application.CommandBars.GetPressedCount("Selection") can be used to identify when the
                ' selection changes - a negative return value might signify that the selection has reverted to a single shape selection
                ' but notice that a positive value does not mean that the selection has changed

                If AddinCore.Appl.Active <> MsoTriState.msoFalse OrElse Debugger.IsAttached Then
                    Dim currSelection = AddinCore.CurrentSelection.GetCurrentSelection
                    If previousSelection.Presentation <> currSelection.Presentation Then Return True
                    If previousSelection.Slide.SlideID <> currSelection.Slide.SlideID Then Return True
                    If previousSelection.ShapeCount <> currSelection.ShapeCount OrElse previousSelection.CellCount <> currSelection.CellCount Then Return True
                    If previousSelection.ShapeCount > 0 Then
                        ' Shapes are compared by position in the list, so the same shapes selected
                        ' in a different order count as a change.
                        For x As Integer = 0 To previousSelection.Shapes.Count - 1
                            If previousSelection.Shapes(x).Id <> currSelection.Shapes(x).Id Then Return True
                        Next
                        ' Cell row and column are checked only when at least one shape is selected
                        ' and both selections contain cells.
                        If previousSelection.CellCount > 0 AndAlso currSelection.CellCount > 0 Then
                            For x As Integer = 0 To previousSelection.Cells.Count - 1
                                If previousSelection.Cells(x).Row <> currSelection.Cells(x).Row Then Return True
                                If previousSelection.Cells(x).Col <> currSelection.Cells(x).Col Then Return True
                            Next
                        End If
                    End If
                End If

                Return False
            End Function

            ''' <summary>
            ''' Stops polling and clears the press state and both saved selections. The timer is
            ''' kept, so Start can begin a new cycle.
            ''' </summary>
            Sub Finish()
                state = EventState.NotStarted
                MouseUpCheck.Enabled = False
                MouseUpCheck.Stop()
                MouseDown = False
                SelectionAtStart = Nothing
                SelectionLast = Nothing
            End Sub

            ''' <summary>
            ''' Releases the timer. After this, Start must not reuse the instance without creating a
            ''' new timer, which Start itself does.
            ''' </summary>
            Sub Dispose() Implements IDisposable.Dispose
                CType(MouseUpCheck, IDisposable).Dispose()
            End Sub


            ''' <summary>
            ''' Each tick first stops when the sticky painter is off. It then updates the paused
            ''' cursor, restores the default cursor, and advances the state machine by at most one
            ''' step.
            ''' </summary>
            Private Sub MouseUpCheck_Tick(sender As Object, e As EventArgs) Handles MouseUpCheck.Tick ' CheckForMouseUp
                ' BUG: if you use CTRL + C/V on slides, the mouse remains in a down state during the action
                Dim windowRect As Utility.RECT
                ' The timer stops without touching state, so state keeps its last value.
                If Not StickyPainter Then
                    MouseUpCheck.Stop()
                    Exit Sub
                End If

                Dim activeWindowHwnd As Long = CommonBL.GetActiveWindowHwnd()
                Dim cursorOutsideWindow As Boolean = False
                If Utility.GetWindowRect(CType(activeWindowHwnd, IntPtr), windowRect) Then
                    Dim cursorPosition = System.Windows.Forms.Cursor.Position
                    ' The window's edges count as inside. A cursor X equal to windowRect.Right is
                    ' not outside.
                    cursorOutsideWindow = cursorPosition.X < windowRect.Left OrElse cursorPosition.X > windowRect.Right OrElse cursorPosition.Y < windowRect.Top OrElse cursorPosition.Y > windowRect.Bottom
                End If

                ' A tick that switches Pause on or off does nothing else, so resuming after
                ' re-entering the window costs one interval before presses are seen.
                If CursorHelper.Pause AndAlso AddinCore.Appl.Active AndAlso Not cursorOutsideWindow Then
                    CursorHelper.Pause = False
                    Exit Sub
                ElseIf Not CursorHelper.Pause AndAlso (Not AddinCore.Appl.Active OrElse cursorOutsideWindow) Then
                    CursorHelper.Pause = True
                    Exit Sub
                End If

                If AddinCore.Appl.Active = MsoTriState.msoTrue Then
                    ' A non-default cursor is replaced with the default arrow on every tick where
                    ' it appears while the painter is sticky.
                    If StickyPainter AndAlso CursorHelper.GetCurrentCursor.hCursor <> System.Windows.Forms.Cursors.Default.Handle Then
                        curHandle?.Close()
                        ' The handle is wrapped with ownsHandle False, so closing the previous
                        ' wrapper does not destroy the shared system cursor.
                        curHandle = New SafeFileHandle(System.Windows.Forms.Cursors.Default.Handle, False)
                        OverrideCursor()
                    End If

                    Select Case state
                        Case EventState.Waiting ' StickyPainter and waiting for mouse down
                            ' A press is recorded only when it is seen on a tick. A press and
                            ' release that both fall between two ticks are missed.
                            If IsMouseDown() AndAlso StickyPainter Then
                                state = EventState.MouseDown
                                Exit Sub
                            End If
                        Case EventState.Finished
                            Exit Sub
                        Case EventState.MouseDown
                            If IsMouseDown() Then Exit Sub 'Mouse is still down
                            ' RaiseEvent runs the handlers synchronously, so state reads Running,
                            ' and Started is True, only while MouseReleased handlers execute.
                            state = EventState.Running
                            RaiseEvent MouseReleased(Me, New EventArgs)
                            state = EventState.MouseUp
                            Exit Sub
                        Case EventState.MouseUp
                            ' If nothing was applied, or the sticky multi-painter is active, the
                            ' next press starts another cycle. Otherwise the monitor finishes
                            ' after this one release.
                            If ActionsApplied = 0 OrElse (StickyPainter AndAlso MultiPainter) Then
                                ' need to allow multi line or multi cell when StickyPainter = True to prevent Mouse Up sub triggering after the first shape or cell
                                state = EventState.Waiting
                                Exit Sub
                            End If
                            Finish()
                    End Select


                End If
            End Sub

            ''' <summary>The WPF cursor override in a method of its own, so the tick runs without WPF.</summary>
            Private Sub OverrideCursor()
                ' curHandle must already hold the handle, as the tick sets it just before this
                ' call. The created cursor is kept in currCursor and then applied to the WPF
                ' mouse.
                currCursor = CursorInteropHelper.Create(curHandle)
                Mouse.OverrideCursor = currCursor
            End Sub
        End Class

        ''' <summary>
        ''' Holds data only: a source and destination autoshape type, a list of integers, an action,
        ''' and a Reversible flag. Instances are kept in Mapping.List.
        ''' </summary>
        <ComVisible(False)>
        Public Class AdjustmentMapping
            Public SourceAutoShapeType As MsoAutoShapeType
            Public DestinationAutoShapeType As MsoAutoShapeType
            Public Map As List(Of Integer)
            Public Action As Mapping.CustomAction
            Public Reversible As Boolean
        End Class

        <ComVisible(False)>
        Partial Public Class Mapping
            ''' <summary>
            ''' Field initializers run before the constructor body, so List and SimilarGroup already
            ''' exist as empty lists when SetupConfig runs during construction.
            ''' </summary>
            Public Property List As New List(Of AdjustmentMapping)

            Property SimilarGroup As New List(Of GroupMapping)

            ''' <summary>
            ''' Construction and Reset run the same SetupConfig, so a new instance starts from the
            ''' same setup that Reset reapplies.
            ''' </summary>
            Public Sub New()
                Reset()
            End Sub

            Public Sub Reset()
                SetupConfig()
            End Sub
        End Class

    End Class
End Namespace
