' Moves proofing, margin and stamp settings between the add-in's live state and the serializable
' config classes nested in ConfigReader. For proofing, Export first fetches the saved settings and
' then passes each key with its property to AssignValue. SaveSettings goes the other way: it
' merges the non-empty properties over the JSON dictionary already stored in My.Settings, writes
' the dictionary back and then refreshes the proofing UI. For stamps, Export copies the ribbon
' stamps into a list that XML serialization can write, and SaveSettings replaces the ribbon stamps
' with at most eight from that list before saving them. The margins class only holds a settings
' object for XML serialization, and the enum numbers the setting groups.
Option Compare Text

Imports System.Xml.Serialization
Imports Newtonsoft.Json
Imports QuaveVan.BL
Imports QuaveVan.ProofingLib
Imports QuaveVan.ProofingLib.ViewModels
Imports QuaveVan.Margins.BL
Imports QuaveVan.GUI

Partial Public Class ConfigReader


  Partial Public Class XmlProofing
    Inherits XmlBase

    ''' <summary>
    ''' config is filled from the saved settings before any AssignValue call, so every call below
    ''' runs after it. Each call pairs a key string with its property, and these key strings must
    ''' stay identical to those in SaveSettings for a value to round-trip.
    ''' </summary>
    Public Sub Export()
      config = vmProofing.GetSavedSettings()

      AssignValue("MinTitleFontSize", MinTitleFontSize)
      AssignValue("MaxTitleFontSize", MaxTitleFontSize)
      AssignValue("MinFontSize", MinFontSize)
      AssignValue("MaxFontSize", MaxFontSize)
      AssignValue("MinFooterFontSize", MinFooterFontSize)
      AssignValue("MaxFooterFontSize", MaxFooterFontSize)
      AssignValue("DefaultFont", DefaultFont)
      AssignValue("SlideTitleFont", SlideTitleFont)
      AssignValue("MinSlideTitleLines", MinSlideTitleLines)
      AssignValue("MaxSlideTitleLines", MaxSlideTitleLines)
      AssignValue("LineDash", LineDash)
      AssignValue("LineWeight", LineWeight)
      AssignValue("ArrowType", ArrowType)
      AssignValue("ArrowSize", ArrowSize)
      AssignValue("BorderDash", BorderDash)
      AssignValue("BorderWeight", BorderWeight)
      AssignValue("TableBorderDash", TableBorderDash)
      AssignValue("TableBorderWeight", TableBorderWeight)
      AssignValue("ShapeOutsideBoundary", ShapeOutsideBoundary)
      AssignValue("ShapeOutsideBoundarySqueeze", ShapeOutsideBoundarySqueeze)
      AssignValue("MaxShapeAlign", MaxShapeAlign)
      AssignValue("ShapeCorners", ShapeCorners)
      AssignValue("DefaultLanguageOverride", DefaultLanguageOverride)
      AssignValue("SlashSpacing", SlashSpacing)
      AssignValue("SentenceSpacing", SentenceSpacing)
      AssignValue("ColonSpacing", ColonSpacing)
      AssignValue("FullStopBullet", FullStopBullet)
      AssignValue("ShapeMargins", ShapeMargins)
      AssignValue("TitleMargins", TitleMargins)
      AssignValue("TableMargins", TableMargins)
      AssignValue("MinBulletSize", MinBulletSize)
      AssignValue("MaxBulletSize", MaxBulletSize)
      AssignValue("NoBulletListIndent", NoBulletListIndent)
      AssignValue("BulletListIndentL1", BulletListIndentL1)
      AssignValue("BulletListIndentL2", BulletListIndentL2)
      AssignValue("BulletListIndentL3", BulletListIndentL3)
      AssignValue("BulletListIndentL4", BulletListIndentL4)
      AssignValue("BulletListIndentL5", BulletListIndentL5)
      AssignValue("BulletListIndentL6", BulletListIndentL6)
      AssignValue("BulletListIndentL7", BulletListIndentL7)
      AssignValue("BulletListIndentL8", BulletListIndentL8)
      AssignValue("BulletListIndentL9", BulletListIndentL9)
      AssignValue("BulletGap", BulletGap)
      ' The numbered-list keys are NumberIndentL1 to L9, while the properties are
      ' NumberListIndentL1 to L9. Renaming one side alone breaks the match with SaveSettings.
      AssignValue("NumberIndentL1", NumberListIndentL1)
      AssignValue("NumberIndentL2", NumberListIndentL2)
      AssignValue("NumberIndentL3", NumberListIndentL3)
      AssignValue("NumberIndentL4", NumberListIndentL4)
      AssignValue("NumberIndentL5", NumberListIndentL5)
      AssignValue("NumberIndentL6", NumberListIndentL6)
      AssignValue("NumberIndentL7", NumberListIndentL7)
      AssignValue("NumberIndentL8", NumberListIndentL8)
      AssignValue("NumberIndentL9", NumberListIndentL9)
      AssignValue("NumberListGap", NumberListGap)
      AssignValue("MinImageSize", MinImageSize)
    End Sub


    ''' <summary>
    ''' Despite its name, this writes into configSettings rather than reading from it. A non-empty
    ''' value overwrites the entry for key, or adds it if missing. An empty value leaves whatever
    ''' was stored before untouched. var is passed ByRef but is never changed here.
    ''' </summary>
    Private Sub LoadValue(key As String, ByRef var As Object)
      If var <> "" Then
        If configSettings.ContainsKey(key) Then
          configSettings.Item(key) = var
        Else
          configSettings.Add(key, var)
        End If
      End If
    End Sub

    Public Sub SaveSettings()
      ' Starts from the dictionary already stored as JSON. Keys that no LoadValue call touches,
      ' and keys whose property is empty, therefore keep their stored values.
      configSettings = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(My.Settings.ProofingConfigSettings)

      Dim third As String

      LoadValue("MinTitleFontSize", MinTitleFontSize)
      LoadValue("MaxTitleFontSize", MaxTitleFontSize)
      LoadValue("MinFontSize", MinFontSize)
      LoadValue("MaxFontSize", MaxFontSize)
      LoadValue("MinFooterFontSize", MinFooterFontSize)
      LoadValue("MaxFooterFontSize", MaxFooterFontSize)
      LoadValue("DefaultFont", DefaultFont)
      LoadValue("SlideTitleFont", SlideTitleFont)
      LoadValue("MinSlideTitleLines", MinSlideTitleLines)
      LoadValue("MaxSlideTitleLines", MaxSlideTitleLines)
      LoadValue("LineDash", LineDash)
      LoadValue("LineWeight", LineWeight)
      LoadValue("ArrowType", ArrowType)
      LoadValue("ArrowSize", ArrowSize)
      LoadValue("BorderDash", BorderDash)
      LoadValue("BorderWeight", BorderWeight)
      LoadValue("TableBorderDash", TableBorderDash)
      LoadValue("TableBorderWeight", TableBorderWeight)
      LoadValue("ShapeOutsideBoundary", ShapeOutsideBoundary)
      LoadValue("ShapeOutsideBoundarySqueeze", ShapeOutsideBoundarySqueeze)
      LoadValue("MaxShapeAlign", MaxShapeAlign)
      LoadValue("ShapeCorners", ShapeCorners)
      LoadValue("DefaultLanguageOverride", DefaultLanguageOverride)
      LoadValue("SlashSpacing", SlashSpacing)
      LoadValue("SentenceSpacing", SentenceSpacing)
      LoadValue("ColonSpacing", ColonSpacing)
      LoadValue("FullStopBullet", FullStopBullet)
      LoadValue("ShapeMargins", ShapeMargins)
      LoadValue("TitleMargins", TitleMargins)
      LoadValue("TableMargins", TableMargins)
      LoadValue("MinBulletSize", MinBulletSize)
      LoadValue("MaxBulletSize", MaxBulletSize)
      LoadValue("NoBulletListIndent", NoBulletListIndent)
      LoadValue("BulletListIndentL1", BulletListIndentL1)
      LoadValue("BulletListIndentL2", BulletListIndentL2)
      LoadValue("BulletListIndentL3", BulletListIndentL3)
      LoadValue("BulletListIndentL4", BulletListIndentL4)
      LoadValue("BulletListIndentL5", BulletListIndentL5)
      LoadValue("BulletListIndentL6", BulletListIndentL6)
      LoadValue("BulletListIndentL7", BulletListIndentL7)
      LoadValue("BulletListIndentL8", BulletListIndentL8)
      LoadValue("BulletListIndentL9", BulletListIndentL9)
      LoadValue("BulletGap", BulletGap)
      LoadValue("NumberIndentL1", NumberListIndentL1)
      LoadValue("NumberIndentL2", NumberListIndentL2)
      LoadValue("NumberIndentL3", NumberListIndentL3)
      LoadValue("NumberIndentL4", NumberListIndentL4)
      LoadValue("NumberIndentL5", NumberListIndentL5)
      LoadValue("NumberIndentL6", NumberListIndentL6)
      LoadValue("NumberIndentL7", NumberListIndentL7)
      LoadValue("NumberIndentL8", NumberListIndentL8)
      LoadValue("NumberIndentL9", NumberListIndentL9)
      LoadValue("NumberListGap", NumberListGap)
      LoadValue("MinImageSize", MinImageSize)

      ' Serialized as indented JSON into the same setting it was read from, so the next
      ' SaveSettings merges onto this result.
      third = AddinCore.SerializeToJson(configSettings, Formatting.Indented)
      My.Settings.ProofingConfigSettings = third

      ' Runs last, after the stored JSON has already been replaced.
      AddinCore.coreColorTools.RefreshProofingSettingsUI(False, True)
    End Sub


  End Class

