' Stand-in for PowerPoint's Shape.Export and Slide.Export, Shape.PickUp/Apply and Chart.SaveChartTemplate/ApplyChartTemplate.
' Export writes a placeholder (nothing renders here); PickUp keeps the shape's fill, line, shadow and font on the
' application until Apply puts them on another shape; a chart template is an XML file of the formatting the chart's
' model holds (type, legend, title, plot area, labels, axes, chart groups, series formats), without its data.

Imports System.Reflection
Imports System.Xml.Linq
Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class _Application
        ''' <summary>The format last picked up (Shape.PickUp), held on a shape of its own.</summary>
        Friend PickedUp As Shape
    End Class

    Partial Public Class Shape
        ''' <summary>A placeholder for the picture PowerPoint would render: a blank (white) image of the shape's
        ''' size at 96 dpi, in the format asked for (GIF, JPG, BMP; PNG otherwise).</summary>
        Public Sub Export(pathName As String, filter As NetOffice.PowerPointApi.Enums.PpShapeFormat)
            Using bmp As New System.Drawing.Bitmap(Math.Max(1, CInt(Width * 96 / 72)), Math.Max(1, CInt(Height * 96 / 72)))
                Using g = System.Drawing.Graphics.FromImage(bmp)
                    g.Clear(System.Drawing.Color.White)
                End Using
                Dim formats = {System.Drawing.Imaging.ImageFormat.Gif, System.Drawing.Imaging.ImageFormat.Jpeg, System.Drawing.Imaging.ImageFormat.Png, System.Drawing.Imaging.ImageFormat.Bmp}
                bmp.Save(pathName, If(CInt(filter) >= 0 AndAlso CInt(filter) < 4, formats(CInt(filter)), System.Drawing.Imaging.ImageFormat.Png))
            End Using
        End Sub

        ''' <summary>Keeps this shape's format (fill, line, shadow, font) for Apply.</summary>
        Public Sub PickUp()
            Dim held As New Shape With {.HasTextFrame = HasTextFrame}
            held.TakeFormat(Me)
            FindParent(Of _Application)().PickedUp = held
        End Sub

        ''' <summary>Puts the format last picked up on this shape (its text keeps its characters).</summary>
        Public Sub Apply()
            Dim held = FindParent(Of _Application)().PickedUp
            If held IsNot Nothing Then TakeFormat(held)
        End Sub

        Private Sub TakeFormat(src As Shape)
            Fill.CopyFrom(src.Fill)
            Line.CopyFrom(src.Line)
            Dim a = src.Shadow, b = Shadow
            b.Visible = a.Visible : b.Type = a.Type : b.Style = a.Style : b.Blur = a.Blur : b.Size = a.Size
            b.OffsetX = a.OffsetX : b.OffsetY = a.OffsetY : b.Transparency = a.Transparency
            b.Obscured = a.Obscured : b.RotateWithShape = a.RotateWithShape
            b.ForeColor.CopyFrom(a.ForeColor)
            If src.HasTextFrame <> MsoTriState.msoTrue OrElse HasTextFrame <> MsoTriState.msoTrue Then Return
            Dim font = src.TextStore.FormatAt(0)
            For i = 0 To TextStore.Formats.Count - 1
                TextStore.Formats(i) = font.Clone()
            Next
            TextStore.EndFormat = font.Clone()
        End Sub
    End Class

    Partial Public Class _Slide
        ''' <summary>A placeholder for the slide's picture, as Shape.Export: a blank (white) PNG of the slide's size.</summary>
        Public Sub Export(fileName As String, filterName As String)
            Dim ps = Pres.PageSetup
            Dim page As New Shape With {.Width = ps.SlideWidth, .Height = ps.SlideHeight}
            page.Export(fileName, NetOffice.PowerPointApi.Enums.PpShapeFormat.ppShapeFormatPNG)
        End Sub
    End Class

    Partial Public Class Chart
        ''' <summary>Writes the chart's formatting (not its data) to fileName.</summary>
        Public Sub SaveChartTemplate(fileName As String)
            Dim root = FormatXml(Me, "chartTemplate", 0)
            For Each kv In _axes
                Dim e = FormatXml(kv.Value, "axis", 0)
                e.Add(New XAttribute("key", kv.Key))
                root.Add(e)
            Next
            For Each g In _groups
                root.Add(FormatXml(g, "group", 0))
            Next
            For Each s In DirectCast(SeriesCollection(), SeriesCollection).Items
                Dim e = FormatXml(s, "series", 0)
                e.Add(FormatXml(s.DataLabels(), "labels", 1))
                root.Add(e)
            Next
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(fileName)))
            root.Save(fileName)
        End Sub

        ''' <summary>Gives the chart the formatting saved in a chart template file: series by their order.</summary>
        Public Sub ApplyChartTemplate(fileName As String)
            Dim root = XElement.Load(fileName)
            ApplyFormatXml(Me, root)
            For Each e In root.Elements("axis")
                Dim key = e.Attribute("key").Value.Split("/"c)
                ApplyFormatXml(Axes(CInt(key(0)), CInt(key(1))), e)
            Next
            Dim groups = root.Elements("group").ToList()
            For i = 0 To groups.Count - 1
                ApplyFormatXml(ChartGroups(i + 1), groups(i))
            Next
            Dim series = DirectCast(SeriesCollection(), SeriesCollection).Items
            Dim saved = root.Elements("series").ToList()
            For i = 0 To Math.Min(series.Count, saved.Count) - 1
                ApplyFormatXml(series(i), saved(i))
                ApplyFormatXml(series(i).DataLabels(), saved(i).Element("labels"))
            Next
        End Sub

        ''' <summary>Members that hold a chart's data or text, not its format.</summary>
        Private Shared ReadOnly NotFormat As New HashSet(Of String) From {"Parent", "ParentObject", "ChartData", "Values", "XValues", "Formula", "Name", "Text", "Caption", "CategoryNames", "TextFrame2"}

        ''' <summary>The settable plain values of o and of the format objects it holds (a few levels down).</summary>
        Private Shared Function FormatXml(o As Object, name As String, depth As Integer) As XElement
            Dim e As New XElement(name)
            Dim cf = TryCast(o, ColorFormat)
            If cf IsNot Nothing Then
                Dim d = cf.All()(0)
                e.Add(New XAttribute("rgb", d.RGB), New XAttribute("theme", d.ThemeColor), New XAttribute("brightness", d.Brightness), New XAttribute("tint", d.TintAndShade))
                Return e
            End If
            For Each p In o.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If Not p.CanRead OrElse Not p.CanWrite OrElse p.GetIndexParameters().Length > 0 OrElse NotFormat.Contains(p.Name) Then Continue For
                Dim v = p.GetValue(o, Nothing)
                If TypeOf v Is NetOffice.COMObject Then
                    If depth < 5 Then e.Add(FormatXml(v, p.Name, depth + 1))
                ElseIf v IsNot Nothing AndAlso (v.GetType().IsPrimitive OrElse v.GetType().IsEnum OrElse TypeOf v Is String) Then
                    e.Add(New XElement(p.Name, New XAttribute("type", v.GetType().FullName), Convert.ToString(If(v.GetType().IsEnum, CInt(v), v), Globalization.CultureInfo.InvariantCulture)))
                End If
            Next
            Return e
        End Function

        Private Shared Sub ApplyFormatXml(o As Object, e As XElement)
            Dim cf = TryCast(o, ColorFormat)
            If cf IsNot Nothing Then
                For Each d In cf.All()
                    d.RGB = CInt(e.Attribute("rgb").Value) : d.ThemeColor = CInt(e.Attribute("theme").Value) : d.SchemeColor = 0
                    d.Brightness = CSng(Val(e.Attribute("brightness").Value)) : d.TintAndShade = CSng(Val(e.Attribute("tint").Value))
                Next
                Return
            End If
            For Each c In e.Elements()
                Dim p = o.GetType().GetProperty(c.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance)
                If p Is Nothing OrElse Not p.CanWrite Then Continue For
                If c.Attribute("type") Is Nothing Then
                    ApplyFormatXml(p.GetValue(o, Nothing), c)
                Else
                    Dim t = If(p.PropertyType Is GetType(Object), Type.GetType(c.Attribute("type").Value), p.PropertyType)
                    Dim v As Object = If(t.IsEnum, [Enum].ToObject(t, CInt(c.Value)), Convert.ChangeType(c.Value, t, Globalization.CultureInfo.InvariantCulture))
                    p.SetValue(o, v, Nothing)
                End If
            Next
        End Sub
    End Class

End Namespace
