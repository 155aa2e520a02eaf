' Stand-in for NetOffice 1.7.3 (OfficeApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.OfficeApi

    Partial Public Class BulletFormat2
        Inherits NetOffice.COMObject
        Public Property Type As NetOffice.OfficeApi.Enums.MsoBulletType
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class COMAddIn
        Inherits NetOffice.COMObject
        Public Property Connect As Boolean
        Public Property Guid As String
        Public Property ProgId As String
    End Class

    Partial Public Class COMAddIns
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.COMAddIn)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.OfficeApi.COMAddIn)
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.OfficeApi.COMAddIn) Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.COMAddIn).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class ColorFormat
        Inherits NetOffice.COMObject
        Public Property Brightness As Single
        Public Property ObjectThemeColor As NetOffice.OfficeApi.Enums.MsoThemeColorIndex
        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
        Public Property RGB As Integer
        Public Property SchemeColor As Integer
        Public Property TintAndShade As Single
        Public Property Type As NetOffice.OfficeApi.Enums.MsoColorType
    End Class

    Partial Public Class CommandBar
        Inherits NetOffice.COMObject
        Public Function FindControl(type As Object, id As Object) As NetOffice.OfficeApi.CommandBarControl
            Return Nothing
        End Function
    End Class

    Partial Public Class CommandBarControl
        Inherits NetOffice.COMObject
        Public Property Caption As String
    End Class

    Partial Public Class CommandBars
        Inherits NetOffice.OfficeApi._CommandBars
    End Class

    Partial Public Class CustomXMLNode
        Inherits NetOffice.COMObject
        Public Property Text As String
    End Class

    Partial Public Class CustomXMLPart
        Inherits NetOffice.OfficeApi._CustomXMLPart
    End Class

    Partial Public Class FillFormat
        Inherits NetOffice.COMObject
        Private m_ForeColor As NetOffice.OfficeApi.ColorFormat
        Public Property ForeColor As NetOffice.OfficeApi.ColorFormat
            Get
                If m_ForeColor Is Nothing Then m_ForeColor = NewChild(Of NetOffice.OfficeApi.ColorFormat)()
                Return m_ForeColor
            End Get
            Set(value As NetOffice.OfficeApi.ColorFormat)
                m_ForeColor = value
            End Set
        End Property
    End Class

    Partial Public Class Font2
        Inherits NetOffice.COMObject
        Public Property Allcaps As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property AutorotateNumbers As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property BaselineOffset As Single
        Public Property Bold As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Caps As NetOffice.OfficeApi.Enums.MsoTextCaps
        Public Property DoubleStrikeThrough As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Equalize As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_Fill As NetOffice.OfficeApi.FillFormat
        Public Property Fill As NetOffice.OfficeApi.FillFormat
            Get
                If m_Fill Is Nothing Then m_Fill = NewChild(Of NetOffice.OfficeApi.FillFormat)()
                Return m_Fill
            End Get
            Set(value As NetOffice.OfficeApi.FillFormat)
                m_Fill = value
            End Set
        End Property
        Public Property Italic As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Kerning As Single
        Public Property Name As String
        Public Property NameAscii As String
        Public Property NameComplexScript As String
        Public Property NameFarEast As String
        Public Property Size As Single
        Public Property Smallcaps As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property SoftEdgeFormat As NetOffice.OfficeApi.Enums.MsoSoftEdgeType
        Public Property Spacing As Single
        Public Property Strike As NetOffice.OfficeApi.Enums.MsoTextStrike
        Public Property StrikeThrough As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Subscript As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Superscript As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property UnderlineStyle As NetOffice.OfficeApi.Enums.MsoTextUnderlineType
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
        Public Sub Insert(rGB As Integer, position As Single, transparency As Object)
        End Sub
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

    Partial Public Class ParagraphFormat2
        Inherits NetOffice.COMObject
        Public Property Alignment As NetOffice.OfficeApi.Enums.MsoParagraphAlignment
        Public Property BaselineAlignment As NetOffice.OfficeApi.Enums.MsoBaselineAlignment
        Private m_Bullet As NetOffice.OfficeApi.BulletFormat2
        Public Property Bullet As NetOffice.OfficeApi.BulletFormat2
            Get
                If m_Bullet Is Nothing Then m_Bullet = NewChild(Of NetOffice.OfficeApi.BulletFormat2)()
                Return m_Bullet
            End Get
            Set(value As NetOffice.OfficeApi.BulletFormat2)
                m_Bullet = value
            End Set
        End Property
        Public Property FirstLineIndent As Single
        Public Property IndentLevel As Integer
        Public Property LeftIndent As Single
        Public Property LineRuleAfter As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property LineRuleBefore As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property LineRuleWithin As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property RightIndent As Single
        Public Property SpaceAfter As Single
        Public Property SpaceBefore As Single
        Public Property SpaceWithin As Single
        Private m_TabStops As NetOffice.OfficeApi.TabStops2
        Public Property TabStops As NetOffice.OfficeApi.TabStops2
            Get
                If m_TabStops Is Nothing Then m_TabStops = NewChild(Of NetOffice.OfficeApi.TabStops2)()
                Return m_TabStops
            End Get
            Set(value As NetOffice.OfficeApi.TabStops2)
                m_TabStops = value
            End Set
        End Property
        Public Property TextDirection As NetOffice.OfficeApi.Enums.MsoTextDirection
        Public Property WordWrap As NetOffice.OfficeApi.Enums.MsoTriState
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
        Public Sub Clear()
        End Sub
        Public Property Position As Single
        Public Property Type As NetOffice.OfficeApi.Enums.MsoTabStopType
    End Class

    Partial Public Class TabStops2
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.OfficeApi.TabStop2)
        Public Function Add(type As NetOffice.OfficeApi.Enums.MsoTabStopType, position As Single) As NetOffice.OfficeApi.TabStop2
            Return Nothing
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Property DefaultSpacing As Single
        Default Public ReadOnly Property Item(index As Object) As NetOffice.OfficeApi.TabStop2
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class TextRange2
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.TextRange2)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.OfficeApi.TextRange2)
        Private m_Characters As NetOffice.OfficeApi.TextRange2
        Public Property Characters As NetOffice.OfficeApi.TextRange2
            Get
                If m_Characters Is Nothing Then m_Characters = NewChild(Of NetOffice.OfficeApi.TextRange2)()
                Return m_Characters
            End Get
            Set(value As NetOffice.OfficeApi.TextRange2)
                m_Characters = value
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Private m_Font As NetOffice.OfficeApi.Font2
        Public Property Font As NetOffice.OfficeApi.Font2
            Get
                If m_Font Is Nothing Then m_Font = NewChild(Of NetOffice.OfficeApi.Font2)()
                Return m_Font
            End Get
            Set(value As NetOffice.OfficeApi.Font2)
                m_Font = value
            End Set
        End Property
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.OfficeApi.TextRange2) Implements System.Collections.Generic.IEnumerable(Of NetOffice.OfficeApi.TextRange2).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Default Public ReadOnly Property Item(index As Object) As NetOffice.OfficeApi.TextRange2
            Get
                Return PickItem(Items, index)
            End Get
        End Property
        Public Property Length As Integer
        Private m_ParagraphFormat As NetOffice.OfficeApi.ParagraphFormat2
        Public Property ParagraphFormat As NetOffice.OfficeApi.ParagraphFormat2
            Get
                If m_ParagraphFormat Is Nothing Then m_ParagraphFormat = NewChild(Of NetOffice.OfficeApi.ParagraphFormat2)()
                Return m_ParagraphFormat
            End Get
            Set(value As NetOffice.OfficeApi.ParagraphFormat2)
                m_ParagraphFormat = value
            End Set
        End Property
        Private m_Paragraphs As NetOffice.OfficeApi.TextRange2
        Public Property Paragraphs As NetOffice.OfficeApi.TextRange2
            Get
                If m_Paragraphs Is Nothing Then m_Paragraphs = NewChild(Of NetOffice.OfficeApi.TextRange2)()
                Return m_Paragraphs
            End Get
            Set(value As NetOffice.OfficeApi.TextRange2)
                m_Paragraphs = value
            End Set
        End Property
        Private m_Runs As NetOffice.OfficeApi.TextRange2
        Public Property Runs As NetOffice.OfficeApi.TextRange2
            Get
                If m_Runs Is Nothing Then m_Runs = NewChild(Of NetOffice.OfficeApi.TextRange2)()
                Return m_Runs
            End Get
            Set(value As NetOffice.OfficeApi.TextRange2)
                m_Runs = value
            End Set
        End Property
        Public Property Start As Integer
        Public Property Text As String
        Public Function TrimText() As NetOffice.OfficeApi.TextRange2
            Return Nothing
        End Function
        Private m_Words As NetOffice.OfficeApi.TextRange2
        Public Property Words As NetOffice.OfficeApi.TextRange2
            Get
                If m_Words Is Nothing Then m_Words = NewChild(Of NetOffice.OfficeApi.TextRange2)()
                Return m_Words
            End Get
            Set(value As NetOffice.OfficeApi.TextRange2)
                m_Words = value
            End Set
        End Property
    End Class

    Partial Public Class ThemeColor
        Inherits NetOffice.COMObject
        Public Property RGB As Integer
        Public Property ThemeColorSchemeIndex As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex
    End Class

    Partial Public Class ThemeColorScheme
        Inherits NetOffice.COMObject
        Public Function Colors(index As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex) As NetOffice.OfficeApi.ThemeColor
            Return Nothing
        End Function
    End Class

    Partial Public Class ThemeFont
        Inherits NetOffice.COMObject
        Public Property Name As String
    End Class

    Partial Public Class ThemeFontScheme
        Inherits NetOffice.COMObject
        Private m_MajorFont As NetOffice.OfficeApi.ThemeFonts
        Public Property MajorFont As NetOffice.OfficeApi.ThemeFonts
            Get
                If m_MajorFont Is Nothing Then m_MajorFont = NewChild(Of NetOffice.OfficeApi.ThemeFonts)()
                Return m_MajorFont
            End Get
            Set(value As NetOffice.OfficeApi.ThemeFonts)
                m_MajorFont = value
            End Set
        End Property
        Private m_MinorFont As NetOffice.OfficeApi.ThemeFonts
        Public Property MinorFont As NetOffice.OfficeApi.ThemeFonts
            Get
                If m_MinorFont Is Nothing Then m_MinorFont = NewChild(Of NetOffice.OfficeApi.ThemeFonts)()
                Return m_MinorFont
            End Get
            Set(value As NetOffice.OfficeApi.ThemeFonts)
                m_MinorFont = value
            End Set
        End Property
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
        Public Function LoadXML(xML As String) As Boolean
            Return Nothing
        End Function
        Public Function SelectSingleNode(xPath As String) As NetOffice.OfficeApi.CustomXMLNode
            Return Nothing
        End Function
        Public Property XML As String
    End Class

End Namespace