<Serializable()>
  <System.Runtime.InteropServices.ComVisible(False)> Public Class XmlConfigMargins
    Inherits Object

    Private _Margins As MarginsSettingsNew

    ''' <summary>
    ''' Creates an empty MarginsSettingsNew, so Margins is never Nothing on a freshly constructed
    ''' instance.
    ''' </summary>
    Public Sub New()
      Margins = New MarginsSettingsNew
    End Sub

    ''' <summary>
    ''' XmlSerializer writes this property as a margin element.
    ''' </summary>
    <XmlElement("margin")> Property Margins As MarginsSettingsNew
      Get
        Return _Margins
      End Get
      Set(value As MarginsSettingsNew)
        _Margins = value
      End Set
    End Property

    Public Sub Export()
    End Sub

    Public Sub SaveSettings()
    End Sub
  End Class

  <Serializable()>
  <System.Runtime.InteropServices.ComVisible(False)> Public Class XmlConfigStamps
    Inherits XmlBase

    Private _Stamps As List(Of Stamp)

    ''' <summary>
    ''' Starts with an empty list so that Export can append to it straight away.
    ''' </summary>
    Public Sub New()
      Stamps = New List(Of Stamp)
    End Sub

    ''' <summary>
    ''' With XmlElement on a list, XmlSerializer writes each stamp as its own repeated stamp
    ''' element, with no wrapping element around them.
    ''' </summary>
    <XmlElement("stamp")> Property Stamps As List(Of Stamp)
      Get
        Return _Stamps
      End Get
      Set(value As List(Of Stamp))
        _Stamps = value
      End Set
    End Property

    Public Sub Export()
      ' RibbonIcon.Stamps is read from index 1 up to its Count, so it is treated as 1-based. Items
      ' are appended to whatever Stamps already holds.
      For i As Int32 = 1 To RibbonIcon.Stamps.Count
        Stamps.Add(RibbonIcon.Stamps(i))
      Next
    End Sub

    Public Sub SaveSettings()
      ' The ribbon set is emptied first, so the ribbon keeps only the stamps copied from this
      ' list.
      RibbonIcon.Stamps.Clear()

      ' Caps the copy at eight stamps. For example, 10 stamps give c = 7, so Stamps(0) to
      ' Stamps(7) go into slots 1 to 8 and the last two are dropped. An empty list gives c = -1,
      ' and the loop does not run.
      Dim c As Int32 = Math.Min(Stamps.Count, 8) - 1

      For i As Int32 = 0 To c
        ' Adds one to the 0-based list index to match the 1-based ribbon slots that Export reads.
        RibbonIcon.Stamps(i + 1) = Stamps(i)
      Next

      ' Saves the new stamp set only after every slot has been filled.
      RibbonIcon.SaveIconSettings(Nothing)

    End Sub
  End Class

  ''' <summary>
  ''' Explicit values fix each member's number regardless of declaration order, so adding a member
  ''' must not renumber the existing ones.
  ''' </summary>
  <System.Runtime.InteropServices.ComVisible(False)> Public Enum ItemFilter

    GeneralSettings = 0
    AutoFooter = 1
    ColoredShapes = 2
    ColorToolbar = 3
    Email = 4
    FormatToolbar = 5
    FormatTitle = 6
    SlideLibrary = 7
    KeyboardShortcutSettings = 8
    KeyboardShortcutMapping = 9
    NoFlyZone = 10
    ShapeAlignment = 11
    StickyNotes = 12
    TickCross = 13
    TemplateLocations = 14
    Margins = 15
    ParagraphStyles = 16
    ProofingSettings = 17
    StampStyles = 18
    ColorToolbarThemeAndStandard = 19
    ColorToolbarCustom = 20
    ColorToolbarCustomReplace = 21
    ColorToolbarCustomAppend = 22


  End Enum


End Class
