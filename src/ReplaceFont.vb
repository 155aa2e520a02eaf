' Finds and replaces fonts across a PowerPoint presentation: slides, notes pages, slide masters,
' custom layouts, the notes and handout masters, theme font schemes and master text styles. An
' Options object filled from a dialog drives the work. ShowDialog opens that dialog. FindReplace
' then does one of two things: it walks forward from the current selection to the next matching
' text run (find mode, with the result left in Found), or it rewrites every matching run and
' tallies ShapesChanged, MasterShapesChanged and ShapesLocked. Every shape passes through
' ReplaceFontInShape, which sends text frames, tables, charts and groups to text-range and
' chart-font routines where name, bold, italic, size and character-set filters judge each run.
' Option Compare Text makes the plain string comparisons here (=, <>, Select Case)
' case-insensitive, but it does not affect the Contains calls on name lists.
Option Compare Text

Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Windows
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' Hidden from COM by ComVisible(False). Holds the search state (Parameters, Found and the three
''' counters) that FindReplace resets at the start of each call and that the helper methods read and
''' update during that call.
''' </summary>
<ComVisible(False)>
Public Class ReplaceFont

    ''' <summary>
    ''' PowerPoint application supplied by the constructor. Slide, master and window lookups in this
    ''' class go through it, except in FindInLayout, which reads AddinCore.Appl instead.
    ''' </summary>
    Private ReadOnly _app As PowerPointApi.Application

    ''' <summary>
    ''' A collection of search and replace font options and parameters.
    ''' These are sourced from the Replace Font dialog box FontReplacer.xaml.
    ''' </summary>
    Public Parameters As New Options

    ''' <summary>
    ''' Last found font. Set this to Nothing to run Find from the beginning.
    ''' </summary>
    Protected Friend Found As FontFinding

    ''' <summary>
    ''' The number of shapes changed during a multiple slide Replace.
    ''' </summary>
    Protected Friend ShapesChanged As Integer

    ''' <summary>
    ''' The number of master (in any view) shapes (includes Theme font changes) changed during a multiple slide Replace.
    ''' </summary>
    Protected Friend MasterShapesChanged As Integer

    ''' <summary>
    ''' Shapes that are protected are bypassed and this global counter increases.
    ''' </summary>
    Protected Friend ShapesLocked As Integer

    ''' <summary>
    ''' Dialog kept between calls so ShowDialog can refocus it instead of opening a second copy. It
    ''' is set to Nothing when the view model asks to close.
    ''' </summary>
    Private window As FontReplacer
    ''' <summary>
    ''' View model bound as the window's DataContext. A fresh one is created each time a new window
    ''' is built.
    ''' </summary>
    Private vm As FontReplacerVM

#Region " *** Constructor *** "

    ''' <summary>
    ''' Only stores the application. No presentation is needed until ShowDialog or FindReplace runs.
    ''' </summary>
    Protected Friend Sub New(application As PowerPointApi.Application)
        _app = application
    End Sub

    ''' <summary>
    ''' Does nothing when no presentation is open. If there is no window, or the previous one is no
    ''' longer visible, it builds a new view model and window; otherwise it only focuses the
    ''' existing window. Failures are logged and not passed to the caller.
    ''' </summary>
    Protected Friend Sub ShowDialog()
        Try
            If _app.Presentations.Count = 0 Then Return
            If window Is Nothing OrElse Not window.IsVisible Then
                vm = New FontReplacerVM
                window = New FontReplacer With {.DataContext = vm}
                Try
                    ' The close handler returns focus to PowerPoint, closes the window and clears
                    ' the field, which lets the Nothing/IsVisible test above build a fresh dialog
                    ' on the next call.
                    AddHandler vm.OnRequestClose, Sub(ss, e)
                                                      _app.Activate()
                                                      window.Close()
                                                      window = Nothing
                                                  End Sub
                    window.Show()
                    window.Focus()
                Catch ex As Exception
                    ' If showing fails, both the half-built window and its view model are closed
                    ' and the reference is dropped, so the next call starts clean.
                    window.Close()
                    vm.Close()
                    window = Nothing
                End Try
            Else
                window.Focus()
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"ReplaceFont.ShowDialog: {ex}", False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Settings bag read by every search and replace routine through the Parameters field.
    ''' FindReplace assigns the caller's instance to Parameters on each call.
    ''' </summary>
    <ComVisible(False)>
    Public Class Options
        '---- Find Options ----
        ''' <summary>
        ''' Find only, but continue to supply new font names to the checked boxes.
        ''' </summary>
        Property FindOnly As Boolean

        ''' <summary>
        ''' The new (replacement) font PowerPoint Internal Font Name and Weight.
        ''' </summary>
        Property TitleFont As String

        ''' <summary>
        ''' The new (replacement) font PowerPoint Internal Font Name and Weight.
        ''' </summary>
        Property BodyFont As String

        ''' <summary>
        ''' PowerPoint Internal Font Names to be searched for. E.g. "Roboto Condensed Light".
        ''' </summary>
        Property OldFontSystemNames As IEnumerable(Of String)

        ''' <summary>
        ''' PowerPoint Display Font Names to be searched for. E.g. "Roboto Condensed".
        ''' </summary>
        Property OldFontDisplayNames As IEnumerable(Of String)

        ''' <summary>
        ''' Search for all fonts. Ignores the weight through the OldFontSystemNames list.
        ''' </summary>
        Property AllFontNamesSelected As Boolean

        ''' <summary>
        ''' Instead of forcing a typeface, inherits from the Theme.
        ''' </summary>
        Property InheritThemeFonts As Boolean

        ''' <summary>
        ''' Chooses whether FindReplace and FindInSlides work on every slide (AllSlides) or on the
        ''' window's selected slide range (SelectedSlides).
        ''' </summary>
        Property SelectionMode As CustomEnums.SlideSelectionMode

        ''' <summary>
        ''' Replaces empty text boxes with a space (initially), and then clears if no changes occur.
        ''' This allows replacing the font.
        ''' </summary>
        Property ReplaceEmptyTextboxes As Boolean

        '---- Update Options ----
        Property UpdateSlides As Boolean
        ''' <summary>
        ''' When set, each design's master gets theme-font, text-style and shape updates, and each
        ''' of its custom layouts gets shape updates. When explicit fonts are chosen, it also
        ''' triggers writing a font theme file.
        ''' </summary>
        Property UpdateSlideMasters As Boolean
        ''' <summary>
        ''' Notes master: theme fonts, text styles, then every shape set to BodyFont.
        ''' </summary>
        Property UpdateNoteMaster As Boolean
        ''' <summary>
        ''' Handout master: same steps as the notes master.
        ''' </summary>
        Property UpdateHandoutMaster As Boolean

        ''' <summary>
        ''' Gate for UpdateMasterThemeFont and UpdateMasterTextStyle; when it is False both return
        ''' without touching the master.
        ''' </summary>
        Property UpdateThemeFontsAndStyles As Boolean

        Property TextStylesAll As Boolean

        ' Absolute Font Size Change
        ''' <summary>
        ''' Shift the font size by this much. E.g. -2. 
        ''' </summary>
        Property FontSizeDelta As Single

        ''' <summary>
        ''' Read only when IsAbsoluteFontSize is True. For example, 18 sets every matching run to 18
        ''' pt.
        ''' </summary>
        Property FontSizeAbsolute As Single  ' Absolute font size

        ''' <summary>
        ''' Absolute font size change instead of delta font size change.
        ''' </summary>
        Property IsAbsoluteFontSize As Boolean

        ''' <summary>
        ''' Master switch for size edits. When False, every ChangeFontSize overload returns False
        ''' without touching any size.
        ''' </summary>
        Property ChangeFontSize As Boolean
        ''' <summary>
        ''' When False, font names are left alone even where they differ from the target.
        ''' </summary>
        Property ChangeFontName As Boolean  ' false if only changing FontSize

        '---- Bold and Italic ----
        Property Bold As MsoTriState     ' msoTrue, msoFalse, msoToggle, msoTriStateMixes, msoTriStateToggle, msoCTrue
        ''' <summary>
        ''' Same rule as Bold, applied to each run's Italic.
        ''' </summary>
        Property Italic As MsoTriState

        '---- Old Font Selection ----
        Property CharacterSet As MsoTriState    ' true = latin, false = East Asian (script), null is any characters

        ''' <summary>
        ''' Minimum font size that will be searched for. This should be 0 for all
        ''' </summary>
        Property FontSizeMinimum As Single
        ''' <summary>
        ''' Maximum font size that will be searched for. This should be over the top of reality for all
        ''' </summary>
        Property FontSizeMaximum As Single

        '---- Found Slide/Shape Options ----
        Property Titles As Boolean
        ''' <summary>
        ''' Works with Titles to decide which slide shapes are touched and searched: a title shape
        ''' needs Titles and any other shape needs Body. Master and layout shape updates ignore both
        ''' flags.
        ''' </summary>
        Property Body As Boolean

        ''' <summary>
        ''' Only the first entry is read, by the two FullName properties, and only when
        ''' InheritThemeFonts is on.
        ''' </summary>
        Property LatinThemeFonts As ObjectModel.ObservableCollection(Of ThemeFonts.ThemeFont)

