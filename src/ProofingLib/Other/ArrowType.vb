' Holds the arrowhead settings for both ends of a line (style, width and length per end) and
' converts them between Office enum values and display text such as "Triangle" and "Size 5". An
' instance is either filled from a PowerPoint LineFormat or built empty and set through the string
' properties. All properties read and write the same six private fields. Size text is derived from
' length and width on every read rather than stored. Option Compare Text makes every Select Case
' on strings here case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Office = NetOffice.OfficeApi.Enums
Imports PowerPoint = NetOffice.PowerPointApi

Namespace ProofingLib.Other

    ''' <summary>
    ''' Keeps this type out of COM exposure even when the assembly itself is COM-visible.
    ''' </summary>
    <ComVisible(False)>
    Public Class ArrowType

        ''' <summary>
        ''' Each end keeps three fields: style, width and length. The Begin and End property sets
        ''' mirror each other exactly.
        ''' </summary>
        Private _BeginStyle As Office.MsoArrowheadStyle
        Private _BeginWidth As Office.MsoArrowheadWidth

        Private _BeginLength As Office.MsoArrowheadLength

        Private _EndStyle As Office.MsoArrowheadStyle
        Private _EndWidth As Office.MsoArrowheadWidth

        Private _EndLength As Office.MsoArrowheadLength

        ''' <summary>
        ''' Both ends start with no arrowhead, so BeginString and EndString return "". Widths and
        ''' lengths keep their enum types' zero value.
        ''' </summary>
        Sub New()
            _BeginStyle = Office.MsoArrowheadStyle.msoArrowheadNone
            _EndStyle = Office.MsoArrowheadStyle.msoArrowheadNone
        End Sub

        ''' <summary>
        ''' Copies all six arrowhead settings from the given LineFormat through the property
        ''' setters, so line must not be Nothing.
        ''' </summary>
        Sub New(ByVal line As PowerPoint.LineFormat)
            Me.BeginStyle = line.BeginArrowheadStyle
            Me.BeginWidth = line.BeginArrowheadWidth
            Me.BeginLength = line.BeginArrowheadLength

            Me.EndStyle = line.EndArrowheadStyle
            Me.EndWidth = line.EndArrowheadWidth
            Me.EndLength = line.EndArrowheadLength
        End Sub

        Protected Friend Property BeginStyle As Office.MsoArrowheadStyle
            Set(value As Office.MsoArrowheadStyle)
                _BeginStyle = value

            End Set
            Get
                Return _BeginStyle
            End Get
        End Property

        ''' <summary>
        ''' The setter parses through ArrowNameToStyle, where unknown text becomes None. The getter
        ''' reports "None" for any style outside the five named ones, so known names survive a round
        ''' trip.
        ''' </summary>
        Protected Friend Property BeginStyleString As String
            Set(value As String)
                _BeginStyle = ArrowNameToStyle(value)
            End Set
            Get
                Return ArrowStyleToName(_BeginStyle)
            End Get
        End Property

        Protected Friend Property BeginWidth As Office.MsoArrowheadWidth
            Set(value As Office.MsoArrowheadWidth)
                _BeginWidth = value
            End Set
            Get
                Return _BeginWidth
            End Get
        End Property

        Protected Friend Property BeginLength As Office.MsoArrowheadLength
            Set(value As Office.MsoArrowheadLength)
                _BeginLength = value
            End Set
            Get
                Return _BeginLength
            End Get
        End Property

        ''' <summary>
        ''' Numeric size from 1 to 9 for known length and width values, for example medium length
        ''' with wide width gives 4 + 2 = 6.
        ''' </summary>
        Protected Friend ReadOnly Property BeginSize As Integer
            Get
                Return ArrowLengthWidthToSize(_BeginLength, _BeginWidth)
            End Get
        End Property

        ''' <summary>
        ''' One assignment sets both the length and width fields by reference, for example "Size 6"
        ''' gives medium length and wide width.
        ''' </summary>
        Protected Friend Property BeginSizeString As String
            Set(value As String)
                ArrowSizeStringToLengthWidth(value, _BeginLength, _BeginWidth)
            End Set
            Get
                Return ArrowSizeString(_BeginLength, _BeginWidth)
            End Get
        End Property

        ''' <summary>
        ''' An end with no arrowhead yields "" and its size is not reported. Otherwise the text
        ''' looks like "Oval Size 3".
        ''' </summary>
        Protected Friend ReadOnly Property BeginString As String
            Get
                If _BeginStyle = Office.MsoArrowheadStyle.msoArrowheadNone Then Return ""
                Return $"{BeginStyleString} {BeginSizeString}"
            End Get
        End Property

        Protected Friend Property EndStyle As Office.MsoArrowheadStyle
            Set(value As Office.MsoArrowheadStyle)
                _EndStyle = value
            End Set
            Get
                Return _EndStyle
            End Get
        End Property

        ''' <summary>
        ''' Same parsing and fallback rules as BeginStyleString, applied to the end arrowhead.
        ''' </summary>
        Protected Friend Property EndStyleString As String
            Set(value As String)
                _EndStyle = ArrowNameToStyle(value)
            End Set
            Get
                Return ArrowStyleToName(_EndStyle)
            End Get
        End Property

        Protected Friend Property EndWidth As Office.MsoArrowheadWidth
            Set(value As Office.MsoArrowheadWidth)
                _EndWidth = value
            End Set
            Get
                Return _EndWidth
            End Get
        End Property

        Protected Friend Property EndLength As Office.MsoArrowheadLength
            Set(value As Office.MsoArrowheadLength)
                _EndLength = value
            End Set
            Get
                Return _EndLength
            End Get
        End Property

        ''' <summary>
        ''' Same 1 to 9 derivation as BeginSize, for the end's length and width.
        ''' </summary>
        Protected Friend ReadOnly Property EndSize As Integer
            Get
                Return ArrowLengthWidthToSize(_EndLength, _EndWidth)
            End Get
        End Property

        ''' <summary>
        ''' Sets the end's length and width together, with the same Mixed fallback for unknown text.
        ''' </summary>
        Protected Friend Property EndSizeString As String
            Set(value As String)
                ArrowSizeStringToLengthWidth(value, _EndLength, _EndWidth)
            End Set
            Get
                Return ArrowSizeString(_EndLength, _EndWidth)
            End Get
        End Property

        ''' <summary>
        ''' Returns "" when the end has no arrowhead, otherwise style name and size, as in "Stealth
        ''' Size 9".
        ''' </summary>
        Protected Friend ReadOnly Property EndString As String
            Get
                If _EndStyle = Office.MsoArrowheadStyle.msoArrowheadNone Then Return ""
                Return $"{EndStyleString} {EndSizeString}"
            End Get
        End Property

        ''' <summary>
        ''' Matching is case-insensitive, so "oval" matches Oval. Any other text, including "None"
        ''' or "", returns None.
        ''' </summary>
        Private Function ArrowNameToStyle(ByVal name As String) As Office.MsoArrowheadStyle
            Select Case name
                Case "Triangle"
                    Return Office.MsoArrowheadStyle.msoArrowheadTriangle
                Case "Open"
                    Return Office.MsoArrowheadStyle.msoArrowheadOpen
                Case "Stealth"
                    Return Office.MsoArrowheadStyle.msoArrowheadStealth
                Case "Diamond"
                    Return Office.MsoArrowheadStyle.msoArrowheadDiamond
                Case "Oval"
                    Return Office.MsoArrowheadStyle.msoArrowheadOval
                Case Else
                    Return Office.MsoArrowheadStyle.msoArrowheadNone
            End Select
        End Function

        ''' <summary>
        ''' Inverse of ArrowNameToStyle for the five named styles. Every other value, including
        ''' Mixed, is reported as "None".
        ''' </summary>
        Private Function ArrowStyleToName(ByVal style As Office.MsoArrowheadStyle) As String
            Select Case style
                Case Office.MsoArrowheadStyle.msoArrowheadTriangle
                    Return "Triangle"
                Case Office.MsoArrowheadStyle.msoArrowheadOpen
                    Return "Open"
                Case Office.MsoArrowheadStyle.msoArrowheadStealth
                    Return "Stealth"
                Case Office.MsoArrowheadStyle.msoArrowheadDiamond
                    Return "Diamond"
                Case Office.MsoArrowheadStyle.msoArrowheadOval
                    Return "Oval"
                Case Else
                    Return "None"
            End Select
        End Function

        ''' <summary>
        ''' For example, short length with narrow width gives "Size 1". Unrecognised length and
        ''' width give "Size 0".
        ''' </summary>
        Private Function ArrowSizeString(ByVal length As Office.MsoArrowheadLength, ByVal width As Office.MsoArrowheadWidth) As String
            Dim size As Integer = ArrowLengthWidthToSize(length, width)
            Return $"Size {size}"
        End Function

        ''' <summary>
        ''' Inverse of ArrowLengthWidthToSize for "Size 1" to "Size 9". Any other text, such as
        ''' "Size 0" or "", sets both values to Mixed, which then reads back as "Size 0".
        ''' </summary>
        Private Sub ArrowSizeStringToLengthWidth(ByVal name As String, ByRef length As Office.MsoArrowheadLength, ByRef width As Office.MsoArrowheadWidth)
            Select Case name
                Case "Size 1"
                    length = Office.MsoArrowheadLength.msoArrowheadShort
                    width = Office.MsoArrowheadWidth.msoArrowheadNarrow

                Case "Size 2"
                    length = Office.MsoArrowheadLength.msoArrowheadShort
                    width = Office.MsoArrowheadWidth.msoArrowheadWidthMedium

                Case "Size 3"
                    length = Office.MsoArrowheadLength.msoArrowheadShort
                    width = Office.MsoArrowheadWidth.msoArrowheadWide

                Case "Size 4"
                    length = Office.MsoArrowheadLength.msoArrowheadLengthMedium
                    width = Office.MsoArrowheadWidth.msoArrowheadNarrow

                Case "Size 5"
                    length = Office.MsoArrowheadLength.msoArrowheadLengthMedium
                    width = Office.MsoArrowheadWidth.msoArrowheadWidthMedium

                Case "Size 6"
                    length = Office.MsoArrowheadLength.msoArrowheadLengthMedium
                    width = Office.MsoArrowheadWidth.msoArrowheadWide

                Case "Size 7"
                    length = Office.MsoArrowheadLength.msoArrowheadLong
                    width = Office.MsoArrowheadWidth.msoArrowheadNarrow

                Case "Size 8"
                    length = Office.MsoArrowheadLength.msoArrowheadLong
                    width = Office.MsoArrowheadWidth.msoArrowheadWidthMedium

                Case "Size 9"
                    length = Office.MsoArrowheadLength.msoArrowheadLong
                    width = Office.MsoArrowheadWidth.msoArrowheadWide
                Case Else
                    length = Office.MsoArrowheadLength.msoArrowheadLengthMixed
                    width = Office.MsoArrowheadWidth.msoArrowheadWidthMixed
            End Select
        End Sub

        ''' <summary>
        ''' Length picks a base of 1, 4 or 7 and width adds 0, 1 or 2, forming a 3 by 3 grid ordered
        ''' by length first. For example, long with wide gives 7 + 2 = 9. Values outside these three
        ''' add nothing, so Mixed with Mixed gives 0.
        ''' </summary>
        Private Function ArrowLengthWidthToSize(ByVal length As Office.MsoArrowheadLength, ByVal width As Office.MsoArrowheadWidth) As Integer
            Dim num As Integer = 0
            Select Case length
                Case Office.MsoArrowheadLength.msoArrowheadShort
                    num = 1
                Case Office.MsoArrowheadLength.msoArrowheadLengthMedium
                    num = 4
                Case Office.MsoArrowheadLength.msoArrowheadLong
                    num = 7
            End Select

            Select Case width
                Case Office.MsoArrowheadWidth.msoArrowheadNarrow
                    num += 0
                Case Office.MsoArrowheadWidth.msoArrowheadWidthMedium
                    num += 1
                Case Office.MsoArrowheadWidth.msoArrowheadWide
                    num += 2
            End Select

            Return num
        End Function

        ''' <summary>
        ''' Passes this instance and the formatting choice to AddinCore.SerializeToJson. By default
        ''' no indentation is requested.
        ''' </summary>
        Protected Friend Function ToJson(Optional ByVal formatting As Newtonsoft.Json.Formatting = Newtonsoft.Json.Formatting.None) As String
            Return AddinCore.SerializeToJson(Me, formatting)
        End Function

    End Class

End Namespace
