' Adds a colored note shape to every slide in the active selection, prefilled with optional
' initials and a formatted timestamp, and stacks it below earlier notes at the left or right slide
' edge. Add reads the user settings, scales sizes to the slide width, creates each shape just
' above the slide, then asks GetTopForNewStickyNote for a free vertical slot. That search
' recognises notes only by shape Name, so the names Add assigns and the list in IsShapeAComment
' must stay in step.
Option Compare Text

Imports QuaveVan.VbLogMgr
Imports Core
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.Margins.BL.MarginsLogic
Imports QuaveVan.BL
Imports QuaveVan.CommonBL
Imports QuaveVan.AddinCore
Imports NetOffice.PowerPoint.Extensions

Namespace Features
	<Runtime.InteropServices.ComVisible(False)> _
	Public Class StickyNote
		''' <summary>
		''' A second shape name that also counts as an existing note when searching for free space.
		''' </summary>
		Friend Shared myComment As String = "_Comment"
		''' <summary>
		''' Name given to every note Add creates; GetTopForNewStickyNote finds existing notes by it.
		''' </summary>
		Friend Shared NamedComment As String = "PPT-Productivity-Comment"
		''' <summary>
		''' Name for callout connectors; they block stacking only if IsShapeAComment is called with
		''' includeConnector True.
		''' </summary>
		Friend Shared NamedConnector As String = "PPT-Productivity-Connector"

		''' <summary>
		'''     Adds a sticky note to each selected slide
		''' </summary>
		Protected Friend Shared Sub Add(ByVal shortSenderId As String)
			Try
				If Not CheckWindowIsOpen(False, True, False) Then Exit Sub
				Dim mySh As NetOffice.PowerPointApi.Shape = Nothing
				Dim stickyWidth As Single = My.Settings.stickyNoteWidth
				' Only the starting height: auto-size later grows the shape to fit its text.
				Dim stickyHeight As Double = 36.8504
				Dim stickyOffset As Single = 5
				Dim stickyFontSize As Single = My.Settings.stickyNoteFontSize
				Dim stickyLeftSpace As Single = 0
				Dim multiplier As Single = 1
				Dim stickyNoteColor As Color

				'Scale the dimensions if required
				If My.Settings.StickyNoteScaleWidth Then multiplier = appl.ActiveWindow.Presentation.PageSetup.SlideWidth / 1000
				stickyWidth *= multiplier
				stickyHeight *= multiplier
				stickyFontSize *= multiplier
				stickyOffset *= multiplier
				' A top of minus the height places the new shape just above the slide, so the
				' first candidate slot (top + height + offset) lands exactly offset points below
				' the top edge.
				stickyLeftSpace = -stickyHeight

				' Option Compare Text makes these matches case-insensitive; an unlisted id leaves
				' stickyNoteColor at the default Color value.
				Select Case shortSenderId
					Case "AddStickyNote", "AddStickyNote1a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor1
					Case "AddStickyNote2", "AddStickyNote2a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor2
					Case "AddStickyNote3", "AddStickyNote3a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor3
					Case "AddStickyNote4", "AddStickyNote4a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor4
					Case "AddStickyNote5", "AddStickyNote5a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor5
					Case "AddStickyNote6", "AddStickyNote6a" : stickyNoteColor = My.Settings.stickyNoteBackgroundColor6
				End Select

				With appl.ActiveWindow.Selection
					' When nothing or at most one slide thumbnail is selected, the nearest slide
					' is selected and the slide pane activated, so SlideRange has a slide to work
					' on.
					If {PpSelectionType.ppSelectionSlides, PpSelectionType.ppSelectionNone}.Contains(appl.ActiveWindow.Selection.Type) Then
						If appl.ActiveWindow.Selection.SlideRange.Count <= 1 Then
							.SelectNearestSlide(True)
							ActivatePane(appl, PpViewType.ppViewSlide)
						End If
					End If

					For i As Integer = 1 To .SlideRange.Count
						'Add the sticky note.
						Dim intLeft As Integer = 0

						If My.Settings.StickyNotePositionLeft Then
							intLeft = stickyOffset
						Else
							' intLeft is an Integer, so the position is rounded to whole points; a
							' 960 pt slide with a 150 pt note and 5 pt offset gives 805.
							intLeft = appl.ActiveWindow.Presentation.PageSetup.SlideWidth - stickyWidth - stickyOffset
						End If
						mySh = .SlideRange(i).Shapes.AddShape(My.Settings.stickyNoteShapeType, intLeft, stickyLeftSpace, stickyWidth, stickyHeight)
						' The slot is chosen before Name is set, so the new shape is not yet
						' counted as a note and cannot collide with itself.
						mySh.Top = GetTopForNewStickyNote(mySh, mySh.Top, mySh.Left, mySh.Height, mySh.Width, stickyOffset, .SlideRange(i))

						'Format the sticky note.
						With mySh
							' Clears effects a default shape style may carry; properties the shape
							' type rejects are skipped silently.
							Try
								mySh.Glow.Radius = 0
								mySh.Rotation = 0
								mySh.LockAspectRatio = MsoTriState.msoFalse
								mySh.SoftEdge.Type = MsoSoftEdgeType.msoSoftEdgeTypeNone
								mySh.ThreeD.Visible = MsoTriState.msoFalse
								mySh.Reflection.Type = MsoReflectionType.msoReflectionTypeNone
							Catch ex As Exception

							End Try

							' With no note text the content ends with ":" and a line break,
							' leaving an empty second paragraph for typing.
							.TextFrame.TextRange.Text = GetStickyNoteText(My.Settings.stickyNoteInitials, My.Settings.stickyNoteDateFormat)
							.Visible = MsoTriState.msoTrue
							.Fill.ForeColor.RGB = RGB(stickyNoteColor.R, stickyNoteColor.G, stickyNoteColor.B)
							.Fill.Transparency = 0
							.Fill.Solid()
							.Fill.Visible = MsoTriState.msoTrue
							.Name = NamedComment
							.TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorTop
							.TextFrame2.WordWrap = MsoTriState.msoTrue
							' Auto-size fits the height to the text; resetting Width afterwards
							' keeps the configured width so only the height adapts.
							.TextFrame2.AutoSize = MsoAutoSize.msoAutoSizeShapeToFitText
							.Width = stickyWidth
							.TextFrame.TextRange.Font.Size = stickyFontSize
							.TextFrame.TextRange.Paragraphs().Font.Bold = My.Settings.stickyNoteBold
							.TextFrame.TextRange.Paragraphs().ParagraphFormat.SpaceBefore = 0
							.TextFrame.TextRange.Paragraphs().ParagraphFormat.SpaceAfter = 0
							Dim myColor = QuaveVan.BL.RibbonIcon.ContrastColor(stickyNoteColor)
							.TextFrame.TextRange.Font.Color.RGB = RGB(myColor.R, myColor.G, myColor.B)
							.TextFrame.TextRange.ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignLeft
							.TextFrame.TextRange.ParagraphFormat.Bullet.Type = PpBulletType.ppBulletNone
							Try
								.TextFrame2.TextRange.Paragraphs.ParagraphFormat.LeftIndent = 0
								.TextFrame2.TextRange.Paragraphs.ParagraphFormat.FirstLineIndent = 0
							Catch ex As Exception
								SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
							End Try
							' A border width of zero hides the line below instead of drawing a
							' zero-weight border.
							.Line.Weight = My.Settings.stickyNoteLineWidth * multiplier

							If My.Settings.stickyNoteLineWidth = 0 Then
								.Line.Visible = MsoTriState.msoFalse
							Else
								.Line.Visible = MsoTriState.msoTrue
								.Line.Style = MsoLineStyle.msoLineSingle
								.Line.ForeColor.RGB = RGB(My.Settings.stickyNoteLineColor.R, My.Settings.stickyNoteLineColor.G, My.Settings.stickyNoteLineColor.B)
							End If

							If My.Settings.stickyNoteAddCallout Then
								Dim startLeft As Integer = 0
								Dim stopTop As Integer = 0
								Dim startTop As Object

								' Left-side notes get a line from the right edge at mid-height to
								' a point 100 pt further right and half a note height lower;
								' right-side notes get a line from 100 pt left of the bottom
								' corner to the left edge at mid-height.
								If My.Settings.StickyNotePositionLeft Then
									intLeft = mySh.Left + mySh.Width
									startTop = mySh.Top + mySh.Height / 2
									startLeft = intLeft + 100
									stopTop = startTop + mySh.Height / 2
								Else
									intLeft = mySh.Left - 100
									startTop = mySh.Top + mySh.Height
									startLeft = mySh.Left
									stopTop = mySh.Top + mySh.Height / 2
								End If

								Dim myConnector As NetOffice.PowerPointApi.Shape = appl.ActiveWindow.Selection.SlideRange(i).Shapes.AddConnector(MsoConnectorType.msoConnectorStraight, intLeft, startTop, startLeft, stopTop)

								If My.Settings.StickyNotePositionLeft Then
									' The glued end is the one drawn on the note's edge, so it
									' stays attached when the note moves.
									myConnector.ConnectorFormat.BeginConnect(mySh, 4)
								Else
									myConnector.ConnectorFormat.EndConnect(mySh, 2)
								End If

								' Math.Max keeps the callout at least 0.1 pt wide, so it stays
								' visible even when the note border width is 0.
								myConnector.Line.Weight = Math.Max(0.1, My.Settings.stickyNoteLineWidth * multiplier)
								myConnector.Line.Visible = MsoTriState.msoTrue
								myConnector.Line.Style = MsoLineStyle.msoLineSingle
								myConnector.Line.ForeColor.RGB = RGB(My.Settings.stickyNoteLineColor.R, My.Settings.stickyNoteLineColor.G, My.Settings.stickyNoteLineColor.B)
								myConnector.Name = NamedConnector
							End If

							' -1 is the numeric form of True and of msoTrue; any other value
							' removes the shadow.
							If My.Settings.stickyNoteShadow = -1 Then
								.Shadow.Visible = MsoTriState.msoTrue
								.Shadow.Transparency = 0
								.Shadow.OffsetX = 2 * multiplier
								.Shadow.OffsetY = 2 * multiplier
								.Shadow.ForeColor.RGB = 0
							Else
								.Shadow.Visible = MsoTriState.msoFalse
							End If
						End With

						'Set margins
						SetMarginDefault(mySh)
					Next

					' mySh is the note on the last slide processed; selecting its second paragraph
					' puts the cursor on the line after the initials and date.
					mySh.TextFrame.TextRange.Paragraphs(2).Characters().Select()
				End With

				'Record this button as last used
				My.Settings.ShapeFormatLastStickyNote = shortSenderId
				' The null-conditional call skips the refresh when coreShapeTools is Nothing.
				coreShapeTools?.StickyNoteUpdateLastUsed()

				'Notify user of upgrade and new options
				If My.Settings.stickyNoteUpgradeMsg = True Then
					If MyMsgBox(String.Format("Sticky Notes have been updated!{0}" &
										   "{1}" &
										   "New features include:{2}" &
										   " - Two additional Sticky Note buttons {3}" &
										   " - Set the note location to left or right of slide{4}" &
										   " - Change the default Sticky Note width{5}" &
										   " - Add a callout line to the note{6}" &
										   "{7}" &
										   "Do you wish to view or update the Sticky Note Settings?", vbCrLf, vbCrLf, vbCrLf, vbCrLf, vbCrLf, vbCrLf, vbCrLf, vbCrLf), vbYesNoCancel + vbInformation + vbDefaultButton3, "New features available", My.Settings.stickyNoteUpgradeMsg, My.Settings.stickyNoteUpgradeMsg) = vbYes Then
						' Only a Yes answer opens the sticky note configuration; other answers
						' just finish.
						ButtonActions("ConfigureStickyNotes", Nothing, False, False, Nothing, False)
					End If
				End If
			Catch ex As Exception
				' A failure stops work on any remaining slides; the Finally block records the
				' action either way.
				SaveLog("ERROR", LogType.LogError, ex.ToString, False)
			Finally
				SaveLog("Add Sticky Note", LogType.Action, "", False)
			End Try
		End Sub

		''' <summary>
		'''     Determines the top of the new comment sticky by finding any existing comment stickies overlap
		''' </summary>
		''' <param name="commentShape" >Actually may not be a comment... could be the callout</param>
		Protected Friend Shared Function GetTopForNewStickyNote(commentShape As NetOffice.PowerPointApi.Shape, ByVal top As Single, ByVal left As Single, ByVal height As Single, ByVal width As Single, ByVal stickyOffset As Single, ByVal slide As NetOffice.PowerPointApi.Slide) As Single
			' First candidate sits directly below the given box plus offset; a new note at top
			' -36.85 with height 36.85 and offset 5 gets 5.
			GetTopForNewStickyNote = top + height + stickyOffset

			' Any error ends the search and returns the last slot computed.
			Try
				With slide
					For i As Integer = 1 To .Shapes.Count
						Dim shp As NetOffice.PowerPointApi.Shape = .Shapes(i)
						' The tested band reaches offset above and below the candidate; an
						' existing note at top 5, height 40 meets the band 0 to 46.85, so the
						' recursion returns 5 + 40 + 5 = 50, rescanning all shapes, while this
						' loop keeps testing later shapes against the new slot.
						If IsShapeAComment(shp) Then
							'Check if they overlap
							If IsShapeOverlap(shp, GetTopForNewStickyNote - stickyOffset, left, height + (stickyOffset * 2), width) Then
								'If it overlaps, do a recursive call to get the next free slot
								GetTopForNewStickyNote = GetTopForNewStickyNote(Nothing, shp.Top, left, shp.Height, width, stickyOffset, slide)
							End If
						End If
					Next
				End With
			Catch ex As Exception

			End Try
		End Function

		''' <summary>
		''' True when the shape and the given box share area after rounding each edge to whole
		''' points; boxes that only touch along an edge do not overlap. The result is a boxed
		''' Boolean.
		''' </summary>
		Private Shared Function IsShapeOverlap(shpOnSlide As NetOffice.PowerPointApi.Shape, top As Single, left As Single, height As Single, width As Single) As Object
			'Return false since it is either on the top, left, right or bottom
			If Math.Round(shpOnSlide.Top) >= Math.Round(top + height) Then
				Return False
			ElseIf Math.Round(shpOnSlide.Top + shpOnSlide.Height) <= Math.Round(top) Then
				Return False
			ElseIf Math.Round(shpOnSlide.Left + shpOnSlide.Width) <= Math.Round(left) Then
				Return False
			ElseIf Math.Round(shpOnSlide.Left) >= Math.Round(left + width) Then
				Return False
			ElseIf Math.Round(shpOnSlide.Top + shpOnSlide.Height) > Math.Round(top) Then
				Return True
			ElseIf Math.Round(shpOnSlide.Top) >= Math.Round(top) AndAlso Math.Round(shpOnSlide.Top) < Math.Round(top + height) Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Matching is by exact Name through Enumerable.Contains, which compares strings ordinally
		''' and ignores Option Compare Text; an error reading Name counts as not a note.
		''' </summary>
		Private Shared Function IsShapeAComment(ByVal oShape As NetOffice.PowerPointApi.Shape, Optional includeConnector As Boolean = False) As Object
			Try
				If includeConnector Then Return New String() {myComment, NamedComment, NamedConnector}.Contains(oShape.Name)
				Return New String() {myComment, NamedComment}.Contains(oShape.Name)
			Catch ex As Exception
				Return False
			End Try
		End Function

		''' <summary>
		''' Initials "AB" with a date format give "AB", a space, the formatted current time, ":" and
		''' a line break before noteText; with neither set only noteText is returned, without the
		''' colon.
		''' </summary>
		Private Shared Function GetStickyNoteText(initials As String, dateFormat As String, Optional noteText As String = "") As String
			Dim txt = ""
			If initials <> "" Then txt = initials
			If dateFormat <> "" Then
				If txt <> "" Then txt &= " "
				txt &= Format(Now, dateFormat)
			End If

			If txt <> "" Then
				txt &= ":" & vbCrLf & noteText
			Else
				txt = noteText
			End If

			Return txt
		End Function
	End Class
End Namespace