#Region " --- Convenience Properties --- "

        ''' <summary>
        ''' Target for the Latin minor theme font and for the theme file name. With
        ''' InheritThemeFonts on, LatinThemeFonts must hold at least one entry, because item 0 is
        ''' read.
        ''' </summary>
        ReadOnly Property BodyFontFullName As String
            Get
                If Not InheritThemeFonts Then Return BodyFont
                Return LatinThemeFonts(0).BodyFontName
            End Get
        End Property
        ''' <summary>
        ''' Same rule as BodyFontFullName, giving the Latin major (heading) theme font.
        ''' </summary>
        ReadOnly Property TitleFontFullName As String
            Get
                If Not InheritThemeFonts Then Return TitleFont
                Return LatinThemeFonts(0).TitleFontName
            End Get
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Collection of objects found and changed for a single slide or master
    ''' </summary>
    <ComVisible(False)>
    Public Structure FontFinding
        ''' <summary>
        ''' The matching content (object) on the master / layout container
        ''' </summary>
        Public CustomLayout As PowerPointApi.CustomLayout

        ''' <summary>
        ''' The slide that contains this shape
        ''' </summary>
        Public Slide As PowerPointApi.Slide

        ''' <summary>
        ''' The shape that contains this text range
        ''' </summary>
        Public Shape As PowerPointApi.Shape

        ''' <summary>
        ''' The text range that contains the found text (PowerPoint version)
        ''' </summary>
        Public Run As PowerPointApi.TextRange

        ''' <summary>
        ''' The text run as a TextRange2 object (Office version)
        ''' </summary>
        Public Run2 As OfficeApi.TextRange2

        ''' <summary>
        ''' The matching content (object) is on the slide master / layout container (in ActiveWindow.ViewType)
        ''' </summary>
        Public Master As Boolean    ' we can tell if the .Layout object is a layout or a master
    End Structure

    ''' <summary>
    ''' Called by user interface
    ''' </summary>
    <ComVisible(False)>
    Public Enum FontType
        ''' <summary>
        ''' ThemeFontName maps Headings to the code "mj" and Body to "mn"; ParseThemeFontCode maps
        ''' them back the same way.
        ''' </summary>
        Headings = 0
        Body = 1
    End Enum

