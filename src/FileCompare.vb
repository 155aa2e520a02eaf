Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Compares files by name, size and folder only; contents and timestamps are not checked.
''' </summary>
<ComVisible(False)>
Public Class FileCompare
    Implements IEqualityComparer(Of FileInfo)

    ' Items are equal if they have the same
    ' Name, Length and DirectoryName.
    Public Overloads Function Equals(ByVal x As FileInfo, ByVal y As FileInfo) _
        As Boolean Implements IEqualityComparer(Of FileInfo).Equals
        ' Under Option Compare Text, the name and folder comparisons ignore case. A Nothing
        ' argument throws instead of returning False.
        If x.Name = y.Name AndAlso
            x.Length = y.Length AndAlso
            x.DirectoryName = y.DirectoryName Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Return a hash that reflects the comparison criteria. According to the
    ' rules for IEqualityComparer(Of T), if Equals is true, then the hash
    ' codes must also be equal. Because equality as defined here is a simple
    ' value equality, not reference identity, it is possible that two or more
    ' objects will produce the same hash code.
    Public Overloads Function GetHashCode(ByVal fi As FileInfo) As Integer _
        Implements IEqualityComparer(Of FileInfo).GetHashCode
        ' DirectoryName is left out of the hash, so same-named files of equal length in
        ' different folders share a hash and are told apart by Equals.
        Return CultureInfo.CurrentCulture.CompareInfo.GetHashCode(fi.Name,
            CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth) Xor
            fi.Length.GetHashCode()

    End Function

End Class
