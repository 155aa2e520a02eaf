' Holds one guide thumbnail: its name, icon, shape data, snapping and text-selection settings,
' tags and sort order. Only Name, Icon and ShapeData raise PropertyChanged, so views bound to the
' other members do not refresh when those change. Option Compare Text makes every string = and <>
' in this file case-insensitive. That covers the setter checks, tag value matching and the JSON
' comparison in IsEqual. IsEqual rejects items cheaply on a few fields before it compares
' serialized text.
Option Compare Text

Imports System.Windows.Threading
Imports QuaveVan.Taskpanes
Imports System.ComponentModel
Imports QuaveVan.Infrastructure
Imports System.Security.Cryptography
Imports Forms = System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports QuaveVan.ShapeJson
Imports QuaveVan.Guides
Imports Newtonsoft.Json
Imports System.Windows.Input
Imports Xceed.Wpf.Toolkit
Imports System.Windows

Namespace Guides
Public Class GuidesModel
    Public Class ThumbnailItem
        Implements INotifyPropertyChanged
        ''' <summary>
        ''' A new GUID is generated for every constructed item. Json.NET includes public fields, so
        ''' a deserialized item takes the stored identity in place of the generated one.
        ''' </summary>
        Public GUID As Guid

        Private _name As String
        Public Property Name As String
            Set(value As String)
                ' VB treats Nothing and "" as equal, and with text comparison a change only in
                ' letter case counts as equal too, so neither raises a notification.
                If Not _name = value Then
                    _name = value
                    OnPropertyChanged("Name")
                End If
            End Set
            Get
                Return _name
            End Get
        End Property

        Private _ShapeData As List(Of ShapeData)
        Public Property ShapeData As List(Of ShapeData)
            Set(value As List(Of ShapeData))
                ' This setter raises the event on every assignment, even when the same list
                ' reference is assigned again.
                _ShapeData = value
                OnPropertyChanged("ShapeData")
            End Set
            Get
                Return _ShapeData
            End Get
        End Property

        Private _Icon As String
        Public Property Icon As String
            Set(value As String)
                If Not _Icon = value Then
                    _Icon = value
                    OnPropertyChanged("Icon")
                End If
            End Set
            Get
                Return _Icon
            End Get
        End Property

        Private _SnapHorizontal As Boolean
        Public Property SnapHorizontal As Boolean
            Set(value As Boolean)
                _SnapHorizontal = value
            End Set
            Get
                Return _SnapHorizontal
            End Get
        End Property

        Private _TextToSelect As String
        Public Property TextToSelect As String
            Set(value As String)
                _TextToSelect = value
            End Set
            Get
                Return _TextToSelect
            End Get
        End Property


        Private _SelectFirstCharacter As Boolean
        Public Property SelectFirstCharacter As Boolean
            Set(value As Boolean)
                _SelectFirstCharacter = value
            End Set
            Get
                Return _SelectFirstCharacter
            End Get
        End Property

        ''' <summary>
        ''' The dictionary is created up front so HasTag works on a fresh item. Its key lookup uses
        ''' the default case-sensitive comparer, which Option Compare Text does not affect.
        ''' </summary>
        Private _Tags As New Dictionary(Of String, String)
        Public Property Tags As Dictionary(Of String, String)
            Set(value As Dictionary(Of String, String))
                _Tags = value
            End Set
            Get
                Return _Tags
            End Get
        End Property

        Private _sortOrder As Integer
        Public Property SortOrder As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                _sortOrder = value
            End Set
        End Property

        Private _AdminMode As Boolean
        ''' <summary>
        ''' JsonIgnore keeps AdminMode out of serialized output, so it plays no part in the JSON
        ''' comparison in IsEqual.
        ''' </summary>
        <JsonIgnore>
        Public Property AdminMode As Boolean
            Set(value As Boolean)
                _AdminMode = value
            End Set
            Get
                Return _AdminMode
            End Get
        End Property

        Private _Override As Boolean
        Public Property [Override] As Boolean
            Set(value As Boolean)
                _Override = value
            End Set
            Get
                Return _Override
            End Get
        End Property

        Private _ShapeTag As String
        Public ReadOnly Property ShapeTag As String
            Get
                Return _ShapeTag
            End Get
        End Property


        Private _StartDragCommand As ICommand
        Public ReadOnly Property StartDragCommand As ICommand
            Get
                Return _StartDragCommand
            End Get
        End Property
        Private _EndDragCommand As ICommand
        Public ReadOnly Property EndDragCommand As ICommand
            Get
                Return _EndDragCommand
            End Get
        End Property

        Public Sub New()
            'Set guid for new items
            Me.GUID = Guid.NewGuid()

            ' Both commands use RelayCommand(Of Object), so any command parameter passes the cast
            ' in Execute and CanExecute.
            _StartDragCommand = New RelayCommand(Of Object)(AddressOf OnStartDrag)
            _EndDragCommand = New RelayCommand(Of Object)(AddressOf OnEndDrag)
        End Sub

        Private Sub OnStartDrag(parameter As Object)

        End Sub

        Private Sub OnEndDrag(obj As Object)

        End Sub

        Private lastCursor As System.Windows.Forms.Cursor
        Private lastCursorMapped As Boolean

        ''' <summary>
        ''' A key must match exactly, while a given value is compared case-insensitively. With Tags
        ''' {"kind":"Box"}, HasTag("kind","box") is True and HasTag("Kind") is False. Passing no
        ''' value only checks that the key is present.
        ''' </summary>
        Public Function HasTag(tag As String, Optional value As String = Nothing) As Boolean
            If Tags.Count > 0 AndAlso Tags.ContainsKey(tag) Then
                If value IsNot Nothing Then
                    Return Tags(tag) = value
                Else
                    Return True
                End If
            End If

            Return False
        End Function

        ''' <summary>
        ''' The listed fields are compared first so that clearly different items are rejected
        ''' without serializing. Only if they all match are both items serialized with
        ''' AddinCore.SerializeToJson and the texts compared, and under Option Compare Text that
        ''' comparison ignores case.
        ''' </summary>
        Public Function IsEqual(item As ThumbnailItem) As Boolean
            If item IsNot Nothing AndAlso
                item.GUID = GUID AndAlso
                item.Icon = Icon AndAlso
                item.Name = Name AndAlso
                item.SelectFirstCharacter = SelectFirstCharacter AndAlso
                item.SnapHorizontal = SnapHorizontal AndAlso
                item.TextToSelect = TextToSelect Then

                Dim jsonSame = AddinCore.SerializeToJson(Me, Formatting.Indented)
                Dim jsonOther = AddinCore.SerializeToJson(item, Formatting.Indented)

                Return jsonSame = jsonOther
            End If
            Return False
        End Function


        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Protected Sub OnPropertyChanged(propertyName As String)
            ' Raises the event with this item as sender, which is what WPF bindings on this item
            ' listen for.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Class
End Namespace