#Region "First try using Office/Theme Fonts"

    ''' <summary>
    ''' Entry point for both modes; it returns Nothing at once when no old font names are given. The
    ''' counters are reset first, so afterwards they describe only this call. In find mode the
    ''' result is Found after a hit, or an empty FontFinding when nothing matches. In replace mode
    ''' the result is empty, except when Selected Slides is refused in master view, where Found is
    ''' returned unchanged; the outcome lives in the counters.
    ''' </summary>
    Protected Friend Function FindReplace(parms As Options, Optional showMsg As Boolean = False) As FontFinding
        Parameters = parms
        If Parameters.OldFontSystemNames Is Nothing Then
            Return Nothing
        End If
        ShapesChanged = 0
        MasterShapesChanged = 0
        ShapesLocked = 0
        Dim newFontName
        ' Counts master-level pages so the progress labels and bar cover them: one per design
        ' master, one per custom layout, and one each for the notes and handout masters when
        ' enabled. For example, 2 designs with 11 layouts each plus both extra masters gives 2 +
        ' 22 + 1 + 1 = 26.
        Dim slidesReplaced = 0      ' master count + slide count
        If Parameters.UpdateSlideMasters Then
            ' Count all custom layout slides just go to a slide number for those
            For i = 1 To _app.ActivePresentation.Designs.Count
                slidesReplaced = slidesReplaced + 1
                For Each cl As PowerPointApi.CustomLayout In _app.ActivePresentation.Designs(i).SlideMaster.CustomLayouts
                    slidesReplaced = slidesReplaced + 1
                Next
            Next
        End If
        If Parameters.UpdateNoteMaster Then slidesReplaced = slidesReplaced + 1
        If Parameters.UpdateHandoutMaster Then slidesReplaced = slidesReplaced + 1

        ' The Using block disposes the progress form even when an early Return leaves it.
        Using prg As New MyProgressBar
            Try
                If Parameters.FindOnly Then
                    ' Find works only in slide view. The view is switched and the user is told to
                    ' run Find again; Found.Master is set so the caller can tell that no search
                    ' took place.
                    If IsMasterSlideView() Then
                        Call New Navigate().ToSlideView(Nothing)
                        MyMsgBox(
                            "Find Fonts is for Slide View. Changing views, please run Find again.",
                            vbOKOnly + vbInformation)
                        Found.Master = True
                        Return Found
                    End If
                    ' With no match, Exit Try skips the replace path entirely, and the function
                    ' falls through to return an empty FontFinding.
                    If Not FindNext() Then Exit Try
                    Return Found
                End If

                ' *** Not Find Only ***

                Dim showProgressBar As Boolean
                Dim totalSlides As Integer
                Dim progressCount As Integer
                ' Slides are only touched when UpdateSlides is on. The master steps below run
                ' whether or not slides were processed.
                If Parameters.UpdateSlides Then
                    Select Case Parameters.SelectionMode
                        Case CustomEnums.SlideSelectionMode.AllSlides
                            prg.Text = "Replacing fonts ..."
                            ' In All Slides mode the bar is shown only when showMsg is set, but
                            ' its Maximum is always set so the label and step calls stay valid.
                            showProgressBar = showMsg
                            If showProgressBar Then prg.Show()
                            If showProgressBar Then prg.ProgressBar.PerformStep()
                            If showProgressBar Then prg.ProgressBar.PerformLayout()
                            totalSlides = _app.ActivePresentation.Slides.Count
                            ' For example, 30 slides plus the 26 master pages counted above gives
                            ' a bar maximum of 56.
                            Dim pbCount = totalSlides + slidesReplaced
                            prg.ProgressBar.Maximum = pbCount
                            For Each sld As PowerPointApi.Slide In _app.ActivePresentation.Slides
                                ' Default values for title and body updates
                                progressCount = progressCount + 1
                                prg.Label = String.Format("Slides ... {0} of {1}", progressCount, totalSlides)
                                ' The upper bound is evaluated once, so the shape count taken when
                                ' the loop starts decides how many positions are visited.
                                For j = 1 To sld.Shapes.Count
                                    ' Get old names and sizes to replace if using ToList() method and Enumerating
                                    Try
                                        ' IsTitle picks the title or body target font. Any
                                        ' exception while handling a shape is counted in
                                        ' ShapesLocked, and the loop moves on to the next shape.
                                        Dim titleShape As Boolean = sld.Shapes(j).IsTitle(sld)
                                        If (titleShape AndAlso Parameters.Titles) OrElse (Not titleShape AndAlso Parameters.Body) Then
                                            If titleShape Then newFontName = Parameters.TitleFont Else newFontName = Parameters.BodyFont
                                            ShapesChanged += ReplaceFontInShape(sld.Shapes(j), newFontName)
                                        End If
                                    Catch ex As Exception
                                        ShapesLocked += 1
                                    End Try
                                Next j

                                ' slide notes ... should be no and it's undocumented
                                ShapesChanged += ReplaceFontInNotes(sld, Parameters.BodyFont)
                                If showMsg Then prg.ProgressBar.PerformStep()
                            Next sld
                        Case CustomEnums.SlideSelectionMode.SelectedSlides
                            prg.Text = "Replacing fonts ..."
                            ' Selected-slides replace refuses master view and returns the current
                            ' Found without changing anything.
                            If IsMasterSlideView() Then
                                MyMsgBox("Replace Fonts on Selected Slides is currently for Slide View.",
                                         vbOKOnly + vbInformation, "")
                                Return Found
                            End If
                            prg.ProgressBar.Maximum = _app.ActiveWindow.Selection.SlideRange.Count + 1
                            totalSlides = _app.ActiveWindow.Selection.SlideRange.Count
                            Dim pbCount = _app.ActiveWindow.Selection.SlideRange.Count + slidesReplaced
                            ' The bar is shown only when there is more than one step. For example,
                            ' one selected slide with no master updates gives pbCount 1 and no
                            ' bar.
                            showProgressBar = showMsg AndAlso pbCount > 1
                            If showProgressBar Then prg.Show()
                            If showProgressBar Then prg.ProgressBar.PerformStep()
                            If showProgressBar Then prg.ProgressBar.PerformLayout()

                            For Each sld As PowerPointApi.Slide In _app.ActiveWindow.Selection.SlideRange.ToList
                                ' reset for each slide ... 
                                progressCount = progressCount + 1
                                prg.Label = String.Format("Slides ... {0} of {1}", progressCount, totalSlides)
                                For j = 1 To sld.Shapes.Count
                                    ' Get old names and sizes to replace if using ToList() method and Enumerating
                                    Try
                                        Dim titleShape As Boolean = sld.Shapes(j).IsTitle(sld)
                                        If (titleShape AndAlso Parameters.Titles) OrElse (Not titleShape AndAlso Parameters.Body) Then
                                            If titleShape Then newFontName = Parameters.TitleFont Else newFontName = Parameters.BodyFont
                                            ShapesChanged += ReplaceFontInShape(sld.Shapes(j), newFontName)
                                        End If
                                    Catch ex As Exception
                                        ShapesLocked += 1
                                    End Try
                                Next j

                                ' slide notes ... should be no and it's undocumented
                                ShapesChanged += ReplaceFontInNotes(sld, Parameters.BodyFont)
                                If showProgressBar Then prg.ProgressBar.PerformStep()
                            Next sld

                    End Select
                End If

                ' === Masters ===

                progressCount = 0
                If Parameters.UpdateSlideMasters Then
                    ' Theme ... master is the only place to change the theme :/ 
                    If Not Parameters.InheritThemeFonts Then SaveAsNewFontTheme(Parameters.TitleFontFullName, Parameters.BodyFontFullName)

                    ' For each design the order is: theme fonts, then text styles, then the
                    ' master's own shapes, then each custom layout's shapes.
                    For i = 1 To _app.ActivePresentation.Designs.Count
                        ' Master
                        progressCount = progressCount + 1
                        prg.Label = String.Format("Slide Masters ... {0} of {1}", progressCount, slidesReplaced)
                        If showProgressBar Then prg.ProgressBar.PerformStep()
                        UpdateMasterThemeFont(_app.ActivePresentation.Designs(i).SlideMaster)
                        UpdateMasterTextStyle(_app.ActivePresentation.Designs(i).SlideMaster)
                        UpdateSlideMasterShapes(_app.ActivePresentation.Designs(i).SlideMaster)
                        For Each sld As PowerPointApi.CustomLayout In _app.ActivePresentation.Designs(i).SlideMaster.CustomLayouts
                            UpdateSlideMasterShapes(sld)
                            progressCount = progressCount + 1
                            prg.Label = String.Format("Slide Masters ... {0} of {1}", progressCount, slidesReplaced)
                        Next
                    Next
                End If
                ' The notes master gets theme fonts, text styles and body-font shape updates, and
                ' counts as one progress label step.
                If Parameters.UpdateNoteMaster Then
                    progressCount = progressCount + 1
                    prg.Label = String.Format("Slide Masters ... {0} of {1}", progressCount, slidesReplaced)
                    UpdateMasterThemeFont(_app.ActivePresentation.NotesMaster)
                    UpdateMasterTextStyle(_app.ActivePresentation.NotesMaster)
                    ReplaceFontInNotesMasterShapes(Parameters.TitleFont, Parameters.BodyFont)
                End If
                If Parameters.UpdateHandoutMaster Then
                    progressCount = progressCount + 1
                    prg.Label = String.Format("Slide Masters ... {0} of {1}", progressCount, slidesReplaced)
                    UpdateMasterThemeFont(_app.ActivePresentation.HandoutMaster)
                    UpdateMasterTextStyle(_app.ActivePresentation.HandoutMaster)
                    ReplaceFontInHandoutMasterShapes(Parameters.TitleFont, Parameters.BodyFont)
                End If

            Catch ex As Exception
                ' Any failure stops the remaining steps. The counters keep whatever was done
                ' before the failure, and the user is warned only when showMsg is set.
                SaveLog("ERROR", LogType.LogError, $"ReplaceFont.FindReplace: {ex}", False)
                If showMsg Then MyMsgBox("Replace Fonts stopped before finishing. Some fonts may not have been replaced.",
                                         vbOKOnly + vbExclamation)
            End Try
            ' Hide and Close run only with showMsg; otherwise the form is released when the Using
            ' block ends.
            If showMsg Then prg.Hide() : prg.Close()
        End Using

        Return Nothing
    End Function

    ''' <summary>
    ''' Writes an Office font-scheme XML file named after the chosen fonts into the user's Theme
    ''' Fonts folder and leaves any existing file of that name untouched. For example, title "Arial"
    ''' with body "Georgia" gives "Arial-Georgia.xml", while equal names give just "Arial.xml";
    ''' under Option Compare Text, "arial" and "Arial" count as equal. Only the Latin typefaces are
    ''' filled in; the East Asian and complex script entries are written empty. Any I/O error, such
    ''' as a missing folder, is swallowed.
    ''' </summary>
    Private Sub SaveAsNewFontTheme(titleFont As String, bodyFont As String)
        ' There's not a lot of point to do this now as it cannot be reused in PowerPoint ... itlll just be around as a file
        Dim theme As String = titleFont
        If bodyFont <> titleFont Then theme = theme & "-" & bodyFont
        Dim themeFileName As String = Environment.GetFolderPath(
        Environment.SpecialFolder.ApplicationData) + String.Format("\Microsoft\Templates\Document Themes\Theme Fonts\{0}.xml", theme)
        Try
            If System.IO.File.Exists(themeFileName) Then Return
            Dim xml As String = $"<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?><a:fontScheme xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"" name=""{theme}""><a:majorFont><a:latin typeface=""{titleFont}""/><a:ea typeface="""" /><a:cs typeface="""" /></a:majorFont><a:minorFont><a:latin typeface=""{bodyFont}""/><a:ea typeface="""" /><a:cs typeface="""" /></a:minorFont></a:fontScheme>"
            System.IO.File.WriteAllText(themeFileName, xml)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Delegates to the slide search. A True result means Found now holds the slide and shape of
    ''' the next match.
    ''' </summary>
    Private Function FindNext() As Boolean
        Return FindInSlides()
    End Function

    ''' <summary>
    ''' Searches in reading order from the current selection, wrapping round. It checks the shapes
    ''' after the selected shape on the starting slide, then every shape on the other listed slides
    ''' in order, and finally the shapes before the selected shape on the starting slide. It returns
    ''' True at the first shape FindInShape accepts, skips shapes that raise errors, and returns
    ''' False when the presentation has no slides.
    ''' </summary>
    Private Function FindInSlides() As Boolean

        Dim slideList As New List(Of PowerPointApi.Slide)
        Dim shapes As New List(Of PowerPointApi.Shape)
        Dim shapesProcessed As New List(Of PowerPointApi.Shape)
        Dim shapesAfterSelected As New List(Of PowerPointApi.Shape)
        Dim currentSlide As PowerPointApi.Slide = Nothing

        ' Find any slides, and start from the beginning

        If _app.ActivePresentation.Slides.Count > 0 Then
            currentSlide = _app.ActiveWindow.Selection.GetSelectedSlide(True)

            ' What to Search
            Select Case Parameters.SelectionMode
                Case CustomEnums.SlideSelectionMode.AllSlides
                    ' For All Slides, the list starts at the current slide and wraps, and only the
                    ' current slide's shapes are split around the selection.
                    slideList.AddRange(GetSlidesGoingForwards(_app.ActivePresentation))
                    shapes.AddRange(currentSlide.Shapes.ToList)
                    Dim allSlides As Boolean = True
                Case CustomEnums.SlideSelectionMode.SelectedSlides
                    slideList.AddRange(_app.ActiveWindow.Selection.SlideRange.ToList)
                    ' For Selected Slides, the split is made on the first slide of the selection.
                    shapes.AddRange(_app.ActiveWindow.Selection.SlideRange(1).Shapes.ToList)
            End Select

            ' Item1 holds the shapes before the selected one and Item2 the shapes after it.
            Dim result = GetShapesAfterCurrent(shapes)
            shapesProcessed = result.Item1
            shapesAfterSelected = result.Item2

            ' Process slides one at a time
            For Each sld As PowerPointApi.Slide In slideList
                ' Only the starting slide is limited to the shapes after the selection; its
                ' earlier shapes are searched last, below.
                If sld.SlideIndex = slideList(0).SlideIndex Then
                    For i As Integer = 0 To shapesAfterSelected.Count - 1
                        Try
                            If FindInShape(shapesAfterSelected(i), sld) Then Return True
                        Catch
                        End Try
                    Next
                Else
                    ' Other slides use PowerPoint's own shape order, not the Top/Left order
                    ' applied to the starting slide.
                    For i As Integer = 1 To sld.Shapes.Count
                        Try
                            If FindInShape(sld.Shapes(i), sld) Then Return True
                        Catch
                        End Try
                    Next i
                End If
            Next

            ' Then the shapes before the selected shape on the first slide
            For i As Integer = 0 To shapesProcessed.Count - 1
                Try
                    ' Wrap-around pass, so a match above the selection on the starting slide is
                    ' still found after every other slide has been searched.
                    If FindInShape(shapesProcessed(i), slideList(0)) Then Return True
                Catch
                End Try
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Master-view search. It first looks for a layout shape whose Id matches the shape selected on
    ''' a master and whose parent index equals the layout's position, stopping at the first such
    ''' hit. It then searches every custom layout of every design in order and returns True at the
    ''' first shape FindInShape accepts, which records that layout in Found.CustomLayout. Errors on
    ''' a single shape are skipped.
    ''' </summary>
    Private Function FindInLayout() As Boolean
        Dim newShape As PowerPointApi.Shape = Nothing

        If AddinCore.Appl.ActiveWindow.Selection.ShapeCount > 0 AndAlso IsMasterSlideView() AndAlso
               AddinCore.Appl.ActiveWindow.View.Slide.GetType Is GetType(PowerPointApi.Master) Then newShape = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1)

        Dim found As Boolean
        For designIndex As Integer = 1 To AddinCore.Appl.ActivePresentation.Designs.Count
            If found Then Exit For
            For i = 1 To AddinCore.Appl.ActivePresentation.Designs(designIndex).SlideMaster.CustomLayouts.Count
                If found Then Exit For
                With AddinCore.Appl.ActivePresentation.Designs(designIndex).SlideMaster.CustomLayouts(i)
                    Dim shape As PowerPointApi.Shape
                    For j As Integer = 1 To .Shapes.Count
                        If found Then Exit For
                        Try
                            If newShape.Id = .Shapes(j).Id Then
                                If newShape.Parent.index = i Then
                                    shape = .Shapes(j)
                                    found = True
                                End If
                            End If
                        Catch
                        End Try
                    Next
                End With
            Next
        Next

        For designIndex As Integer = 1 To AddinCore.Appl.ActivePresentation.Designs.Count
            For Each sld As PowerPointApi.CustomLayout In AddinCore.Appl.ActivePresentation.Designs(designIndex).SlideMaster.CustomLayouts
                For j As Integer = 1 To sld.Shapes.Count
                    Try
                        If FindInShape(sld.Shapes(j), Nothing, sld) Then Return True
                    Catch
                    End Try
                Next
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns True when ReplaceFontInShape reports a hit for a shape whose title or body kind is
    ''' enabled. With a slide it records Found.Slide, with only a layout it records
    ''' Found.CustomLayout, and in both cases it records Found.Shape. In find mode the helpers
    ''' return 1 at the first passing run without editing any font. Exceptions add to ShapesLocked
    ''' and give False.
    ''' </summary>
    Private Function FindInShape(shp As PowerPointApi.Shape, sld As PowerPointApi.Slide, Optional layout As PowerPointApi.CustomLayout = Nothing) As Boolean
        Try
            Dim newFontName

            If Not sld Is Nothing Then
                Dim titleShape As Boolean = shp.IsTitle(sld)
                ' Exit Try jumps to the final Return False, so a shape of a disabled kind is never
                ' tested.
                If Not ((titleShape AndAlso Parameters.Titles) OrElse (Not titleShape AndAlso Parameters.Body)) Then Exit Try

                If titleShape Then newFontName = Parameters.TitleFont Else newFontName = Parameters.BodyFont
                If ReplaceFontInShape(shp, newFontName) > 0 Then
                    Found.Slide = sld
                    Found.Shape = shp
                    Return True
                End If
            Else
                If Not layout Is Nothing Then
                    Dim titleShape As Boolean = shp.IsTitle(layout)
                    If (titleShape AndAlso Parameters.Titles) OrElse (Not titleShape AndAlso Parameters.Body) Then
                        If titleShape Then newFontName = Parameters.TitleFont Else newFontName = Parameters.BodyFont
                        If ReplaceFontInShape(shp, newFontName) > 0 Then
                            Found.CustomLayout = layout
                            Found.Shape = shp
                            Return True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShapesLocked += 1
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lists slides starting at the one shown in Normal view and wrapping round; for example, 5
    ''' slides with slide 3 current gives 3, 4, 5, 1, 2. In master view it switches to slide view,
    ''' tells the user, and returns an empty list. Any other view type also gives an empty list.
    ''' </summary>
    Private Function GetSlidesGoingForwards(activePresentation As PowerPointApi.Presentation) As List(Of PowerPointApi.Slide)
        Dim slideGoingForwards As New List(Of PowerPointApi.Slide)
        ' Are we in Slide or Master View ?
        Dim index As Integer
        If IsMasterSlideView() Then
            ' Change to Slide View in this case
            Call New Navigate().ToSlideView(Nothing)
            MyMsgBox("Changing to Slide View to navigate", vbOKOnly + vbInformation)
        ElseIf _app.ActiveWindow.View.Type = PowerPointApi.Enums.PpViewType.ppViewNormal Then
            index = _app.ActiveWindow.View.Slide.SlideIndex
            ' current slide and slides after ... in case the current slide shape was modified in the find
            For i = index To activePresentation.Slides.Count
                slideGoingForwards.Add(activePresentation.Slides(i))
            Next i
            ' then rest of the slides from beginning
            For i As Integer = 1 To index - 1
                slideGoingForwards.Add(activePresentation.Slides(i))
            Next i
        End If
        Return slideGoingForwards
    End Function

    ''' <summary>
    ''' Sorts the shapes top to bottom, then left to right, and splits them around the selected
    ''' shape: shapes before it go to Item1, shapes after it to Item2, and the selected shape to
    ''' neither. For example, A at Top 10, selected B at Top 50 Left 20, C at Top 50 Left 200 and D
    ''' at Top 100 give Item1 = [A] and Item2 = [C, D]. Without a shape or text selection, all
    ''' shapes go unsorted into Item2.
    ''' </summary>
    Public Function GetShapesAfterCurrent(shapes As List(Of PowerPointApi.Shape)) As Tuple(Of List(Of PowerPointApi.Shape), List(Of PowerPointApi.Shape))
        Dim shapesAfterSelected As New List(Of PowerPointApi.Shape)
        Dim shapesProcessed As New List(Of PowerPointApi.Shape)
        Dim currentShape As PowerPointApi.Shape = Nothing
        Dim currentShapeFound As Boolean = False

        If {PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText}.Contains(_app.ActiveWindow.Selection.Type) Then
            ' must check selection type
            Try
                ' If reading the selected shape fails, currentShape stays Nothing. The Id
                ' comparison then yields Nothing, which If treats as False, so every shape lands
                ' in Item1.
                currentShape = _app.ActiveWindow.Selection.ShapeRange(1)
            Catch
            End Try
            shapes = shapes.OrderBy(Function(s) s.Top).ThenBy(Function(s) s.Left).ToList()
            For i As Integer = 0 To shapes.Count - 1
                Dim shape = shapes(i)
                If shape.Id = currentShape?.Id Then
                    currentShapeFound = True
                Else
                    If currentShapeFound Then
                        shapesAfterSelected.Add(shape)
                    Else
                        shapesProcessed.Add(shape)
                    End If
                End If
            Next
        Else
            shapesAfterSelected = shapes
        End If
        Return Tuple.Create(shapesProcessed, shapesAfterSelected)
    End Function

