' Stores margin presets for slides in PowerPoint and converts between margin values and preset
' kinds. Margins and MarginsNew hold four edge offsets. They compute usable width and height by
' subtracting those offsets from an override size or from the active presentation's slide size.
' MarginsSettings and MarginsSettingsNew group named presets and deep-copy them through each
' margin's Clone. The newer pair carries XML names and adds a Custom preset, and
' MarginsSettingsNew maps a margin set to a MarginTypes value and back.
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Namespace Margins.BL

    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Контейнер для значений отступов
    ''' </summary>
    ''' ---------------------------------------------------------------------------------------
    <Serializable(), ComVisible(False)>
    Public Class Margins : Implements ICloneable

#Region "Properties"

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа сверху.</value>
        ''' <returns>Отступ от верхнего края</returns>
        ''' <remarks>от верхнего края монитора в 1 группе экранов, от верхнего края экрана в дополнительной группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        Public Property Top As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа справа.</value>
        ''' <returns>Отступ от правого края</returns>
        ''' <remarks>от правого края экрана в дополнительной группе экранов, от крайнего правого монитора в 1 группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        Public Property Right As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа снизу.</value>
        ''' <returns>Отступ от нижнего края</returns>
        ''' <remarks>от нижнего края экрана в дополнительной группе экранов, от крайнего нижнего монитора в 1 группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        Public Property Bottom As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа слева.</value>
        ''' <returns>Отступ от левого края</returns>
        ''' <remarks>от левого края монитора в 1 группе экранов, от левого края экрана в дополнительной группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        Public Property Left As Single

#End Region
        ''' <summary>
        ''' FullHeight and FullWidth are excluded from XML serialization. A positive value overrides
        ''' the slide dimension in Height or Width, while zero or a negative value falls back to the
        ''' active presentation.
        ''' </summary>
        <XmlIgnore>
        Public Property FullHeight As Single
        <XmlIgnore>
        Public Property FullWidth As Single

        ''' <summary>
        ''' Usable width is the base width minus Left and Right; for example FullWidth 800, Left 10
        ''' and Right 20 give 770. No lower bound is applied, so margins wider than the base produce
        ''' a negative result.
        ''' </summary>
        Public ReadOnly Property Width As Single
            Get
                ' Without an active window the presentation is not consulted and a fixed 960 is
                ' returned, ignoring all margins and FullWidth.
                If CommonBL.IsActiveWindow() Then
                    ' The parentheses make the choice between FullWidth and the slide width
                    ' complete before Left and Right are subtracted.
                    Return (If(FullWidth > 0, FullWidth, DirectCast( _
                                             AddinCore.Appl.ActivePresentation, _
                                             NetOffice.PowerPointApi._Presentation).PageSetup.SlideWidth)) - Left - Right
                Else
                    Return 960
                End If
            End Get
        End Property

        ''' <summary>
        ''' Usable height mirrors Width: the base height minus Top and Bottom, so FullHeight 500,
        ''' Top 15 and Bottom 25 give 460.
        ''' </summary>
        Public ReadOnly Property Height As Single
            Get
                ' This is the same guard as in Width; the fallback 540 likewise ignores margins
                ' and FullHeight.
                If CommonBL.IsActiveWindow() Then
                    ' The null-conditional on the presentation cast makes the fallback a nullable
                    ' Single, so the subtraction works on a nullable value before it is returned
                    ' as Single.
                    Return If(FullHeight > 0, FullHeight, DirectCast( _
                                             AddinCore.Appl.ActivePresentation, _
                                             NetOffice.PowerPointApi._Presentation)?.PageSetup.SlideHeight) - Top - Bottom
                Else
                    Return 540
                End If
            End Get
        End Property

        ''' <summary>
        ''' This constructor leaves all edges at zero, so IsEmpty is true, and it also gives
        ''' XmlSerializer the parameterless constructor it requires.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The parameters are ordered top, bottom, left, right, which differs from the declaration
        ''' order of the properties, so positional callers must follow this order.
        ''' </summary>
        Public Sub New(ByVal top As Single, ByVal bottom As Single, ByVal left As Single, ByVal right As Single)
            Me.Top = top
            Me.Bottom = bottom
            Me.Left = left
            Me.Right = right
        End Sub

        ''' <summary>
        ''' The check uses exact equality with zero on the four edges only, so a set with just an
        ''' override size still counts as empty.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            Return Top = 0 AndAlso Left = 0 AndAlso Bottom = 0 AndAlso Right = 0
        End Function

