Option Compare Text

Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.AddinCore

Namespace Features
	Partial Public Class StickyNote

		''' <summary>
		''' Goes to the next (forward) or previous sticky note of the presentation, starting after the
		''' selected note or slide and wrapping round at the ends. With deleteNotes every sticky note
		''' (and its callout line) of the presentation is deleted instead.
		''' </summary>
		Protected Friend Shared Sub Find(ByVal deleteNotes As Boolean, ByVal forward As Boolean)
			Try
				If Not CheckWindowIsOpen(False, True, False) Then Exit Sub
				Dim pres = appl.ActivePresentation

				If deleteNotes Then
					Dim count As Integer = 0
					For s As Integer = 1 To pres.Slides.Count
						For i As Integer = pres.Slides(s).Shapes.Count To 1 Step -1
							If IsShapeAComment(pres.Slides(s).Shapes(i), True) Then
								pres.Slides(s).Shapes(i).Delete()
								count += 1
							End If
						Next
					Next
					SaveLog("Delete Sticky Notes", LogType.Action, CStr(count), False)
					Exit Sub
				End If

				' Every note of the presentation in slide and z-order, as (slide index, shape index).
				Dim notes As New List(Of Integer())
				For s As Integer = 1 To pres.Slides.Count
					For i As Integer = 1 To pres.Slides(s).Shapes.Count
						If IsShapeAComment(pres.Slides(s).Shapes(i)) Then notes.Add({s, i})
					Next
				Next
				If notes.Count = 0 Then
					MyMsgBox("There are no sticky notes in this presentation.", MsgBoxStyle.Information, "Find Sticky Notes", False, False)
					Exit Sub
				End If

				' The position to start from: the selected note, else the selected slide.
				Dim sel = appl.ActiveWindow.Selection
				Dim curSlide As Integer = 0
				Dim curShape As Integer = If(forward, 0, Integer.MaxValue)
				Try
					If sel.SlideRange.Count > 0 Then curSlide = sel.SlideRange(1).SlideIndex
					If sel.Type = PpSelectionType.ppSelectionShapes OrElse sel.Type = PpSelectionType.ppSelectionText Then
						curShape = sel.ShapeRange(1).ZOrderPosition
					End If
				Catch ex As Exception
				End Try

				Dim found As Integer() = Nothing
				If forward Then
					found = notes.FirstOrDefault(Function(n) n(0) > curSlide OrElse (n(0) = curSlide AndAlso n(1) > curShape))
				Else
					found = notes.LastOrDefault(Function(n) n(0) < curSlide OrElse (n(0) = curSlide AndAlso n(1) < curShape))
				End If
				If found Is Nothing Then
					' Past the last (or before the first) note: start again at the other end.
					found = If(forward, notes.First, notes.Last)
					If My.Settings.FindStickiesPopupMsgShow Then
						MyMsgBox(If(forward, "The end of the presentation was reached. Continuing from the first sticky note.",
									"The start of the presentation was reached. Continuing from the last sticky note."),
								 MsgBoxStyle.Information, "Find Sticky Notes", True, My.Settings.FindStickiesPopupMsgShow)
					End If
				End If

				appl.ActiveWindow.View.GotoSlide(found(0))
				pres.Slides(found(0)).Shapes(found(1)).Select()
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, ex.ToString, False)
			End Try
		End Sub

	End Class
End Namespace