#Region " *** Note Master *** "

    ''' <summary>
    ''' Builds PowerPoint's theme font placeholder code: "+", then "mj" or "mn", then "-", then
    ''' "lt", "ea" or "cs". For example, Headings with msoThemeLatin gives "+mj-lt"; any script
    ''' other than Latin or East Asian gives "cs".
    ''' </summary>
    Protected Friend Shared Function ThemeFontName(fontType As FontType, fontLang As MsoFontLanguageIndex) As String
        Dim prefix As String = "+"
        Dim fontTypeStr As String = If(fontType = FontType.Headings, "mj", "mn")
        Dim sep As String = "-"
        Dim fontLangStr As String
        Select Case fontLang
            Case MsoFontLanguageIndex.msoThemeEastAsian : fontLangStr = "ea"
            Case MsoFontLanguageIndex.msoThemeLatin : fontLangStr = "lt"
            Case Else : fontLangStr = "cs"
        End Select
        Return prefix + fontTypeStr + sep + fontLangStr
    End Function

    ''' <summary>
    ''' Turns a theme placeholder such as "+mn-lt" into the real font name from the theme font
    ''' scheme, optionally followed by the heading or body identifier text. Anything that does not
    ''' start with "+", or does not split into exactly two parts after it, is returned unchanged;
    ''' for example, "Arial" and "+mj" both come back as given.
    ''' </summary>
    Protected Friend Shared Function ParseThemeFont(fontName As String, Optional showExtraDescription As Boolean = True) As String
        Const prefix As Char = "+"
        Const sep As Char = "-"
        If Not fontName.StartsWith(prefix) Then Return fontName ' return presumed font name
        If fontName.Substring(1).Split(sep).Length <> 2 Then Return fontName
        Dim codes = ParseThemeFontCode(fontName)
        Dim df As OfficeApi.ThemeFontScheme = FontListTheme()
        Dim result As String
        If codes.Item1 = FontType.Headings Then
            ' If no scheme is available, the null-conditional chain yields Nothing for the name,
            ' so only the identifier text (or an empty string), trimmed, is returned.
            result = Trim(df?.MajorFont(codes.Item2).Name + If(showExtraDescription, headingTextIdentifier, ""))
        Else
            result = Trim(df?.MinorFont(codes.Item2).Name + If(showExtraDescription, bodyTextIdentifier, ""))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reverses ThemeFontName. "mj" means Headings and any other first code means Body; "lt", "ea"
    ''' and "cs" give the script, and under Option Compare Text "MJ" or "LT" match too. An unknown
    ''' script code returns the default tuple, whose first item is Headings. The input needs a "-"
    ''' after its first character, or reading codes(1) fails.
    ''' </summary>
    Private Shared Function ParseThemeFontCode(fontCode As String) As (FontType, MsoFontLanguageIndex)
        Dim codes As String() = fontCode.Substring(1).Split("-"c)
        Dim typeOfFont As FontType = If(codes(0) = "mj", FontType.Headings, FontType.Body)
        Dim fontLang As MsoFontLanguageIndex
        Select Case codes(1)
            Case "lt"
                fontLang = MsoFontLanguageIndex.msoThemeLatin
            Case "ea"
                fontLang = MsoFontLanguageIndex.msoThemeEastAsian
            Case "cs"
                fontLang = MsoFontLanguageIndex.msoThemeComplexScript
            Case Else
                Return Nothing
        End Select
        Return (typeOfFont, fontLang)
    End Function

    ''' <summary>
    ''' Gives title placeholders the title font and every other shape the body font on a master or
    ''' layout, whatever the Titles and Body options say. The container is late-bound so both
    ''' masters and custom layouts fit. One failure ends the loop for the rest of that container.
    ''' </summary>
    Private Sub UpdateSlideMasterShapes(container As Object)
        Dim newFontName As String
        Try
            For i = 1 To container.Shapes.Count
                If ShapeExtensions.IsTitle(container.Shapes(i), container) Then newFontName = Parameters.TitleFont Else newFontName = Parameters.BodyFont
                MasterShapesChanged += ReplaceFontInShape(container.Shapes(i), newFontName)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies newFontName to every shape on the slide's notes page and returns how many shapes
    ''' reported a change. Errors are logged, and the count reached so far is returned.
    ''' </summary>
    Private Function ReplaceFontInNotes(slide As PowerPointApi.Slide, newFontName As String) As Integer
        ' replace fonts on notes slide if possible (VERY UNUSUAL, SO BE CAREFUL)
        ' must find on notes page
        Dim changed As Integer

        Try
            Try
                If slide.NotesPage.Shapes.Count > 0 Then

                    For j = 1 To slide.NotesPage.Shapes.Count
                        changed += ReplaceFontInShape(slide.NotesPage.Shapes(j), newFontName)
                    Next

                End If
            Catch ex As Exception
                SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try
        Catch ex As Exception
        End Try

        Return changed
    End Function

