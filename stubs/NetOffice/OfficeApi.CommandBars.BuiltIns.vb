' Stand-in for the few built-in commands whose result the add-in's jobs rely on, done on the model of the active
' window as PowerPoint does them: PasteSourceFormatting (the clipboard's slides after the current slide, its shapes
' onto it, selected, their theme colours kept as they were in the deck they were copied from), PasteDestinationTheme
' (a plain paste), AlignLeft/AlignCenter/AlignRight (the selected text's paragraphs), ObjectsAlign<side>Smart (the
' selected shapes to each other, one shape to the slide), TableCellAlignTop/CenterVertically/Bottom (the selected
' cells, or every cell of a selected table), FontSizeIncrease/FontSizeDecrease (a step along PowerPoint's size list) and
' MasterViewClose (back to the normal view). Other ids are only recorded.

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.OfficeApi

    Partial Public Class _CommandBars
        Private Sub RunBuiltIn(idMso As String)
            Dim app = FindParent(Of _Application)()
            If app Is Nothing OrElse app.Windows.Count = 0 Then Return
            Dim win = app.ActiveWindow
            Select Case idMso.ToLowerInvariant()
                Case "pastesourceformatting" : win.View.PasteKeepingSource()
                Case "pastedestinationtheme" : win.View.Paste()
                Case "alignleft" : AlignText(win, PpParagraphAlignment.ppAlignLeft)
                Case "aligncenter" : AlignText(win, PpParagraphAlignment.ppAlignCenter)
                Case "alignright" : AlignText(win, PpParagraphAlignment.ppAlignRight)
                Case "objectsalignleftsmart", "objectsaligncenterhorizontalsmart", "objectsalignrightsmart",
                     "objectsaligntopsmart", "objectsalignmiddleverticalsmart", "objectsalignbottomsmart"
                    AlignShapes(win, idMso.Substring(12, idMso.Length - 17).ToLowerInvariant())
                Case "tablecellaligntop" : AnchorCells(win, MsoVerticalAnchor.msoAnchorTop)
                Case "tablecellaligncentervertically" : AnchorCells(win, MsoVerticalAnchor.msoAnchorMiddle)
                Case "tablecellalignbottom" : AnchorCells(win, MsoVerticalAnchor.msoAnchorBottom)
                Case "fontsizeincrease", "fontsizedecrease" : FontSizeSteps.StepSelection(app, idMso.EndsWith("Increase"))
                Case "masterviewclose" : If InMasterView() Then win.ViewType = PpViewType.ppViewNormal
            End Select
        End Sub

        ''' <summary>The paragraphs of the selected text, or all the text of each selected shape.</summary>
        Private Shared Sub AlignText(win As DocumentWindow, align As PpParagraphAlignment)
            Dim sel = win.Selection
            If sel.Type = PpSelectionType.ppSelectionText Then
                sel.TextRange.ParagraphFormat.Alignment = align
                Return
            End If
            For Each s In sel.ShapeRange.Items.Where(Function(x) x.HasTextFrame = MsoTriState.msoTrue)
                s.TextFrame.TextRange.ParagraphFormat.Alignment = align
            Next
        End Sub

        ''' <summary>Several shapes to the bounds of them all; a single shape to the slide.</summary>
        Private Shared Sub AlignShapes(win As DocumentWindow, side As String)
            Dim r = win.Selection.ShapeRange
            Dim page = win.Presentation.PageSetup
            Dim b = If(r.Count = 1, {0, 0, page.SlideWidth, page.SlideHeight}, {r.Left, r.Top, r.Left + r.Width, r.Top + r.Height})
            For Each s In r.Items
                Select Case side
                    Case "left" : s.Left = b(0)
                    Case "centerhorizontal" : s.Left = (b(0) + b(2) - s.Width) / 2
                    Case "right" : s.Left = b(2) - s.Width
                    Case "top" : s.Top = b(1)
                    Case "middlevertical" : s.Top = (b(1) + b(3) - s.Height) / 2
                    Case "bottom" : s.Top = b(3) - s.Height
                End Select
            Next
        End Sub

        ''' <summary>The cell holding the cursor, else every cell of the selected tables.</summary>
        Private Shared Sub AnchorCells(win As DocumentWindow, anchor As MsoVerticalAnchor)
            Dim sel = win.Selection
            For Each s In sel.ShapeRange.Items.Where(Function(x) x.HasTable = MsoTriState.msoTrue)
                For Each c In s.Table.Grid.SelectMany(Function(row) row)
                    If sel.Type <> PpSelectionType.ppSelectionText OrElse c.Selected Then c.Shape.TextFrame.VerticalAnchor = anchor
                Next
            Next
        End Sub
    End Class

End Namespace

Namespace NetOffice.PowerPointApi

    Partial Public Class View
        ''' <summary>PowerPoint's Keep Source Formatting paste: as Paste, the pasted slides or shapes selected, and
        ''' their theme colours fixed to the colours they had in the deck they were copied from.</summary>
        Friend Sub PasteKeepingSource()
            Dim clip = FindParent(Of _Application)().Clipboard
            Dim pasted = PasteSelected().ToList()
            If clip.Source Is Nothing Then Return
            For Each s In pasted
                s.KeepThemeColors(clip.Source)
            Next
        End Sub
    End Class

    Partial Public Class Shape
        ''' <summary>Its (and its items') fill, line and text theme colours become the RGB they have in source's theme.</summary>
        Friend Sub KeepThemeColors(source As _Presentation)
            Dim colours = Fill.ForeColor.All().Concat(Fill.BackColor.All()).Concat(Line.ForeColor.All()).Concat(Line.BackColor.All())
            If _store IsNot Nothing Then colours = colours.Concat(_store.Formats.Concat({_store.EndFormat}).Select(Function(f) f.Color))
            For Each d In colours.Where(Function(x) x.ThemeColor <> 0).ToList()
                d.RGB = EffectiveRgb(source, d)
                d.ThemeColor = 0 : d.SchemeColor = 0 : d.Brightness = 0 : d.TintAndShade = 0
            Next
            For Each c In Children
                c.KeepThemeColors(source)
            Next
        End Sub
    End Class

End Namespace