#Region "ICloneable Members"
        ''' <summary>
        ''' A shallow copy is enough because every field is a Single value, so the clone shares no
        ''' state with the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Groups four named presets of the older margin type.
    ''' </summary>
    <ComVisible(False)>
    Public Class MarginsSettings : Implements ICloneable
        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значений отступов для размещения</value>
        ''' <returns>Отступы</returns>
        ''' ---------------------------------------------------------------------------------------
        Public Property None As Margins
        Public Property Normal As Margins
        Public Property Narrow As Margins
        Public Property Wide As Margins

        ''' <summary>
        ''' Every preset starts as a fresh all-zero Margins, so Clone can call Clone on each one
        ''' without a null check unless a caller later assigns Nothing.
        ''' </summary>
        Public Sub New()
            None = New Margins
            Normal = New Margins
            Narrow = New Margins
            Wide = New Margins
            Dim Custom = New Margins
        End Sub

#Region "ICloneable Members"
        ''' <summary>
        ''' This is a deep copy: each preset is cloned separately, so edits to the copy's margins do
        ''' not reach the original.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim newObject = New MarginsSettings
            newObject.None = DirectCast(None.Clone, Margins)
            newObject.Normal = DirectCast(Normal.Clone, Margins)
            newObject.Narrow = DirectCast(Narrow.Clone, Margins)
            newObject.Wide = DirectCast(Wide.Clone, Margins)
            Return newObject
        End Function
#End Region
    End Class


    ''' ---------------------------------------------------------------------------------------
    ''' <summary>
    ''' Контейнер для значений отступов
    ''' </summary>
    ''' ---------------------------------------------------------------------------------------
    <Serializable(), ComVisible(False)>
    Public Class MarginsNew : Implements ICloneable

#Region "Properties"

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа сверху.</value>
        ''' <returns>Отступ от верхнего края</returns>
        ''' <remarks>от верхнего края монитора в 1 группе экранов, от верхнего края экрана в дополнительной группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        <XmlAttribute("top")>
        Public Property Top As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа справа.</value>
        ''' <returns>Отступ от правого края</returns>
        ''' <remarks>от правого края экрана в дополнительной группе экранов, от крайнего правого монитора в 1 группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        <XmlAttribute("right")>
        Public Property Right As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа снизу.</value>
        ''' <returns>Отступ от нижнего края</returns>
        ''' <remarks>от нижнего края экрана в дополнительной группе экранов, от крайнего нижнего монитора в 1 группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        <XmlAttribute("bottom")>
        Public Property Bottom As Single

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значения отступа слева.</value>
        ''' <returns>Отступ от левого края</returns>
        ''' <remarks>от левого края монитора в 1 группе экранов, от левого края экрана в дополнительной группе</remarks>
        ''' ---------------------------------------------------------------------------------------
        <XmlAttribute("left")>
        Public Property Left As Single

#End Region
        ''' <summary>
        ''' As in Margins, these override sizes are left out of the XML, so they come back as zero
        ''' after a save and load and must be set again at run time.
        ''' </summary>
        <XmlIgnore>
        Public Property FullHeight As Single
        <XmlIgnore>
        Public Property FullWidth As Single

        ''' <summary>
        ''' Unlike Margins.Width there is no active-window guard, so when FullWidth is not positive
        ''' this reads the active presentation's slide width.
        ''' </summary>
        Public ReadOnly Property Width As Single
            Get
                Return (If(FullWidth > 0, FullWidth, DirectCast( _
                                             AddinCore.Appl.ActivePresentation, _
                                             NetOffice.PowerPointApi._Presentation).PageSetup.SlideWidth)) - Left - Right
            End Get
        End Property

        ''' <summary>
        ''' This matches Width on the vertical axis, subtracting Top and Bottom from FullHeight or
        ''' the slide height.
        ''' </summary>
        Public ReadOnly Property Height As Single
            Get
                Return (If(FullHeight > 0, FullHeight, DirectCast( _
                                             AddinCore.Appl.ActivePresentation, _
                                             NetOffice.PowerPointApi._Presentation).PageSetup.SlideHeight)) - Top - Bottom

            End Get
        End Property

        Public Sub New()
        End Sub
        ''' <summary>
        ''' The parameters use the same top, bottom, left, right order as the Margins constructor.
        ''' </summary>
        Public Sub New(ByVal top As Single, ByVal bottom As Single, ByVal left As Single, ByVal right As Single)
            Me.Top = top
            Me.Bottom = bottom
            Me.Left = left
            Me.Right = right
        End Sub

        ''' <summary>
        ''' Only the four edges are compared, exactly against zero.
        ''' </summary>
        Public Function IsEmpty() As Boolean
            Return Top = 0 AndAlso Left = 0 AndAlso Bottom = 0 AndAlso Right = 0
        End Function

#Region "ICloneable Members"
        ''' <summary>
        ''' A shallow copy suffices because all fields are Single values.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Holds the presets for the newer XML format. Each preset is written as a child element (none,
    ''' normal, narrow, wide, custom) whose edges are the top, right, bottom and left attributes of
    ''' MarginsNew.
    ''' </summary>
    <ComVisible(False)>
    Public Class MarginsSettingsNew : Inherits ConfigReader.XmlBase : Implements ICloneable
        ''' <summary>
        ''' All five presets, including Custom, start as zero margins. Until real values are loaded
        ''' every preset is equal, so GetMarginType returns None for an all-zero set.
        ''' </summary>
        Public Sub New()
            None = New MarginsNew
            Normal = New MarginsNew
            Narrow = New MarginsNew
            Wide = New MarginsNew
            Custom = New MarginsNew

        End Sub

        ''' ---------------------------------------------------------------------------------------
        ''' <value>Свойство получения/изменения значений отступов для размещения</value>
        ''' <returns>Отступы</returns>
        ''' ---------------------------------------------------------------------------------------
        <XmlElement("none")>
        Public Property None As MarginsNew

        <XmlElement("normal")>
        Public Property Normal As MarginsNew
        <XmlElement("narrow")>
        Public Property Narrow As MarginsNew
        <XmlElement("wide")>
        Public Property Wide As MarginsNew
        <XmlElement("custom")>
        Public Property Custom As MarginsNew

