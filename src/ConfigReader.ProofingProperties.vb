' Maps two XML configuration sections onto serializable classes and moves the bullet-list
' section's values between those objects and the application's stored settings. XmlProofing only
' carries raw attribute text, plus a private key lookup that copies a dictionary entry into a
' caller's variable when the key exists. XmlConfigBulletList works in two directions. Export fills
' the object from PTR.savedBullets and My.Settings before it is written out. SaveSettings pushes a
' loaded object's values back into PTR.savedBullets and My.Settings, so Export and SaveSettings
' form a round trip over the same settings.
Imports System.IO
Imports System.Xml.Serialization

Partial Public Class ConfigReader


    <Serializable>
    <System.Runtime.InteropServices.ComVisible(False)>
    Partial Class XmlProofing
        Inherits XmlBase
        ''' <summary>
        ''' Each proofing value is kept as a String, so XmlSerializer copies the attribute text
        ''' without parsing it, and an attribute absent from the XML leaves its property as Nothing;
        ''' converting to numbers, fonts or line styles has to happen wherever these values are
        ''' read.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("MinTitleFontSize")>
        Public Property MinTitleFontSize As String
        <Xml.Serialization.XmlAttribute("MaxTitleFontSize")>
        Public Property MaxTitleFontSize As String
        <Xml.Serialization.XmlAttribute("MinFontSize")>
        Public Property MinFontSize As String
        <Xml.Serialization.XmlAttribute("MaxFontSize")>
        Public Property MaxFontSize As String
        <Xml.Serialization.XmlAttribute("MinFooterFontSize")>
        Public Property MinFooterFontSize As String
        <Xml.Serialization.XmlAttribute("MaxFooterFontSize")>
        Public Property MaxFooterFontSize As String
        <Xml.Serialization.XmlAttribute("DefaultFont")>
        Public Property DefaultFont As String
        <Xml.Serialization.XmlAttribute("SlideTitleFont")>
        Public Property SlideTitleFont As String
        <Xml.Serialization.XmlAttribute("MinSlideTitleLines")>
        Public Property MinSlideTitleLines As String
        <Xml.Serialization.XmlAttribute("MaxSlideTitleLines")>
        Public Property MaxSlideTitleLines As String
        <Xml.Serialization.XmlAttribute("LineDash")>
        Public Property LineDash As String
        <Xml.Serialization.XmlAttribute("LineWeight")>
        Public Property LineWeight As String
        <Xml.Serialization.XmlAttribute("ArrowType")>
        Public Property ArrowType As String
        <Xml.Serialization.XmlAttribute("ArrowSize")>
        Public Property ArrowSize As String
        <Xml.Serialization.XmlAttribute("BorderDash")>
        Public Property BorderDash As String
        <Xml.Serialization.XmlAttribute("BorderWeight")>
        Public Property BorderWeight As String
        <Xml.Serialization.XmlAttribute("TableBorderDash")>
        Public Property TableBorderDash As String
        <Xml.Serialization.XmlAttribute("TableBorderWeight")>
        Public Property TableBorderWeight As String
        <Xml.Serialization.XmlAttribute("ShapeOutsideBoundary")>
        Public Property ShapeOutsideBoundary As String
        <Xml.Serialization.XmlAttribute("ShapeOutsideBoundarySqueeze")>
        Public Property ShapeOutsideBoundarySqueeze As String
        <Xml.Serialization.XmlAttribute("MaxShapeAlign")>
        Public Property MaxShapeAlign As String
        <Xml.Serialization.XmlAttribute("ShapeCorners")>
        Public Property ShapeCorners As String
        <Xml.Serialization.XmlAttribute("DefaultLanguageOverride")>
        Public Property DefaultLanguageOverride As String
        <Xml.Serialization.XmlAttribute("SlashSpacing")>
        Public Property SlashSpacing As String
        <Xml.Serialization.XmlAttribute("SentenceSpacing")>
        Public Property SentenceSpacing As String
        <Xml.Serialization.XmlAttribute("ColonSpacing")>
        Public Property ColonSpacing As String
        <Xml.Serialization.XmlAttribute("FullStopBullet")>
        Public Property FullStopBullet As String
        <Xml.Serialization.XmlAttribute("ShapeMargins")>
        Public Property ShapeMargins As String
        <Xml.Serialization.XmlAttribute("TitleMargins")>
        Public Property TitleMargins As String
        <Xml.Serialization.XmlAttribute("TableMargins")>
        Public Property TableMargins As String
        <Xml.Serialization.XmlAttribute("MinBulletSize")>
        Public Property MinBulletSize As String
        <Xml.Serialization.XmlAttribute("MaxBulletSize")>
        Public Property MaxBulletSize As String
        <Xml.Serialization.XmlAttribute("NoBulletListIndent")>
        Public Property NoBulletListIndent As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL1")>
        Public Property BulletListIndentL1 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL2")>
        Public Property BulletListIndentL2 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL3")>
        Public Property BulletListIndentL3 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL4")>
        Public Property BulletListIndentL4 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL5")>
        Public Property BulletListIndentL5 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL6")>
        Public Property BulletListIndentL6 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL7")>
        Public Property BulletListIndentL7 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL8")>
        Public Property BulletListIndentL8 As String
        <Xml.Serialization.XmlAttribute("BulletListIndentL9")>
        Public Property BulletListIndentL9 As String
        <Xml.Serialization.XmlAttribute("BulletGap")>
        Public Property BulletGap As String
        ''' <summary>
        ''' The numbered-list indent properties are serialized under attribute names
        ''' "NumberIndentL1" to "NumberIndentL9", not their property names, so the XML keeps that
        ''' spelling even though the properties are called NumberListIndent.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("NumberIndentL1")>
        Public Property NumberListIndentL1 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL2")>
        Public Property NumberListIndentL2 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL3")>
        Public Property NumberListIndentL3 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL4")>
        Public Property NumberListIndentL4 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL5")>
        Public Property NumberListIndentL5 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL6")>
        Public Property NumberListIndentL6 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL7")>
        Public Property NumberListIndentL7 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL8")>
        Public Property NumberListIndentL8 As String
        <Xml.Serialization.XmlAttribute("NumberIndentL9")>
        Public Property NumberListIndentL9 As String
        <Xml.Serialization.XmlAttribute("NumberListGap")>
        Public Property NumberListGap As String
        <Xml.Serialization.XmlAttribute("MinImageSize")>
        Public Property MinImageSize As String
        ''' <summary>
        ''' Lookup table of configuration text keyed by name; AssignValue reads from it, and a key
        ''' that is not present simply has no effect.
        ''' </summary>
        Private config As New Generic.Dictionary(Of String, String)
        Private configSettings As New Generic.Dictionary(Of String, String)

        ''' <summary>
        ''' Because the variable is passed ByRef, a matching key overwrites the caller's value with
        ''' the dictionary text, while a missing key leaves the caller's existing value untouched,
        ''' so callers can preload defaults and let only present keys replace them.
        ''' </summary>
        Private Sub AssignValue(ByVal key As String, ByRef variable As Object)
            If config.ContainsKey(key) Then
                variable = config.Item(key)
            End If
        End Sub
    End Class

    Partial Class XmlConfigBulletList
        Inherits XmlBase

        ''' <summary>
        ''' Backing fields start as False, so a bullet-list element that omits one of these
        ''' attributes deserializes with that option turned off.
        ''' </summary>
        Private _ChangeFontColorWhenSettingBullets As Boolean
        Private _ChangeFontBoldWhenSettingBullets As Boolean
        Private _ChangeFontItalicWhenSettingBullets As Boolean
        Private _RemindBulletShortcuts As Boolean
        Private _ChangeBulletLevelsWhenSettingIndents As Boolean

        ''' <summary>
        ''' These attribute names start with a lowercase letter, unlike the proofing attributes;
        ''' XmlSerializer matches names case-sensitively, so the XML must use exactly this casing.
        ''' </summary>
        <Xml.Serialization.XmlAttribute("changeFontColorWhenSettingBullets")>
        Public Property ChangeFontColorWhenSettingBullets As Boolean
            Get
                Return _ChangeFontColorWhenSettingBullets
            End Get
            Set(value As Boolean)
                _ChangeFontColorWhenSettingBullets = value
            End Set
        End Property
        <Xml.Serialization.XmlAttribute("changeFontBoldWhenSettingBullets")>
        Public Property ChangeFontBoldWhenSettingBullets As Boolean
            Get
                Return _ChangeFontBoldWhenSettingBullets
            End Get
            Set(value As Boolean)
                _ChangeFontBoldWhenSettingBullets = value
            End Set
        End Property
        <Xml.Serialization.XmlAttribute("changeFontItalicWhenSettingBullets")>
        Public Property ChangeFontItalicWhenSettingBullets As Boolean
            Get
                Return _ChangeFontItalicWhenSettingBullets
            End Get
            Set(value As Boolean)
                _ChangeFontItalicWhenSettingBullets = value
            End Set
        End Property
        <Xml.Serialization.XmlAttribute("remindBulletShortcuts")>
        Public Property RemindBulletShortcuts As Boolean
            Get
                Return _RemindBulletShortcuts
            End Get
            Set(value As Boolean)
                _RemindBulletShortcuts = value
            End Set
        End Property
        <Xml.Serialization.XmlAttribute("changeBulletLevelsWhenSettingIndents")>
        Public Property ChangeBulletLevelsWhenSettingIndents As Boolean
            Get
                Return _ChangeBulletLevelsWhenSettingIndents
            End Get
            Set(value As Boolean)
                _ChangeBulletLevelsWhenSettingIndents = value
            End Set
        End Property

        ''' <summary>
        ''' Export Bullets to xml.
        ''' </summary>
        Public Sub Export()
            ' Clearing Bullets first makes Export repeatable: calling it twice yields one copy of
            ' the saved bullets, not two. The items are added by reference from PTR.savedBullets
            ' in the same order.
            Bullets.Clear()
            For index = 0 To PTR.savedBullets.Count - 1
                Bullets.Add(PTR.savedBullets.Item(index))
            Next

            ' The per-attribute font flags are copied from My.Settings so the exported XML
            ' reflects the current stored preferences at the moment Export runs.
            ChangeFontNameWhenSettingBullets = My.Settings.changeFontNameWhenSettingBullets
            ChangeFontSizeWhenSettingBullets = My.Settings.changeFontSizeWhenSettingBullets
            ChangeFontColorWhenSettingBullets = My.Settings.changeFontColorWhenSettingBullets
            ChangeFontBoldWhenSettingBullets = My.Settings.changeFontBoldWhenSettingBullets
            ChangeFontItalicWhenSettingBullets = My.Settings.changeFontItalicWhenSettingBullets


            ChangeBulletLevelsWhenSettingIndents = My.Settings.changeBulletLevelsWhenSettingIndents

            ' RemindBulletShortcuts is stored under the msgBoxIndentInterceptShowAgain setting,
            ' and SaveSettings writes it back to that same setting, keeping the pair symmetric.
            RemindBulletShortcuts = My.Settings.msgBoxIndentInterceptShowAgain
        End Sub

        ''' <summary>
        ''' Saving user defined settings in misc to XML file. Put them within Bullets menu
        ''' </summary>
        Public Sub SaveSettings()
            ' The saved bullet list is only replaced when the loaded XML actually contains
            ' bullets; with zero bullets PTR.savedBullets is left as it was. For example,
            ' importing a file whose bullet element has no entries keeps the user's existing
            ' bullets.
            If Bullets.Count > 0 Then
                PTR.savedBullets.Clear()
                For index = 0 To Bullets.Count - 1
                    PTR.savedBullets.Add(Bullets(index))
                Next
                ' Saving comes before ResetRibbon, so the ribbon is rebuilt from the bullet list
                ' that has just been stored.
                PTR.savedBullets.SaveSettings()
                PTR.savedBullets.ResetRibbon()
            End If

            ' When the stored changeFontWhenSettingBullets switch is on, all five per-attribute
            ' font settings are forced to True and the imported ChangeFont values are ignored. For
            ' example, an XML value of changeFontBoldWhenSettingBullets="false" still ends with
            ' the bold setting True.
            If My.Settings.changeFontWhenSettingBullets Then
                My.Settings.changeFontNameWhenSettingBullets = True
                My.Settings.changeFontSizeWhenSettingBullets = True
                My.Settings.changeFontColorWhenSettingBullets = True
                My.Settings.changeFontBoldWhenSettingBullets = True
                My.Settings.changeFontItalicWhenSettingBullets = True
                My.Settings.changeFontWhenSettingBullets = True
            Else
                ' Only when the overall switch is off do the individual flags from the imported
                ' object take effect, each copied one-to-one into its matching setting.
                My.Settings.changeFontNameWhenSettingBullets = Me.ChangeFontNameWhenSettingBullets
                My.Settings.changeFontSizeWhenSettingBullets = Me.ChangeFontSizeWhenSettingBullets
                My.Settings.changeFontColorWhenSettingBullets = Me.ChangeFontColorWhenSettingBullets
                My.Settings.changeFontBoldWhenSettingBullets = Me.ChangeFontBoldWhenSettingBullets
                My.Settings.changeFontItalicWhenSettingBullets = Me.ChangeFontItalicWhenSettingBullets
            End If

            ' These two settings are written on every call, whichever branch ran above, so an
            ' imported file always controls indent-driven level changes and the shortcut reminder.
            My.Settings.changeBulletLevelsWhenSettingIndents = Me.ChangeBulletLevelsWhenSettingIndents
            My.Settings.msgBoxIndentInterceptShowAgain = Me.RemindBulletShortcuts

        End Sub

    End Class

End Class