#End Region

    ''' <summary>
    ''' Sets the master's body and title text styles to the body and title fonts and applies the
    ''' size change to each, but only when UpdateThemeFontsAndStyles is on. It adds at most 1 to
    ''' MasterShapesChanged per master, however many style properties changed. The name test is
    ''' case-insensitive, so "arial" against "Arial" writes nothing.
    ''' </summary>
    Private Sub UpdateMasterTextStyle(master As PowerPointApi._Master)
        Dim changed As Boolean = False
        If Not Parameters.UpdateThemeFontsAndStyles Then Return
        If Parameters.ChangeFontName OrElse Parameters.ChangeFontSize Then
            Dim txtStyle As PowerPointApi.TextStyle
            txtStyle = master.TextStyles(PpTextStyleType.ppBodyStyle)
            If Parameters.ChangeFontName AndAlso txtStyle.TextFrame.TextRange.Font.Name <> Parameters.BodyFont Then
                ' PowerPoint does not allow tweaking of fonts in a master with these changes
                txtStyle.TextFrame.TextRange.Font.Name = Parameters.BodyFont
                changed = True
            End If
            If Parameters.ChangeFontSize AndAlso ChangeFontSize(txtStyle.TextFrame.TextRange) Then changed = True
            txtStyle = master.TextStyles(PpTextStyleType.ppTitleStyle)
            If Parameters.ChangeFontName AndAlso txtStyle.TextFrame.TextRange.Font.Name <> Parameters.TitleFont Then
                ' PowerPoint does not allow tweaking of fonts in a master with these changes
                txtStyle.TextFrame.TextRange.Font.Name = Parameters.TitleFont
                changed = True
            End If
            If Parameters.ChangeFontSize AndAlso ChangeFontSize(txtStyle.TextFrame.TextRange) Then changed = True
            ' NOTE Shape level TextStyles are not retrievable in PowerPoint 16.0 model
        End If
        If changed Then MasterShapesChanged += 1
    End Sub

    ''' <summary>
    ''' Sets the master's Latin major and minor theme fonts to the title and body full names. Each
    ''' font that changes adds 1 to MasterShapesChanged, so one master adds 0 to 2. The East Asian
    ''' and complex script theme slots keep their values.
    ''' </summary>
    Private Sub UpdateMasterThemeFont(master As PowerPointApi._Master)

        ' Theme Fonts
        If Parameters.UpdateThemeFontsAndStyles Then

            If Parameters.ChangeFontName Then
                If master.Theme.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name <> Parameters.TitleFontFullName Then
                    master.Theme.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = Parameters.TitleFontFullName
                    MasterShapesChanged += 1
                End If
                If master.Theme.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name <> Parameters.BodyFontFullName Then
                    master.Theme.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = Parameters.BodyFontFullName
                    MasterShapesChanged += 1
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Gives every notes master shape, titles included, the body font, adding to
    ''' MasterShapesChanged directly. Nothing happens when the presentation has no notes master, and
    ''' an error stops the loop silently.
    ''' </summary>
    Private Function ReplaceFontInNotesMasterShapes(newTitleFontName As String, newBodyFontName As String) As Integer
        ' Unusual: replace fonts on notes slide if possible (very unusual, so be careful)

        Try
            If Not _app.ActivePresentation.HasNotesMaster Then Return Nothing
            With _app.ActivePresentation.NotesMaster
                For i = 1 To .Shapes.Count
                    MasterShapesChanged += ReplaceFontInShape(.Shapes(i), newBodyFontName)
                Next
            End With
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Same as the notes master routine, for the handout master's shapes.
    ''' </summary>
    Private Function ReplaceFontInHandoutMasterShapes(newTitleFontName As String, newBodyFontName As String) As Integer
        ' Unusual: replace fonts on handout master if possible (very unusual, so be careful)

        Try
            If Not _app.ActivePresentation.HasHandoutMaster Then Return Nothing
            With _app.ActivePresentation.HandoutMaster
                For i = 1 To .Shapes.Count
                    MasterShapesChanged += ReplaceFontInShape(.Shapes(i), newBodyFontName)
                Next
            End With
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Central dispatcher. A shape with text goes to the text-range routine, and so does an empty
    ''' text frame when ReplaceEmptyTextboxes is on; otherwise tables, charts and groups get their
    ''' own handlers. The function name doubles as the running total, starting at 0. A single text
    ''' shape therefore returns 0 or 1, while a group returns the sum over its members and can
    ''' exceed 1. Errors are swallowed and the total so far is returned.
    ''' </summary>
    Private Function ReplaceFontInShape(shape As PowerPointApi.Shape, newFontName As String) As Integer
        Try
            ' HasTextFrame and HasText are tri-states, and -1 is msoTrue.
            If CInt(shape.HasTextFrame) = -1 AndAlso CInt(shape.TextFrame.HasText) = -1 Then
                ReplaceFontInShape += ReplaceFontInTextRange(shape.TextFrame.TextRange, newFontName)
            ElseIf CInt(shape.HasTextFrame) = -1 AndAlso Parameters.ReplaceEmptyTextboxes AndAlso shape.TextFrame.HasText = MsoTriState.msoFalse Then
                ' 23-MAR-2022 rather than replacing with a space necessarily remove it and check that it was changed
                ' BUT don't if it is being replaced with the same font  ... just manually turn this on and off
                ReplaceFontInShape += ReplaceFontInTextRange(shape.TextFrame.TextRange, newFontName)
            ElseIf shape.IsShapeType(MsoShapeType.msoTable) Then
                ReplaceFontInShape += ReplaceFontInTable(shape, newFontName)
            ElseIf shape.IsShapeType(MsoShapeType.msoChart) Then
                ReplaceFontInShape += ReplaceFontInChart(shape, newFontName)
            ElseIf shape.Type = MsoShapeType.msoGroup Then
                ' Loop in Case autolayout was set with Title Placeholder
                For Each subShape In shape.GroupItems
                    ' Groups recurse into their members, so nested groups are covered. In find
                    ' mode the loop stops at the first member with a hit.
                    ReplaceFontInShape += ReplaceFontInShape(subShape, newFontName)
                    If Parameters.FindOnly AndAlso ReplaceFontInShape > 0 Then Exit For
                Next
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Applies the search filters to each run of a PowerPoint text range. Outside find mode it sets
    ''' the new name (Latin, East Asian and complex script) and the size on the runs that pass, and
    ''' returns 1 when anything changed, else 0. In find mode it returns 1 at the first passing run
    ''' and stores that run in Found.Run.
    ''' </summary>
    Private Function ReplaceFontInTextRange(textRange As PowerPointApi.TextRange, newFontName As String) As Integer

        Dim removeTempSpace As Boolean
        Dim changed As Boolean = False
        Try
            Try
                ' make sure any text in textbox is immediately resolved to a run
                If Parameters.ReplaceEmptyTextboxes AndAlso textRange.Text = "" AndAlso textRange.Runs.Count = 0 AndAlso
               MatchFontName(textRange) Then
                    ' An empty box has no runs, so a matching empty range is checked against the
                    ' bold, italic and size filters as a whole. Outside find mode a temporary
                    ' space is inserted so the loop below has a run to format; it is removed at
                    ' the end if it is still the only text.
                    If Parameters.Bold = -2 OrElse Parameters.Bold = textRange.Runs().Font.Bold Then
                        If Parameters.Italic = -2 OrElse Parameters.Italic = textRange.Runs().Font.Italic Then
                            If textRange.Runs().Font.Size >= Parameters.FontSizeMinimum AndAlso
                           textRange.Runs().Font.Size <= Parameters.FontSizeMaximum Then
                                If Parameters.FindOnly Then
                                    ' we can't find a TextRange2 object if no ActiveShape is selected
                                    Found.Run = Nothing
                                    ' In find mode an empty box counts as a hit, but there is no
                                    ' run to record, so Found.Run is cleared.
                                    Return 1
                                Else
                                    textRange.Text = " "
                                    removeTempSpace = True
                                End If
                            End If
                        End If
                    End If
                End If

                ' Walking from the last run to the first keeps the indices of runs not yet visited
                ' unaffected by edits to later runs. One extra index is tried when the text ends
                ' in a carriage return, and if it does not exist the inner Catch skips it. For
                ' example, 3 runs ending in vbCr give i = 4, 3, 2, 1.
                For i = textRange.Runs().Count + If(textRange.Characters(textRange.Characters.Count).Text = vbCr, 1, 0) To 1 Step -1
                    Try
                        Dim rangeRuns As PowerPointApi.TextRange = textRange.Runs(i)

                        Dim itIs As Boolean = rangeRuns.Font.Name.StartsWith("+m")

                        If MatchFontName(rangeRuns) Then

                            If Parameters.Bold = -2 OrElse Parameters.Bold = rangeRuns.Font.Bold Then
                                If Parameters.Italic = -2 OrElse Parameters.Italic = rangeRuns.Font.Italic Then
                                    If rangeRuns.Font.Size >= Parameters.FontSizeMinimum AndAlso
                                   rangeRuns.Font.Size <= Parameters.FontSizeMaximum Then

                                        If Parameters.FindOnly Then
                                            ' we can't find a TextRange2 object if no ActiveShape is selected
                                            Found.Run = rangeRuns
                                            Return 1
                                        Else
                                            ' update font, remember if something actually changed.
                                            If (Parameters.ChangeFontName AndAlso rangeRuns.Font.Name <> newFontName) OrElse Parameters.ChangeFontSize Then

                                                Dim tRange As New List(Of PowerPointApi.TextRange)
                                                ' With CharacterSet -2 the run is changed as a
                                                ' whole. Any other value splits it into single
                                                ' characters so each can be tested by
                                                ' DoLatinCharacterSetUpdate. For example, with
                                                ' msoTrue and the run "Aא", "A" (code 65) is changed
                                                ' and the Hebrew letter (above 660) is left alone.
                                                If Parameters.CharacterSet = -2 Then
                                                    tRange.Add(rangeRuns)
                                                Else
                                                    For Each trn As PowerPointApi.TextRange In rangeRuns.Characters
                                                        tRange.Add(trn)
                                                    Next
                                                End If

                                                For Each rangeRuns In tRange
                                                    If DoLatinCharacterSetUpdate(rangeRuns.Text) Then
                                                        ' Should be a selection for font in the user form to change Complex Script, Latin and Complex fonts or not

                                                        If Parameters.ChangeFontName Then
                                                            ' All three script slots get the new name, so text
                                                            ' in any script shows the replacement font.
                                                            rangeRuns.Font.Name = newFontName
                                                            rangeRuns.Font.NameFarEast = newFontName ' set the far east font too  ... but it ends up with the complex font 
                                                            rangeRuns.Font.NameComplexScript = newFontName ' set the complex script font too 
                                                            changed = True  ' text range has changed
                                                        End If
                                                        ' The Or keeps changed True once it is set, because
                                                        ' ChangeFontSize returns False when the size already
                                                        ' matches.
                                                        changed = changed Or ChangeFontSize(rangeRuns)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
            ' The temporary space is removed only if it is still the whole text, so a box that
            ' gained real text keeps it.
            If Not Parameters.FindOnly AndAlso removeTempSpace AndAlso textRange.Text = " " Then
                textRange.Text = ""
            End If
        Catch
        End Try
        Return If(changed, 1, 0)
    End Function

    ''' <summary>
    ''' Decides whether a piece of text takes the change under CharacterSet. -2 accepts everything;
    ''' msoTrue accepts text with at least one code point from 0 to 660; msoFalse accepts text with
    ''' none in that range; any other value accepts nothing. For example, "Hello" passes msoTrue and
    ''' fails msoFalse, while an empty string fails msoTrue and passes msoFalse.
    ''' </summary>
    Private Function DoLatinCharacterSetUpdate(textcontent)
        If Parameters.CharacterSet = -2 Then
            Return True  ' All ranges
        ElseIf Parameters.CharacterSet = MsoTriState.msoTrue AndAlso ContainsScript(textcontent, 0, 660) Then
            ' & a - z and accented characters
            Return True
        ElseIf Parameters.CharacterSet = MsoTriState.msoFalse Then
            Return Not ContainsScript(textcontent, 0, 660)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Matches in any of four cases: all names are selected; the run's East Asian font is listed
    ''' and its text holds CJK ideographs; its complex script font is listed and its text holds
    ''' complex script letters; or its Latin name is listed. For example, with list {"Arial"}, Name
    ''' "Calibri", NameFarEast "Arial" and text "Hello", there are no ideographs, so the result
    ''' rests on "Calibri" and is False. Contains uses the collection's own equality, not Option
    ''' Compare Text.
    ''' </summary>
    Private Function MatchFontName(run As PowerPointApi.TextRange) As Boolean
        If Parameters.AllFontNamesSelected Then Return True
        If Parameters.OldFontSystemNames.Contains(run.Font.NameFarEast) Then
            If ContainsEastAsianCharacters(run.Text) Then
                Return True
            End If
        End If
        ' Complex scripts
        If Parameters.OldFontSystemNames.Contains(run.Font.NameComplexScript) Then
            If ContainsComplexScriptCharacters(run.Text) Then
                Return True
            End If
        End If

        Return Parameters.OldFontSystemNames.Contains(run.Font.Name)

    End Function

    ''' <summary>
    ''' TextRange2 twin of the PowerPoint overload with the same four rules, used for chart text.
    ''' </summary>
    Private Function MatchFontName(run As OfficeApi.TextRange2) As Boolean
        If Parameters.AllFontNamesSelected Then Return True

        ' East Asian Font - Name
        If Parameters.OldFontSystemNames.Contains(run.Font.NameFarEast) Then
            ' If Contains Chinese characters
            If ContainsEastAsianCharacters(run.Text) Then
                Return True
            End If
        End If

        ' Complex scripts
        If Parameters.OldFontSystemNames.Contains(run.Font.NameComplexScript) Then
            If ContainsComplexScriptCharacters(run.Text) Then
                Return True
            End If
        End If

        Return Parameters.OldFontSystemNames.Contains(run.Font.Name)

    End Function

    ''' <summary>
    ''' East Asian Font - Name
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    Private Function ContainsEastAsianCharacters(text As String) As Boolean
        ' A character counts only if it is OtherLetter and its UTF-16 value lies in
        ' &H4E00..&H9FFF, the CJK Unified Ideographs block. Kana, Hangul and ideographs outside
        ' that block do not count.
        Return text.Any(Function(c) Char.GetUnicodeCategory(c) = UnicodeCategory.OtherLetter AndAlso
                        (AscW(c) >= &H4E00 And AscW(c) <= &H9FFF))
    End Function

    ''' <summary>
    ''' true if the text contains any Hebrew, Arabic, Syriac, thaana, devangari, bengali, gurmukhi, gujarati, oriya, tamil, telugu, kannada, malayalam, sinhala, thai or lao characters ...
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns></returns>
    Private Function ContainsComplexScriptCharacters(text As String) As Boolean
        ' Each character must be OtherLetter and fall in one of the listed ranges, so digits,
        ' marks and punctuation from those blocks do not count. For example, a string made only of
        ' combining vowel signs returns False.
        Return text.Any(Function(c) Char.GetUnicodeCategory(c) = Globalization.UnicodeCategory.OtherLetter AndAlso
                        ((AscW(c) >= &H590 And AscW(c) <= &H5FF) _
                        OrElse (AscW(c) >= &H600 And AscW(c) <= &H6FF) _
                        OrElse (AscW(c) >= &H750 And AscW(c) <= &H77F) _
                        OrElse (AscW(c) >= &H8A0 And AscW(c) <= &H8FF) _
                        OrElse (AscW(c) >= &H900 And AscW(c) <= &H97F) _
                        OrElse (AscW(c) >= &H980 And AscW(c) <= &H9FF) _
                        OrElse (AscW(c) >= &HA00 And AscW(c) <= &HA7F) _
                        OrElse (AscW(c) >= &HA80 And AscW(c) <= &HAFF) _
                        OrElse (AscW(c) >= &HB00 And AscW(c) <= &HB7F) _
                        OrElse (AscW(c) >= &HB80 And AscW(c) <= &HBFF) _
                        OrElse (AscW(c) >= &HC00 And AscW(c) <= &HC7F) _
                        OrElse (AscW(c) >= &HC80 And AscW(c) <= &HCFF) _
                        OrElse (AscW(c) >= &HD00 And AscW(c) <= &HD7F) _
                        OrElse (AscW(c) >= &HD80 And AscW(c) <= &HDFF) _
                        OrElse (AscW(c) >= &HE00 And AscW(c) <= &HE7F) _
                        OrElse (AscW(c) >= &HE80 And AscW(c) <= &HEFF) _
                        OrElse (AscW(c) >= &HFB50 And AscW(c) <= &HFDFF) _
                        OrElse (AscW(c) >= &HFE70 And AscW(c) <= &HFEFF)))

    End Function

    ''' <summary>
    ''' Returns True as soon as one UTF-16 code unit lies within startRange..endRange inclusive; an
    ''' empty string gives False.
    ''' </summary>
    Private Function ContainsScript(text As String, startRange As Integer, endRange As Integer) As Boolean
        For Each c In text
            If AscW(c) >= startRange AndAlso AscW(c) <= endRange Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Absolute mode writes FontSizeAbsolute when the size differs. Delta mode adds FontSizeDelta
    ''' but never goes below 1 pt; for example, 10 pt with delta -12 gives Max(1, -2) = 1 pt.
    ''' Returns True only when a size was written; in find mode, or with ChangeFontSize off, the
    ''' implicit result is False.
    ''' </summary>
    Private Function ChangeFontSize(run As PowerPointApi.TextRange) As Boolean
        If Not Parameters.FindOnly AndAlso Parameters.ChangeFontSize Then
            If Parameters.IsAbsoluteFontSize Then
                If run.Font.Size <> Parameters.FontSizeAbsolute Then
                    run.Font.Size = Parameters.FontSizeAbsolute
                    Return True
                End If
            Else
                ' Add FontSizeDelta to run.Font.Size
                Dim newRunSize As Single = Math.Max(1, run.Font.Size + Parameters.FontSizeDelta)
                If run.Font.Size <> newRunSize Then
                    run.Font.Size = newRunSize
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Chart font variant of the size change. Unlike the text-range version, it skips delta mode
    ''' outright when FontSizeDelta is 0.
    ''' </summary>
    Private Function ChangeFontSize(runFont As PowerPointApi.ChartFont) As Boolean
        If Not Parameters.FindOnly AndAlso Parameters.ChangeFontSize Then
            If Parameters.IsAbsoluteFontSize AndAlso runFont.Size <> Parameters.FontSizeAbsolute Then
                runFont.Size = Parameters.FontSizeAbsolute
                Return True
            ElseIf Not Parameters.IsAbsoluteFontSize AndAlso Parameters.FontSizeDelta <> 0 Then
                ' Add FontSizeDelta to run.Font.Size
                Dim newRunSize As Single = Math.Max(1, runFont.Size + Parameters.FontSizeDelta)
                If runFont.Size <> newRunSize Then
                    runFont.Size = newRunSize
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' TextRange2 variant of the size change, with the same rules as the chart font version.
    ''' </summary>
    Private Function ChangeFontSize(run As OfficeApi.TextRange2) As Boolean
        If Not Parameters.FindOnly AndAlso Parameters.ChangeFontSize Then
            If Parameters.IsAbsoluteFontSize AndAlso run.Font.Size <> Parameters.FontSizeAbsolute Then
                run.Font.Size = Parameters.FontSizeAbsolute
                Return True
            ElseIf Not Parameters.IsAbsoluteFontSize AndAlso Parameters.FontSizeDelta <> 0 Then
                Dim newRunSize As Single = Math.Max(1, run.Font.Size + Parameters.FontSizeDelta)
                If run.Font.Size <> newRunSize Then
                    run.Font.Size = newRunSize
                    Return True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' TextRange2 twin of ReplaceFontInTextRange, used for chart text. An empty matching range is a
    ''' find hit or gets a temporary space, but here without the bold, italic and size checks. Runs
    ''' are walked backwards from Runs.Count with no extra index for a trailing carriage return.
    ''' Returns 1 if anything changed, else 0.
    ''' </summary>
    Private Function ReplaceFontInTextRange2(textRange As OfficeApi.TextRange2, newFontName As String) As Integer
        Dim removeTempSpace As Boolean
        Dim changed As Boolean = False

        Try
            Try
                ' make sure any text in textbox is immediately resolved to a run
                If Parameters.ReplaceEmptyTextboxes AndAlso textRange.Text = "" AndAlso textRange.Runs.Count = 0 AndAlso
                   MatchFontName(textRange) Then
                    If Parameters.FindOnly Then
                        ' we can't find a TextRange2 object if no shape is selected
                        Return 1
                    Else
                        textRange.Text = " "
                        removeTempSpace = True
                    End If
                End If

                For i = textRange.Runs.Count To 1 Step -1
                    Try
                        Dim rangeRuns As OfficeApi.TextRange2 = textRange.Runs(i)
                        If MatchFontName(rangeRuns) Then
                            If Parameters.Bold = -2 OrElse Parameters.Bold = rangeRuns.Font.Bold Then
                                If Parameters.Italic = -2 OrElse Parameters.Italic = rangeRuns.Font.Italic Then
                                    If rangeRuns.Font.Size >= Parameters.FontSizeMinimum AndAlso
                                   rangeRuns.Font.Size <= Parameters.FontSizeMaximum Then

                                        If Parameters.FindOnly Then
                                            Found.Run2 = rangeRuns
                                            Return 1
                                        End If
                                        ' update font, remember if something actually changed.
                                        If (Parameters.ChangeFontName AndAlso rangeRuns.Font.Name <> newFontName) OrElse Parameters.ChangeFontSize Then
                                            Dim tRange As New List(Of OfficeApi.TextRange2)
                                            If Parameters.CharacterSet = -2 Then
                                                tRange.Add(rangeRuns)
                                            Else
                                                For Each trn As OfficeApi.TextRange2 In rangeRuns.Characters
                                                    tRange.Add(trn)
                                                Next
                                            End If

                                            For Each rangeRuns In tRange
                                                If DoLatinCharacterSetUpdate(rangeRuns.Text) Then
                                                    ' Should be a selection for font in the user form to change Complex Script, Latin and Complex fonts or not

                                                    If Parameters.ChangeFontName Then
                                                        rangeRuns.Font.Name = newFontName
                                                        rangeRuns.Font.NameFarEast = newFontName ' set the far east font too 
                                                        rangeRuns.Font.NameComplexScript = newFontName ' set the complex script font too 
                                                        changed = True
                                                    End If
                                                    changed = changed Or ChangeFontSize(rangeRuns)
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
            If removeTempSpace AndAlso textRange.Text = " " Then textRange.Text = ""
        Catch
        End Try
        Return If(changed, 1, 0)
    End Function

    ''' <summary>
    ''' Filters a chart font (legend entry, data table, tick labels or data label) by name, bold,
    ''' italic and size, then sets its name and size. A font already named newFontName is skipped
    ''' entirely, including any size change. In find mode a match returns 1 without editing.
    ''' </summary>
    Private Function ReplaceFontInChartFont(font As PowerPointApi.ChartFont, newFontName As String) As Integer

        Dim changed As Boolean = False
        Try
            If Parameters.AllFontNamesSelected OrElse
                 Parameters.OldFontSystemNames.Contains(font.Name) Then
                If font.Name <> newFontName Then
                    If Parameters.Bold = -2 OrElse Parameters.Bold = font.Bold Then
                        If Parameters.Italic = -2 OrElse Parameters.Italic = font.Italic Then
                            If font.Size >= Parameters.FontSizeMinimum AndAlso font.Size <= Parameters.FontSizeMaximum Then

                                If Parameters.FindOnly Then
                                    Return 1
                                Else
                                    If Parameters.ChangeFontName Then
                                        font.Name = newFontName
                                        changed = True
                                    End If
                                    changed = changed Or ChangeFontSize(font)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch
        End Try
        Return If(changed, 1, 0)
    End Function

    ''' <summary>
    ''' Covers the chart's parts in order: overall text, title, legend and each legend entry, data
    ''' table, every axis group and type combination (title, then tick labels when shown), and each
    ''' series' data labels. Most parts sit in their own Try, so one failing part does not stop the
    ''' rest. In find mode the first positive count returns at once; otherwise the result is 1 if
    ''' any part changed, else 0.
    ''' </summary>
    Private Function ReplaceFontInChart(tableShape As PowerPointApi.Shape, newFontName As String) As Integer
        Dim changed As Boolean = False
        Dim changeCount As Integer

        Try
            If tableShape.HasChart Then
                With tableShape.Chart

                    Dim type As XlChartType = .ChartType
                    Try
                        ' our ChartFont class won't do to access the right data ...
                        changeCount += ReplaceFontInTextRange2(.Format.TextFrame2.TextRange, newFontName)

                        If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                    Catch
                    End Try
                    ' PART 2: Updating chart title:
                    'https://docs.microsoft.com/en-us/previous-versions/office/developer/office-2003/cc579372(v%3doffice.11)
                    If .HasTitle Then
                        Try    ' In case protected
                            changeCount += ReplaceFontInTextRange2(.ChartTitle.Format.TextFrame2.TextRange, newFontName)
                            If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                        Catch
                        End Try
                    End If

                    If .HasLegend Then
                        Try
                            changeCount += ReplaceFontInTextRange2(.Legend.Format.TextFrame2.TextRange, newFontName)
                            If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                        Catch
                        End Try
                        For i = 1 To .Legend.LegendEntries.Count
                            With DirectCast(.Legend.LegendEntries(i), PowerPointApi.LegendEntry)
                                changeCount += ReplaceFontInChartFont(.Font, newFontName)
                                If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                            End With
                        Next
                    End If

                    If .HasDataTable Then
                        Try
                            changeCount += ReplaceFontInChartFont(.DataTable.Font, newFontName)
                            If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                        Catch
                        End Try
                    End If

                    Try
                        ' Every defined axis group and type pair is tried, and pairs with no axis
                        ' raise an error that the inner Catch absorbs.
                        For Each axisGroup As PowerPointApi.Enums.XlAxisGroup In [Enum].GetValues(GetType(PowerPointApi.Enums.XlAxisGroup))
                            For Each axisType As PowerPointApi.Enums.XlAxisType In [Enum].GetValues(GetType(PowerPointApi.Enums.XlAxisType))
                                Try
                                    With DirectCast(.Axes(axisType, axisGroup), PowerPointApi.Axis)
                                        If .HasTitle Then
                                            changeCount += ReplaceFontInTextRange2(.AxisTitle.Format.TextFrame2.TextRange, newFontName)
                                            If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                                        End If
                                        Try
                                            If .TickLabelPosition <> NetOffice.OfficeApi.Enums.XlTickLabelPosition.xlTickLabelPositionNone Then
                                                With .TickLabels
                                                    changeCount += ReplaceFontInChartFont(.Font, newFontName)
                                                    If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                                                End With
                                            End If
                                        Catch
                                        End Try
                                    End With
                                Catch
                                End Try
                            Next
                        Next
                    Catch
                    End Try

                    For j = 1 To .SeriesCollection.Count
                        With DirectCast(.SeriesCollection(j), PowerPointApi.Series)
                            Try
                                For k = 1 To .DataLabels.Count
                                    Try
                                        ' Each data label is first handled through its ChartFont.
                                        ' If that fails, the label's TextFrame2 text is processed
                                        ' instead.
                                        With DirectCast(.DataLabels(k), PowerPointApi.DataLabel)
                                            changeCount += ReplaceFontInChartFont(.Font, newFontName)
                                            If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                                        End With
                                    Catch ex As Exception
                                        changeCount += ReplaceFontInTextRange2(.DataLabels(k).Format.TextFrame2.TextRange, newFontName)
                                        If Parameters.FindOnly AndAlso changeCount > 0 Then Return changeCount
                                    End Try
                                Next
                            Catch ex As Exception
                            End Try
                        End With
                    Next

                End With
            End If
        Catch
        End Try
        ShapesLocked += If(changed, 1, 0)
        Return If(changeCount > 0, 1, 0)
    End Function

    ''' <summary>
    ''' Visits every cell by row and column and runs the text-range routine on cells that have a
    ''' text frame and either have text or ReplaceEmptyTextboxes is on. In find mode the first hit
    ''' returns 1; otherwise the result is 1 if any cell changed, and a shape whose Table is Nothing
    ''' returns 0.
    ''' </summary>
    Private Function ReplaceFontInTable(tableShape As PowerPointApi.Shape, newFontName As String) As Integer
        Dim changed As Boolean = False

        If tableShape.Table Is Nothing Then Return Nothing
        Try
            With tableShape.Table
                For i = 1 To .Rows.Count
                    For j = 1 To .Columns.Count
                        With .Cell(i, j)
                            If CInt(.Shape.HasTextFrame) = -1 Then
                                If Parameters.ReplaceEmptyTextboxes OrElse CInt(.Shape.TextFrame.HasText) = -1 Then
                                    ' The Integer result is used as a Boolean, so 1 counts as a
                                    ' change and 0 as none.
                                    If ReplaceFontInTextRange(.Shape.TextFrame.TextRange, newFontName) Then
                                        If Parameters.FindOnly Then Return 1
                                        changed = True
                                    End If
                                End If
                            End If
                        End With
                    Next
                Next
            End With
        Catch
        End Try
        Return If(changed, 1, 0)
    End Function

#End Region

End Class
