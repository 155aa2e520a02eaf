' Converts a Font to and from a colon-separated "family:size:style" string, reading the style back
' through EnumSerializationHelper.
Imports System.ComponentModel
Namespace BL
<TypeConverter(GetType(FontConverter))>
Module FontSerializationHelper
    Function FromString(ByVal value As String) As Font
        ' The input needs at least three colon-separated parts, or the indexing below throws.
        Dim parts As String() = value.Split(":"c)
        Return New Font(parts(0), Single.Parse(parts(1)), EnumSerializationHelper.FromString(Of FontStyle)(parts(2)))
    End Function

    Function ToString(ByVal font As Font) As String
        Return font.FontFamily.Name & ":" & font.Size & ":" & font.Style
    End Function
End Module
End Namespace
