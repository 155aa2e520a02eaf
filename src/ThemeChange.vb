' Tracks which Office UI theme is in effect and maps it to the colours and logos that the panels
' and controls draw with. The theme number comes from the per-user Office registry setting. When
' Office is set to follow the system, the Windows app light/dark setting decides instead. The
' number is cached in CurrentTheme at construction. A handler on the system user-preference event
' triggers a re-read; when the stored number differs, the cache is updated and
' OfficeColorThemeChanged is raised so listeners can repaint. Every colour property switches on
' the cached value, so it reflects the registry only as of the last check.
Option Compare Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<ComVisible(False)>
Public Class ThemeChange

    ''' <summary>
    ''' Member values are compared directly with the numbers read from the registry, which is why
    ''' they are not consecutive. Simple and System are never named in a colour case, so they and
    ''' any number without a member always take the Case Else branches.
    ''' </summary>
    <ComVisible(False)>
    Public Enum OfficeThemeColors
        Colorful = 0
        DarkGray = 3
        Black = 4
        White = 5
        System = 6
        Simple = 7
    End Enum

    ''' <summary>
    ''' Raised only from CheckCurrentThemeChanged, after _CurrentTheme has been updated, so handlers
    ''' already read the new colours.
    ''' </summary>
    Public Event OfficeColorThemeChanged As EventHandler

    ''' <summary>
    ''' Its backing field _CurrentTheme is written directly by the constructor and
    ''' CheckCurrentThemeChanged and read by every property below. Setting CurrentTheme from outside
    ''' changes the colours without raising OfficeColorThemeChanged.
    ''' </summary>
    Public Property CurrentTheme As OfficeThemeColors

    Public Sub New()
        ' Colorful is kept when the registry holds no theme value.
        CurrentTheme = OfficeThemeColors.Colorful
        Dim theme As Object = CurrentSavedTheme()
        If theme IsNot Nothing Then
            ' CInt stores the returned number; for example, a saved UI Theme of 3 caches DarkGray,
            ' and a saved 6 with Windows apps in dark mode caches Black.
            _CurrentTheme = CInt(theme)
        End If
        ' UserPreferenceChanged is a static event, so this subscription keeps the instance
        ' reachable for as long as the handler stays attached.
        AddHandler SystemEvents.UserPreferenceChanged, AddressOf UserPreferenceChangedHandler
    End Sub

    ''' <summary>
    ''' Any General-category preference change triggers a registry re-read, and other categories are
    ''' ignored. The re-check runs on the instance held in AddinCore.OfficeThemeColor, so that
    ''' instance's cache and event are updated, whichever ThemeChange received the notification.
    ''' </summary>
    Private Sub UserPreferenceChangedHandler(sender As Object, e As UserPreferenceChangedEventArgs)
        If e.Category = UserPreferenceCategory.General Then
            AddinCore.OfficeThemeColor.CheckCurrentThemeChanged()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the registry holds a value that differs from the cache. A missing
    ''' value leaves the cache alone and returns False. Example: cached Colorful (0) with the
    ''' registry now at 4 sets the cache to Black, raises one event and returns True; a second call
    ''' then returns False.
    ''' </summary>
    Public Function CheckCurrentThemeChanged() As Boolean
        Dim theme As Object = CurrentSavedTheme()

        ' The comparison is late-bound because theme is Object, and AndAlso keeps it from running
        ' on a missing value.
        If theme IsNot Nothing AndAlso _CurrentTheme <> theme Then
            _CurrentTheme = CInt(theme)
            RaiseEvent OfficeColorThemeChanged(Me, EventArgs.Empty)
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns the saved theme as a boxed number, or Nothing when the Office key or value is
    ''' absent. System (6) is never returned: it is resolved here to Colorful or Black, so callers
    ''' only see values that the colour properties handle.
    ''' </summary>
    Public Function CurrentSavedTheme() As Object
        Dim currentSavedThemeId As Object = My.Computer.Registry.GetValue(
            "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Office\" & CommonBL.OfficeVersionRegistry & "\Common",
            "UI Theme",
            Nothing
        )
        ' Late-bound comparison: a missing value (Nothing) compares as 0, not 6, so it falls
        ' through to the final Return and Nothing is returned.
        If currentSavedThemeId = OfficeThemeColors.System Then
            Dim _AppsUseLightTheme As Object = My.Computer.Registry.GetValue(
                "HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Themes\Personalize",
                "AppsUseLightTheme",
                Nothing
            )
            ' A missing Windows value or 1 gives Colorful, and any other value gives Black.
            ' Example: UI Theme 6 with AppsUseLightTheme 0 returns Black (4).
            If _AppsUseLightTheme Is Nothing OrElse _AppsUseLightTheme = 1 Then
                Return OfficeThemeColors.Colorful
            End If
            Return OfficeThemeColors.Black
        End If
        ' Any other number is passed through unchanged, including numbers with no enum member.
        Return currentSavedThemeId
    End Function

    ''' <summary>
    ''' Colorful, White and every other value share #FFFFFF, so only DarkGray and Black differ.
    ''' BackgroundColorMenuNoHover returns this property for those shared themes.
    ''' </summary>
    ReadOnly Property BackgroundColor As Drawing.Color
        Get
            ' The background colour of the panels
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#666666")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#262626")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#FFFFFF")
            End Select
        End Get
    End Property
    ''' <summary>
    ''' As with BackgroundColor, only DarkGray and Black depart from the shared default.
    ''' </summary>
    ReadOnly Property RibbonButtonColorHover As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#F5F5F5")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#D1D1D1")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#3D3D3D")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#F5F5F5")
                Case Else
                    Return ColorTranslator.FromHtml("#F5F5F5")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Delegates to BackgroundColor for Colorful, White and unlisted themes, so editing
    ''' BackgroundColor also changes this one for them. DarkGray has its own fixed value, and the
    ''' fixed value for Black equals BackgroundColor's Black value.
    ''' </summary>
    ReadOnly Property BackgroundColorMenuNoHover As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return BackgroundColor
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#F3F2F1")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#262626")
                Case OfficeThemeColors.White
                    Return BackgroundColor
                Case Else
                    Return BackgroundColor
            End Select
        End Get
    End Property

    ''' <summary>
    ''' BackgroundHighlighter also returns this property's result when the theme is Black.
    ''' </summary>
    ReadOnly Property BackgroundColorTabHover As Drawing.Color
        Get
            ' The background colour of tabs when hovering
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#CDCDCD")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#6E6E6E")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#717171")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#CDCDCD")
                Case Else
                    Return ColorTranslator.FromHtml("#CDCDCD")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike most properties here, White (#F6F6F6) has its own value rather than sharing
    ''' Colorful's; unlisted themes take the Colorful value.
    ''' </summary>
    ReadOnly Property BackgroundColorMenuHover As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#D2D0CE")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#E1DFDD")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#484644")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#F6F6F6")
                Case Else
                    Return ColorTranslator.FromHtml("#D2D0CE")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Two tables are selected by CommonBL.IsOffice365. When it is True the first Select returns on
    ''' every branch, so the second table is reached only otherwise. Example: DarkGray gives #525252
    ''' under Office 365 and #666666 elsewhere.
    ''' </summary>
    ReadOnly Property BackgroundColorSidePanes As Drawing.Color
        Get
            If CommonBL.IsOffice365 Then
                Select Case _CurrentTheme
                    Case OfficeThemeColors.Colorful
                        Return ColorTranslator.FromHtml("#F0F0F0")
                    Case OfficeThemeColors.DarkGray
                        Return ColorTranslator.FromHtml("#525252")
                    Case OfficeThemeColors.Black
                        Return ColorTranslator.FromHtml("#0A0A0A")
                    Case OfficeThemeColors.White
                        Return ColorTranslator.FromHtml("#F0F0F0")
                    Case Else
                        Return ColorTranslator.FromHtml("#F0F0F0")
                End Select
            End If
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#E6E6E6")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#666666")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#262626")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#E6E6E6")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same two-table pattern as BackgroundColorSidePanes. In the second table the Case Else value
    ''' (#FFFFFF) differs from Colorful (#F3F3F3), so Simple and unknown numbers do not match
    ''' Colorful there.
    ''' </summary>
    ReadOnly Property BackgroundColorRibbon As Drawing.Color
        Get
            If CommonBL.IsOffice365 Then
                Select Case _CurrentTheme
                    Case OfficeThemeColors.Colorful
                        Return ColorTranslator.FromHtml("#FFFFFF")
                    Case OfficeThemeColors.DarkGray
                        Return ColorTranslator.FromHtml("#BEBBB8")
                    Case OfficeThemeColors.Black
                        Return ColorTranslator.FromHtml("#292929")
                    Case OfficeThemeColors.White
                        Return ColorTranslator.FromHtml("#FFFFFF")
                    Case Else
                        Return ColorTranslator.FromHtml("#FFFFFF")
                End Select
            End If
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#F3F3F3")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#B1B1B1")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#363636")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#FFFFFF")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only DarkGray and Black differ from the shared #FFFFFF; this property does not depend on
    ''' CommonBL.IsOffice365.
    ''' </summary>
    ReadOnly Property ButtonBackground As Drawing.Color
        Get
            ' The background colour of buttons
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#BDBDBD")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#292929")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#FFFFFF")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Black reuses BackgroundColorTabHover, which gives #717171 for Black. Every other theme,
    ''' DarkGray included, takes CommonBL.ColorPPPBlueLight.
    ''' </summary>
    ReadOnly Property BackgroundHighlighter As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.Black
                    Return BackgroundColorTabHover
                Case Else
                    Return CommonBL.ColorPPPBlueLight
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Every branch returns #BEE6FD, so the hover colour is the same in all themes until a branch
    ''' is edited.
    ''' </summary>
    ReadOnly Property ButtonBackgroundHover As Drawing.Color
        Get
            ' The background colour of buttons
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#BEE6FD")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#BEE6FD")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#BEE6FD")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#BEE6FD")
                Case Else
                    Return ColorTranslator.FromHtml("#BEE6FD")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' As with ButtonBackgroundHover, every branch returns the same value, so the colour does not
    ''' vary with the theme.
    ''' </summary>
    ReadOnly Property ButtonBackgroundClick As Drawing.Color
        Get
            ' The background colour of buttons
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#66A9FF")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#66A9FF")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#66A9FF")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#66A9FF")
                Case Else
                    Return ColorTranslator.FromHtml("#66A9FF")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only DarkGray and Black differ from the shared #E0E0E0.
    ''' </summary>
    ReadOnly Property ButtonBackgroundClickWindows As Drawing.Color
        Get
            ' The background colour of buttons
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#E0E0E0")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#B2B2B2")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#1F1F1F")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#E0E0E0")
                Case Else
                    Return ColorTranslator.FromHtml("#E0E0E0")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' White (#707070) has its own value separate from Colorful's; unlisted themes take the
    ''' Colorful value.
    ''' </summary>
    ReadOnly Property Scrollbar As Drawing.Color
        Get
            ' The colour of scrollbar handles in the side pane
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#6E6E6E")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#999999")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#707070")
                Case Else
                    Return ColorTranslator.FromHtml("#6E6E6E")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike Scrollbar, White and Colorful share a value here, while DarkGray and Black each have
    ''' their own.
    ''' </summary>
    ReadOnly Property ScrollbarHover As Drawing.Color
        Get
            ' The colour of scrollbar handles in the side pane
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#424242")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#E5E5E5")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#D6D6D6")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#424242")
                Case Else
                    Return ColorTranslator.FromHtml("#424242")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only DarkGray and Black differ from the shared #8D8D8D.
    ''' </summary>
    ReadOnly Property ButtonBorder As Drawing.Color
        Get
            ' The border colour of buttons
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#8D8D8D")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#878787")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#737373")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#8D8D8D")
                Case Else
                    Return ColorTranslator.FromHtml("#8D8D8D")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Kept separate from ForegroundColor. For DarkGray it gives #000000, where ForegroundColor's
    ''' default gives #FFFFFF, and the light themes use #323130 rather than #242424.
    ''' </summary>
    ReadOnly Property ForegroundColorRibbon As Drawing.Color
        Get
            ' The foreground colour everywhere (ribbon)
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#323130")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#000000")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#323130")
                Case Else
                    Return ColorTranslator.FromHtml("#323130")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Picks a brand-specific logo from StyleSheet.Branding, using the dark-mode image when the
    ''' theme is Black or DarkGray. Other brands fall back to Logo200, which applies the same
    ''' Black/DarkGray test.
    ''' </summary>
    ReadOnly Property LogoThemed200 As Image
        Get
            ' Any value outside the pair, including Simple and unknown numbers, gives the standard
            ' image.
            Dim LogoWhite As Boolean = {OfficeThemeColors.Black, OfficeThemeColors.DarkGray}.Contains(_CurrentTheme)
            Select Case StyleSheet.Branding
                Case StyleSheet.CustomBrand.Ixdavel
                    Return If(LogoWhite, My.Resources.Logo_Ixdavel_Darkmode, My.Resources.Logo_Ixdavel)
                Case StyleSheet.CustomBrand.Garrolix
                    Return If(LogoWhite, My.Resources.Logo_Dravovel_Darkmode, My.Resources.Logo_Dravovel)
                Case Else
                    Return Logo200
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only Black and DarkGray get the white image; every other value gets the standard one.
    ''' </summary>
    ReadOnly Property Logo200 As Image
        Get
            ' The logo on the side panel login screen
            If Not {OfficeThemeColors.Black, OfficeThemeColors.DarkGray}.Contains(_CurrentTheme) Then
                Return My.Resources.ppt_logo_at200_transp_bg
            End If
            Return My.Resources.ppt_logo_white_at200_transp_bg
        End Get
    End Property

    ''' <summary>
    ''' With errorState False it is ForegroundColor(). With True it is Red, except Orange for Black
    ''' and ForegroundColor() (#FFFFFF) for DarkGray, so in DarkGray the error and normal states
    ''' give the same colour.
    ''' </summary>
    ReadOnly Property Asterisk(errorState As Boolean) As Drawing.Color
        Get
            If errorState Then
                Select Case _CurrentTheme
                    Case OfficeThemeColors.Colorful
                        Return System.Drawing.Color.Red
                    Case OfficeThemeColors.DarkGray
                        Return ForegroundColor
                    Case OfficeThemeColors.Black
                        Return System.Drawing.Color.Orange
                    Case OfficeThemeColors.White
                        Return System.Drawing.Color.Red
                    Case Else
                        Return System.Drawing.Color.Red
                End Select
            Else
                Return ForegroundColor
            End If
        End Get
    End Property

    ''' <summary>
    ''' The listBox flag only matters for DarkGray, which gives #FFFFFF by default and #000000 when
    ''' listBox is True. Every other theme ignores the flag.
    ''' </summary>
    ReadOnly Property ForegroundColor(Optional listBox As Boolean = False) As Drawing.Color
        Get
            ' The foreground colour everywhere (standard)
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#242424")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml(If(Not listBox, "#FFFFFF", "#000000"))
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#242424")
                Case Else
                    Return ColorTranslator.FromHtml("#242424")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DarkGray gets a fixed menu colour; every other theme uses ForegroundColor() with listBox
    ''' left False.
    ''' </summary>
    ReadOnly Property ForegroundColorMenu As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#454443")
                Case Else
                    Return ForegroundColor
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns #000000 for every theme and argument.
    ''' </summary>
    ReadOnly Property ForegroundColorPickerButton(Optional listBox As Boolean = False) As Drawing.Color
        Get
            Return ColorTranslator.FromHtml("#000000")
        End Get
    End Property

    ''' <summary>
    ''' Black and DarkGray take CommonBL.ColorPPPBlueDarkMode; every other value, White included,
    ''' takes CommonBL.ColorPPPBlue.
    ''' </summary>
    ReadOnly Property ForegroundColorHeading As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.Black, OfficeThemeColors.DarkGray
                    Return CommonBL.ColorPPPBlueDarkMode
                Case Else
                    Return CommonBL.ColorPPPBlue
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only DarkGray and Black differ from the shared #D0D0D0.
    ''' </summary>
    ReadOnly Property ForegroundColorDisabled As Drawing.Color
        Get
            ' The foreground colour everywhere (disabled)
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#D0D0D0")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#C8C8C8")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#676767")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#D0D0D0")
                Case Else
                    Return ColorTranslator.FromHtml("#D0D0D0")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' DarkGray and Black each have their own value; Colorful, White and all other values use
    ''' #0000ee.
    ''' </summary>
    ReadOnly Property ForegroundColorHyperlink As Drawing.Color
        Get
            Select Case _CurrentTheme
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#C3E7FC")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#23A1E1")
                Case Else
                    Return ColorTranslator.FromHtml("#0000ee")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Identical to BackgroundColorTextEntryListView except for Black, which gives #363636 here and
    ''' #505050 there.
    ''' </summary>
    ReadOnly Property BackgroundColorTextEntry As Drawing.Color
        Get
            ' The background colour of text entry fields
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#D2D2D2")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#363636")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#FFFFFF")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only Black differs from BackgroundColorTextEntry.
    ''' </summary>
    ReadOnly Property BackgroundColorTextEntryListView As Drawing.Color
        Get
            ' The background colour of text entry fields
            Select Case _CurrentTheme
                Case OfficeThemeColors.Colorful
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case OfficeThemeColors.DarkGray
                    Return ColorTranslator.FromHtml("#D2D2D2")
                Case OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#505050")
                Case OfficeThemeColors.White
                    Return ColorTranslator.FromHtml("#FFFFFF")
                Case Else
                    Return ColorTranslator.FromHtml("#FFFFFF")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Black and DarkGray get #ffffff; every other value gets #4e7ab5.
    ''' </summary>
    ReadOnly Property ImageBorderContrast As Drawing.Color
        Get
            ' For contrasting against a background colour
            Select Case _CurrentTheme
                Case OfficeThemeColors.DarkGray, OfficeThemeColors.Black
                    Return ColorTranslator.FromHtml("#ffffff")
                Case Else
                    Return ColorTranslator.FromHtml("#4e7ab5")
            End Select
        End Get
    End Property


End Class