#Region "ICloneable Members"
        ''' <summary>
        ''' Copies all five presets, including Custom, independently of one another.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim newObject = New MarginsSettingsNew
            newObject.None = DirectCast(None.Clone, MarginsNew)
            newObject.Normal = DirectCast(Normal.Clone, MarginsNew)
            newObject.Narrow = DirectCast(Narrow.Clone, MarginsNew)
            newObject.Wide = DirectCast(Wide.Clone, MarginsNew)
            newObject.Custom = DirectCast(Custom.Clone, MarginsNew)
            Return newObject
        End Function
#End Region

        ''' <summary>
        ''' Each edge must lie within 0.001 of the preset, so a Top of 12.0004 matches 12 but 12.002
        ''' does not. And evaluates all four comparisons rather than stopping at the first mismatch,
        ''' and the override sizes are not compared.
        ''' </summary>
        Private Function IsMarginMatch(current As MarginsNew, setting As MarginsNew) As Boolean
            Return Math.Abs(current.Top - setting.Top) < 0.001 _
               And Math.Abs(current.Bottom - setting.Bottom) < 0.001 _
               And Math.Abs(current.Left - setting.Left) < 0.001 _
               And Math.Abs(current.Right - setting.Right) < 0.001
        End Function

        ''' <summary>
        ''' Presets are tried in the fixed order None, Normal, Narrow, Wide, Custom, and the first
        ''' match wins, so when two presets hold the same values the earlier one is reported. A set
        ''' that matches none of them yields Mixed.
        ''' </summary>
        Public Function GetMarginType(margins As MarginsNew) As MarginTypes
            If IsMarginMatch(margins, None) Then Return MarginTypes.None
            If IsMarginMatch(margins, Normal) Then Return MarginTypes.Normal
            If IsMarginMatch(margins, Narrow) Then Return MarginTypes.Narrow
            If IsMarginMatch(margins, Wide) Then Return MarginTypes.Wide
            If IsMarginMatch(margins, Custom) Then Return MarginTypes.Custom
            Return MarginTypes.Mixed
        End Function

        ''' <summary>
        ''' Returns the stored preset instance itself, not a clone, so changes made by the caller
        ''' alter these settings; clone it first when an independent copy is needed.
        ''' </summary>
        Public Function GetMargins(type As MarginTypes) As MarginsNew
            Select Case type
                Case MarginTypes.None
                    Return None
                Case MarginTypes.Normal
                    Return Normal
                Case MarginTypes.Narrow
                    Return Narrow
                Case MarginTypes.Wide
                    Return Wide
                Case MarginTypes.Custom
                    Return Custom
                ' Any other value, such as Mixed, has no stored preset and yields Nothing, which
                ' callers have to handle.
                Case Else
                    Return Nothing
            End Select
        End Function

    End Class

End Namespace
