Option Compare Text

Imports System.IO
Imports System.Xml.Serialization
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' One saved paragraph style (bullet preset): the bullet, the indents and the text font of a
''' paragraph. Written as a &lt;bullet&gt; element in the settings and in exported configurations.
''' </summary>
<Serializable, Runtime.InteropServices.ComVisible(False)>
Public Class BulletItem
    <XmlAttribute("level")> Public Property IndentLevel As Integer = 1
    <XmlAttribute("visible")> Public Property BulletVisible As Boolean = True
    <XmlAttribute("type")> Public Property BulletType As Integer = PpBulletType.ppBulletUnnumbered
    <XmlAttribute("character")> Public Property Character As Integer = 8226
    <XmlAttribute("bulletFont")> Public Property BulletFont As String = "Arial"
    <XmlAttribute("bulletSize")> Public Property RelativeSize As Single = 1
    <XmlAttribute("bulletColor")> Public Property BulletColor As Integer = 0
    <XmlAttribute("leftIndent")> Public Property LeftIndent As Single
    <XmlAttribute("firstLineIndent")> Public Property FirstLineIndent As Single
    <XmlAttribute("spaceBefore")> Public Property SpaceBefore As Single
    <XmlAttribute("spaceAfter")> Public Property SpaceAfter As Single
    <XmlAttribute("font")> Public Property FontName As String = ""
    <XmlAttribute("fontSize")> Public Property FontSize As Single
    <XmlAttribute("fontColor")> Public Property FontColor As Integer
    <XmlAttribute("bold")> Public Property Bold As Boolean
    <XmlAttribute("italic")> Public Property Italic As Boolean

    ''' <summary>
    ''' The default style of indent level (1 to 9): alternating round and dash bullets, hanging
    ''' 18 points, each level 36 points further in.
    ''' </summary>
    Public Shared Function DefaultFor(level As Integer) As BulletItem
        Return New BulletItem With {
            .IndentLevel = level,
            .Character = If(level Mod 2 = 1, 8226, 8211),
            .LeftIndent = 18 + 36 * (level - 1),
            .FirstLineIndent = -18}
    End Function

    ''' <summary>
    ''' The style of a paragraph: tr is the paragraph, tr2 the same paragraph in the Office text
    ''' model (for the indents).
    ''' </summary>
    Public Shared Function FromParagraph(tr As TextRange, tr2 As NetOffice.OfficeApi.TextRange2) As BulletItem
        Dim item As New BulletItem
        With tr.ParagraphFormat
            item.IndentLevel = tr.IndentLevel
            item.BulletVisible = .Bullet.Visible = MsoTriState.msoTrue
            item.BulletType = .Bullet.Type
            item.Character = .Bullet.Character
            item.BulletFont = .Bullet.Font.Name
            item.RelativeSize = .Bullet.RelativeSize
            item.BulletColor = .Bullet.Font.Color.RGB
            item.SpaceBefore = .SpaceBefore
            item.SpaceAfter = .SpaceAfter
        End With
        item.LeftIndent = tr2.ParagraphFormat.LeftIndent
        item.FirstLineIndent = tr2.ParagraphFormat.FirstLineIndent
        item.FontName = tr.Font.Name
        item.FontSize = tr.Font.Size
        item.FontColor = tr.Font.Color.RGB
        item.Bold = tr.Font.Bold = MsoTriState.msoTrue
        item.Italic = tr.Font.Italic = MsoTriState.msoTrue
        Return item
    End Function

    ''' <summary>
    ''' Gives the paragraph this style. The text font parts are set only where the
    ''' changeFont...WhenSettingBullets settings ask for them.
    ''' </summary>
    Public Sub ApplyTo(tr As TextRange, tr2 As NetOffice.OfficeApi.TextRange2)
        tr.IndentLevel = IndentLevel
        With tr.ParagraphFormat
            .Bullet.Visible = If(BulletVisible, MsoTriState.msoTrue, MsoTriState.msoFalse)
            If BulletVisible Then
                .Bullet.Type = CType(BulletType, PpBulletType)
                If BulletType = PpBulletType.ppBulletUnnumbered Then
                    .Bullet.Character = Character
                    If BulletFont <> "" Then .Bullet.Font.Name = BulletFont
                End If
                If RelativeSize > 0 Then .Bullet.RelativeSize = RelativeSize
                .Bullet.Font.Color.RGB = BulletColor
            End If
            .SpaceBefore = SpaceBefore
            .SpaceAfter = SpaceAfter
        End With
        tr2.ParagraphFormat.LeftIndent = LeftIndent
        tr2.ParagraphFormat.FirstLineIndent = FirstLineIndent

        If FontName <> "" AndAlso My.Settings.changeFontNameWhenSettingBullets Then tr.Font.Name = FontName
        If FontSize > 0 AndAlso My.Settings.changeFontSizeWhenSettingBullets Then tr.Font.Size = FontSize
        If FontName <> "" AndAlso My.Settings.changeFontColorWhenSettingBullets Then tr.Font.Color.RGB = FontColor
        If FontName <> "" AndAlso My.Settings.changeFontBoldWhenSettingBullets Then tr.Font.Bold = If(Bold, MsoTriState.msoTrue, MsoTriState.msoFalse)
        If FontName <> "" AndAlso My.Settings.changeFontItalicWhenSettingBullets Then tr.Font.Italic = If(Italic, MsoTriState.msoTrue, MsoTriState.msoFalse)
    End Sub

    ''' <summary>
    ''' Describes the style for the ribbon button's tooltip; withFont adds the text font.
    ''' </summary>
    Public Function Supertip(withFont As Boolean) As String
        Dim units = CommonBL.MeasurementString
        Dim toUnits = Function(points As Single) Math.Round(If(CommonBL.IsMetric, CustomControls.Length.FromPoints(points).Centimeters, CustomControls.Length.FromPoints(points).Inch), 2)
        Dim bullet = If(Not BulletVisible, "no bullet",
                     If(BulletType <> PpBulletType.ppBulletUnnumbered, "numbered", $"bullet '{ChrW(Character)}' ({BulletFont}, {Math.Round(RelativeSize * 100)}%)"))
        Dim tip = $"Apply paragraph style: level {IndentLevel}, {bullet}, indent {toUnits(LeftIndent)}{units}, first line {toUnits(FirstLineIndent)}{units}"
        If withFont AndAlso FontName <> "" Then
            tip &= $", font {FontName} {FontSize}pt{If(Bold, " bold", "")}{If(Italic, " italic", "")}"
        End If
        Return tip
    End Function
End Class

''' <summary>
''' The nine saved paragraph styles applied by the SetBullets1-9 buttons, kept in the bullets
''' setting.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class BulletList
    Inherits List(Of BulletItem)

    Public Const SlotCount As Integer = 9
    Private Shared ReadOnly ButtonIds As String() = {"SetBullets1", "SetBullets2", "SetBullets3", "setBullets4", "setBullets5", "setBullets6", "setBullets7", "setBullets8", "setBullets9"}

    Private _app As Application
    Private _ribbon As NetOffice.OfficeApi.IRibbonUI

    Private ReadOnly Property App As Application
        Get
            Return If(_app, AddinCore.Appl)
        End Get
    End Property

    Protected Friend Sub SetContext(application As Application, ribbon As NetOffice.OfficeApi.IRibbonUI)
        _app = application
        _ribbon = ribbon
    End Sub

    ''' <summary>
    ''' Reads the saved styles; with none saved (or unreadable), the defaults. Always nine slots.
    ''' </summary>
    Protected Friend Sub LoadSettings()
        Clear()
        Try
            If My.Settings.bullets <> "" Then
                Using reader As New StringReader(My.Settings.bullets)
                    AddRange(CType(Serializer.Deserialize(reader), List(Of BulletItem)))
                End Using
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Settings, ex.ToString, False)
            Clear()
        End Try
        For level As Integer = Count + 1 To SlotCount
            Add(BulletItem.DefaultFor(level))
        Next
    End Sub

    Private Shared ReadOnly Property Serializer As XmlSerializer
        Get
            Return New XmlSerializer(GetType(List(Of BulletItem)), New XmlRootAttribute("bullets"))
        End Get
    End Property

    Protected Friend Sub SaveSettings()
        Try
            Using writer As New StringWriter
                Serializer.Serialize(writer, New List(Of BulletItem)(Me))
                My.Settings.bullets = writer.ToString
            End Using
            My.Settings.bulletsSaved = Count
            CommonBL.SaveMySettings(False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Settings, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the nine buttons (their tooltips describe the styles).
    ''' </summary>
    Protected Friend Sub ResetRibbon()
        For Each id In ButtonIds
            Try
                If _ribbon IsNot Nothing Then
                    _ribbon.InvalidateControl(id)
                Else
                    PTRibbon.InvalidateControlWrapper(id)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Back to the default styles.
    ''' </summary>
    Protected Friend Sub Reset()
        Clear()
        For level As Integer = 1 To SlotCount
            Add(BulletItem.DefaultFor(level))
        Next
        SaveSettings()
        ResetRibbon()
    End Sub

    ''' <summary>
    ''' The paragraphs to work on: those touched by the selected text, or all paragraphs of the
    ''' selected shapes, each with the same paragraph in the Office text model.
    ''' </summary>
    Private Function SelectedParagraphs() As List(Of Tuple(Of TextRange, NetOffice.OfficeApi.TextRange2))
        Dim result As New List(Of Tuple(Of TextRange, NetOffice.OfficeApi.TextRange2))
        Dim sel = App.ActiveWindow.Selection
        If Not SelectionExtensions.IsShapeOrText(sel) Then Return result
        For i As Integer = 1 To sel.ShapeRange.Count
            Dim shp As Shape = sel.ShapeRange(i)
            If shp.HasTable = MsoTriState.msoTrue AndAlso sel.Type = PpSelectionType.ppSelectionText Then shp = AddinCore.PTR.GetSelectedCell(shp.Table).Shape
            If shp.HasTextFrame <> MsoTriState.msoTrue OrElse shp.HasTable = MsoTriState.msoTrue Then Continue For
            Dim all = shp.TextFrame.TextRange
            Dim selStart = 0, selEnd = Integer.MaxValue
            If sel.Type = PpSelectionType.ppSelectionText Then
                selStart = sel.TextRange.Start
                selEnd = sel.TextRange.Start + sel.TextRange.Length
            End If
            For p As Integer = 1 To all.Paragraphs.Count
                Dim para = all.Paragraphs(p)
                ' A caret counts for the paragraph it stands in.
                If para.Start + para.Length < selStart OrElse para.Start > selEnd Then Continue For
                If para.Start + para.Length = selStart AndAlso p < all.Paragraphs.Count Then Continue For
                result.Add(Tuple.Create(para, shp.TextFrame2.TextRange.Paragraphs(p)))
            Next
            If sel.Type = PpSelectionType.ppSelectionText Then Exit For
        Next
        Return result
    End Function

    ''' <summary>
    ''' Applies saved style n (1 to 9) to the selected paragraphs. True when something was applied.
    ''' </summary>
    Protected Friend Function Apply(n As Integer) As Boolean
        Try
            If n < 1 OrElse n > Count Then Return False
            Dim paras = SelectedParagraphs()
            If paras.Count = 0 Then
                CommonBL.MyMsgBox("Please select the text or shape(s) to apply the paragraph style to.", MsgBoxStyle.Information, "", False, False)
                Return False
            End If
            For Each p In paras
                Item(n - 1).ApplyTo(p.Item1, p.Item2)
            Next
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        Finally
            CommonBL.SaveLog("Set Bullets " & n, LogType.Action, "", False)
        End Try
    End Function

    ''' <summary>
    ''' Moves each selected paragraph one level in (direction 1) or out (-1) from its own level and
    ''' gives it the saved style of its new level. True when there were paragraphs to move.
    ''' </summary>
    Protected Friend Function Indent(direction As Integer) As Boolean
        Dim paras = SelectedParagraphs()
        For Each p In paras
            Item(Math.Min(Math.Max(p.Item1.IndentLevel + direction, 1), SlotCount) - 1).ApplyTo(p.Item1, p.Item2)
        Next
        Return paras.Count > 0
    End Function

    ''' <summary>
    ''' Saves the style of the selected paragraphs: with n = 0 the first nine paragraphs of the
    ''' selection become styles 1 to 9 (the others stay); otherwise the first paragraph becomes
    ''' style n. Ctrl+Click restores the default styles instead.
    ''' </summary>
    Protected Friend Sub Remember(n As Integer)
        Try
            If AddinCore.PTR IsNot Nothing AndAlso AddinCore.PTR.IsControlKeyDown(PTRibbon.LeftKeyOrRightKey) Then
                Reset()
                Exit Sub
            End If
            Dim paras = SelectedParagraphs()
            If paras.Count = 0 Then
                CommonBL.MyMsgBox("Please select the shape whose paragraphs should become the saved paragraph styles.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            While Count < SlotCount
                Add(BulletItem.DefaultFor(Count + 1))
            End While
            If n = 0 Then
                For i As Integer = 0 To Math.Min(paras.Count, SlotCount) - 1
                    Item(i) = BulletItem.FromParagraph(paras(i).Item1, paras(i).Item2)
                Next
            ElseIf n <= SlotCount Then
                Item(n - 1) = BulletItem.FromParagraph(paras(0).Item1, paras(0).Item2)
            End If
            SaveSettings()
            ResetRibbon()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Remember Bullets", LogType.Action, "", False)
        End Try
    End Sub

End Class
