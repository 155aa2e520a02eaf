' Parses a string into any enum type T by its member name, ignoring letter case.
Imports System.ComponentModel
Namespace BL
<TypeConverter(GetType(EnumConverter))>
Module EnumSerializationHelper
    Function FromString(Of T)(ByVal value As String) As T
        Return CType([Enum].Parse(GetType(T), value, True), T)
    End Function
End Module
End Namespace
