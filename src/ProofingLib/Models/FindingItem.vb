' Defines the bindable view-model for one proofing finding. It holds the PowerPoint objects
' involved (slide, shape, text range, layout, design), the values before and after a fix, and the
' Fixed, Deleted and CanUndo flags. Changing a flag raises notifications for the derived Action,
' FixState and ButtonContent values, and calls the parent slide group's UpdateFixText, so
' summaries further up the tree refresh. Highlight drives the shared ShapeHighlighter that draws
' marching ants around the shapes. Colors offers the theme colors of the slide's design, read once
' from the active presentation and cached on the item. Option Compare Text makes the string
' comparisons in this file case-insensitive.
Option Compare Text

Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.MarchingAnts
Imports QuaveVan.ProofingLib.Other

Namespace ProofingLib.Models

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class FindingItem
        Inherits BaseModel



#Region "Properties"
        Private _groupName As String
        ''' <summary>
        ''' Visual sorting only - not related to the Priority property
        ''' </summary>
        Public Property GroupName As String
            Get
                Return _groupName
            End Get
            Set(value As String)
                _groupName = value
                OnPropertyChanged("GroupName")
            End Set
        End Property

        Private _groupSort As String
        ''' <summary>
        ''' Visual sorting only - not related to the Priority property
        ''' </summary>
        Public Property GroupSort As String
            Get
                Return _groupSort
            End Get
            Set(value As String)
                _groupSort = value
                OnPropertyChanged("GroupSort")
            End Set
        End Property


        Private _isColor As Boolean
        Public Property IsColor As Boolean
            Get
                Return _isColor
            End Get
            Set(value As Boolean)
                _isColor = value
                OnPropertyChanged("IsColor")
            End Set
        End Property

        ''' <summary>
        ''' The colors before and after a fix, for color findings. Both setters raise their own
        ''' notification.
        ''' </summary>
        Dim _color, _colorAfter As ColorDef

        Public Property ColorBefore As ColorDef
            Get
                Return _color
            End Get
            Set(value As ColorDef)
                _color = value
                OnPropertyChanged("ColorBefore")
            End Set
        End Property

        Public Property ColorAfter As ColorDef
            Get
                Return _colorAfter
            End Get
            Set(value As ColorDef)
                _colorAfter = value
                OnPropertyChanged("ColorAfter")
            End Set
        End Property

        Private _priority As Priority
        Public Property Priority As Priority
            Get
                Return _priority
            End Get
            Set(value As Priority)
                _priority = value
                OnPropertyChanged("Priority")
            End Set
        End Property

        Private colorTypeField As String
        Public Property ColorType As String
            Get
                Return colorTypeField
            End Get
            Set(value As String)
                colorTypeField = value
                OnPropertyChanged("ColorType")
            End Set
        End Property

        ''' <summary>
        ''' Findings can point at different levels of the presentation, such as a slide, a custom
        ''' layout, a design, a shape or a text range. Which of these are set depends on the rule
        ''' that produced the finding.
        ''' </summary>
        Private _slide As Slide
        Public Property Slide As Slide
            Get
                Return _slide
            End Get
            Set(value As Slide)
                _slide = value
                OnPropertyChanged("Slide")
            End Set
        End Property

        Private _ObjectToChange As Object

        Private _customLayout As CustomLayout
        Public Property CustomLayout As CustomLayout
            Get
                Return _customLayout
            End Get
            Set(value As CustomLayout)
                _customLayout = value
                OnPropertyChanged("CustomLayout")
            End Set
        End Property

        Private _design As Design
        Public Property Design As Design
            Get
                Return _design
            End Get
            Set(value As Design)
                _design = value
                OnPropertyChanged("Design")
            End Set
        End Property

        Private _rule As RuleItem
        Public Property Rule As RuleItem
            Get
                Return _rule
            End Get
            Set(value As RuleItem)
                _rule = value
                OnPropertyChanged("Rule")
            End Set
        End Property

        Private _Shape As Shape
        Public Property Shape As Shape
            Get
                Return _Shape
            End Get
            Set(value As Shape)
                _Shape = value
                OnPropertyChanged("Shape")
            End Set
        End Property

        Private _Metadata As Object
        Private _SlideShape As List(Of Shape)
        Private _ShapesToHighlight As List(Of Shape)
        Private _Highlight As Boolean
        ''' <summary>
        ''' Starts True, so highlighting is on unless DoHighlight is cleared for a finding.
        ''' </summary>
        Private _DoHighlight As Boolean = True

        Private _Borders As List(Of LineFormat)

        Private _TextRange As TextRange
        Public Property TextRange As TextRange
            Get
                Return _TextRange
            End Get
            Set(value As TextRange)
                _TextRange = value
                OnPropertyChanged("TextRange")
            End Set
        End Property

        Private _ShapeRotated As ShapeWithRotatedCoords
        Public Property ShapeRotated As ShapeWithRotatedCoords
            Get
                Return _ShapeRotated
            End Get
            Set(value As ShapeWithRotatedCoords)
                _ShapeRotated = value
                OnPropertyChanged("ShapeRotated")
            End Set
        End Property


        Private _Before As Object
        Private _After As Object

        Private _fixed As Boolean = False
        Private _deleted As Boolean = False
        Private _canUndo As Boolean = True ' false if manually changed... then reset to True if Undo is successful

        Private _Hide As Boolean
        Public Property Hide As Boolean
            Get
                Return _Hide
            End Get
            Set(value As Boolean)
                _Hide = value
                OnPropertyChanged("Hide")
            End Set
        End Property

        Private _languageID As Int64

        Private _parentSlideBranch As FindingGroupItem
        Private _parentRuleBranch As FindingGroupItem

        Private _AutoFix As Boolean

        ''' <summary>
        ''' Every finding starts Unresolved until its Status is changed.
        ''' </summary>
        Private _Status As ItemStatus = ItemStatus.Unresolved

#End Region


#Region "Commands"

        Private _FixCommand As System.Windows.Input.ICommand
        Private _OpenPane As String
        Private _OpenCommand As String
        Private _OnSelectionSelectShape As Boolean
        ''' <summary>
        ''' Flags-style values (1, 2, 4, 8, 16). FixState and the parent counts compare them for
        ''' equality, so a combination such as Fix Or Delete (6) matches no single case.
        ''' </summary>
        <System.Flags()>
        <System.Runtime.InteropServices.ComVisible(False)>
        Public Enum MenuOptions
            Navigate = 1
            Fix = 2
            Delete = 4
            Compress = 8
            Color = 16
        End Enum
        Private _ShowMenuOptions As MenuOptions
        Private _buttonContent As String
        Private _CloseMenu As System.Windows.Input.ICommand
#End Region


#Region "indlæs"



        Public Sub New()

            ' Delete, Ignore and Undo are wrapped in ActionCommand here. Fix is not created in the
            ' constructor and stays Nothing until something assigns it.
            Delete = New ActionCommand(AddressOf DeleteExecute)

            Ignore = New ActionCommand(AddressOf IgnoreExecute)

            Undo = New ActionCommand(AddressOf UndoExecute)

        End Sub
#End Region


#Region "Class Properties"

        <System.Runtime.InteropServices.ComVisible(False)>
        Public Enum ItemStatus
            Unresolved
            AutoFixed
            Fixed
            Ignored
        End Enum

        Public Property Status As ItemStatus
            Get
                Return _Status
            End Get
            Set(value As ItemStatus)
                _Status = value
                OnPropertyChanged("Status")
            End Set
        End Property


        ''' <summary>
        ''' Like the other command and selection setters in this region, this raises no
        ''' PropertyChanged, so values should be set before the item is bound.
        ''' </summary>
        Public Property FixCommand As System.Windows.Input.ICommand
            Get
                Return _FixCommand
            End Get
            Set(value As System.Windows.Input.ICommand)
                _FixCommand = value
            End Set
        End Property

        Public Property OnSelectionOpenToggle As String
            Get
                Return _OpenPane
            End Get
            Set(value As String)
                _OpenPane = value
            End Set
        End Property

        Public Property OnSelectionOpenTab As String
            Get
                Return _OpenCommand
            End Get
            Set(value As String)
                _OpenCommand = value
            End Set
        End Property

        Public Property OnSelectionSelectShape As Boolean
            Get
                Return _OnSelectionSelectShape
            End Get
            Set(value As Boolean)
                _OnSelectionSelectShape = value
            End Set
        End Property

        Public Property ShowMenuOptions As MenuOptions
            Get
                Return _ShowMenuOptions
            End Get
            Set(value As MenuOptions)
                _ShowMenuOptions = value
            End Set
        End Property
#End Region


#Region "Changes"

        ''' <summary>
        ''' Contains information about the color to be changed (eg. "Dark 1")
        ''' </summary>
        Public Property Before As Object
            Get
                Return _Before
            End Get
            Set(value As Object)
                _Before = value
                OnPropertyChanged("Before")
            End Set
        End Property

        ''' <summary>
        ''' Contains information about the replacement color (eg. "Background 1")
        ''' </summary>
        Public Property After As Object
            Get
                Return _After
            End Get
            Set(value As Object)
                _After = value
                OnPropertyChanged("After")
            End Set
        End Property

        Public Property Fixed As Boolean
            Get
                Return _fixed
            End Get
            Set(value As Boolean)
                ' The equality guard stops repeated sets from raising notifications and from
                ' refreshing the parent again.
                If _fixed = value Then Return
                _fixed = value
                OnPropertyChanged("Fixed")
                OnPropertyChanged("Action")
                OnPropertyChanged("FixState")
                OnPropertyChanged("ButtonContent")
                ' Only the slide-side parent group is told to refresh. ParentRuleBranch is not
                ' updated from here.
                If ParentSlideBranch IsNot Nothing Then
                    ParentSlideBranch.UpdateFixText()
                End If
            End Set
        End Property

        Public Property Deleted As Boolean
            Get
                Return _deleted
            End Get
            Set(value As Boolean)
                If _deleted = value Then Return
                _deleted = value
                OnPropertyChanged("Deleted")
                ' "Fixed" is raised as well because FixState checks Deleted before Fixed, and
                ' views that show the fixed state must re-evaluate it.
                OnPropertyChanged("Fixed")
                OnPropertyChanged("FixState")
                OnPropertyChanged("Action")
                If ParentSlideBranch IsNot Nothing Then
                    ParentSlideBranch.UpdateFixText()
                End If
            End Set
        End Property

        Public Property CanUndo As Boolean
            Get
                Return _canUndo
            End Get
            Set(value As Boolean)
                ' Unlike Fixed and Deleted, there is no equality guard here and no parent refresh,
                ' so every set raises all four notifications.
                _canUndo = value
                OnPropertyChanged("CanUndo")
                OnPropertyChanged("FixState")
                OnPropertyChanged("Action")
                OnPropertyChanged("ButtonContent")
            End Set
        End Property
#End Region


#Region "Language Info"
        Public Property LanguageID() As Int64
            Get
                Return _languageID
            End Get
            Set(value As Int64)
                _languageID = value
                OnPropertyChanged("LanguageID")
            End Set
        End Property
#End Region


#Region "Link back to parents - TreeView requirement"
        Public Property ParentSlideBranch() As FindingGroupItem
            Get
                Return _parentSlideBranch
            End Get
            Set(value As FindingGroupItem)
                _parentSlideBranch = value
                OnPropertyChanged("ParentSlideBranch")
            End Set
        End Property

        Public Property ParentRuleBranch() As FindingGroupItem
            Get
                Return _parentRuleBranch
            End Get
            Set(value As FindingGroupItem)
                _parentRuleBranch = value
                OnPropertyChanged("ParentRuleBranch")
            End Set
        End Property
#End Region


#Region "Properties for binding with Buttons, Cards and DataGrid"

        ''' <summary>
        ''' Represents the automatic or manual status of the rule.
        ''' Remember that a rule may have both an automatic fix and a manual fix.
        ''' </summary>
        Public Property AutoFix() As Boolean
            Get
                Return _AutoFix
            End Get
            Set(value As Boolean)
                _AutoFix = value
                OnPropertyChanged("AutoFix")
            End Set
        End Property

        Public Property ButtonContent As String
            Get
                ' Derived only from Fixed and CanUndo. Not fixed gives "Fix", fixed and undoable
                ' gives "Undo1", and fixed but not undoable gives "Fixed".
                If Fixed = False Then
                    Return "Fix"
                Else
                    If CanUndo = True Then
                        Return "Undo1"
                    Else
                        Return "Fixed"
                    End If
                End If
            End Get
            Set(value As String)
                ' The stored value is never read back, because the getter always derives its text.
                _buttonContent = value
                OnPropertyChanged("ButtonContent")
            End Set
        End Property

#End Region


#Region "Test Close Menu"


        Public Property CloseMenu As System.Windows.Input.ICommand
            Get
                Return _CloseMenu
            End Get
            Set(value As System.Windows.Input.ICommand)

            End Set
        End Property

#End Region


#Region "Non-Binding is this still nessesary?"

        Public Property Action As String

            Get
                ' Read-only in effect: the text is derived from FixState through StateAsString on
                ' every read.
                Return StateAsString(FixState)
            End Get
            Set(value As String)
                ' The assigned value is discarded. Setting Action only makes bindings re-read
                ' these derived properties.
                OnPropertyChanged("Action")
                OnPropertyChanged("ColorAfter")
                OnPropertyChanged("Fixed")
                OnPropertyChanged("FixState")
                OnPropertyChanged("Name")
            End Set
        End Property

        Friend ReadOnly Property FixState As FixState
            Get
                ' The menu option picks the branch first. For example, a Delete finding with Fixed
                ' True reports Deleted even when its Deleted flag is False.
                Select Case ShowMenuOptions
                    Case MenuOptions.Compress
                        Return FixState.Compress
                    Case MenuOptions.Navigate
                        Return FixState.Show
                    Case MenuOptions.Fix, MenuOptions.Color
                        ' For Fix and Color findings, Deleted is checked before Fixed, so a
                        ' deleted finding never reports a fixed state.
                        If Deleted = True Then
                            Return FixState.Deleted
                        ElseIf Fixed Then
                            If CanUndo = True Then
                                Return FixState.FixedUndo
                            Else
                                Return FixState.FixedNoUndo
                            End If
                        Else
                            Return FixState.Fix
                        End If
                    Case MenuOptions.Delete
                        If Fixed = True Then
                            Return FixState.Deleted
                        Else
                            Return FixState.Delete
                        End If
                    ' Any value not listed above, including a combined flag value or zero, gives
                    ' NoItems.
                    Case Else
                        Return FixState.NoItems
                End Select
            End Get
        End Property

        Private _selectedAction As String
        Public Property SelectedAction As String
            Get
                Return _selectedAction
            End Get
            Set(value As String)
                ' Under Option Compare Text this equality ignores case, so changing only the case
                ' of the text raises no notification.
                If _selectedAction = value Then Return
                _selectedAction = value
                OnPropertyChanged("SelectedAction")
            End Set
        End Property

        Private _selectedColorAfter As ColorDef
        Public Property SelectedColorAfter As ColorDef
            Get
                Return _selectedColorAfter
            End Get
            Set(value As ColorDef)
                _selectedColorAfter = value
                OnPropertyChanged("SelectedColorAfter")
            End Set
        End Property

        Private _selectedFixed As Boolean
        Public Property SelectedFixed() As Boolean
            Get
                Return _selectedFixed
            End Get
            Set(value As Boolean)
                If _selectedFixed = value Then Return
                _selectedFixed = value
                OnPropertyChanged("SelectedFixed")
            End Set
        End Property

        ''' <summary>
        ''' Reference to the actual object for the finding
        ''' </summary>
        Public Property ObjectToChange As Object
            Get
                Return _ObjectToChange
            End Get
            Set(value As Object)
                _ObjectToChange = value
            End Set
        End Property

