' Builds the colour-change commands offered for proofing findings, one command per theme colour of
' the slide's design. Theme colours are read from the active presentation once and cached per
' design in two shared lists. One list holds the ten named colours used as command labels. The
' other holds five tint variants per scheme colour, used to map an RGB value back to a scheme slot
' and tint. Both caches are looked up by design index and outlive any one presentation, so
' ResetDesignMasterColors must run before they are read again. Each generator swallows exceptions
' and returns the commands built so far, which may be none.
Imports System.Windows.Input

Imports QuaveVan.Features.Colors
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.ProofingLib.Models

Imports NetOffice
Imports NetOffice.OfficeApi.Enums

Namespace ProofingLib.Other
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class FixList
    ''' <summary>
    ''' Only the group's first item decides the colour list, and the commands carry the whole group
    ''' but no execute delegate. An empty group throws on Items(0) and yields an empty collection.
    ''' </summary>
    Friend Shared Function GenerateAll(findingGroupItem As FindingGroupItem) As ConcurrentObservableCollection(Of ICommand)
        Dim commands As New ConcurrentObservableCollection(Of ICommand)
        Try
            Dim fi = findingGroupItem.Items(0)
            If fi.IsColor = True AndAlso Colors(fi) IsNot Nothing Then
                For Each _color In Colors(fi)
                    Dim defaultCommand = New ActionCommand()
                    defaultCommand.ActionName = _color.Key
                    defaultCommand.ColorDef = _color.Value
                    defaultCommand.FindingGroupItem = findingGroupItem
                    commands.Add(defaultCommand)
                Next
            End If
        Catch ex As Exception
        End Try
        Return commands
    End Function

    ''' <summary>
    ''' Unlike GenerateAll, each command here is bound to the finding's own ExecuteChangeColor and
    ''' CanExecuteChangeColor, so invoking it acts on that single finding. Colors is called twice,
    ''' but both calls read the same cached list.
    ''' </summary>
    Friend Shared Function Generate(FindingItem As Models.FindingItem) As ConcurrentObservableCollection(Of ICommand)
        Dim commands As New ConcurrentObservableCollection(Of ICommand)
        Try
            If FindingItem.IsColor = True AndAlso Colors(FindingItem) IsNot Nothing Then
                For Each _color In Colors(FindingItem)
                    Dim defaultCommand = New ActionCommand(New Action(Of Object)(AddressOf FindingItem.ExecuteChangeColor), New Func(Of Boolean)(AddressOf FindingItem.CanExecuteChangeColor))
                    defaultCommand.ActionName = _color.Key
                    defaultCommand.ColorDef = _color.Value
                    defaultCommand.FindingItem = FindingItem
                    commands.Add(defaultCommand)
                Next
            End If
        Catch ex As Exception
        End Try
        Return commands
    End Function
    ''' <summary>
    ''' Skips the IsColor and slide checks and looks the colours up by design index. If no design
    ''' has that index, the lookup gives Nothing, the loop throws, and an empty collection comes
    ''' back.
    ''' </summary>
    Friend Shared Function GenerateThemeColors(fi As FindingItem) As ConcurrentObservableCollection(Of ICommand)
        Dim commands As New ConcurrentObservableCollection(Of ICommand)
        Try
            For Each _color In GetDesignMasterColors(fi.Slide.Design.Index)
                Dim defaultCommand = New ActionCommand()
                defaultCommand.ActionName = _color.Key
                defaultCommand.ColorDef = _color.Value
                defaultCommand.FindingItem = fi
                commands.Add(defaultCommand)
            Next

        Catch ex As Exception

        End Try
        Return commands
    End Function
    ''' <summary>
    ''' Returns Nothing for non-colour findings or findings without a slide, which the callers treat
    ''' as having no commands.
    ''' </summary>
    Private Shared Function Colors(FindingItem As Models.FindingItem) As List(Of KeyValuePair(Of String, ColorDef))
        If FindingItem.IsColor = False OrElse FindingItem.Slide Is Nothing Then Return Nothing
        Return GetDesignMasterColors(FindingItem.Slide)
    End Function

    ''' <summary>
    ''' Cache of the ten theme colours for each design of the active presentation, built on first
    ''' use. It is not tied to one presentation, so ResetDesignMasterColors runs at the start of
    ''' each inspection, or old colours would be returned.
    ''' </summary>
    Private Shared _PresentationMasterColors As List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))))

    ''' <summary>
    ''' Clears both caches; the next read of either property rebuilds it from whatever presentation
    ''' is active at that time.
    ''' </summary>
    Protected Friend Shared Sub ResetDesignMasterColors()
        _PresentationMasterColors = Nothing
        _PresentationMasterColorsWithTint = Nothing
    End Sub
    Protected Friend Shared Function GetDesignMasterColors(slide As PowerPointApi.Slide) As List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))
        ' Designs are matched by Index, not by object identity. When no entry matches,
        ' FirstOrDefault yields an empty pair whose Value is Nothing, so callers must handle a
        ' Nothing result.
        Return PresentationMasterColors.FirstOrDefault(Function(x) x.Key.Index = slide.Design.Index).Value
    End Function
    Protected Friend Shared Function GetDesignMasterColors(slideDesignIndex As Integer) As List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))
        Return PresentationMasterColors.FirstOrDefault(Function(x) x.Key.Index = slideDesignIndex).Value
    End Function

    Private Shared ReadOnly Property PresentationMasterColors As List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))))
        Get
            ' An empty cache counts as unbuilt, so a presentation with no designs is rescanned on
            ' every read.
            If _PresentationMasterColors Is Nothing OrElse _PresentationMasterColors.Count = 0 Then
                _PresentationMasterColors = New List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))))
                Dim designsCount = AddinCore.Appl.ActivePresentation.Designs.Count
                ' The Designs collection is indexed from 1, hence the loop bounds.
                For i As Integer = 1 To designsCount
                    Dim design = AddinCore.Appl.ActivePresentation.Designs(i)
                    Dim colors = New List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef))
                    ' Steps through scheme slots 1 to 10 by numeric value. Each entry's key is the
                    ' colour's display text, which the generators use as the command name.
                    For _color As MsoThemeColorSchemeIndex = 1 To 10
                        Dim colorDef As New QuaveVan.Features.Colors.ColorExtensions.ColorDef(_color, design, 0)
                        colors.Add(New KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef)(colorDef.ToText(False, False, True), colorDef))
                    Next
                    _PresentationMasterColors.Add(New KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of String, QuaveVan.Features.Colors.ColorExtensions.ColorDef)))(design, colors))
                Next
            End If
            Return _PresentationMasterColors
        End Get
    End Property

    ''' <summary>
    ''' Holds five tint variants for every MsoThemeColorSchemeIndex value, per design.
    ''' ResetDesignMasterColors clears this cache too.
    ''' </summary>
    Private Shared _PresentationMasterColorsWithTint As List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef)))))

    Protected Friend Shared Sub GetSchemeTintFromRGB(rgb As Long, slide As PowerPointApi.Slide, ByRef scheme As MsoThemeColorSchemeIndex, ByRef tintind As Integer)
        ' Finds the cached tint table for the slide's design. If there is no match, the ByRef
        ' outputs are left as the caller set them.
        Dim _def = PresentationMasterColorsWithTints.FirstOrDefault(Function(x) x.Key.Index = slide.Design.Index).Value
        If _def Is Nothing Then Return
        For Each enumItem In System.[Enum].GetValues(GetType(MsoThemeColorSchemeIndex))
            Dim _enum As MsoThemeColorSchemeIndex = CType(enumItem, MsoThemeColorSchemeIndex)
            ' Relies on the tint table holding one entry per enum value in ascending order
            ' starting at 1, so value n sits at position n - 1; for value 3 that is index 2.
            Dim _x = _def(_enum - 1)
            Dim colorsList = _x.Value

            ' Schemes are searched in enum order and tints from 0 to 4, and the first RGB match
            ' wins. A colour shared by two slots therefore resolves to the lower scheme value and
            ' the lowest tint.
            For ind As Integer = 0 To 4
                If colorsList(ind).RGB = rgb Then
                    scheme = _enum
                    tintind = ind
                    Return
                End If
            Next

        Next
    End Sub

    Private Shared ReadOnly Property PresentationMasterColorsWithTints As List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef)))))
        Get
            ' Uses the same rebuild-when-empty rule as PresentationMasterColors.
            If _PresentationMasterColorsWithTint Is Nothing OrElse _PresentationMasterColorsWithTint.Count = 0 Then
                _PresentationMasterColorsWithTint = New List(Of KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef)))))
                Dim designsCount = AddinCore.Appl.ActivePresentation.Designs.Count
                For i As Integer = 1 To designsCount
                    Dim design = AddinCore.Appl.ActivePresentation.Designs(i)
                    Dim AllColorsWithTints = New List(Of KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef)))
                    ' Enum.GetValues returns the values sorted, which gives the ascending order
                    ' that GetSchemeTintFromRGB indexes into.
                    For Each enumItem In System.[Enum].GetValues(GetType(MsoThemeColorSchemeIndex))
                        Dim _color As MsoThemeColorSchemeIndex = CType(enumItem, MsoThemeColorSchemeIndex)
                        Dim InitiatedColorsWithTint = New List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef)
                        ' Each tint index from 0 to 4 is passed to GetThemeVariationRGBFromTheme
                        ' along with the design master's theme colour scheme. Its position in the
                        ' list is the tintind reported back.
                        For ind As Integer = 0 To 4
                            InitiatedColorsWithTint.Add(New QuaveVan.Features.Colors.ColorExtensions.ColorDef(QuaveVan.Features.Colors.ColorHelper.GetThemeVariationRGBFromTheme(design.SlideMaster.Theme.ThemeColorScheme, _color, ind), True))
                        Next
                        AllColorsWithTints.Add(New KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef))(_color, InitiatedColorsWithTint))
                    Next
                    _PresentationMasterColorsWithTint.Add(New KeyValuePair(Of PowerPointApi.Design, List(Of KeyValuePair(Of MsoThemeColorSchemeIndex, List(Of QuaveVan.Features.Colors.ColorExtensions.ColorDef))))(design, AllColorsWithTints))
                Next
            End If
            Return _PresentationMasterColorsWithTint
        End Get
    End Property

End Class
End Namespace
