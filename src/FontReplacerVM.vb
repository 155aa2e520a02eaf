' View model for a PowerPoint dialog that finds or replaces fonts by name, style, size and
' character set. Most public properties read and write one ReplaceFontSettingsModel, and each
' setter also writes the value to My.Settings so the dialog reopens as it was left. A
' JSON-serialized history of these models backs the preset list; selecting a preset copies it into
' the live properties. ReplaceFonts turns the properties into a ReplaceFont.Options, runs
' ReplaceFont.FindReplace, and then either selects the first match or reports a summary. Option
' Compare Text makes every = and <> between strings here ignore case, but not String.EndsWith or
' LINQ's Intersect.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Input
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports Newtonsoft.Json
Imports QuaveVan.My
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi
Imports QuaveVan.ProofingLib
Imports QuaveVan.ProofingLib.ViewModels

''' <summary>
''' Keeps the class out of any COM type export from the add-in assembly.
''' </summary>
<ComVisible(False)>
Public Class FontReplacerVM
    Inherits CloseableViewModel
    Implements INotifyPropertyChanged

    ' Settings
    Private CurrentSettings As ReplaceFontSettingsModel
    ''' <summary>
    ''' Starts True and changes only through the LoadingFonts setter.
    ''' </summary>
    Private _loadingFonts As Boolean = True

    Private _backgroundColor As Windows.Media.SolidColorBrush

    ''' <summary>
    ''' Texts shown in the three search combo boxes; ReplaceFonts maps them to tri-states by text
    ''' comparison, and My.Settings stores them as text.
    ''' </summary>
    Protected Friend Const Any As String = "Any"
    Protected Friend Const Italics As String = "Italics"
    Protected Friend Const NotItalics As String = "Not Italics"
    Protected Friend Const Bold As String = "Bold"
    Protected Friend Const NotBold As String = "Not Bold"
    Protected Friend Const Latin As String = "Latin"
    Protected Friend Const NonLatin As String = "Non-latin"