#End Region


#Region "Is this used?"
        ''' <summary>
        ''' Additional, optional information
        ''' </summary>
        Public Property Metadata As Object
            Get
                Return _Metadata
            End Get
            Set(value As Object)
                _Metadata = value
                OnPropertyChanged("Metadata")
            End Set
        End Property
#End Region


#Region "Shape highlights for On Selection"

        Public Property SlideShapes As List(Of Shape)
            Get
                Return _SlideShape
            End Get
            Set(value As List(Of Shape))
                _SlideShape = value
                OnPropertyChanged("SlideShapes")
            End Set
        End Property


        Public Property ShapesToHighlight As List(Of Shape)
            Get
                ' With no explicit list, the getter returns a new one-element list holding Shape
                ' on every call. Changes made to that list are lost, and it holds Nothing when
                ' Shape is unset.
                If _ShapesToHighlight IsNot Nothing Then
                    Return _ShapesToHighlight
                Else
                    Return New List(Of Shape) From
                {
                    Shape
                }
                End If
            End Get
            Set(value As List(Of Shape))
                _ShapesToHighlight = value

                ' remove null shapes
                _ShapesToHighlight.RemoveAll(Function(x) x Is Nothing)


                OnPropertyChanged("ShapesToHighlight")
            End Set
        End Property

        Public Property Highlight As Boolean
            Get
                Return _Highlight
            End Get
            Set(value As Boolean)
                _Highlight = value
                ' The highlighter is updated before listeners are told of the change.
                UpdateHighlight()
                OnPropertyChanged("Highlight")
            End Set
        End Property


        ''' <summary>
        ''' Used on some SlideMaster findings to skip the marching ants not always giving good indication to slide.
        ''' </summary>
        Public Property DoHighlight As Boolean
            Get
                Return _DoHighlight
            End Get
            Set(value As Boolean)
                _DoHighlight = value
                OnPropertyChanged("DoHighlight")
            End Set
        End Property

        ''' <summary>
        ''' Updates whether the selected shape should be highlighted with marching ants or not.
        ''' </summary>
        Private Sub UpdateHighlight()
            Try
                ' All current highlights are cleared before anything is added, so only one finding
                ' is shown at a time. Turning Highlight off on any finding removes every
                ' highlight.
                ShapeHighlighter.RemoveAll()
                ' Both flags must be True. DoHighlight lets a finding opt out even while it is the
                ' highlighted one.
                If _Highlight = True And _DoHighlight = True Then
                    ShapeHighlighter.Add(Me)
                    ShapeHighlighter.Show()
                End If
            Catch ex As Exception
            End Try
        End Sub

        Public Property Borders As List(Of LineFormat)
            Get
                Return _Borders
            End Get
            Set(value As List(Of LineFormat))
                _Borders = value
                OnPropertyChanged("Borders")
            End Set
        End Property

#End Region



#Region "Commands"

        Private Property _Fix As System.Windows.Input.ICommand
        Public Property Fix As System.Windows.Input.ICommand
            Get
                Return _Fix
            End Get
            Set(value As System.Windows.Input.ICommand)
                _Fix = value
            End Set
        End Property

        Private Property _Delete As System.Windows.Input.ICommand
        Public Property Delete As System.Windows.Input.ICommand
            Get
                Return _Delete
            End Get
            Set(value As System.Windows.Input.ICommand)
                _Delete = value
            End Set
        End Property


        Private Property _Ignore As System.Windows.Input.ICommand
        Public Property Ignore As System.Windows.Input.ICommand
            Get
                Return _Ignore
            End Get
            Set(value As System.Windows.Input.ICommand)
                _Ignore = value
            End Set
        End Property


        Public Property Undo As System.Windows.Input.ICommand

        Public Sub ExecuteChangeColor(parameter As Object)
            Try
                If parameter Is Nothing Then Return
            Catch ex As Exception
            End Try
        End Sub

        Public Function CanExecuteChangeColor() As Boolean
            Return True
        End Function

        Private Sub Command2Execute()

        End Sub

        Private Function Command2CanExecute() As Boolean
            Return True
        End Function

        Private Sub Command3Execute()

        End Sub

        Private Function Command3CanExecute() As Boolean
            Return True
        End Function

#End Region


#Region "indlæs"

        Public Property FixCommands() As ConcurrentObservableCollection(Of System.Windows.Input.ICommand)
            Get
                ' Created lazily on first read, so the getter returns an empty collection rather
                ' than Nothing, even after Nothing has been assigned.
                If _FixCommands IsNot Nothing Then
                    Return _FixCommands
                Else
                    _FixCommands = New ConcurrentObservableCollection(Of System.Windows.Input.ICommand)()
                    Return _FixCommands
                End If
            End Get
            Set(value As ConcurrentObservableCollection(Of System.Windows.Input.ICommand))
                _FixCommands = value
                OnPropertyChanged("FixCommands")
            End Set
        End Property
        Private _FixCommands As ConcurrentObservableCollection(Of System.Windows.Input.ICommand)


        ''' <summary>
        ''' List of available colors in the Master of the active slide (only for use as drop-downs when relevant)
        ''' </summary>
        Public Property Colors As List(Of KeyValuePair(Of String, ColorDef))
            Get
                ' Only color findings on a slide get a list. All others return Nothing, which
                ' leaves a bound drop-down empty.
                If Not IsColor OrElse Slide Is Nothing Then Return Nothing
                Return GetDesignMasterColors(Slide)
            End Get
            Set(value As List(Of KeyValuePair(Of String, ColorDef)))
                ' The assigned value is discarded. Setting Colors only makes bindings query the
                ' getter again.
                OnPropertyChanged("Colors")
            End Set
        End Property


        Private ReadOnly Property PresMasterColors As List(Of KeyValuePair(Of Design, List(Of KeyValuePair(Of String, ColorDef))))
            Get
                ' Built once per item on first use and never rebuilt, so designs added to the
                ' presentation later do not appear in this item's cache.
                If _PresMasterColors Is Nothing Then
                    _PresMasterColors = New List(Of KeyValuePair(Of Design, List(Of KeyValuePair(Of String, ColorDef))))
                    Dim DesignCount As Integer = AddinCore.Appl.ActivePresentation.Designs.Count

                    ' Designs is a COM collection and is indexed from 1 to Count.
                    For DesignIndex As Integer = 1 To DesignCount

                        Dim ThisDesign As Design = AddinCore.Appl.ActivePresentation.Designs(DesignIndex)
                        Dim DesignColors As New List(Of KeyValuePair(Of String, ColorDef))

                        ' The loop runs over the theme indices from Dark1 to Accent6, which gives
                        ' ten entries per design. The hyperlink theme colors come after Accent6
                        ' and are left out.
                        For CarIdx As MsoThemeColorSchemeIndex = MsoThemeColorSchemeIndex.msoThemeDark1 To MsoThemeColorSchemeIndex.msoThemeAccent6
                            ' Each ColorDef is built from the index alone, so every design's list
                            ' holds the same index-based entries and the design serves only as the
                            ' key.
                            Dim ThisColor As New ColorDef(CarIdx)

                            DesignColors.Add(New KeyValuePair(Of String, ColorDef)(ThisColor.ToText(False, False, True), ThisColor))
                        Next
                        _PresMasterColors.Add(New KeyValuePair(Of Design, List(Of KeyValuePair(Of String, ColorDef)))(ThisDesign, DesignColors))
                    Next
                End If

                Return _PresMasterColors
            End Get
        End Property

        Private _PresMasterColors As List(Of KeyValuePair(Of Design, List(Of KeyValuePair(Of String, ColorDef))))

        Private Function GetDesignMasterColors(targetSlide As Slide) As List(Of KeyValuePair(Of String, ColorDef))
            ' If the slide's design has no match, FirstOrDefault returns a default pair whose
            ' Value is Nothing, so Colors returns Nothing.
            Return PresMasterColors.FirstOrDefault(Function(x) x.Key = targetSlide.Design).Value
        End Function

#End Region


#Region "FindingItem methods"


        Private Sub FixExecute(parameter As Object)

        End Sub

        Private Sub DeleteExecute(parameter As Object)

        End Sub

        Private Sub IgnoreExecute(parameter As Object)

        End Sub

        Private Sub UndoExecute(parameter As Object)

        End Sub


        ''' <summary>
        ''' Handles the PropertyChanged events that this item raises through its base class.
        ''' </summary>
        Public Sub Finding_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged

            Select Case e.PropertyName
                Case "AutoFix"
                    Dim r As RuleItem = TryCast(sender, RuleItem)
                    If r Is Nothing Then Exit Select
                    If r.AutoFix Then
                    Else
                    End If

                Case "Fixed"
                    ' CType throws if sender is not a FindingItem.
                    If CType(sender, FindingItem).ParentSlideBranch Is Nothing Then Exit Select

                Case "FixTextL3"
            End Select

            Select Case e.PropertyName
                Case "IsVisible"
            End Select
        End Sub

#End Region

    End Class
End Namespace
