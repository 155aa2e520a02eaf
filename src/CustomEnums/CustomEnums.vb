Imports NetOffice.PowerPointApi.Enums

Namespace CustomEnums

''' <summary>
''' Any is 0, so an uninitialised value of this type defaults to Any.
''' </summary>
Public Enum SearchOptionBold
    Any = 0
    Bold = 1
    NotBold = 2

End Enum

''' <summary>
''' As with bold, 0 makes Any the default value.
''' </summary>
Public Enum SearchOptionItalics
    Any = 0
    Italics = 1
    NotItalics = 2
End Enum

''' <summary>
''' SelectedSlides takes the value 1 implicitly.
''' </summary>
Public Enum SlideSelectionMode
    ''' <summary>
    ''' AllSlides is 0, so it is this type's default value.
    ''' </summary>
    AllSlides = 0
    SelectedSlides
End Enum

End Namespace
