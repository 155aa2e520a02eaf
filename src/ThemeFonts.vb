' Builds, for each design (slide master) in a PowerPoint presentation, a record of its major
' (title) and minor (body) theme font names for one script, plus the slides whose layout belongs
' to that design. The constructor stores the application and presentation, then fills the Latin
' list straight away. The records are returned as an observable collection.
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports NetOffice
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

<ComVisible(False)> _
Public Class ThemeFonts
    Dim Appl As PowerPointApi.Application, Pres As PowerPointApi.Presentation

    Public Sub New(app As NetOffice.PowerPointApi.Application, presentation As NetOffice.PowerPointApi.Presentation)
        Appl = app
        Pres = presentation

        ' Pres must already be assigned above, because LoadThemes reads it.
        LatinThemes = LoadThemes(MsoFontLanguageIndex.msoThemeLatin)
    End Sub

    Protected Friend LatinThemes As ObservableCollection(Of ThemeFont)
    Private EastAsianThemes As ObservableCollection(Of ThemeFont)
    Private ComplexScriptThemes As ObservableCollection(Of ThemeFont)

    Private Function LoadThemes(Optional languageIndex As MsoFontLanguageIndex = MsoFontLanguageIndex.msoThemeLatin) As ObservableCollection(Of ThemeFont)
        Dim AllThemes As New ObservableCollection(Of ThemeFont)

        ' Designs and Slides are 1-based collections, so both loops run from 1 to Count inclusive.
        For d = 1 To Pres.Designs.Count
            ' If any theme or font lookup throws, that design is skipped and gets no partial
            ' entry.
            Try
                Dim theme As OfficeApi.ThemeFontScheme = Pres.Designs(d).SlideMaster.Theme.ThemeFontScheme
                Dim tf As New ThemeFont With {.SlideMasterName = Pres.Designs(d).Name,
                    .TitleFontName = theme.MajorFont(languageIndex).Name,
                    .BodyFontName = theme.MinorFont(languageIndex).Name
                }

                For s = 1 To Pres.Slides.Count
                    ' A slide counts for design d only when its layout's design index equals d;
                    ' for example, a slide on the second design matches only when d = 2.
                    If Pres.Slides.Item(s).CustomLayout.Design.Index = d Then
                        tf.SlidesUsed.Add(Pres.Slides.Item(s))
                    End If
                Next
                AllThemes.Add(tf)
            Catch ex As Exception
            End Try
        Next

        Return AllThemes
    End Function

    Public Class ThemeFont
        Public Property SlideMasterName As String
        Public Property TitleFontName As String
        Public Property BodyFontName As String
        Public Property SlidesUsed As New List(Of PowerPointApi.Slide)

        Public ReadOnly Property SlideCount As Integer
            Get
                ' Returns 0 instead of throwing if SlidesUsed was set to Nothing through its
                ' public setter.
                If SlidesUsed Is Nothing Then Return 0
                Return SlidesUsed.Count
            End Get
        End Property
    End Class
End Class
