' Stand-in for PowerPoint's shapes behind NetOffice 1.7.3 PowerPointApi.Shapes/Shape/ShapeRange/GroupShapes/
' Placeholders: shapes live in their slide's (or layout's, or master's) Shapes list in z-order; ids are unique
' per slide; names default to the kind and number ("Rectangle 3"); groups hold their items. With the aspect ratio
' locked, setting the width or the height scales the other. A freeform (Shapes.BuildFreeform) keeps its nodes;
' a connector's ends joined to shapes (ConnectorFormat) sit on their connection sites.

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class Shapes
        ''' <summary>The next free shape id on this slide (ids start at 2, as in PowerPoint).</summary>
        Friend Function NextId() As Integer
            Dim max = 1
            For Each s In Items
                max = Math.Max(max, s.MaxId())
            Next
            Return max + 1
        End Function

        ''' <summary>Creates a shape of the given kind on this slide (on top), named like PowerPoint names it.</summary>
        Friend Function NewShape(type As MsoShapeType, autoType As MsoAutoShapeType, baseName As String,
                                 left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s As New Shape With {.ParentObject = ParentObject, .Owner = Me}
            s.IdValue = NextId()
            s.Name = baseName & " " & (s.IdValue - 1)
            s.Type = type
            s.AutoShapeType = autoType
            s.L = left : s.T = top : s.W = width : s.H = height
            s.Visible = MsoTriState.msoTrue
            Items.Add(s)
            Return s
        End Function

        Private Sub Changed()
            Dim p = FindParent(Of _Presentation)()
            If p IsNot Nothing Then p.Saved = MsoTriState.msoFalse
        End Sub

        ''' <summary>An autoshape: theme-filled (Accent 1) with a darker outline and white text, as PowerPoint draws one.</summary>
        Public Function AddShape(type As MsoAutoShapeType, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s = NewShape(MsoShapeType.msoAutoShape, type, AutoShapeName(type), left, top, width, height)
            s.HasTextFrame = MsoTriState.msoTrue
            s.Fill.Visible = MsoTriState.msoTrue
            s.Fill.Type = MsoFillType.msoFillSolid
            s.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            s.Line.Visible = MsoTriState.msoTrue
            s.Line.Weight = 1
            s.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            s.Line.ForeColor.Brightness = -0.5F
            s.TextStore.EndFormat.Color.ThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            s.TextStore.Paras(0).Alignment = PpParagraphAlignment.ppAlignCenter
            s.TextFrame.WordWrap = MsoTriState.msoTrue
            Changed()
            Return s
        End Function

        ''' <summary>A text box: no fill, no outline, black text.</summary>
        Public Function AddTextbox(orientation As MsoTextOrientation, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim s = NewShape(MsoShapeType.msoTextBox, MsoAutoShapeType.msoShapeRectangle, "TextBox", left, top, width, height)
            s.HasTextFrame = MsoTriState.msoTrue
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoFalse
            s.TextStore.EndFormat.Color.ThemeColor = MsoThemeColorIndex.msoThemeColorText1
            s.TextFrame.Orientation = orientation
            s.TextFrame.WordWrap = MsoTriState.msoTrue
            Changed()
            Return s
        End Function

        Public Function AddLabel(orientation As MsoTextOrientation, left As Single, top As Single, width As Single, height As Single) As Shape
            Return AddTextbox(orientation, left, top, width, height)
        End Function

        ''' <summary>A straight line from (beginX, beginY) to (endX, endY).</summary>
        Public Function AddLine(beginX As Single, beginY As Single, endX As Single, endY As Single) As Shape
            Dim s = NewShape(MsoShapeType.msoLine, CType(-2, MsoAutoShapeType), "Straight Connector",
                             Math.Min(beginX, endX), Math.Min(beginY, endY), Math.Abs(endX - beginX), Math.Abs(endY - beginY))
            s.HFlip = endX < beginX
            s.VFlip = endY < beginY
            s.Connector = MsoTriState.msoTrue
            s.HasTextFrame = MsoTriState.msoFalse
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoTrue
            s.Line.Weight = 0.75F
            s.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            Changed()
            Return s
        End Function

        Public Function AddConnector(type As MsoConnectorType, beginX As Single, beginY As Single, endX As Single, endY As Single) As Shape
            Dim s = AddLine(beginX, beginY, endX, endY)
            s.ConnectorFormat.Type = type
            If CInt(type) = 2 Then s.Name = "Elbow Connector " & (s.IdValue - 1) : s.PresetName = "bentConnector3"
            Return s
        End Function

        ''' <summary>Starts a freeform at (x1, y1); its FreeformBuilder adds the next nodes and makes the shape.</summary>
        Public Function BuildFreeform(editingType As MsoEditingType, x1 As Single, y1 As Single) As FreeformBuilder
            Dim b = NewChild(Of FreeformBuilder)()
            b.AddNodes(MsoSegmentType.msoSegmentLine, editingType, x1, y1)
            Return b
        End Function

        ''' <summary>A table of numRows x numColumns equal cells (row height 40 unless a height is given).</summary>
        Public Function AddTable(numRows As Integer, numColumns As Integer, left As Object, top As Object, width As Object, height As Object) As Shape
            Dim w = If(width Is Nothing, numColumns * 100.0F, CSng(width))
            Dim h = If(height Is Nothing, numRows * 40.0F, CSng(height))
            Dim s = NewShape(MsoShapeType.msoTable, CType(-2, MsoAutoShapeType), "Table", If(left Is Nothing, 0, CSng(left)), If(top Is Nothing, 0, CSng(top)), w, h)
            s.HasTextFrame = MsoTriState.msoFalse
            s.HasTable = MsoTriState.msoTrue
            s.TableValue = New Table With {.ParentObject = s}
            s.TableValue.Build(numRows, numColumns, w / numColumns, h / numRows)
            s.TableValue.FirstRow = True
            s.TableValue.HorizBanding = True
            Changed()
            Return s
        End Function

        Public Function AddTable(numRows As Integer, numColumns As Integer, left As Object, top As Object, width As Object) As Shape
            Return AddTable(numRows, numColumns, left, top, width, Nothing)
        End Function

        Public Function AddTable(numRows As Integer, numColumns As Integer) As Shape
            Return AddTable(numRows, numColumns, Nothing, Nothing, Nothing, Nothing)
        End Function

        ''' <summary>A picture from an image file, at its pixel size in points (96 dpi) unless a size is given.</summary>
        Public Function AddPicture(fileName As String, linkToFile As MsoTriState, saveWithDocument As MsoTriState, left As Single, top As Single, Optional width As Single = -1, Optional height As Single = -1) As Shape
            If width < 0 OrElse height < 0 Then
                Using img = System.Drawing.Image.FromFile(fileName)
                    If width < 0 Then width = img.Width * 72.0F / 96
                    If height < 0 Then height = img.Height * 72.0F / 96
                End Using
            End If
            ' linkToFile and saveWithDocument are ignored here, so the shape is always msoPicture.
            ' PowerPoint makes an msoLinkedPicture when linkToFile is msoTrue.
            Dim s = NewShape(MsoShapeType.msoPicture, CType(-2, MsoAutoShapeType), "Picture", left, top, width, height)
            s.HasTextFrame = MsoTriState.msoFalse
            s.PictureFile = System.IO.Path.GetFullPath(fileName)
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoFalse
            s.LockAspectRatio = MsoTriState.msoTrue
            Changed()
            Return s
        End Function

        Friend Function AddPlaceholder(kind As PpPlaceholderType, left As Single, top As Single, width As Single, height As Single) As Shape
            Dim title = kind = PpPlaceholderType.ppPlaceholderTitle OrElse kind = PpPlaceholderType.ppPlaceholderCenterTitle
            Dim s = NewShape(MsoShapeType.msoPlaceholder, MsoAutoShapeType.msoShapeRectangle,
                             If(title, "Title", If(kind = PpPlaceholderType.ppPlaceholderSubtitle, "Subtitle", "Content Placeholder")), left, top, width, height)
            s.PlaceholderFormat.Type = kind
            s.HasTextFrame = MsoTriState.msoTrue
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoFalse
            s.TextStore.EndFormat.Color.ThemeColor = MsoThemeColorIndex.msoThemeColorText1
            s.TextStore.EndFormat.Size = If(title, 44, 28)
            s.TextStore.EndFormat.Name = If(title, "Calibri Light", "Calibri")
            If kind = PpPlaceholderType.ppPlaceholderBody Then s.TextStore.Paras(0).BulletVisible = True : s.TextStore.Paras(0).BulletType = 1
            Return s
        End Function

        Friend Shared Function AutoShapeName(type As MsoAutoShapeType) As String
            Dim n = [Enum].GetName(GetType(MsoAutoShapeType), type)
            If n Is Nothing Then Return "Freeform"
            n = n.Replace("msoShape", "")
            Return System.Text.RegularExpressions.Regex.Replace(n, "(?<=[a-z])(?=[A-Z0-9])", " ")
        End Function

        ''' <summary>Shapes by index, name, or an array of them; no argument: all shapes.</summary>
        Public Function Range(index As Object) As ShapeRange
            Dim list As New List(Of Shape)
            If index Is Nothing Then
                list.AddRange(Items)
            ElseIf TypeOf index Is Array Then
                For Each i In DirectCast(index, Array)
                    list.Add(Item(i))
                Next
            Else
                list.Add(Item(index))
            End If
            Return ShapeRange.Create(ParentObject, list)
        End Function

        Public Function Range() As ShapeRange
            Return Range(Nothing)
        End Function

        Public Sub SelectAll()
            Range().Select(MsoTriState.msoTrue)
        End Sub

        ''' <summary>Pastes the shapes on the clipboard (text: as a new text box) onto this slide.</summary>
        Public Function Paste() As ShapeRange
            Dim app = FindParent(Of _Application)()
            Dim clip = app.Clipboard
            Dim added As New List(Of Shape)
            If clip.Shapes IsNot Nothing Then
                For Each src In clip.Shapes
                    added.Add(src.CopyTo(Me))
                Next
            ElseIf clip.Text IsNot Nothing Then
                Dim tb = AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 0, 0, 300, 40)
                tb.TextFrame.TextRange.Text = clip.Text
                added.Add(tb)
            Else
                Throw New COMException("Shapes.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            End If
            Changed()
            Return ShapeRange.Create(ParentObject, added)
        End Function

        ''' <summary>Pastes the clipboard as the data type given (PpPasteDataType): as a picture (bitmap, metafiles,
        ''' GIF, JPG, PNG) each copied slide or shape becomes one picture of its size; other types paste as Paste.</summary>
        Public Function PasteSpecial(Optional dataType As Integer = 0) As ShapeRange
            If dataType < 1 OrElse dataType > 6 Then Return Paste()
            Dim clip = FindParent(Of _Application)().Clipboard
            Dim added As New List(Of Shape)
            ' The picture shapes made below carry no image, since PictureFile stays unset in this
            ' stub. PowerPoint pastes a rendered picture of each copied slide or shape.
            If clip.Slides IsNot Nothing Then
                For Each sld In clip.Slides
                    added.Add(NewShape(MsoShapeType.msoPicture, CType(-2, MsoAutoShapeType), "Picture", 0, 0, sld.Pres.PageSetup.SlideWidth, sld.Pres.PageSetup.SlideHeight))
                Next
            ElseIf clip.Shapes IsNot Nothing Then
                For Each src In clip.Shapes
                    added.Add(NewShape(MsoShapeType.msoPicture, CType(-2, MsoAutoShapeType), "Picture", src.Left, src.Top, src.Width, src.Height))
                Next
            Else
                Throw New COMException("Shapes.PasteSpecial : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            End If
            For Each pic In added
                pic.HasTextFrame = MsoTriState.msoFalse
                pic.LockAspectRatio = MsoTriState.msoTrue
            Next
            Changed()
            Return ShapeRange.Create(ParentObject, added)
        End Function

        Public ReadOnly Property Placeholders As Placeholders
            Get
                Dim p = New Placeholders With {.ParentObject = Me}
                p.Items.AddRange(Items.Where(Function(s) s.Type = MsoShapeType.msoPlaceholder))
                Return p
            End Get
        End Property

        Public ReadOnly Property HasTitle As MsoTriState
            Get
                Return If(TitleShape() Is Nothing, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property Title As Shape
            Get
                Dim t = TitleShape()
                If t Is Nothing Then Throw New COMException("Shapes.Title : Invalid request.  This slide has no title.")
                Return t
            End Get
        End Property

        Private Function TitleShape() As Shape
            Return Items.FirstOrDefault(Function(s) s.Type = MsoShapeType.msoPlaceholder AndAlso
                (s.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderTitle OrElse s.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderCenterTitle))
        End Function
    End Class

    Partial Public Class Shape
        Private m_ActionSettings As ActionSettings
        ''' <summary>The shape's click and mouse-over actions (hyperlinks).</summary>
        Public ReadOnly Property ActionSettings As ActionSettings
            Get
                If m_ActionSettings Is Nothing Then m_ActionSettings = NewChild(Of ActionSettings)()
                Return m_ActionSettings
            End Get
        End Property

        Friend Owner As Shapes
        Friend IdValue As Integer
        Friend L, T, W, H As Single
        Friend HFlip, VFlip As Boolean
        Friend PresetName As String
        Friend PictureFile As String
        Friend ParentGroupShape As Shape
        Friend TableValue As Table
        Friend Locks As System.Xml.Linq.XElement
        Friend ReadOnly Children As New List(Of Shape)
        Private _store As TextStore

        ''' <summary>The text of the shape, shared by TextFrame and TextFrame2.</summary>
        Friend ReadOnly Property TextStore As TextStore
            Get
                If _store Is Nothing Then _store = New TextStore
                Return _store
            End Get
        End Property

        Friend Function MaxId() As Integer
            Return Math.Max(IdValue, Children.Select(Function(c) c.MaxId()).DefaultIfEmpty(0).Max())
        End Function

        Friend ReadOnly Property Slide As Slide
            Get
                Return TryCast(FindParent(Of _Slide)(), Slide)
            End Get
        End Property

        ''' <summary>The window showing this shape's presentation.</summary>
        Friend Function Window() As DocumentWindow
            Dim p = FindParent(Of _Presentation)()
            Return If(p Is Nothing, Nothing, p.Windows.InnerList.Cast(Of DocumentWindow)().FirstOrDefault())
        End Function

        Public ReadOnly Property Id As Integer
            Get
                Return IdValue
            End Get
        End Property

        ''' <summary>A line's begin and end points {x1, y1, x2, y2}: the flips say at which corners they are.</summary>
        Friend Function Ends() As Single()
            Return {If(HFlip, L + W, L), If(VFlip, T + H, T), If(HFlip, L, L + W), If(VFlip, T, T + H)}
        End Function

        Friend Sub SetEnds(x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            L = Math.Min(x1, x2) : T = Math.Min(y1, y2) : W = Math.Abs(x2 - x1) : H = Math.Abs(y2 - y1)
            HFlip = x2 < x1 : VFlip = y2 < y1
        End Sub

        ''' <summary>Connection site 1 to 4 {x, y}: the middles of the frame's top, left, bottom and right sides, as a rectangle's;
        ''' an oval's 1 to 8 lie on its outline at 45 degree steps anticlockwise from the top, as the ellipse preset lists them.</summary>
        Friend Function SitePoint(site As Integer) As Single()
            If AutoShapeType = MsoAutoShapeType.msoShapeOval Then
                Dim a = (site + 1) * Math.PI / 4
                Return {CSng(Left + Width / 2 * (1 + Math.Cos(a))), CSng(Top + Height / 2 * (1 - Math.Sin(a)))}
            End If
            Dim sites = {New Single() {Left + Width / 2, Top}, New Single() {Left, Top + Height / 2},
                         New Single() {Left + Width / 2, Top + Height}, New Single() {Left + Width, Top + Height / 2}}
            Return sites(site - 1)
        End Function

        Private Function Bounds() As Single()
            If TypeOf ParentObject Is Cell Then Return DirectCast(ParentObject, Cell).Bounds()
            If Children.Count = 0 Then Return {L, T, L + W, T + H}
            Dim bs = Children.Select(Function(c) c.Bounds()).ToList()
            Return {bs.Min(Function(b) b(0)), bs.Min(Function(b) b(1)), bs.Max(Function(b) b(2)), bs.Max(Function(b) b(3))}
        End Function

        Private Sub MoveBy(dx As Single, dy As Single)
            L += dx : T += dy
            For Each c In Children
                c.MoveBy(dx, dy)
            Next
        End Sub

        Private Sub ScaleFrom(ox As Single, oy As Single, fx As Single, fy As Single)
            L = ox + (L - ox) * fx : T = oy + (T - oy) * fy : W *= fx : H *= fy
            For Each c In Children
                c.ScaleFrom(ox, oy, fx, fy)
            Next
        End Sub

        Public Property Left As Single
            Get
                Return Bounds()(0)
            End Get
            Set(value As Single)
                MoveBy(value - Left, 0)
            End Set
        End Property

        Public Property Top As Single
            Get
                Return Bounds()(1)
            End Get
            Set(value As Single)
                MoveBy(0, value - Top)
            End Set
        End Property

        Public Property Width As Single
            Get
                If TableValue IsNot Nothing Then Return TableValue.Columns.InnerList.Cast(Of Column)().Sum(Function(c) c.Width)
                Dim b = Bounds()
                Return b(2) - b(0)
            End Get
            Set(value As Single)
                If TableValue IsNot Nothing Then
                    Dim f = value / Math.Max(Width, 0.01F)
                    For Each c As Column In TableValue.Columns.InnerList
                        c.Width *= f
                    Next
                Else
                    ' With the aspect ratio locked the height follows, as in PowerPoint (top left stays).
                    Dim f = value / Math.Max(Width, 0.01F)
                    ScaleFrom(Left, Top, f, If(LockAspectRatio = MsoTriState.msoTrue, f, 1))
                    If Children.Count = 0 Then W = value
                End If
            End Set
        End Property

        Public Property Height As Single
            Get
                If TableValue IsNot Nothing Then Return TableValue.Rows.InnerList.Cast(Of Row)().Sum(Function(r) r.Height)
                Dim b = Bounds()
                Return b(3) - b(1)
            End Get
            Set(value As Single)
                If TableValue IsNot Nothing Then
                    Dim f = value / Math.Max(Height, 0.01F)
                    For Each r As Row In TableValue.Rows.InnerList
                        r.Height *= f
                    Next
                Else
                    Dim f = value / Math.Max(Height, 0.01F)
                    ScaleFrom(Left, Top, If(LockAspectRatio = MsoTriState.msoTrue, f, 1), f)
                    If Children.Count = 0 Then H = value
                End If
            End Set
        End Property

        Public ReadOnly Property HorizontalFlip As MsoTriState
            Get
                Return If(HFlip, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public ReadOnly Property VerticalFlip As MsoTriState
            Get
                Return If(VFlip, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public Sub Flip(flipCmd As MsoFlipCmd)
            If flipCmd = MsoFlipCmd.msoFlipHorizontal Then HFlip = Not HFlip Else VFlip = Not VFlip
            For Each c In Children
                Dim b = Bounds()
                If flipCmd = MsoFlipCmd.msoFlipHorizontal Then
                    c.Left = b(0) + b(2) - c.Left - c.Width
                Else
                    c.Top = b(1) + b(3) - c.Top - c.Height
                End If
                c.Flip(flipCmd)
            Next
        End Sub

        Public ReadOnly Property Table As Table
            Get
                If TableValue Is Nothing Then Throw New COMException("Shape.Table : This member can only be accessed for a table.")
                Return TableValue
            End Get
        End Property

        Public ReadOnly Property ParentGroup As Shape
            Get
                Return ParentGroupShape
            End Get
        End Property

        Public ReadOnly Property GroupItems As GroupShapes
            Get
                If Type <> MsoShapeType.msoGroup Then Throw New COMException("Shape.GroupItems : This member can only be accessed for a group.")
                Dim g As New GroupShapes With {.ParentObject = Me}
                g.Items.AddRange(Children)
                Return g
            End Get
        End Property

        ''' <summary>Position in the slide's z-order (1 = backmost).</summary>
        Public ReadOnly Property ZOrderPosition As Integer
            Get
                If ParentGroupShape IsNot Nothing Then Return ParentGroupShape.ZOrderPosition
                Return If(Owner Is Nothing, 0, Owner.Items.IndexOf(Me) + 1)
            End Get
        End Property

        Public Sub ZOrder(zOrderCmd As MsoZOrderCmd)
            Dim list = If(ParentGroupShape IsNot Nothing, ParentGroupShape.Children, Owner.Items)
            Dim i = list.IndexOf(Me)
            list.RemoveAt(i)
            Select Case zOrderCmd
                Case MsoZOrderCmd.msoBringToFront : list.Add(Me)
                Case MsoZOrderCmd.msoSendToBack, MsoZOrderCmd.msoSendBehindText : list.Insert(0, Me)
                Case MsoZOrderCmd.msoBringForward : list.Insert(Math.Min(i + 1, list.Count), Me)
                Case MsoZOrderCmd.msoSendBackward : list.Insert(Math.Max(i - 1, 0), Me)
                Case Else : list.Insert(i, Me)
            End Select
        End Sub

        ''' <summary>A copy of this shape (and its items, text, formats, table, tags) on top of target, with a new id.</summary>
        Friend Function CopyTo(target As Shapes) As Shape
            Dim c = CloneFor(target)
            target.Items.Add(c)
            Return c
        End Function

        Private Function CloneFor(target As Shapes) As Shape
            Dim c As New Shape With {.ParentObject = target.ParentObject, .Owner = target}
            c.IdValue = target.NextId()
            Dim firstFree = c.IdValue
            c.Name = Name : c.Type = Type : c.AutoShapeType = AutoShapeType : c.PresetName = PresetName
            c.L = L : c.T = T : c.W = W : c.H = H : c.HFlip = HFlip : c.VFlip = VFlip : c.Rotation = Rotation
            c.HasTextFrame = HasTextFrame : c.HasTable = HasTable : c.HasChart = HasChart : c.Visible = Visible
            c.LockAspectRatio = LockAspectRatio : c.Connector = Connector : c.PictureFile = PictureFile
            c.Fill.CopyFrom(Fill) : c.Line.CopyFrom(Line)
            If _store IsNot Nothing Then c._store = _store.Clone()
            Dim tf = TextFrame
            c.TextFrame.MarginLeft = tf.MarginLeft : c.TextFrame.MarginRight = tf.MarginRight
            c.TextFrame.MarginTop = tf.MarginTop : c.TextFrame.MarginBottom = tf.MarginBottom
            c.TextFrame.WordWrap = tf.WordWrap : c.TextFrame.AutoSize = tf.AutoSize
            c.TextFrame.VerticalAnchor = tf.VerticalAnchor : c.TextFrame.Orientation = tf.Orientation
            c.PlaceholderFormat.Type = PlaceholderFormat.Type
            For i = 1 To Adjustments.Count
                c.Adjustments(i) = Adjustments(i)
            Next
            For i = 1 To Tags.Count
                c.Tags.Add(Tags.Name(i), Tags.Value(i))
            Next
            If TableValue IsNot Nothing Then c.TableValue = TableValue.CloneFor(c)
            For Each ch In Children
                Dim cc = ch.CloneFor(target)
                cc.IdValue = firstFree + 1 + c.Children.Count
                cc.ParentGroupShape = c
                c.Children.Add(cc)
            Next
            Return c
        End Function

        Public Function Duplicate() As ShapeRange
            Dim c = CopyTo(Owner)
            c.MoveBy(10, 10)
            c.Name = Name
            Return ShapeRange.Create(ParentObject, {c})
        End Function

        Public Sub Delete()
            If ParentGroupShape IsNot Nothing Then
                ParentGroupShape.Children.Remove(Me)
            ElseIf Owner IsNot Nothing Then
                Owner.Items.Remove(Me)
            End If
            Owner = Nothing
            For Each c In Children
                c.Owner = Nothing
            Next
        End Sub

        Public Sub Copy()
            FindParent(Of _Application)().Clipboard.SetShapes({Me})
        End Sub

        Public Sub Cut()
            Copy()
            Delete()
        End Sub

        Public Sub [Select]()
            [Select](MsoTriState.msoTrue)
        End Sub

        ''' <summary>Selects the shape in its presentation's window (added to the selection when replace is false).</summary>
        Public Sub [Select](replace As Object)
            Dim w = Window()
            If w IsNot Nothing Then w.Selection.SetShapes({Me}, replace Is Nothing OrElse Font.IsTrue(replace))
        End Sub

        ''' <summary>Puts the shapes of this group back on the slide where the group was.</summary>
        Public Function Ungroup() As ShapeRange
            If Type <> MsoShapeType.msoGroup Then Throw New COMException("Shape.Ungroup : This member can only be accessed for a group.")
            Dim i = Owner.Items.IndexOf(Me)
            Dim items = Children.ToList()
            For Each c In items
                c.ParentGroupShape = Nothing
            Next
            Owner.Items.RemoveAt(i)
            Owner.Items.InsertRange(i, items)
            Children.Clear()
            Owner = Nothing
            Return ShapeRange.Create(ParentObject, items)
        End Function
    End Class

    ''' <summary>The nodes of a freeform being drawn, on the slide, until ConvertToShape makes the shape.</summary>
    Public Class FreeformBuilder
        Inherits COMObject
        Private ReadOnly Nodes As New List(Of (X As Single, Y As Single, Segment As MsoSegmentType, Editing As MsoEditingType))

        ''' <summary>A segment to the next node: a corner curve has its two control points (x1, y1), (x2, y2) and ends at
        ''' (x3, y3); any other curve ends at (x1, y1), its control points on the straight way there.</summary>
        Public Sub AddNodes(segmentType As MsoSegmentType, editingType As MsoEditingType, x1 As Single, y1 As Single,
                            Optional x2 As Single = 0, Optional y2 As Single = 0, Optional x3 As Single = 0, Optional y3 As Single = 0)
            If segmentType = MsoSegmentType.msoSegmentCurve AndAlso editingType <> MsoEditingType.msoEditingCorner Then
                ' The control points are put at thirds of the straight way from the previous node,
                ' so such a curve comes out straight in this stub. For example, from (0, 0) to
                ' (30, 60) they are (10, 20) and (20, 40). PowerPoint works out its own control
                ' points for a smooth curve.
                Dim p = Nodes.Last()
                x3 = x1 : y3 = y1
                x1 = p.X + (x3 - p.X) / 3 : y1 = p.Y + (y3 - p.Y) / 3 : x2 = p.X + (x3 - p.X) * 2 / 3 : y2 = p.Y + (y3 - p.Y) * 2 / 3
            End If
            Nodes.Add((x1, y1, segmentType, editingType))
            If segmentType = MsoSegmentType.msoSegmentCurve Then Nodes.Add((x2, y2, segmentType, editingType)) : Nodes.Add((x3, y3, segmentType, editingType))
        End Sub

        ''' <summary>The freeform, styled as an autoshape, its frame around its nodes.</summary>
        Public Function ConvertToShape() As Shape
            Dim l = Nodes.Min(Function(n) n.X), t = Nodes.Min(Function(n) n.Y)
            Dim w = Nodes.Max(Function(n) n.X) - l, h = Nodes.Max(Function(n) n.Y) - t
            Dim s = DirectCast(ParentObject, Shapes).AddShape(MsoAutoShapeType.msoShapeNotPrimitive, l, t, w, h)
            s.Type = MsoShapeType.msoFreeform
            s.Name = "Freeform " & (s.IdValue - 1)
            For Each n In Nodes
                s.Nodes.Add(If(w = 0, 0, (n.X - l) / w), If(h = 0, 0, (n.Y - t) / h), n.Segment, n.Editing)
            Next
            Return s
        End Function
    End Class

    Partial Public Class ShapeNodes
        Friend Sub Add(fx As Single, fy As Single, segment As MsoSegmentType, editing As MsoEditingType)
            Items.Add(New ShapeNode With {.ParentObject = Me, .FX = fx, .FY = fy, .SegmentType = segment, .EditingType = editing})
        End Sub
    End Class

    ''' <summary>A freeform's node: its place as a fraction of the shape's frame (so it moves and scales with the shape) and
    ''' the segment it belongs to (a curve's two control points and its end are three nodes).</summary>
    Partial Public Class ShapeNode
        Friend FX, FY As Single
        Public Property SegmentType As MsoSegmentType
        Public Property EditingType As MsoEditingType

        ''' <summary>The node on the slide: a 1 x 2 array (x, y).</summary>
        Public ReadOnly Property Points As Object
            Get
                Dim s = FindParent(Of Shape)()
                Dim p(0, 1) As Single
                p(0, 0) = s.Left + FX * s.Width : p(0, 1) = s.Top + FY * s.Height
                Return p
            End Get
        End Property
    End Class

    ''' <summary>A connector's ends joined to connection sites of shapes on its slide (kept by the shapes' ids); joining an
    ''' end moves it onto the site.</summary>
    Partial Public Class ConnectorFormat
        Friend BeginId, BeginSite, EndId, EndSite As Integer

        Public Sub BeginConnect(connectedShape As Shape, connectionSite As Integer)
            BeginId = connectedShape.Id : BeginSite = connectionSite
            Dim s = FindParent(Of Shape)(), p = connectedShape.SitePoint(connectionSite), e = s.Ends()
            s.SetEnds(p(0), p(1), e(2), e(3))
        End Sub

        Public Sub EndConnect(connectedShape As Shape, connectionSite As Integer)
            EndId = connectedShape.Id : EndSite = connectionSite
            Dim s = FindParent(Of Shape)(), p = connectedShape.SitePoint(connectionSite), e = s.Ends()
            s.SetEnds(e(0), e(1), p(0), p(1))
        End Sub

        ''' <summary>The shape with this id on the connector's slide (Nothing: none, or not joined).</summary>
        Private Function Joined(id As Integer) As Shape
            Dim owner = FindParent(Of Shape)().Owner
            If id = 0 OrElse owner Is Nothing Then Return Nothing
            Return owner.Items.SelectMany(Function(x) {x}.Concat(x.Children)).FirstOrDefault(Function(x) x.Id = id)
        End Function

        Public ReadOnly Property BeginConnected As MsoTriState
            Get
                Return If(Joined(BeginId) Is Nothing, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property BeginConnectedShape As Shape
            Get
                Return Joined(BeginId)
            End Get
        End Property

        Public ReadOnly Property BeginConnectionSite As Integer
            Get
                Return BeginSite
            End Get
        End Property

        Public ReadOnly Property EndConnected As MsoTriState
            Get
                Return If(Joined(EndId) Is Nothing, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property EndConnectedShape As Shape
            Get
                Return Joined(EndId)
            End Get
        End Property

        Public ReadOnly Property EndConnectionSite As Integer
            Get
                Return EndSite
            End Get
        End Property
    End Class

    Partial Public Class GroupShapes
        Public Function Range(index As Object) As ShapeRange
            Dim list As New List(Of Shape)
            If TypeOf index Is Array Then
                For Each i In DirectCast(index, Array)
                    list.Add(Item(i))
                Next
            Else
                list.Add(Item(index))
            End If
            Return ShapeRange.Create(FindParent(Of Shape)().ParentObject, list)
        End Function
    End Class

    ''' <summary>Several shapes of one slide taken together; single-shape members act on the first.</summary>
    Partial Public Class ShapeRange
        Friend Shared Function Create(parent As Object, shapes As IEnumerable(Of Shape)) As ShapeRange
            Dim r As New ShapeRange With {.ParentObject = parent}
            r.Items.AddRange(shapes)
            Return r
        End Function

        Private ReadOnly Property First As Shape
            Get
                If Items.Count = 0 Then Throw New COMException("ShapeRange : The shape range is empty.")
                Return Items(0)
            End Get
        End Property

        Private Function Same(Of T)(f As Func(Of Shape, T), mixed As T) As T
            Dim vals = Items.Select(f).Distinct().ToList()
            Return If(vals.Count = 1, vals(0), mixed)
        End Function

        Public ReadOnly Property Type As MsoShapeType
            Get
                Return Same(Function(s) s.Type, CType(-2, MsoShapeType))
            End Get
        End Property

        Public ReadOnly Property HasTextFrame As MsoTriState
            Get
                Return Same(Function(s) s.HasTextFrame, MsoTriState.msoTriStateMixed)
            End Get
        End Property

        Public ReadOnly Property HasTable As MsoTriState
            Get
                Return Same(Function(s) s.HasTable, MsoTriState.msoTriStateMixed)
            End Get
        End Property

        Public ReadOnly Property HasChart As MsoTriState
            Get
                Return Same(Function(s) s.HasChart, MsoTriState.msoTriStateMixed)
            End Get
        End Property

        Public Property Name As String
            Get
                Return First.Name
            End Get
            Set(value As String)
                First.Name = value
            End Set
        End Property

        Public ReadOnly Property Id As Integer
            Get
                Return First.Id
            End Get
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                ' Only the first shape's FillFormat is returned, so fill changes reach just that
                ' one shape in this stub. In PowerPoint, a range's Fill formats every shape in the
                ' range.
                Return First.Fill
            End Get
        End Property

        Public ReadOnly Property Line As LineFormat
            Get
                ' Only the first shape's LineFormat is returned, so line changes reach just that
                ' one shape in this stub. In PowerPoint, a range's Line formats every shape in the
                ' range.
                Return First.Line
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return First.TextFrame
            End Get
        End Property

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return First.TextFrame2
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                Return First.Table
            End Get
        End Property

        Public ReadOnly Property Tags As Tags
            Get
                Return First.Tags
            End Get
        End Property

        Public ReadOnly Property GroupItems As GroupShapes
            Get
                Return First.GroupItems
            End Get
        End Property

        Public Property Rotation As Single
            Get
                Return First.Rotation
            End Get
            Set(value As Single)
                For Each s In Items
                    s.Rotation = value
                Next
            End Set
        End Property

        ''' <summary>The bounds of the range: left, top, right, bottom.</summary>
        Private Function Bounds() As Single()
            Return {Items.Min(Function(s) s.Left), Items.Min(Function(s) s.Top), Items.Max(Function(s) s.Left + s.Width), Items.Max(Function(s) s.Top + s.Height)}
        End Function

        Public Property Left As Single
            Get
                Return Bounds()(0)
            End Get
            Set(value As Single)
                Dim d = value - Left
                For Each s In Items
                    s.Left += d
                Next
            End Set
        End Property

        Public Property Top As Single
            Get
                Return Bounds()(1)
            End Get
            Set(value As Single)
                Dim d = value - Top
                For Each s In Items
                    s.Top += d
                Next
            End Set
        End Property

        Public Property Width As Single
            Get
                Dim b = Bounds()
                Return b(2) - b(0)
            End Get
            Set(value As Single)
                If Items.Count = 1 Then First.Width = value : Return
                Dim b = Bounds()
                Dim f = value / Math.Max(b(2) - b(0), 0.01F)
                For Each s In Items
                    s.Left = b(0) + (s.Left - b(0)) * f
                    s.Width *= f
                Next
            End Set
        End Property

        Public Property Height As Single
            Get
                Dim b = Bounds()
                Return b(3) - b(1)
            End Get
            Set(value As Single)
                If Items.Count = 1 Then First.Height = value : Return
                Dim b = Bounds()
                Dim f = value / Math.Max(b(3) - b(1), 0.01F)
                For Each s In Items
                    s.Top = b(1) + (s.Top - b(1)) * f
                    s.Height *= f
                Next
            End Set
        End Property

        Public Sub Flip(flipCmd As MsoFlipCmd)
            For Each s In Items
                s.Flip(flipCmd)
            Next
        End Sub

        Public Sub ZOrder(zOrderCmd As MsoZOrderCmd)
            For Each s In Items
                s.ZOrder(zOrderCmd)
            Next
        End Sub

        Public Sub Copy()
            FindParent(Of _Application)().Clipboard.SetShapes(Items)
        End Sub

        Public Sub Delete()
            For Each s In Items.ToList()
                s.Delete()
            Next
        End Sub

        Public Function Duplicate() As ShapeRange
            Return Create(ParentObject, Items.Select(Function(s) s.Duplicate().Items(0)).ToList())
        End Function

        Public Sub [Select]()
            [Select](MsoTriState.msoTrue)
        End Sub

        Public Sub [Select](replace As Object)
            If Items.Count = 0 Then Return
            Dim w = First.Window()
            If w IsNot Nothing Then w.Selection.SetShapes(Items, replace Is Nothing OrElse Font.IsTrue(replace))
        End Sub

        ''' <summary>Ungroups every group in the range; the range of their shapes (and the other shapes).</summary>
        Public Function Ungroup() As ShapeRange
            Dim all As New List(Of Shape)
            For Each s In Items.ToList()
                If s.Type = MsoShapeType.msoGroup Then all.AddRange(s.Ungroup().Items) Else all.Add(s)
            Next
            Return Create(ParentObject, all)
        End Function

        ''' <summary>Groups the shapes into a new group shape, placed where the topmost of them was.</summary>
        Public Function Group() As Shape
            Dim owner = First.Owner
            Dim ordered = Items.OrderBy(Function(s) owner.Items.IndexOf(s)).ToList()
            Dim pos = owner.Items.IndexOf(ordered.Last()) - (ordered.Count - 1)
            For Each s In ordered
                owner.Items.Remove(s)
            Next
            Dim g As New Shape With {.ParentObject = owner.ParentObject, .Owner = owner}
            g.IdValue = owner.NextId()
            For Each s In ordered
                g.IdValue = Math.Max(g.IdValue, s.MaxId() + 1)
            Next
            g.Name = "Group " & (g.IdValue - 1)
            g.Type = MsoShapeType.msoGroup
            g.AutoShapeType = CType(-2, MsoAutoShapeType)
            g.HasTextFrame = MsoTriState.msoFalse
            g.Visible = MsoTriState.msoTrue
            For Each s In ordered
                s.ParentGroupShape = g
                g.Children.Add(s)
            Next
            owner.Items.Insert(Math.Max(0, pos), g)
            Return g
        End Function
    End Class

End Namespace
