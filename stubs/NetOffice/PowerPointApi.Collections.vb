' Stand-in for NetOffice 1.7.3 PowerPointApi.Collection (base of PowerPoint's collections) and the hand-written
' parts of Tags and Adjustments. Items are held in lists in memory; indexes are 1-based as in PowerPoint.
' An autoshape's adjustments are its type's PowerPoint defaults until they are set.

Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.PowerPointApi

    Public Class Collection
        Inherits NetOffice.COMObject
        Implements IEnumerable(Of Object)

        Friend ReadOnly InnerList As New List(Of Object)

        Public Overridable ReadOnly Property Count As Integer
            Get
                Return InnerList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Object) Implements IEnumerable(Of Object).GetEnumerator
            Return EnumItems().GetEnumerator()
        End Function

        ' The items that enumerating yields (a copy, so the collection may change meanwhile).
        Protected Friend Overridable Function EnumItems() As List(Of Object)
            Return InnerList.ToList()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Name/value tags of a presentation, slide or shape. Names are kept upper case, as PowerPoint does.</summary>
    Partial Public Class Tags
        Private ReadOnly _names As New List(Of String)
        Private ReadOnly _values As New List(Of String)

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _names.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As String
            Get
                Dim i = _names.IndexOf(UCase(name))
                Return If(i < 0, "", _values(i))
            End Get
        End Property

        Public Sub Add(name As String, value As String)
            Dim i = _names.IndexOf(UCase(name))
            If i < 0 Then
                _names.Add(UCase(name))
                _values.Add(value)
            Else
                _values(i) = value
            End If
        End Sub

        Public Sub Delete(name As String)
            Dim i = _names.IndexOf(UCase(name))
            If i >= 0 Then
                _names.RemoveAt(i)
                _values.RemoveAt(i)
            End If
        End Sub

        Public Function Name(index As Integer) As String
            Return _names(index - 1)
        End Function

        Public Function Value(index As Integer) As String
            Return _values(index - 1)
        End Function
    End Class

    ''' <summary>The adjustment values of an autoshape (1-based): its type's defaults until one is set, and again once the type changes.</summary>
    Partial Public Class Adjustments
        Friend ReadOnly Values As New List(Of Single)
        Private _type As MsoAutoShapeType

        ' PowerPoint's defaults (the preset geometries' own) for the shapes whose corners and points the add-in sets.
        Private Shared ReadOnly Defaults As New Dictionary(Of Integer, Single()) From {
            {5, {0.16667F}}, {151, {0.16667F}}, {152, {0.16667F, 0}}, {153, {0.16667F, 0}}, {154, {0.16667F, 0.16667F}},
            {155, {0.16667F}}, {156, {0.16667F, 0}}, {157, {0, 0.16667F}}, {51, {0.5F}}, {52, {0.5F}},
            {33, {0.5F, 0.5F}}, {34, {0.5F, 0.5F}}, {35, {0.5F, 0.5F}}, {36, {0.5F, 0.5F}}, {37, {0.5F, 0.5F}},
            {38, {0.5F, 0.5F}}, {49, {0.5F, 0.5F}}, {50, {0.5F, 0.5F}}}

        Private Shared Function DefaultsOf(t As MsoAutoShapeType) As Single()
            Dim d As Single() = Nothing
            Return If(Defaults.TryGetValue(CInt(t), d), d, New Single() {})
        End Function

        Private Function Current() As List(Of Single)
            Dim t = DirectCast(ParentObject, Shape).AutoShapeType
            If t <> _type Then
                _type = t
                Values.Clear()
                Values.AddRange(DefaultsOf(t))
            End If
            Return Values
        End Function

        ''' <summary>Whether the values differ from the type's defaults (PowerPoint writes them to the file only then).</summary>
        Friend ReadOnly Property Changed As Boolean
            Get
                Return Not Current().SequenceEqual(DefaultsOf(_type))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Current().Count
            End Get
        End Property

        Default Public Property Item(index As Integer) As Single
            Get
                Return Current()(index - 1)
            End Get
            Set(value As Single)
                While Current().Count < index
                    Values.Add(0)
                End While
                Values(index - 1) = value
            End Set
        End Property
    End Class

    ''' <summary>A presentation's extra colours (PowerPoint's recent custom colours) as RGB values, saved with it; a colour already there is not added again.</summary>
    Public Class ExtraColors
        Inherits Collection

        Public Sub Add(type As Integer)
            If Not InnerList.Contains(type) Then InnerList.Add(type)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Integer
            Get
                Return CInt(InnerList(index - 1))
            End Get
        End Property
    End Class

End Namespace
