' Stores a slide layout's master index, layout index and name, and builds its thumbnail control
' lazily from the two indexes.
Imports System.Runtime.InteropServices

Namespace SlideLayout
<ComVisible(False)>
Public Class CustomLayoutMetadata
    Private _MasterIndex As Integer
    Private _LayoutIndex As Integer
    Private _Name As String


    Private _thumbnailControl As SlideLayoutThumbnail

    Public Property MasterIndex() As Integer
        Get
            Return _MasterIndex
        End Get
        Set(ByVal value As Integer)
            _MasterIndex = value
        End Set
    End Property

    Public Property LayoutIndex() As Integer
        Get
            Return _LayoutIndex
        End Get
        Set(ByVal value As Integer)
            _LayoutIndex = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public ReadOnly Property SlideLayoutThumbnailControl() As SlideLayoutThumbnail
        Get
            ' The control is built only when both indexes are positive, so until then this returns
            ' Nothing. Once built it stays cached, even if the indexes change later.
            If _thumbnailControl Is Nothing AndAlso MasterIndex > 0 AndAlso LayoutIndex > 0 Then
                _thumbnailControl = New SlideLayoutThumbnail(MasterIndex, LayoutIndex)
            End If
            Return _thumbnailControl
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Joins the values with underscores: master 1, layout 3 and name "Title" give "1_3_Title".
        Return $"{MasterIndex}_{LayoutIndex}_{Name}"
    End Function
End Class
End Namespace
