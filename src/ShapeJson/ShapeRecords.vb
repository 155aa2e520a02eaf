Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi

Namespace ShapeJson

    ''' <summary>
    ''' A serialisable colour: the theme colour index with its brightness and tint when one is set,
    ''' otherwise the fixed RGB value. It is read from and written to PowerPoint's ColorFormat or
    ''' Office's (a glow's colour).
    ''' </summary>
    Public Class ColorT
        Public Property RGB As Integer
        Public Property ObjectThemeColor As MsoThemeColorIndex
        Public Property Brightness As Single
        Public Property TintAndShade As Single

        Friend Shared Function FromFormat(cf As Object) As ColorT
            If cf Is Nothing Then Return Nothing
            Return New ColorT With {.RGB = cf.RGB, .ObjectThemeColor = cf.ObjectThemeColor, .Brightness = cf.Brightness, .TintAndShade = cf.TintAndShade}
        End Function

        Friend Sub ApplyTo(cf As Object)
            ' A theme colour (index above 0) keeps following the theme, as Section.ReplaceSection does.
            If ObjectThemeColor > 0 Then
                cf.ObjectThemeColor = ObjectThemeColor
                cf.Brightness = Brightness
                cf.TintAndShade = TintAndShade
            Else
                cf.RGB = RGB
            End If
        End Sub
    End Class

    Public Class Line
        Public Property Visible As MsoTriState
        Public Property ForeColor As ColorT
        Public Property Weight As Single
        Public Property DashStyle As MsoLineDashStyle
        Public Property Style As MsoLineStyle
        Public Property Transparency As Single
        Public Property BeginArrowheadStyle As MsoArrowheadStyle
        Public Property EndArrowheadStyle As MsoArrowheadStyle

        ''' <summary>
        ''' Reads the PowerPoint line (a shape outline or a table border) into this record; when a
        ''' target line is given, the record is then written to it.
        ''' </summary>
        Friend Sub SetLine(source As LineFormat, target As Object)
            Visible = source.Visible
            ForeColor = ColorT.FromFormat(source.ForeColor)
            Weight = source.Weight
            DashStyle = source.DashStyle
            Style = source.Style
            Transparency = source.Transparency
            BeginArrowheadStyle = source.BeginArrowheadStyle
            EndArrowheadStyle = source.EndArrowheadStyle
            If target IsNot Nothing Then ApplyTo(CType(target, LineFormat))
        End Sub

        Friend Sub ApplyTo(target As LineFormat)
            target.Visible = Visible
            If Visible = MsoTriState.msoFalse Then Exit Sub
            ForeColor?.ApplyTo(target.ForeColor)
            target.Weight = Weight
            target.DashStyle = DashStyle
            target.Style = Style
            target.Transparency = Transparency
            target.BeginArrowheadStyle = BeginArrowheadStyle
            target.EndArrowheadStyle = EndArrowheadStyle
        End Sub
    End Class

    Public Class Fill
        Public Property Visible As MsoTriState
        Public Property Type As MsoFillType
        Public Property ForeColor As ColorT
        Public Property BackColor As ColorT
        Public Property Transparency As Single

        Friend Shared Function FromFormat(ff As FillFormat) As Fill
            Return New Fill With {.Visible = ff.Visible, .Type = ff.Type, .ForeColor = ColorT.FromFormat(ff.ForeColor),
                                  .BackColor = ColorT.FromFormat(ff.BackColor), .Transparency = ff.Transparency}
        End Function

        Friend Sub ApplyTo(ff As FillFormat)
            ff.Visible = Visible
            If Visible = MsoTriState.msoFalse Then Exit Sub
            If Type = MsoFillType.msoFillSolid Then ff.Solid()
            ForeColor?.ApplyTo(ff.ForeColor)
            BackColor?.ApplyTo(ff.BackColor)
            ff.Transparency = Transparency
        End Sub
    End Class

    ''' <summary>
    ''' The shape's adjustment values in order (Adjustments(1) is Values(0)).
    ''' </summary>
    Public Class Adjustments
        Public Property Values As New List(Of Single)
    End Class

    Public Class TagData
        Public Property Name As String
        Public Property Value As String
    End Class

End Namespace
