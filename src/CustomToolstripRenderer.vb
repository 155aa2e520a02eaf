' Supplies a colour table that changes only the hovered button border, and a renderer that paints
' checked ToolStripButtons solid black. Every other button background is left to the professional
' renderer. The renderer also builds a second renderer on the borderless colour table and exposes
' it through its default property.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<ComVisible(False)>
Class BorderProfessionalColors
    Inherits ProfessionalColorTable

    Public Overrides ReadOnly Property ButtonSelectedBorder() As Color
        Get
            Return AddinCore.StyleSheet.ColorAccentMid
        End Get
    End Property
End Class


<ComVisible(False)>
Public Class MyRenderer
    Inherits ToolStripProfessionalRenderer
    Private _Renderer As ToolStripProfessionalRenderer
    ''' <summary>
    ''' The index argument plays no part, so every read returns the same stored renderer.
    ''' </summary>
    Default Protected Friend Property Renderer(professionalColorTable As ToolStripProfessionalRenderer) As Object
        Get
            Return _Renderer
        End Get
        Set(ByVal Value As Object)
            _Renderer = Value
        End Set
    End Property
    Sub New(ByVal professionalColorTable As ProfessionalColorTable)
        MyBase.New(professionalColorTable)
        _Renderer = New ToolStripProfessionalRenderer(New BorderlessProfessionalColors)
    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim btn As ToolStripButton = e.Item

        If Not e.Item Is Nothing Then

            If btn.Checked Then
                ' Item graphics are in item coordinates, so the rectangle starts at the origin and
                ' covers the whole button.
                Dim bounds As Rectangle = New Rectangle(Point.Empty, e.Item.Size)
                e.Graphics.FillRectangle(Brushes.Black, bounds)
            Else
                MyBase.OnRenderButtonBackground(e)
            End If

        Else
            MyBase.OnRenderButtonBackground(e)

        End If
    End Sub
End Class
