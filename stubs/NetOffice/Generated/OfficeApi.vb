' Stand-in for NetOffice 1.7.3 (OfficeApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.OfficeApi

    Partial Public Class COMAddIn
        Inherits NetOffice.COMObject
        Public Property Connect As Boolean
        ''' <summary>
        ''' Guid and ProgId are settable here, but in Office both are read-only and come from the
        ''' add-in's registration; Connect is the only one that can be changed.
        ''' </summary>
        Public Property Guid As String
        Public Property ProgId As String
    End Class

    Partial Public Class COMAddIns
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.COMAddIn)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.OfficeApi.COMAddIn)
        ''' <summary>
        ''' Enumerates a copy of Items taken when the loop starts, so it lists only the add-ins put
        ''' into Items; Office lists every COM add-in registered for the application.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.OfficeApi.COMAddIn) Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.COMAddIn).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class CommandBar
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class CommandBarControl
        Inherits NetOffice.COMObject
        Public Property Caption As String
    End Class

    Partial Public Class CommandBars
        Inherits NetOffice.OfficeApi._CommandBars
    End Class

    Partial Public Class LanguageSettings
        Inherits NetOffice.COMObject
        ''' <summary>The stand-in runs in English (US) for every language setting.</summary>
        Public ReadOnly Property LanguageID(id As NetOffice.OfficeApi.Enums.MsoAppLanguageID) As Integer
            Get
                ' The id argument is ignored here; in Office each MsoAppLanguageID, such as the
                ' user-interface or install language, is answered separately from the machine's
                ' own settings.
                Return NetOffice.OfficeApi.Enums.MsoLanguageID.msoLanguageIDEnglishUS
            End Get
        End Property
    End Class

    Partial Public Class CustomXMLNode
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class CustomXMLPart
        Inherits NetOffice.OfficeApi._CustomXMLPart
    End Class

    Partial Public Class FillFormat
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class GlowFormat
        Inherits NetOffice.COMObject
        Private m_Color As NetOffice.OfficeApi.ColorFormat
        Public Property Color As NetOffice.OfficeApi.ColorFormat
            Get
                If m_Color Is Nothing Then m_Color = NewChild(Of NetOffice.OfficeApi.ColorFormat)()
                Return m_Color
            End Get
            Set(value As NetOffice.OfficeApi.ColorFormat)
                m_Color = value
            End Set
        End Property
        Public Property Radius As Single
        Public Property Transparency As Single
    End Class

    Partial Public Class GradientStop
        Inherits NetOffice.COMObject
        Private m_Color As NetOffice.OfficeApi.ColorFormat
        Public Property Color As NetOffice.OfficeApi.ColorFormat
            Get
                If m_Color Is Nothing Then m_Color = NewChild(Of NetOffice.OfficeApi.ColorFormat)()
                Return m_Color
            End Get
            Set(value As NetOffice.OfficeApi.ColorFormat)
                m_Color = value
            End Set
        End Property
        Public Property Position As Single
        Public Property Transparency As Single
    End Class

    Partial Public Class GradientStops
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.OfficeApi.GradientStop)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.OfficeApi.GradientStop
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class IAccessible
        Inherits NetOffice.COMObject
        Public Property accChildCount As Integer
        Public Property accName As String
        Public Property accRole As Object
        Public Property accState As Object
    End Class

    Partial Public Class OfficeTheme
        Inherits NetOffice.COMObject
        Private m_ThemeColorScheme As NetOffice.OfficeApi.ThemeColorScheme
        Public Property ThemeColorScheme As NetOffice.OfficeApi.ThemeColorScheme
            Get
                If m_ThemeColorScheme Is Nothing Then m_ThemeColorScheme = NewChild(Of NetOffice.OfficeApi.ThemeColorScheme)()
                Return m_ThemeColorScheme
            End Get
            Set(value As NetOffice.OfficeApi.ThemeColorScheme)
                m_ThemeColorScheme = value
            End Set
        End Property
        Private m_ThemeFontScheme As NetOffice.OfficeApi.ThemeFontScheme
        Public Property ThemeFontScheme As NetOffice.OfficeApi.ThemeFontScheme
            Get
                If m_ThemeFontScheme Is Nothing Then m_ThemeFontScheme = NewChild(Of NetOffice.OfficeApi.ThemeFontScheme)()
                Return m_ThemeFontScheme
            End Get
            Set(value As NetOffice.OfficeApi.ThemeFontScheme)
                m_ThemeFontScheme = value
            End Set
        End Property
    End Class

    Partial Public Class ReflectionFormat
        Inherits NetOffice.COMObject
        Public Property Blur As Single
        Public Property Offset As Single
        Public Property Size As Single
        Public Property Transparency As Single
        Public Property Type As NetOffice.OfficeApi.Enums.MsoReflectionType
    End Class

    Partial Public Class SoftEdgeFormat
        Inherits NetOffice.COMObject
        Public Property Radius As Single
        Public Property Type As NetOffice.OfficeApi.Enums.MsoSoftEdgeType
    End Class

    Partial Public Class TabStop2
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class TabStops2
        Inherits NetOffice.COMObject
        Public Property DefaultSpacing As Single
    End Class

    Partial Public Class ThemeColor
        Inherits NetOffice.COMObject
        Public Property RGB As Integer
        Public Property ThemeColorSchemeIndex As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex
    End Class

    Partial Public Class ThemeColorScheme
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class ThemeFont
        Inherits NetOffice.COMObject
        Public Property Name As String
    End Class

    Partial Public Class ThemeFontScheme
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class ThemeFonts
        Inherits NetOffice.COMObject
        Private ReadOnly m_Item As New System.Collections.Generic.Dictionary(Of NetOffice.OfficeApi.Enums.MsoFontLanguageIndex, NetOffice.OfficeApi.ThemeFont)
        Default Public ReadOnly Property Item(index As NetOffice.OfficeApi.Enums.MsoFontLanguageIndex) As NetOffice.OfficeApi.ThemeFont
            Get
                Dim v As NetOffice.OfficeApi.ThemeFont = Nothing
                If Not m_Item.TryGetValue(index, v) Then
                    v = NewChild(Of NetOffice.OfficeApi.ThemeFont)()
                    m_Item(index) = v
                End If
                Return v
            End Get
        End Property
    End Class

    Partial Public Class _CommandBars
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class _CustomXMLPart
        Inherits NetOffice.COMObject
    End Class

End Namespace
