Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports Newtonsoft.Json

Namespace Guides
    ''' <summary>
    ''' Behind GuidesView: the slide elements (My.Settings.ToolkitShapes) and the guides of the
    ''' active presentation, shown or hidden.
    ''' </summary>
    Public Class GuidesViewModel
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Private Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Sub New()
            InsertCommand = New RelayCommand(Of GuidesModel.ThumbnailItem)(Sub(item) AddinCore.ToolboxGuides.BuildShape(item, Me))
        End Sub

        ''' <summary>
        ''' Inserts the clicked element on the selected slides.
        ''' </summary>
        Public ReadOnly Property InsertCommand As ICommand

        Private _Thumbnails As ObservableCollection(Of GuidesModel.ThumbnailItem)
        Public Property Thumbnails As ObservableCollection(Of GuidesModel.ThumbnailItem)
            Get
                Return _Thumbnails
            End Get
            Set(value As ObservableCollection(Of GuidesModel.ThumbnailItem))
                _Thumbnails = value
                OnPropertyChanged("Thumbnails")
            End Set
        End Property

        Private _OfficeThemeColor As ThemeChange
        Public Property OfficeThemeColor As ThemeChange
            Get
                Return _OfficeThemeColor
            End Get
            Set(value As ThemeChange)
                _OfficeThemeColor = value
                OnPropertyChanged("OfficeThemeColor")
            End Set
        End Property

        ''' <summary>
        ''' While False, IsGuidesOn only records the state (PowerPoint's own Guides command is
        ''' changing it); while True, setting IsGuidesOn shows or hides the guides.
        ''' </summary>
        Public Property UpdateShowGuidesOnRibbon As Boolean = True

        Private _IsGuidesOn As Boolean
        ''' <summary>
        ''' Shows or hides the guides; turning them on gives a presentation without guides its
        ''' guide grid.
        ''' </summary>
        Public Property IsGuidesOn As Boolean
            Get
                Return _IsGuidesOn
            End Get
            Set(value As Boolean)
                _IsGuidesOn = value
                If UpdateShowGuidesOnRibbon Then
                    AddinCore.Appl.DisplayGuides = If(value, MsoTriState.msoTrue, MsoTriState.msoFalse)
                    Dim pres As Presentation = AddinCore.Appl.ActivePresentation
                    If value AndAlso pres.Guides.Count = 0 Then AddGridGuides(pres)
                End If
                OnPropertyChanged("IsGuidesOn")
            End Set
        End Property

        ''' <summary>
        ''' Reads whether the guides are shown now.
        ''' </summary>
        Public Sub GetGuides()
            _IsGuidesOn = (AddinCore.Appl.DisplayGuides = MsoTriState.msoTrue)
            OnPropertyChanged("IsGuidesOn")
        End Sub

        Public Sub ReloadThumbnails()
            Thumbnails = If(JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes), New ObservableCollection(Of GuidesModel.ThumbnailItem))
        End Sub

        ''' <summary>
        ''' The grid from the presentation's guide tags (rows, columns, margins, gutters), or from
        ''' the settings (one row and column inside the custom margin, the fixed gutter): two
        ''' vertical guides per column, two horizontal per row.
        ''' </summary>
        Private Shared Sub AddGridGuides(pres As Presentation)
            Dim m As ShapeExtensions.RectangleSingle = My.Settings.GuidesCustomMargin
            Dim gutter As ShapeExtensions.RectanglePoint = My.Settings.GuidesFixedGutterSize
            Dim tag = Function(name As String, fallback As Single) As Single
                          Dim v As Single
                          Return If(Single.TryParse(pres.Tags(name), v), v, fallback)
                      End Function
            ' The custom margin is stored as (left, top, right, bottom) in Left, Top, Width, Height.
            Dim rows As Integer = CInt(tag(TagConstants.GuideRows, 1)), cols As Integer = CInt(tag(TagConstants.GuideColumns, 1))
            Dim left As Single = tag(TagConstants.GuideMarginsLeft, If(m?.Left, 0)), top As Single = tag(TagConstants.GuideMarginsTop, If(m?.Top, 0))
            Dim right As Single = tag(TagConstants.GuideMarginsRight, If(m?.Width, 0)), bottom As Single = tag(TagConstants.GuideMarginsBottom, If(m?.Height, 0))
            Dim gapX As Single = tag(TagConstants.GuideVerticalGutter, If(gutter?.X, 0)), gapY As Single = tag(TagConstants.GuideHorizontalGutter, If(gutter?.Y, 0))
            AddGuides(pres.Guides, PpGuideOrientation.ppGuideVertical, left, pres.PageSetup.SlideWidth - right, Math.Max(1, cols), gapX)
            AddGuides(pres.Guides, PpGuideOrientation.ppGuideHorizontal, top, pres.PageSetup.SlideHeight - bottom, Math.Max(1, rows), gapY)
        End Sub

        Private Shared Sub AddGuides(guides As NetOffice.PowerPointApi.Guides, orientation As PpGuideOrientation, start As Single, [end] As Single, count As Integer, gap As Single)
            Dim size As Single = ([end] - start - (count - 1) * gap) / count
            For i As Integer = 0 To count - 1
                guides.Add(orientation, start + i * (size + gap))
                guides.Add(orientation, start + i * (size + gap) + size)
            Next
        End Sub
    End Class
End Namespace