#Region "Properities"
    ''' <summary>
    ''' Assigned inline, unlike the other commands, which the constructor creates.
    ''' </summary>
    Public ReadOnly Property OpenUrlCommand As ICommand = New RelayCommand(AddressOf OpenUrl)

    ' Load Previous replacements
    Private _PreviousReplacements As ObservableCollection(Of ReplaceFontSettingsModel)
    ''' <summary>
    ''' The setter also notifies SelectedSetting and PreviousReplacementsExist, since both depend on
    ''' the list's contents.
    ''' </summary>
    Public Property PreviousReplacements() As ObservableCollection(Of ReplaceFontSettingsModel)
        Get
            Return _PreviousReplacements
        End Get
        Set(ByVal value As ObservableCollection(Of ReplaceFontSettingsModel))
            _PreviousReplacements = value
            Me.OnPropertyChanged("PreviousReplacements")
            Me.OnPropertyChanged("SelectedSetting")
            Me.OnPropertyChanged("PreviousReplacementsExist")

        End Set
    End Property
    Private _PreviousReplacementsExist As Boolean
    ''' <summary>
    ''' The getter is derived and ignores the backing field: it is True only while the history has
    ''' at least one entry and a preset is selected.
    ''' </summary>
    Public Property PreviousReplacementsExist() As Boolean
        Get
            Return (_PreviousReplacements.Count > 0 AndAlso SelectedSetting IsNot Nothing)
        End Get
        Set(ByVal value As Boolean)
            _PreviousReplacementsExist = value
            Me.OnPropertyChanged("PreviousReplacementsExist")
        End Set
    End Property

    Private _selectedSetting As ReplaceFontSettingsModel
    ' Set Preset replacement list
    Public Property SelectedSetting() As ReplaceFontSettingsModel
        Get

            Return _selectedSetting
        End Get
        Set(ByVal value As ReplaceFontSettingsModel)

            ' A non-Nothing preset is copied into the live settings at once; setting Nothing only
            ' clears the selection and leaves the current values alone.
            _selectedSetting = value
            If value IsNot Nothing Then LoadSettings(_selectedSetting)

            Me.OnPropertyChanged("SelectedSetting")
            Me.OnPropertyChanged("PreviousReplacements")
            Me.OnPropertyChanged("PreviousReplacementsExist")


        End Set
    End Property
    ''' <summary>
    ''' Appends a snapshot named from CurrentSettings.CustomName, without prompting, then selects
    ''' the new last entry. That selection runs LoadSettings on values equal to the current ones.
    ''' </summary>
    Private Sub SavePresetItem()
        SaveCurrentSettingsToHistory(False, False)
        SelectedSetting = PreviousReplacements(PreviousReplacements.Count - 1)

        'populate list with modified list
        Me.OnPropertyChanged("SelectedSetting")
        Me.OnPropertyChanged("PreviousReplacements")
        Me.OnPropertyChanged("PreviousReplacementsExist")

    End Sub
    ''' <summary>
    ''' Removes the selected preset from the history, selects a neighbour and persists the shortened
    ''' list.
    ''' </summary>
    Private Sub RemovePresetItem()

        If SelectedSetting IsNot Nothing Then

            ' Presets are matched by Name, ignoring case, together with Time, rather than by
            ' reference. The loop scans from the end and stops at the first match.
            For i = PreviousReplacements.Count - 1 To 0 Step -1
                If (SelectedSetting.Name = PreviousReplacements(i).Name AndAlso SelectedSetting.Time = PreviousReplacements(i).Time) Then

                    ' Example with three entries: removing index 2 selects index 1. Removing index
                    ' 0 selects the new index 0, which was index 1. Removing the only entry
                    ' selects Nothing. A new selection reloads that preset into the dialog.
                    PreviousReplacements.RemoveAt(i)
                    ' Select previous item in list 
                    SelectedSetting = If(PreviousReplacements.Count > 0, PreviousReplacements(If(i = 0, 0, i - 1)), Nothing)

                    Exit For
                End If

            Next
            SavePreviousItems(PreviousReplacements)

            'populate list with modified list
            Me.OnPropertyChanged("SelectedSetting")
            Me.OnPropertyChanged("PreviousReplacements")
            Me.OnPropertyChanged("PreviousReplacementsExist")

        End If

    End Sub
    ''' <summary>
    ''' Snapshots the live settings into a new history entry, stores it as the last-used settings
    ''' and appends it to the persisted history.
    ''' </summary>
    Private Sub SaveCurrentSettingsToHistory(findOnly As Boolean, Optional promptName As Boolean = False)

        Dim ProfileName As String = ""
        If promptName Then
            ' The prompt box is placed at 10,10. An empty reply, or Cancel, which InputBox returns
            ' as an empty string, leaves the name empty.
            Dim response As String = InputBox("Enter the name for this preset:", "Preset name", "", 10, 10)

            If response <> "" Then
                ProfileName = response
            End If
        Else
            ProfileName = CurrentSettings.CustomName
        End If

        Dim PreviousSettingsModel = New ReplaceFontSettingsModel
        With PreviousSettingsModel

            .Name = ProfileName
            .Time = DateAndTime.Now

            .SelectedOldFontNames = New ObservableCollection(Of String)
            ' Heading and body entries keep their identifier suffix, so a preset stores the same
            ' display strings the list shows.
            Dim oldFontNames As List(Of String) = SelectOldFontNamesWithoutComments(SelectedOldFontNames, True, False)
            For Each s As String In oldFontNames

                .SelectedOldFontNames.Add(s)

            Next
            ' All fonts count as selected when the count of selected names equals the count of
            ' fonts in the presentation.
            .AllFontsSelected = AvailableFonts.Count = oldFontNames.Count
            .TextStylesAll = TextStylesAll
            .FontSizeMinimum = FontSizeMinimum
            .FontSizeMaximum = FontSizeMaximum
            ' Each option is looked up again in its item list by text, so the snapshot holds a
            ' list instance. A Nothing text counts as Any, and a text not in the list yields
            ' Nothing.
            .BoldSearchOption = BoldItems.FirstOrDefault(Function(item) item.Text = If(BoldSearchOption.Text, Any))
            .ItalicSearchOption = ItalicItems.FirstOrDefault(Function(item) item.Text = If(ItalicSearchOption.Text, Any))
            .CharacterSetSearchOption = CharacterSetItems.FirstOrDefault(Function(item) item.Text = If(CharacterSetSearchOption.Text, Any))


            ' This field list must match the one in LoadSettings. A field added to one and not the
            ' other will be saved but not restored, or restored but never saved.
            .Advanced = Advanced
            .ChangeFontName = ChangeFontName
            .InheritThemeFonts = InheritThemeFonts

            .CustomTitleFontName = CustomTitleFontName
            .CustomBodyFontName = CustomBodyFontName

            .ChangeFontSize = ChangeFontSize
            .IsAbsoluteFont = IsAbsoluteFont

            .FontSizeDelta = FontSizeDelta
            .FontSizeAbsolute = FontSizeAbsolute

            .UpdateSlides = UpdateSlides
            .SlideSelectionMode = SlideSelectionMode

            .UpdateSlideMasters = UpdateSlideMasters
            .UpdateNoteMaster = UpdateNoteMaster
            .UpdateHandoutMaster = UpdateHandoutMaster
        End With

        ' The single snapshot is written as the last settings before it joins the history, then
        ' the whole history is written again.
        Settings.FontReplaceLastSettings = SerializeToJson(PreviousSettingsModel, Formatting.None)
        PreviousReplacements.Add(PreviousSettingsModel)
        SavePreviousItems(PreviousReplacements)

    End Sub
    ''' <summary>
    ''' Copies by serializing with SerializeToJson and reading back with Json.NET, so the copy is a
    ''' new object graph holding only what that serialization writes.
    ''' </summary>
    Public Function DeepCopy(Of T)(ByVal item As T) As T
        Return JsonConvert.DeserializeObject(Of T)(SerializeToJson(item, Formatting.Indented))
    End Function
    ''' <summary>
    ''' Rewrites the whole history setting on every call; there is no incremental save.
    ''' </summary>
    Public Sub SavePreviousItems(history As ObservableCollection(Of ReplaceFontSettingsModel))
        Settings.FontReplaceHistory = SerializeToJson(history, Formatting.None)
    End Sub
    Public Function LoadPreviousItems() As ObservableCollection(Of ReplaceFontSettingsModel)

        ' An empty JSON object cannot be read as a collection, so a stored "{}" is changed to an
        ' empty array first, and the call returns an empty list.
        If Settings.FontReplaceHistory = "{}" Then Settings.FontReplaceHistory = "[]"

        Return JsonConvert.DeserializeObject(Of ObservableCollection(Of ReplaceFontSettingsModel))(Settings.FontReplaceHistory)
    End Function
    ''' <summary>
    ''' Returns a new empty list and leaves PreviousReplacements as it is; the caller decides where
    ''' the result goes.
    ''' </summary>
    Public Function ResetItems() As ObservableCollection(Of ReplaceFontSettingsModel)
        Return New ObservableCollection(Of ReplaceFontSettingsModel)
    End Function
    Public Sub SyncWithHistory()
    End Sub
    ''' <summary>
    ''' Copies a preset into the live properties through their setters, so each value is also
    ''' written to My.Settings and raises its change notification.
    ''' </summary>
    Private Sub LoadSettings(newSettings As ReplaceFontSettingsModel)
        With newSettings

            ' The preset's own collection becomes the current selection without being copied, so
            ' later changes to the selection also change that history entry.
            SelectedOldFontNames = .SelectedOldFontNames
            TextStylesAll = .TextStylesAll
            FontSizeMinimum = .FontSizeMinimum
            FontSizeMaximum = .FontSizeMaximum
            ' Maps the preset's deserialized option objects back to the matching combo list
            ' instances by text, so each property holds an item from its list.
            BoldSearchOption = BoldItems.FirstOrDefault(Function(item) item.Text = If(.BoldSearchOption.Text, Any))
            ItalicSearchOption = ItalicItems.FirstOrDefault(Function(item) item.Text = If(.ItalicSearchOption.Text, Any))
            CharacterSetSearchOption = CharacterSetItems.FirstOrDefault(Function(item) item.Text = If(.CharacterSetSearchOption.Text, Any))


            Advanced = .Advanced
            ChangeFontName = .ChangeFontName
            InheritThemeFonts = .InheritThemeFonts

            CustomTitleFontName = .CustomTitleFontName
            CustomBodyFontName = .CustomBodyFontName

            ChangeFontSize = .ChangeFontSize
            IsAbsoluteFont = .IsAbsoluteFont

            FontSizeDelta = .FontSizeDelta
            FontSizeAbsolute = .FontSizeAbsolute

            UpdateSlides = .UpdateSlides
            SlideSelectionMode = .SlideSelectionMode

            UpdateSlideMasters = .UpdateSlideMasters
            UpdateNoteMaster = .UpdateNoteMaster
            UpdateHandoutMaster = .UpdateHandoutMaster

        End With
    End Sub
    ''' <summary>
    ''' The backing field is typed Object and is cast back to ThemeChange on each read.
    ''' </summary>
    Public Property OfficeThemeColor As ThemeChange
        Get
            Return CType(_officeThemeColor, ThemeChange)
        End Get
        Set(value As ThemeChange)
            _officeThemeColor = value
            OnPropertyChanged("OfficeThemeColor")
        End Set
    End Property

    Public Property BackgroundColor As Windows.Media.SolidColorBrush

        Get
            Return _backgroundColor
        End Get
        Set(ByVal value As Windows.Media.SolidColorBrush)

            _backgroundColor = value
            ' CallerMemberName supplies "BackgroundColor" as the property name.
            OnPropertyChanged()

        End Set
    End Property
    Private _foregroundColor As Windows.Media.SolidColorBrush

    Public Property ForegroundColor As Windows.Media.SolidColorBrush

        Get
            Return _foregroundColor
        End Get
        Set(ByVal value As Windows.Media.SolidColorBrush)
            _foregroundColor = value
            OnPropertyChanged()
        End Set
    End Property
    ''' <summary>
    ''' These read-only properties are set once in the constructor through their generated
    ''' _HeadingColor and _ForegroundColorHyperlink backing fields.
    ''' </summary>
    Public ReadOnly Property HeadingColor As Windows.Media.SolidColorBrush

    Public ReadOnly Property ForegroundColorHyperlink As Windows.Media.SolidColorBrush
    ''' <summary>
    ''' Non-empty font names found in the active presentation. RefreshFontListAsync clears and
    ''' refills this same instance, so it must exist before the first refresh.
    ''' </summary>
    Public Property AvailableFonts As ObservableCollection(Of String)

        Get
            Return _AvailableFonts
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            _AvailableFonts = value
            OnPropertyChanged("AvailableFonts")
        End Set
    End Property
    Private _AvailableFonts As ObservableCollection(Of String)
    ''' <summary>
    ''' Replaced with a new collection built from FontListAll(True) each time theme fonts load.
    ''' </summary>
    Public Property AllFonts As ObservableCollection(Of String)
        Get
            Return _AllFonts
        End Get
        Set(ByVal value As ObservableCollection(Of String))
            _AllFonts = value
            OnPropertyChanged("AllFonts")
        End Set
    End Property
    Private _AllFonts As ObservableCollection(Of String)
    Private _Fonts As ObservableCollection(Of String)
    ''' <summary>
    ''' The selection lives in CurrentSettings and is also serialized to My.Settings on every
    ''' assignment. The setter notifies SelectedSetting as well.
    ''' </summary>
    Public Property SelectedOldFontNames As ObservableCollection(Of String)
        Get
            Return CurrentSettings.SelectedOldFontNames
        End Get
        Set(ByVal value As ObservableCollection(Of String))

            CurrentSettings.SelectedOldFontNames = value
            Settings.FontReplaceSelectedOldFontNames = SerializeToJson(value, Formatting.None)
            OnPropertyChanged("SelectedOldFontNames")
            OnPropertyChanged("SelectedSetting")

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Reads the theme fonts of the active presentation and its notes and handout masters into the
    ''' display properties. All the steps share one Try, so a failure at any step skips the later
    ''' ones and is only logged.
    ''' </summary>
    Private Sub LoadThemeFonts()


        Try

            AllFonts = New ObservableCollection(Of String)(FontListAll(True))

            ' Built from the Latin theme fonts of the active presentation; ReplaceFonts passes
            ' this list on in its options.
            LatinThemeFonts = New ThemeFonts(Appl, Appl.ActivePresentation).LatinThemes

            Dim themeFont As NetOffice.OfficeApi.ThemeFontScheme = FontListTheme()
            ' The null-conditional access sets TitleFont and BodyFont to Nothing when
            ' FontListTheme returns no scheme.
            TitleFont = themeFont?.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name
            BodyFont = themeFont?.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name

            ' NoteFont is set only when a notes master exists; otherwise it keeps its earlier
            ' value.
            If Appl.ActivePresentation.HasNotesMaster Then
                With Appl.ActivePresentation.NotesMaster

                    Dim themeFontN As NetOffice.OfficeApi.ThemeFontScheme = .Theme.ThemeFontScheme
                    Dim TitleFontN As String = themeFontN.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                    Dim BodyFontN As String = themeFontN.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                    ' Produces, for example, "Title: Calibri Light    Body: Calibri", with four
                    ' spaces between the parts.
                    NoteFont = $"Title: {TitleFontN}    Body: {BodyFontN}"
                End With

            End If
            With Appl.ActivePresentation.HandoutMaster
                Dim themeFontH As NetOffice.OfficeApi.ThemeFontScheme = .Theme.ThemeFontScheme
                Dim TitleFontH As String = themeFontH.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                Dim BodyFontH As String = themeFontH.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                ' HandoutFont is updated only when the handout title font name is not empty.
                If TitleFontH <> "" Then
                    HandoutFont = $"Title: {TitleFontH}    Body: {BodyFontH}"
                End If
            End With

        Catch ex As Exception

            SaveLog("ERROR", LogType.LogError, $"LoadThemeFonts {ex.ToString}")
        End Try

    End Sub
    ''' <summary>
    ''' Runs synchronously on the caller's thread. It reads the presentation's fonts, reloads theme
    ''' fonts, then clears AvailableFonts and refills it in place.
    ''' </summary>
    Private Sub RefreshFontListAsync()
        Dim fontList As New List(Of String)
        ' The font list is read before LoadThemeFonts and before the clear, so the old list stays
        ' in place until new data exists.
        fontList = FontListPresentation(MsoFontLanguageIndex.msoThemeLatin)

        LoadThemeFonts()
        AvailableFonts.Clear()
        ' An exception while refilling is swallowed, which can leave a partly filled list.
        Try
            'Available fonts is a filtered select of presentation fonts
            For Each s As String In fontList

                If s <> "" Then

                    AvailableFonts.Add(s)

                End If

            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ToggleAdvanced()
        ' Goes through the Advanced setter, so the new mode is persisted as well.
        Advanced = Not Advanced

    End Sub
    Private Sub FindFonts()
        ' Runs the same pipeline as replacement with findOnly True, which skips the name and size
        ' validations and selects the first match.
        ReplaceFonts(True)
    End Sub

    ''' <summary>
    ''' Validates the dialog state, builds the options, runs FindReplace, then either navigates to a
    ''' match or shows a summary and offers another run. Each failed check shows a message and exits
    ''' before the presentation is touched.
    ''' </summary>
    Private Sub ReplaceFonts(Optional findOnly As Boolean = False)
        Try
            Dim app = Appl

            ' p keeps the display entries, including the heading and body suffixes. sGS strips
            ' those suffixes to bare font names, for example an entry ending in
            ' CommonBL.headingTextIdentifier loses that suffix.
            Dim p = SelectOldFontNamesWithoutComments(SelectedOldFontNames, True)
            ' The selection is persisted even when validation below stops the run.
            Settings.FontReplaceSelectedOldFontNames = SerializeToJson(SelectedOldFontNames, Formatting.None)

            Dim sGS = SelectOldFontNamesWithoutComments(SelectedOldFontNames, True, True)
            If p.Count = 0 Then
                MyMsgBox("Please select one or more fonts to find", vbExclamation)
                Exit Sub
            End If
            If Not findOnly AndAlso Not ChangeFontName AndAlso Not ChangeFontSize Then
                MyMsgBox("Please select whether to set the font and/or size", vbExclamation)
                Exit Sub
            End If
            If Not findOnly AndAlso Not UpdateSlideMasters AndAlso Not ChangeFontName AndAlso Not ChangeFontSize Then
                MyMsgBox("Please select whether to replace Slide Master and/or Slide fonts or size", vbExclamation)
                Exit Sub
            End If

            ' In Advanced mode, replacing needs at least one location to update: the slides or one
            ' of the three masters.
            If Not findOnly AndAlso Advanced AndAlso Not UpdateSlideMasters AndAlso Not UpdateSlides AndAlso Not UpdateHandoutMaster AndAlso Not UpdateNoteMaster Then
                MyMsgBox("Please select at least on location to update: Slide or Masters", vbExclamation)
                Exit Sub
            End If
            If Not findOnly Then
                ' Advanced mode needs both title and body names. Simple mode needs only the body
                ' name, because it is used for titles too.
                If Advanced AndAlso ChangeFontName Then
                    If CustomTitleFontName = "" OrElse CustomBodyFontName = "" Then
                        MyMsgBox("Please choose both font names to replace", vbExclamation)
                        Exit Sub
                    End If
                ElseIf Not Advanced AndAlso ChangeFontName Then
                    If CustomBodyFontName = "" Then
                        MyMsgBox("Please choose font name to replace", vbExclamation)
                        Exit Sub
                    End If
                End If
            End If


            Dim rf As New ReplaceFont(app)
            ' Several values are derived rather than copied. In simple mode the body name serves
            ' as the title font, UpdateSlides is always True, and all three masters are updated
            ' only when AllSlides is chosen. Titles, Body and ReplaceEmptyTextboxes are fixed
            ' True, so ReplaceTitles and ReplaceBody are not consulted. TextStylesAll widens the
            ' size range to 0 through 9999 and sets every style filter to Mixed. Otherwise "Any"
            ' gives Mixed, "Not Bold" gives False and "Bold" gives True; italic follows the same
            ' pattern, and "Non-latin" gives False while "Latin" gives True.
            Dim r As New ReplaceFont.Options With {
                .FindOnly = findOnly,
                .TitleFont = If(Advanced, If(InheritThemeFonts, ReplaceFont.ThemeFontName(ReplaceFont.FontType.Headings, FontLang), CustomTitleFontName), CustomBodyFontName),
                .BodyFont = If(Advanced, If(InheritThemeFonts, ReplaceFont.ThemeFontName(ReplaceFont.FontType.Body, FontLang), CustomBodyFontName), CustomBodyFontName),
                .OldFontSystemNames = sGS,
                .OldFontDisplayNames = p,
                .AllFontNamesSelected = AvailableFonts.Count = SelectedOldFontNames.Count,
                .FontSizeMinimum = If(TextStylesAll, 0.0F, FontSizeMinimum),
                .FontSizeMaximum = If(TextStylesAll, 9999.0F, FontSizeMaximum),
                .Bold = If(TextStylesAll OrElse (BoldSearchOption.Text = Any), MsoTriState.msoTriStateMixed, If(BoldSearchOption.Text = NotBold, MsoTriState.msoFalse, MsoTriState.msoTrue)),
                .Italic = If(TextStylesAll OrElse (ItalicSearchOption.Text = Any), MsoTriState.msoTriStateMixed, If(ItalicSearchOption.Text = NotItalics, MsoTriState.msoFalse, MsoTriState.msoTrue)),
                .CharacterSet = If(TextStylesAll OrElse (CharacterSetSearchOption.Text = Any), MsoTriState.msoTriStateMixed, If(CharacterSetSearchOption.Text = NonLatin, MsoTriState.msoFalse, MsoTriState.msoTrue)), ' Western Alphabetical Text
                .InheritThemeFonts = Advanced AndAlso InheritThemeFonts,
                .UpdateThemeFontsAndStyles = Advanced,
                .TextStylesAll = TextStylesAll,
                .SelectionMode = SlideSelectionMode,
                .Titles = True,
                .Body = True,
                .ReplaceEmptyTextboxes = True,
                .UpdateSlides = If(Advanced = False, True, UpdateSlides),
                .UpdateSlideMasters = (Advanced AndAlso UpdateSlideMasters) OrElse (Not Advanced AndAlso SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides), ' Do slide masters only if all slides selected
                .UpdateNoteMaster = (Advanced AndAlso UpdateNoteMaster) OrElse (Not Advanced AndAlso SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides),
                .UpdateHandoutMaster = (Advanced AndAlso UpdateHandoutMaster) OrElse (Not Advanced AndAlso SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides),
                .FontSizeDelta = FontSizeDelta,
                .FontSizeAbsolute = FontSizeAbsolute,
                .IsAbsoluteFontSize = IsAbsoluteFont,
                .ChangeFontSize = Me.ChangeFontSize,
                .ChangeFontName = ChangeFontName,
                .LatinThemeFonts = LatinThemeFonts
                }
            ' The second argument is the inverse of findOnly. The result names where the first
            ' match lies through Master, Run, Shape, Slide and CustomLayout.
            With rf.FindReplace(r, Not findOnly)
                If findOnly Then

                    ' When the result is flagged as a master, find mode shows nothing and selects
                    ' nothing.
                    If Not .Master Then
                        ' All four locations Nothing means no match. The message differs between
                        ' AllSlides and selected slides.
                        If .Run Is Nothing AndAlso .Shape Is Nothing AndAlso .Slide Is Nothing AndAlso .CustomLayout Is Nothing Then
                            If SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides Then
                                MyMsgBox($"No fonts match your criteria in the presentation slides.{vbCrLf}{vbCrLf}Note: Fonts may also be in the Masters (Slide, Notes or Handout Master)", vbInformation)
                            Else
                                MyMsgBox($"No fonts match your criteria in the selected slides.{vbCrLf}{vbCrLf}Include more slides or enlarge your criteria, otherwise Fonts may be in the Masters (Slide, Notes or Handout Master)", vbInformation)

                            End If
                        Else
                            ' A match on a custom layout opens that layout, then selects the
                            ' matching run if there is one, or else the whole shape.
                            If .CustomLayout IsNot Nothing Then

                                Dim n As New Navigate
                                n.ToCustomLayout(.CustomLayout)
                                If .Run Is Nothing Then
                                    .Shape.Select()

                                Else
                                    .Run.Select()
                                End If

                            ElseIf .Run IsNot Nothing OrElse .Shape IsNot Nothing Then
                                ' Changes slide only when the match is on a different slide index,
                                ' then selects the run, or the shape when no run is given.
                                If Appl.ActiveWindow.View.Slide.SlideIndex <> .Slide.SlideIndex Then
                                    Appl.ActiveWindow.View.GotoSlide(.Slide.SlideIndex)
                                End If
                                If .Run Is Nothing Then
                                    .Shape.Select()

                                Else
                                    .Run.Select()
                                End If


                            End If
                        End If
                    End If
                Else

                    Dim MsgBoxText As String =
                    $"Shapes changed in Slides and Slide Notes: {rf.ShapesChanged}"

                    ' The master count is reported only when at least one master scope was active.
                    If r.UpdateSlideMasters OrElse r.UpdateNoteMaster OrElse r.UpdateHandoutMaster Then MsgBoxText &= $"{vbCrLf}Shapes changed in Slide Masters: {rf.MasterShapesChanged}"

                    Dim lockedShapes As Integer = rf.ShapesLocked

                    'If omitted, don't print details
                    Dim fnam = If(r.AllFontNamesSelected, "All Fonts", StringExtensions.Truncate(String.Join(", ", SelectOldFontNamesWithoutComments(SelectedOldFontNames, True)), 40))
                    ' Each criterion that is not filtered becomes an empty string. For example, a
                    ' Bold option of "Bold" adds ", Bold".
                    Dim boldtext = If(r.TextStylesAll OrElse (BoldSearchOption.Text = Any), "", $", {BoldSearchOption.Text}")
                    Dim langtext = If(r.TextStylesAll OrElse (CharacterSetSearchOption.Text = Any), "", $", {CharacterSetSearchOption.Text}")
                    Dim italicstext = If(r.TextStylesAll OrElse (ItalicSearchOption.Text = Any), "", $", {ItalicSearchOption.Text}")
                    Dim fsize = If(r.TextStylesAll, "", $", {FontSizeMinimum} to {FontSizeMaximum}pt")
                    Dim ftext As String = ""
                    If r.ChangeFontName Then
                        ' One name is shown when the title and body fonts are equal; otherwise
                        ' both full names are shown.
                        If r.TitleFont = r.BodyFont Then
                            ftext = r.TitleFont
                        Else
                            ftext = $"Title: {r.TitleFontFullName}, Body: {r.BodyFontFullName}"
                        End If
                    End If
                    Dim fsizechange As String = ""
                    If r.ChangeFontSize Then
                        If r.IsAbsoluteFontSize Then
                            fsizechange = $" {FontSizeAbsolute}pt"
                        Else
                            ' Only a positive delta gets a "+"; a negative one keeps its own sign.
                            ' For example, 2 gives " +2pt", -1.5 gives " -1.5pt" and 0 gives "
                            ' 0pt".
                            fsizechange = $" {If(FontSizeDelta > 0, "+", "")}{FontSizeDelta}pt"
                        End If
                    End If
                    Dim search = If(SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides, "All Slides", "Selected Slides")
                    ' The scope text mentions slide masters only, even when the notes or handout
                    ' master was also updated.
                    If r.UpdateSlideMasters Then search &= " and Slide Masters"

                    Dim resp As MsgBoxResult = MsgBoxResult.Yes
                    resp = MyMsgBox($"Font replacement complete{vbCrLf}{vbCrLf}" &
                                    $"Criteria:{vbCrLf}" &
                                    $"  Find: {fnam}{boldtext}{italicstext}{langtext}{fsize}{vbCrLf}" &
                                    $"  Replace: {ftext}{fsizechange}{vbCrLf}" &
                                    $"  Scope: {search}" &
                                    $"{vbCrLf}{vbCrLf}{MsgBoxText}" &
                                    If(lockedShapes > 0, $"{vbCrLf}Locked shapes that couldn't be inspected: {lockedShapes}", "") &
                                    $"{vbCrLf}{vbCrLf}Do you wish to replace another font?",
                                    vbInformation + vbYesNo)

                    ' No requests the window to close. Yes reloads the font lists, since the
                    ' replacement changed which fonts the presentation uses. SaveUndo runs in both
                    ' cases.
                    If resp = vbNo Then
                        Close()
                    Else
                        RefreshFontListAsync()
                    End If
                    SaveUndo()


                End If
            End With
        Catch ex As Exception
            ' Errors are logged but not shown to the user.
            SaveLog("ERROR", LogType.LogError, $"Replace fonts: {ex.ToString}")
        Finally
            ' Runs on every path, including the early Exit Sub after a failed validation, because
            ' Finally runs when leaving the Try.
            SaveLog(If(findOnly, "Find Fonts", "Replace Fonts"), LogType.Action)
        End Try
    End Sub
    ''' <summary>
    ''' The presentation seen on the previous check; it is Nothing until the first call.
    ''' </summary>
    Private _lastActivePresentation As Presentation = Nothing
    Protected Friend Sub CheckActivePresentationChange()
        Try
            Dim presentation As Presentation = Appl.ActivePresentation
            If _lastActivePresentation IsNot Nothing AndAlso presentation IsNot Nothing AndAlso _lastActivePresentation.FullName <> presentation.FullName Then
                If presentation IsNot Nothing Then
                    RefreshFontListAsync()
                End If
            End If
            _lastActivePresentation = presentation

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Converts display entries to names used for matching. A Nothing list gives an empty list.
    ''' Entries with neither suffix pass through unchanged.
    ''' </summary>
    Protected Friend Shared Function SelectOldFontNamesWithoutComments(sourceList As ObservableCollection(Of String), Optional withRealName As Boolean = False, Optional withoutSuffix As Boolean = False) As List(Of String)
        Dim result As New List(Of String)
        If sourceList Is Nothing Then Return result
        For i As Integer = 0 To sourceList.Count - 1
            ' EndsWith uses the default culture-sensitive comparison, unaffected by Option Compare
            ' Text. The heading suffix is checked before the body suffix.
            If sourceList(i).EndsWith(CommonBL.headingTextIdentifier) Then
                ' With withRealName False, the entry becomes the Office theme reference "+mj-lt"
                ' for the major Latin font, or "+mn-lt" for the minor one. With withRealName True,
                ' it stays whole, or with withoutSuffix also True it loses its suffix.
                result.Add(If(withRealName, If(withoutSuffix, sourceList(i).Substring(0, sourceList(i).Length - CommonBL.headingTextIdentifier.Length), sourceList(i)), "+mj-lt"))
            ElseIf sourceList(i).EndsWith(CommonBL.bodyTextIdentifier) Then
                result.Add(If(withRealName, If(withoutSuffix, sourceList(i).Substring(0, sourceList(i).Length - CommonBL.bodyTextIdentifier.Length), sourceList(i)), "+mn-lt"))
            Else
                result.Add(sourceList(i))
            End If

        Next
        Return result
    End Function
    ''' <summary>
    ''' Always True, so the find and replace commands are never disabled; all checking happens
    ''' inside ReplaceFonts.
    ''' </summary>
    Private Function CanFindFonts() As Boolean

        Dim answer As Boolean
        answer = True
        Return answer

    End Function

    Private Function CanReplaceFonts() As Boolean

        Dim answer As Boolean
        answer = True
        Return answer

    End Function

#Region " Font Combos"
    ''' <summary>
    ''' Wrapper item for the style combo boxes. Settings and presets identify a choice by its Text,
    ''' not by the object.
    ''' </summary>
    Public Class ComboBoxItemText
        Public Property Text As String
    End Class

    Public Property BoldItems As ObservableCollection(Of ComboBoxItemText)
    Public Property ItalicItems As ObservableCollection(Of ComboBoxItemText)
    Public Property CharacterSetItems As ObservableCollection(Of ComboBoxItemText)

    ''' <summary>
    ''' Filled by LoadThemeFonts and passed to ReplaceFont as part of the options.
    ''' </summary>
    Public Property LatinThemeFonts As ObservableCollection(Of ThemeFonts.ThemeFont)
        Get
            Return _LatinThemeFonts
        End Get
        Set(value As ObservableCollection(Of ThemeFonts.ThemeFont))
            _LatinThemeFonts = value
            OnPropertyChanged("LatinThemeFonts")
        End Set
    End Property
    Private _LatinThemeFonts As ObservableCollection(Of ThemeFonts.ThemeFont)


    ''' <summary>
    ''' Read-only auto properties; the constructor assigns each command.
    ''' </summary>
    Public ReadOnly Property AdvancedCommand As ICommand
    Public ReadOnly Property FindNextFontsCommand As ICommand
    Public ReadOnly Property ReplaceFontsCommand As ICommand
    Public ReadOnly Property FeedbackControl As ICommand
    Public ReadOnly Property RefreshControl As ICommand
    Public ReadOnly Property SavePreset As ICommand
    Public ReadOnly Property RemovePreset As ICommand

    Public ReadOnly Property CancelCommand As ICommand


    Private Sub Feedback()
        ' Opens the feedback address through the shell's default handler.
        System.Diagnostics.Process.Start(CommonBL.findAndReplaceFeedbackURL)

    End Sub

    Private Property _OnlySelection As Boolean = False

    Private Property OnlySelection As Boolean
        Get
            Return _OnlySelection
        End Get
        Set(value As Boolean)
            _OnlySelection = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in CurrentSettings and persisted at once. It switches ReplaceFonts between its simple
    ''' and advanced option mapping.
    ''' </summary>
    Public Property Advanced() As Boolean
        Get
            Return CurrentSettings.Advanced

        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.Advanced = value
            Settings.FontReplaceAdvanced = value
            Me.OnPropertyChanged("Advanced")

        End Set

    End Property
    ''' <summary>
    ''' Created in the constructor and cancelled by Cancel before the window is asked to close.
    ''' </summary>
    Private cancellationTokenSource As CancellationTokenSource
    Private slideStrat As SlideStrategy
    Private proofing As vmProofing
    Private RunStatsSlide As vmProofing.RunsStatistics
    Private RunStatsAllSlide As vmProofing.RunsStatistics
    ''' <summary>
    ''' Captured when the field initializes and captured again in the constructor.
    ''' </summary>
    Private uiContext As SynchronizationContext = SynchronizationContext.Current
    ''' <summary>
    ''' The order of steps matters. CurrentSettings must exist before any property access,
    ''' AvailableFonts must exist before the refresh clears it, and the item lists must exist before
    ''' the saved search options are looked up.
    ''' </summary>
    Public Sub New()

        ' The history loads first; its setter only raises notifications, so it does not need
        ' CurrentSettings.
        Me.PreviousReplacements = LoadPreviousItems()

        CurrentSettings = New ReplaceFontSettingsModel
        CurrentSettings.LoadMySettings()

        AvailableFonts = New ObservableCollection(Of String) ' in case init window is called more than once

        cancellationTokenSource = New CancellationTokenSource
        uiContext = SynchronizationContext.Current
        RefreshFontListAsync()

        ' Saved selections are cut down to fonts present in this presentation. For example, saved
        ' {Arial, Calibri} with presentation fonts {Calibri, Georgia} gives {Calibri}. Intersect
        ' compares case-sensitively, and the setter writes the trimmed list back to My.Settings.
        Dim availableNames As New ObservableCollection(Of String)(CurrentSettings.SelectedOldFontNames.Intersect(AvailableFonts))
        SelectedOldFontNames = availableNames


        ReplaceFontsCommand = New RelayCommand(AddressOf ReplaceFonts, AddressOf CanReplaceFonts)

        FindNextFontsCommand = New RelayCommand(AddressOf FindFonts, AddressOf CanFindFonts)
        AdvancedCommand = New RelayCommand(AddressOf ToggleAdvanced)

        CancelCommand = New RelayCommand(AddressOf Cancel)

        ' The brushes come from the add-in's current Office theme and are set once, when the
        ' window is built.
        OfficeThemeColor = AddinCore.OfficeThemeColor
        BackgroundColor = OfficeThemeColor.BackgroundColor.ToSolidColorBrush
        ForegroundColor = OfficeThemeColor.ForegroundColor(False).ToSolidColorBrush
        _HeadingColor = OfficeThemeColor.ForegroundColorHeading.ToSolidColorBrush()
        _ForegroundColorHyperlink = OfficeThemeColor.ForegroundColorHyperlink.ToSolidColorBrush()
        OnlySelection = True
        FeedbackControl = New RelayCommand(AddressOf Feedback)
        RefreshControl = New RelayCommand(AddressOf RefreshFontListAsync)
        SavePreset = New RelayCommand(AddressOf SavePresetItem)
        RemovePreset = New RelayCommand(AddressOf RemovePresetItem)

        BoldItems = New ObservableCollection(Of ComboBoxItemText) From {
            New ComboBoxItemText With {.Text = Any},
            New ComboBoxItemText With {.Text = Bold},
            New ComboBoxItemText With {.Text = NotBold}
        }
        ItalicItems = New ObservableCollection(Of ComboBoxItemText) From {
            New ComboBoxItemText With {.Text = Any},
            New ComboBoxItemText With {.Text = Italics},
            New ComboBoxItemText With {.Text = NotItalics}
        }
        CharacterSetItems = New ObservableCollection(Of ComboBoxItemText) From {
            New ComboBoxItemText With {.Text = Any},
            New ComboBoxItemText With {.Text = Latin},
            New ComboBoxItemText With {.Text = NonLatin}
            }

        ' A missing setting falls back to "Any". A stored text not in the list gives Nothing, and
        ' the setter then writes that option's Text back to settings.
        BoldSearchOption = BoldItems.FirstOrDefault(Function(item) item.Text = If(My.Settings.FontReplaceBold, Any))

        ItalicSearchOption = ItalicItems.FirstOrDefault(Function(item) item.Text = If(My.Settings.FontReplaceItalic, Any))

        CharacterSetSearchOption = CharacterSetItems.FirstOrDefault(Function(item) item.Text = If(My.Settings.FontReplaceCharacterSet, Any))

    End Sub
    Private _officeThemeColor As Object
    Private _titleFont As String
    Private _bodyFont As String
    Private _noteFont As String
    Private _handoutFont As String

    Public Property TitleFont As String
        Get
            Return _titleFont
        End Get
        Set(value As String)
            _titleFont = value
            OnPropertyChanged("TitleFont")
            OnPropertyChanged("ThemeFontText")
        End Set
    End Property
    Public Property BodyFont As String
        Get
            Return _bodyFont
        End Get
        Set(value As String)
            _bodyFont = value
            OnPropertyChanged("BodyFont")
            OnPropertyChanged("ThemeFontText")
        End Set
    End Property
    Public Property NoteFont As String
        Get
            Return _noteFont
        End Get
        Set(value As String)
            _noteFont = value
            OnPropertyChanged("NoteFont")
        End Set
    End Property
    Public Property HandoutFont As String
        Get
            Return _handoutFont
        End Get
        Set(value As String)
            _handoutFont = value
            OnPropertyChanged("HandoutFont")
        End Set
    End Property
    ''' <summary>
    ''' The getter is built from the title and body fonts, which is why the TitleFont and BodyFont
    ''' setters also notify ThemeFontText.
    ''' </summary>
    Public Property ThemeFontText As String
        Get
            Return $"Slide Title: {_titleFont},   Body: {_bodyFont}"
        End Get
        Set(value As String)
            _themeFontText = value
            OnPropertyChanged("ThemeFontText")
        End Set
    End Property
    Private _themeFontText As String

    ''' <summary>
    ''' The setter also notifies CustomTitleFontName and persists the flag. In Advanced mode this
    ''' flag makes ReplaceFonts use theme font names instead of the custom names.
    ''' </summary>
    Public Property InheritThemeFonts() As Boolean
        Get
            Return CurrentSettings.InheritThemeFonts
        End Get

        Set(ByVal value As Boolean)
            CurrentSettings.InheritThemeFonts = value
            OnPropertyChanged("InheritThemeFonts")
            OnPropertyChanged("CustomTitleFontName")
            Settings.FontReplaceThemeFonts = value
        End Set
    End Property

    ''' <summary>
    ''' When True, ReplaceFonts ignores the size range and every style filter.
    ''' </summary>
    Public Property TextStylesAll() As Boolean
        Get
            Return CurrentSettings.TextStylesAll
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.TextStylesAll = value
            Settings.FontReplaceTextStylesAll = value
            Me.OnPropertyChanged("TextStylesAll")
        End Set
    End Property
    Public Property LoadingFonts() As Boolean
        Get
            Return _loadingFonts
        End Get
        Set(ByVal value As Boolean)
            _loadingFonts = value
            Me.OnPropertyChanged("LoadingFonts")
        End Set
    End Property

    Public Property CustomTitleFontName As String
        Get
            Return CurrentSettings.CustomTitleFontName
        End Get
        Set(ByVal value As String)
            CurrentSettings.CustomTitleFontName = value
            Settings.FontReplaceCustomTitleFontName = value
            Me.OnPropertyChanged("CustomTitleFontName")
        End Set
    End Property
    Public Property CustomBodyFontName As String
        Get
            Return CurrentSettings.CustomBodyFontName
        End Get
        Set(ByVal value As String)
            CurrentSettings.CustomBodyFontName = value
            Settings.FontReplaceCustomBodyFontName = value
            Me.OnPropertyChanged("CustomBodyFontName")
        End Set
    End Property
    Public Property IsAbsoluteFont() As Boolean
        Get
            ' The stored value counts as True whenever it is not zero.
            Return Not (CurrentSettings.IsAbsoluteFont = 0)
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.IsAbsoluteFont = If(value, True, False)
            Settings.FontReplaceIsAbsoluteFont = value
            Me.OnPropertyChanged("IsAbsoluteFont")

        End Set
    End Property
    Public Property ChangeFontSize() As Boolean
        Get
            Return Not (CurrentSettings.ChangeFontSize = 0)
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.ChangeFontSize = If(value, True, False)
            Settings.FontReplaceChangeFontSize = value
            Me.OnPropertyChanged("ChangeFontSize")

        End Set
    End Property
    ''' <summary>
    ''' Applied when IsAbsoluteFont is False. It may be negative, and the summary shows it with its
    ''' sign.
    ''' </summary>
    Public Property FontSizeDelta() As Single
        Get
            Return CurrentSettings.FontSizeDelta
        End Get
        Set(ByVal value As Single)
            CurrentSettings.FontSizeDelta = value
            Settings.FontReplaceSizeDelta = value
            Me.OnPropertyChanged("FontSizeDelta")

        End Set
    End Property
    Public Property FontSizeAbsolute() As Single
        Get
            Return CurrentSettings.FontSizeAbsolute
        End Get
        Set(ByVal value As Single)
            CurrentSettings.FontSizeAbsolute = value
            Settings.FontReplaceAbsoluteFont = value
            Me.OnPropertyChanged("FontSizeAbsolute")

        End Set
    End Property

    Public Property UpdateSlideMasters() As Boolean
        Get
            Return CurrentSettings.UpdateSlideMasters
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.UpdateSlideMasters = value
            Settings.FontReplaceUpdateSlideMasters = value
            Me.OnPropertyChanged("UpdateSlideMasters")
        End Set
    End Property
    Public Property UpdateSlides() As Boolean
        Get
            Return CurrentSettings.UpdateSlides
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.UpdateSlides = value
            Settings.FontReplaceUpdateSlides = value
            Me.OnPropertyChanged("UpdateSlides")
        End Set
    End Property

    Public Property UpdateNoteMaster() As Boolean
        Get
            Return CurrentSettings.UpdateNoteMaster
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.UpdateNoteMaster = value
            Settings.FontReplaceUpdateNoteMaster = value
            Me.OnPropertyChanged("UpdateNoteMaster")
        End Set
    End Property
    Public Property UpdateHandoutMaster() As Boolean
        Get
            Return CurrentSettings.UpdateHandoutMaster
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.UpdateHandoutMaster = value
            Settings.FontReplaceUpdateHandoutMaster = value
            Me.OnPropertyChanged("UpdateHandoutMaster")
        End Set
    End Property
    Public Property ChangeFontName() As Boolean
        Get
            Return CurrentSettings.ChangeFontName
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.ChangeFontName = value
            Settings.FontReplaceChangeFontName = value
            Me.OnPropertyChanged("ChangeFontName")
        End Set
    End Property

    ''' <summary>
    ''' Besides scoping the search, AllSlides decides whether simple mode also updates the masters.
    ''' </summary>
    Public Property SlideSelectionMode() As CustomEnums.SlideSelectionMode
        Get

            Return CurrentSettings.SlideSelectionMode
        End Get
        Set(ByVal value As CustomEnums.SlideSelectionMode)

            CurrentSettings.SlideSelectionMode = value
            Me.OnPropertyChanged("SlideSelectionMode")
            Settings.FontReplaceSelectionMode = value

        End Set
    End Property

    ''' <summary>
    ''' The setter stores the option object and persists its Text, which the constructor later reads
    ''' back to restore the choice.
    ''' </summary>
    Public Property BoldSearchOption() As ComboBoxItemText
        Get
            Return CurrentSettings.BoldSearchOption
        End Get
        Set(ByVal value As ComboBoxItemText)
            CurrentSettings.BoldSearchOption = value
            Me.OnPropertyChanged("BoldSearchOption")
            Settings.FontReplaceBold = CurrentSettings.BoldSearchOption.Text
        End Set
    End Property
    Public Property ItalicSearchOption() As ComboBoxItemText
        Get
            Return CurrentSettings.ItalicSearchOption
        End Get
        Set(ByVal value As ComboBoxItemText)
            CurrentSettings.ItalicSearchOption = value
            Me.OnPropertyChanged("ItalicSearchOption")
            Settings.FontReplaceItalic = CurrentSettings.ItalicSearchOption.Text
        End Set
    End Property


    Public Property CharacterSetSearchOption() As ComboBoxItemText
        Get
            Return CurrentSettings.CharacterSetSearchOption
        End Get
        Set(ByVal value As ComboBoxItemText)
            CurrentSettings.CharacterSetSearchOption = value
            Me.OnPropertyChanged("CharacterSetSearchOption")
            Settings.FontReplaceCharacterSet = CurrentSettings.CharacterSetSearchOption.Text
        End Set
    End Property
    Public Property FontSizeMinimum() As Single
        Get
            Return CurrentSettings.FontSizeMinimum
        End Get
        Set(ByVal value As Single)
            CurrentSettings.FontSizeMinimum = value
            Settings.FontReplaceMinimum = value
            Me.OnPropertyChanged("FontSizeMinimum")
        End Set
    End Property
    Public Property FontSizeMaximum() As Single
        Get
            Return CurrentSettings.FontSizeMaximum
        End Get
        Set(ByVal value As Single)
            CurrentSettings.FontSizeMaximum = value
            Settings.FontReplaceMaximum = value
            Me.OnPropertyChanged("FontSizeMaximum")
        End Set
    End Property

    ''' <summary>
    ''' Values outside 1 to 3 are replaced by msoThemeLatin. For example, 0 or 4 is stored as Latin.
    ''' </summary>
    Public Property FontLang() As MsoFontLanguageIndex
        Get
            Return CurrentSettings.FontLang
        End Get
        Set(ByVal value As MsoFontLanguageIndex)
            If value > 3 OrElse value < 1 Then value = MsoFontLanguageIndex.msoThemeLatin
            CurrentSettings.FontLang = value
            Settings.FontReplaceLang = value
            Me.OnPropertyChanged("FontLang")
        End Set
    End Property


    ''' <summary>
    ''' Persisted but not read by ReplaceFonts, which always passes True for titles and body.
    ''' </summary>
    Public Property ReplaceTitles() As Boolean
        Get
            Return CurrentSettings.ReplaceTitles
        End Get

        Set(ByVal value As Boolean)

            CurrentSettings.ReplaceTitles = value
            Settings.FontReplaceTitles = value
            Me.OnPropertyChanged("ReplaceTitles")
        End Set
    End Property
    Public Property ReplaceBody() As Boolean
        Get
            Return CurrentSettings.ReplaceBody
        End Get
        Set(ByVal value As Boolean)
            CurrentSettings.ReplaceBody = value
            Settings.FontReplaceBody = value
            Me.OnPropertyChanged("ReplaceBody")
        End Set
    End Property
    Private Sub OpenUrl()
        ' Opens the advanced or the basic help address, depending on the current mode.
        System.Diagnostics.Process.Start(New ProcessStartInfo(If(Advanced, CommonBL.replaceFontAdvancedURL, CommonBL.replaceFontURL)))
    End Sub
    Private Sub Cancel()
        ' Cancels the token source when it exists, then asks the window to close.
        cancellationTokenSource?.Cancel()
        Close()
    End Sub
#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called with no argument from a setter, CallerMemberName supplies that property's name.
    ''' </summary>
    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event OnRequestClose As EventHandler

    ''' <summary>
    ''' Only raises OnRequestClose; any actual closing is done by its handlers.
    ''' </summary>
    Protected Friend Sub Close()
        RaiseEvent OnRequestClose(Me, EventArgs.Empty)
    End Sub

End Class
