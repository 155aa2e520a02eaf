' Supplies a ToolStrip colour table that hides the strip border and draws button highlights and
' check states in accent shades from AddinCore.StyleSheet. Any colour not overridden here falls
' back to ProfessionalColorTable.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<ComVisible(False)>
Class BorderlessProfessionalColors
    Inherits ProfessionalColorTable

    Public Overrides ReadOnly Property ToolStripBorder() As Color
        Get
            ' A transparent border lets the strip blend into its parent instead of drawing an
            ' outline around it.
            Return Color.Transparent
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentMid

        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlightBorder() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentMid

        End Get
    End Property

    Public Overrides ReadOnly Property ButtonCheckedHighlight() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentMid
        End Get
    End Property
    ''' <summary>
    ''' Checked items use three accent tones: light at rest, full accent when pressed, and lightest
    ''' while selected.
    ''' </summary>
    Public Overrides ReadOnly Property CheckBackground() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentLight
        End Get
    End Property


    Public Overrides ReadOnly Property CheckPressedBackground() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccent
        End Get
    End Property

    Public Overrides ReadOnly Property CheckSelectedBackground() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentLightest
        End Get
    End Property

End Class
