' Holds one named set of font-replacement options: which old fonts to match, a size range, bold
' and italic filters, which slides and masters to update, and the new font name or size change.
' LoadMySettings fills the fields from the application's user settings, and Save stamps a name and
' the current time. CustomName turns the fields into a one-line summary, and Equals compares the
' option fields so two sets with the same choices match. Option Compare Text makes every string
' comparison here case-insensitive, including the "Any" checks and the font-name comparisons.
Option Compare Text
Imports System.Collections.ObjectModel
Imports Newtonsoft.Json
Imports NetOffice.OfficeApi.Enums

<System.Runtime.InteropServices.ComVisible(False)>
Public Class ReplaceFontSettingsModel

    Private _Name As String

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' Example trace: All slides, font "Arial", min and max 12, bold text "Bold", italic "Any",
    ''' font name change to "Calibri" without Advanced, and a delta of 2 gives "Replace All: Arial
    ''' 12pt, Bold -&gt; Calibri +2pts".
    ''' </summary>
    Public ReadOnly Property CustomName As String
        Get
            Dim prefix = "Replace"

            ' The size part is dropped when TextStylesAll is set; otherwise min 10 and max 14
            ' gives "10-14pt", while equal bounds give a single value such as "12pt".
            Dim SizeStr = If(
                Me.TextStylesAll,
                "",
                If(Me.FontSizeMinimum = Me.FontSizeMaximum,
                    $"{Me.FontSizeMinimum}pt",
                    $"{Me.FontSizeMinimum}-{Me.FontSizeMaximum}pt"
                )
            )

            ' Equals filters the font list with the same call and flags, so the summary and the
            ' equality test work from the same names.
            Dim anyFont = FontReplacerVM.SelectOldFontNamesWithoutComments(Me.SelectedOldFontNames, True, False)
            ' The joined names are passed through Truncate with a limit of 40, so long font lists
            ' stay short in the summary.
            Dim FontsSeparator = If(Me.AllFontsSelected, "All Fonts", Truncate(String.Join(", ", anyFont), 40, True))
            ' A filter whose text is "Any" adds nothing, so only a real bold or italic restriction
            ' shows in the summary.
            Dim BoldStr = If(Me.TextStylesAll OrElse Me.BoldSearchOption.Text = "Any", "", $", {Me.BoldSearchOption.Text}")
            Dim ItalicStr = If(Me.TextStylesAll OrElse Me.ItalicSearchOption.Text = "Any", "", $", {Me.ItalicSearchOption.Text}")
            Dim Arrow = " -> "

            Dim Text = If(Me.SlideSelectionMode = CustomEnums.SlideSelectionMode.AllSlides, "All", "Selected")

            ' Arrow starts as " -> " and only grows when a change is enabled, so with no name or
            ' size change the summary ends in the bare arrow.
            If Me.ChangeFontName Then
                Arrow &= If(
                    Me.Advanced,
                    $"{Me.CustomTitleFontName} & {Me.CustomBodyFontName}",
                    $"{Me.CustomBodyFontName}"
                )
            End If
            ' ChangeFontSize and IsAbsoluteFont are Singles used as flags, and any nonzero value
            ' counts as on. An absolute 18 gives " 18pt", a delta of -2 gives " -2pts", and a
            ' delta of 2 gives " +2pts" because only positive deltas get an explicit plus sign.
            If Me.ChangeFontSize <> 0 Then
                Arrow &=
                    $" {If(Me.IsAbsoluteFont <> 0, $"{Me.FontSizeAbsolute}pt", $"{If(Me.FontSizeDelta > 0, "+", "")}{Me.FontSizeDelta}pts")}"
            End If

            Return $"{prefix} {Text}: {FontsSeparator} {SizeStr}{BoldStr}{ItalicStr}{Arrow}"
        End Get
    End Property

    Public Property Time As Date
    Public Property SelectedOldFontNames As ObservableCollection(Of String)
    Public Property AllFontsSelected As Boolean
    Public Property CustomTitleFontName As String
    Public Property CustomBodyFontName As String
    Public Property FontSizeMinimum As Single
    Public Property FontSizeMaximum As Single
    Public Property FontSizeDelta As Single
    ''' <summary>
    ''' Nonzero means a size change is applied; CustomName reads it that way.
    ''' </summary>
    Public Property ChangeFontSize As Single
    Public Property FontSizeAbsolute As Single
    Public Property IsAbsoluteFont As Single
    Public Property InheritThemeFonts As Boolean
    Public Property TextStylesAll As Boolean
    Public Property FontLang As MsoFontLanguageIndex
    Public Property ReplaceBody As Boolean
    Public Property ReplaceTitles As Boolean
    Public Property UpdateSlides As Boolean
    Public Property UpdateSlideMasters As Boolean
    Public Property Advanced As Boolean
    Public Property UpdateNoteMaster As Boolean
    Public Property UpdateHandoutMaster As Boolean
    Public Property ChangeFontName As Boolean
    Public Property SlideSelectionMode As CustomEnums.SlideSelectionMode
    ''' <summary>
    ''' These three properties are created with New, so CustomName and Equals can read .Text without
    ''' a null check.
    ''' </summary>
    Public Property ItalicSearchOption As New FontReplacerVM.ComboBoxItemText
    Public Property BoldSearchOption As New FontReplacerVM.ComboBoxItemText
    Public Property CharacterSetSearchOption As New FontReplacerVM.ComboBoxItemText
    ''' <summary>
    ''' Name, Time, FontLang, ReplaceBody, ReplaceTitles and CharacterSetSearchOption are not
    ''' compared. The font lists are compared as filtered, comma-joined strings, so the same names
    ''' in a different order do not match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As ReplaceFontSettingsModel = TryCast(obj, ReplaceFontSettingsModel)
        If other Is Nothing Then
            Return False
        Else
            Return other.AllFontsSelected = Me.AllFontsSelected AndAlso
                other.TextStylesAll = Me.TextStylesAll AndAlso
                other.FontSizeMinimum = Me.FontSizeMinimum AndAlso
                other.FontSizeMaximum = Me.FontSizeMaximum AndAlso
                other.ItalicSearchOption.Text = Me.ItalicSearchOption.Text AndAlso
                other.BoldSearchOption.Text = Me.BoldSearchOption.Text AndAlso
                other.Advanced = Me.Advanced AndAlso
                other.ChangeFontName = Me.ChangeFontName AndAlso
                other.InheritThemeFonts = Me.InheritThemeFonts AndAlso
                other.CustomTitleFontName = Me.CustomTitleFontName AndAlso
                other.CustomBodyFontName = Me.CustomBodyFontName AndAlso
                other.ChangeFontSize = Me.ChangeFontSize AndAlso
                other.IsAbsoluteFont = Me.IsAbsoluteFont AndAlso
                other.FontSizeDelta = Me.FontSizeDelta AndAlso
                other.FontSizeAbsolute = Me.FontSizeAbsolute AndAlso
                other.UpdateSlides = Me.UpdateSlides AndAlso
                other.SlideSelectionMode = Me.SlideSelectionMode AndAlso
                other.UpdateSlideMasters = Me.UpdateSlideMasters AndAlso
                other.UpdateNoteMaster = Me.UpdateNoteMaster AndAlso
                other.UpdateHandoutMaster = Me.UpdateHandoutMaster AndAlso
                String.Join(", ", FontReplacerVM.SelectOldFontNamesWithoutComments(other.SelectedOldFontNames, True, False)) = String.Join(", ", FontReplacerVM.SelectOldFontNamesWithoutComments(Me.SelectedOldFontNames, True, False))
        End If
    End Function
    ''' <summary>
    ''' Only the name and a local timestamp from Now change; the option fields keep their current
    ''' values.
    ''' </summary>
    Public Sub Save(newName As String, find As Boolean)
        Me.Name = newName
        Me.Time = Now
    End Sub

    Public Sub LoadMySettings()
        Me.SelectedOldFontNames = New ObservableCollection(Of String)
        ' This replaces the empty collection created on the line above with the list stored as
        ' JSON in the settings string.
        Me.SelectedOldFontNames = JsonConvert.DeserializeObject(Of ObservableCollection(Of String))(My.Settings.FontReplaceSelectedOldFontNames)
        Me.CustomTitleFontName = My.Settings.FontReplaceCustomTitleFontName
        Me.CustomBodyFontName = My.Settings.FontReplaceCustomBodyFontName
        Me.FontSizeMinimum = My.Settings.FontReplaceMinimum
        Me.FontSizeMaximum = My.Settings.FontReplaceMaximum
        Me.FontSizeDelta = My.Settings.FontReplaceSizeDelta
        Me.ChangeFontSize = My.Settings.FontReplaceChangeFontSize
        Me.FontSizeAbsolute = My.Settings.FontReplaceAbsoluteFont
        Me.IsAbsoluteFont = My.Settings.FontReplaceIsAbsoluteFont
        Me.InheritThemeFonts = My.Settings.FontReplaceThemeFonts
        Me.TextStylesAll = My.Settings.FontReplaceTextStylesAll
        Me.FontLang = My.Settings.FontReplaceLang
        Me.ReplaceBody = My.Settings.FontReplaceBody
        Me.ReplaceTitles = My.Settings.FontReplaceTitles
        Me.UpdateSlides = My.Settings.FontReplaceUpdateSlides
        Me.UpdateSlideMasters = My.Settings.FontReplaceUpdateSlideMasters
        Me.Advanced = My.Settings.FontReplaceAdvanced
        Me.UpdateNoteMaster = My.Settings.FontReplaceUpdateNoteMaster
        Me.UpdateHandoutMaster = My.Settings.FontReplaceUpdateHandoutMaster
        Me.ChangeFontName = My.Settings.FontReplaceChangeFontName
        Me.SlideSelectionMode = My.Settings.FontReplaceSelectionMode
        ' The bold and italic filters are not read from the settings; they are reset to new, empty
        ' items each time.
        Me.ItalicSearchOption = New FontReplacerVM.ComboBoxItemText()
        Me.BoldSearchOption = New FontReplacerVM.ComboBoxItemText()
    End Sub

End Class
