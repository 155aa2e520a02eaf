' Supplies images, item ids, counts and click handling for the add-in's ribbon controls and for
' two dynamic galleries, margin presets and pinned shapes. GetRibbonImage turns a control id into
' a bitmap in two passes: first a resource lookup with transparency and recoloring, then a
' fallback table of fixed, stamp, sticky and painted icons. The gallery callbacks build an item id
' from the control and index through CreateItemID, and GetImage and OnGalleryAction route on that
' id's prefix to the margins logic or the shape gallery. Option Compare Text makes the Select Case
' and = comparisons here case-insensitive, but String.StartsWith stays case-sensitive.
Option Compare Text

Imports stdole
Imports System.Drawing
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports System.Runtime.InteropServices
Imports QuaveVan.BL
Imports System.Runtime.CompilerServices

Partial Public Class AddinCore

    ''' <summary>
    ''' Used by the stamp and sticky cases of GetRibbonImage's fallback pass, which runs outside the
    ''' Try, so a Nothing value there raises an exception to the caller.
    ''' </summary>
    Friend Shared ribbonIcons As BL.RibbonIcon
    ''' <summary>
    ''' Shared backing field, so one flag is seen by every AddinCore instance.
    ''' </summary>
    Private Shared _ActionExecuted As Boolean

    Friend Shared Property ActionExecuted As Boolean
        Get
            Return _ActionExecuted
        End Get
        Set(value As Boolean)
            _ActionExecuted = value
        End Set
    End Property

#Region "Commands"


#Region "Ribbon Icons"

    Public Shared Function GetRibbonImage(controlid As String) As Bitmap
        Try
            ' Strips a trailing "_<digit>" so gallery item ids share their control's icon, e.g.
            ' "Agenda_3" becomes "Agenda".
            controlid = GetSenderId(controlid)
            Dim image As Bitmap
            Select Case controlid
                ' Several ids map to one base bitmap; the id itself is still passed on to
                ' ColorMapper.RecolorImage after this Select.
                Case "Agenda", "Agenda_GroupMeetingsToolAppointmentShow"
                    image = My.Resources.Agenda_GroupMeetingsToolAppointmentShow16
                Case "ColorBoldTextDefault", "ColorBoldTextAccent1", "ColorBoldTextAccent2", "ColorBoldTextAccent3",
                    "ColorBoldTextAccent4", "ColorBoldTextAccent5", "ColorBoldTextAccent6"
                    image = My.Resources.ColorBoldTextAccent1
                Case "ColorBoldText"
                    image = My.Resources.ColorBoldText

                Case "HandDrawnCircleRed32", "HandDrawnCircleOrange32", "HandDrawnCircleYellow32",
                    "HandDrawnCircleGreen32"
                    image = My.Resources.HandDrawnCircleRed32
                Case "HandDrawnCircleRed24", "HandDrawnCircleOrange24", "HandDrawnCircleYellow24",
                    "HandDrawnCircleGreen24"
                    image = My.Resources.HandDrawnCircleRed24
                Case "HandDrawnCircleRed16", "HandDrawnCircleOrange16", "HandDrawnCircleYellow16",
                    "HandDrawnCircleGreen16"
                    image = My.Resources.HandDrawnCircleRed16
                ' Ids without a size suffix use the 32-pixel bitmap.
                Case "HandDrawnCircleRed", "HandDrawnCircleOrange", "HandDrawnCircleYellow",
                    "HandDrawnCircleGreen"
                    image = My.Resources.HandDrawnCircleRed32
                Case "MarginsNone"
                    image = My.Resources.MarginsNone16
                Case "MarginsNarrow"
                    image = My.Resources.MarginsNarrow16
                Case "MarginsNormal"
                    image = My.Resources.MarginsNormal16
                Case "MarginsWide"
                    image = My.Resources.MarginsWide16
                Case "MarginsCustom"
                    image = My.Resources.MarginsCustom16
                Case "MarginsCustomDialog"
                    image = My.Resources.MarginsCustomDialog16
                Case "MarginsReapply"
                    ' Looks up the last-used preset's 16-pixel image by name; if it is missing,
                    ' image stays Nothing and the fallback pass below tries the 32-pixel variant.
                    image = My.Resources.ResourceManager.GetObject(My.Settings.MarginsLastUsed & "16")
                Case "QuaveVanContextMenus"
                    image = My.Resources.ppt_productivity_device_icon64
                ' Resources are found by the exact id first, then by the id with "16" appended,
                ' e.g. "ColorPaneToggle16". GetObject returns Object, so a non-bitmap resource
                ' fails the conversion and lands in the outer Catch, leading to the fallback pass.
                Case Else
                    image = My.Resources.ResourceManager.GetObject(controlid)
                    If image Is Nothing Then
                        image = My.Resources.ResourceManager.GetObject(controlid & "16")
                    End If
                    If Not image Is Nothing Then
                        ' Magenta pixels become transparent so the icon blends with the ribbon
                        ' background.
                        image.MakeTransparent(Color.Magenta)
                    End If
                    Try
                        ' On the black Office theme, near-white (254,254,254) pixels are also
                        ' cleared; a failure to read the theme is swallowed so the icon is still
                        ' returned.
                        Select Case OfficeThemeColor.CurrentTheme
                            Case ThemeChange.OfficeThemeColors.Black
                                If Not image Is Nothing Then
                                    image.MakeTransparent(Color.FromArgb(255, 254, 254, 254))
                                End If
                        End Select
                    Catch ex As Exception
                    End Try
            End Select
            If image IsNot Nothing Then
                Select Case controlid
                    Case "AlignOptionShapeSlide"
                End Select
                image = ColorMapper.RecolorImage(image, controlid)
                Select Case controlid
                    Case "Arrow2", "Arrow4"
                        ' Enlarges the canvas by dividing by the shared ratio; a ratio of 0.8
                        ' would turn a 32-pixel image into a 40-pixel canvas, keeping the rotated
                        ' arrow smaller within it.
                        image = ImageHelper.ExpandCanvas(image, CInt(image.Width / CustomShapes.ArrowRotatedRelativeSize), CInt(image.Height / CustomShapes.ArrowRotatedRelativeSize))
                    Case "Arrow1"
                End Select
                If Not IsNothing(image) Then
                    Return image
                End If
            End If
        Catch ex As Exception
        End Try
        ' Fallback pass, reached when the first pass found no bitmap or threw. controlid is
        ' already stripped unless GetSenderId itself threw.
        Select Case controlid
            Case "LockPalette", "GroupColors"
                ' The icon reflects the palette's lock state at the moment the ribbon asks for it.
                If coreColorTools._palette.IsLocked Then
                    Return My.Resources.IconLocked
                Else
                    Return My.Resources.IconUnlocked
                End If
            Case "ExportPalette"
                Return My.Resources.IconExport
            Case "ImportPalette"
                Return My.Resources.IconImport
            Case "ToggleIconsSize"
                Return My.Resources.Margins
            Case "ColorPaneToggle"
                Return My.Resources.IconPalette
            Case "CustomMarginsDialog"
                Return My.Resources.Margins
            Case "marimekko", "marimekko2", "marimekko3", "Charts2"
                Return My.Resources.marimekko_small
            Case "waterfall", "waterfall2", "waterfall3"
                Return My.Resources.waterfall_small
            Case "SendToAppendix"
                Return My.Resources.SendToAppendix16white

            Case "AddStamp1"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp1, False, -1)
            Case "AddStamp2"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp2, False, -1)
            Case "AddStamp3"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp3, False, -1)
            Case "AddStamp4"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp4, False, -1)
            Case "AddStamp5"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp5, False, -1)
            Case "AddStamp6"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp6, False, -1)
            Case "AddStamp7"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp7, False, -1)
            Case "AddStamp8"
                Return ribbonIcons.GetStampIcon(BL.RibbonIcon.Icon.Stamp8, False, -1)
            Case "AddStickyNote", "AddStickyNote1a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky1, False, -1)
            Case "AddStickyNote2", "AddStickyNote2a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky2, False, -1)
            Case "AddStickyNote3", "AddStickyNote3a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky3, False, -1)
            Case "AddStickyNote4", "AddStickyNote4a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky4, False, -1)
            Case "AddStickyNote5", "AddStickyNote5a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky5, False, -1)
            Case "AddStickyNote6", "AddStickyNote6a"
                Return ribbonIcons.GetStickyIcon(BL.RibbonIcon.Icon.Sticky6, False, -1)

            Case "SetBullets1", "SetBullets2", "SetBullets3", "setBullets4", "setBullets5", "setBullets6",
                "setBullets7", "setBullets8", "setBullets9"
                ' Draws the id's last character, e.g. "SetBullets3" paints '3'. Mixed-case ids
                ' match because Select Case compares as text.
                Return BL.RibbonIcon.PaintCharIcon(controlid.Last, CommonBL.GetScaledSize(100), 10)
            Case "MarginsReapply"
                ' Second attempt for the last-used preset, now at 32 pixels, with a fixed dialog
                ' icon when that also is missing.
                Dim image As Bitmap = My.Resources.ResourceManager.GetObject(My.Settings.MarginsLastUsed & "32")
                If Not image Is Nothing Then
                    Return ColorMapper.RecolorImage(image, controlid)
                Else
                    Return My.Resources.MarginsCustomDialog32
                End If
            Case "ArrowReapply"
                ' The resource is named directly by the saved shape, and recoloring uses that name
                ' instead of "ArrowReapply".
                Dim arrow As Bitmap = My.Resources.ResourceManager.GetObject(My.Settings.LastArrowShapeUsed)
                If Not arrow Is Nothing Then
                    Return ColorMapper.RecolorImage(arrow, My.Settings.LastArrowShapeUsed)
                Else
                    Return My.Resources.Arrow2
                End If
            Case "HarveyBallReapply"
                Dim image As Bitmap = My.Resources.ResourceManager.GetObject(My.Settings.ShapeFormatLastHarveyBall)
                If Not image Is Nothing Then
                    Return image
                Else
                    Return My.Resources.HarveyBall25
                End If
            Case Else
                ' Nothing tells the ribbon the control has no custom image.
                Return Nothing
        End Select
    End Function
    ''' <summary>
    ''' Item ids take the form "&lt;control id&gt;_&lt;index&gt;", for example "Gallery_2". For
    ''' indexes 0 to 9, GetSenderId strips this back to the control id. A margins item is named
    ''' by its preset, for example "MarginsNarrow" for index 2.
    ''' </summary>
    Private Function CreateItemID(control As IRibbonControl, selectedIndex As Integer) As String
        ' Margins items are named by casting the index to MarginTypes, so the index must match
        ' that enum's values.
        If control.Id = "Margins" Then Return Margins.BL.MarginsLogic.IdMarginsPrefix & CType(selectedIndex, Margins.BL.MarginTypes).ToString()
        Return $"{control.Id}_{selectedIndex}"
    End Function

    Public Function GetItemImage(control As IRibbonControl, selectedIndex As Integer) As Bitmap
        ' Ribbon getItemImage callback; the index is passed along as well because gallery images
        ' are read by position.
        Return GetImage(CreateItemID(control, selectedIndex), selectedIndex)
    End Function

    Public Function GetItemID(control As IRibbonControl, selectedIndex As Integer) As String
        Return CreateItemID(control, selectedIndex)
    End Function
    ''' <summary>
    ''' Ribbon getItemCount callback; any control other than the two galleries has no items.
    ''' </summary>
    Public Function GetItemCount(control As IRibbonControl) As Integer
        Select Case control.Id
            Case "Margins"
                Return Margins.BL.MarginsLogic.GetItemCount
            Case "Gallery"
                ' The items come from the library files whether or not the pane has been shown.
                coreGalleryTools.SetupShapeGallery(False, True, Nothing)
                ' Read only after SetupShapeGallery has run, so the count is taken after setup.
                Return GalleryControl.PinCount
            Case Else
                Return 0
        End Select
    End Function
    Public Function GetTopRibbonImage(control As Object) As Bitmap
        ' control is Object, so Id is resolved late bound at run time.
        If control.Id = "Noflyzone" Then
            Return My.Resources.Noflyzone
        Else
            Return Nothing
        End If
    End Function


    Friend Function GetImage(imageName As String, Optional selectedIndex As Integer = 0) As Bitmap
        Select Case imageName
            Case "GroupTable_1"
        End Select
        ' Routing is by id prefix, so any id beginning with "Margins", including one made by
        ' CreateItemID, goes to the margins logic.
        If imageName.StartsWith("Margins") Then
            Return Margins.BL.MarginsLogic.GetItemImage(imageName)
        ElseIf (imageName.StartsWith("Gallery")) Then
            ' The image is decoded from the Base64 text stored on the shape at selectedIndex; the
            ' id's own index is not parsed.
            Return GalleryControl.ConvertBase64ToImage(CommonBL.taskShapes(selectedIndex).Base64Image)
        Else
            Return My.Resources.ResourceManager.GetObject(imageName)
        End If
    End Function


    ''' <summary>
    ''' Ribbon onAction callback for galleries; both branches identify the item by selectedIndex.
    ''' </summary>
    Public Sub OnGalleryAction(control As IRibbonControl, selectedId As String, selectedIndex As Integer)
        If control.Id.StartsWith("Margins") Then
            ' SetMargins receives the item's preset id, such as "MarginsNarrow".
            Margins.BL.MarginsLogic.SetMargins(GetItemID(control, selectedIndex))
        ElseIf control.Id.StartsWith("Gallery") Then
            ' Builds a tag from the index and the favorites file path, then pastes that shape
            ' through the active window's task pane.
            Dim galleryTag As String = GalleryControl.TagGenerate(selectedIndex, CommonBL.favoriteGalleryPathPPTFile, selectedIndex)
            coreGalleryTools.GetActiveWindowTaskPaneControl.FastPaste(galleryTag, True)
        End If
    End Sub

#End Region

#End Region

#Region "Private function and methods"

    ''' <summary>
    ''' Only a single trailing digit after an underscore is removed: "Gallery_3" becomes "Gallery",
    ''' but "Gallery_12" is returned unchanged. Non-empty input must be at least two characters long
    ''' for the Substring call.
    ''' </summary>
    Private Shared Function GetSenderId(ByVal fullsender As String) As String
        Dim Id As String
        If fullsender <> "" Then
            Dim some As Integer = fullsender.Length
            Id = fullsender.Substring(some - 2, 2)
            Select Case Id
                Case "_1", "_2", "_3", "_4", "_5", "_6", "_7", "_8", "_9", "_0"
                    fullsender = fullsender.Substring(0, fullsender.Length - 2)
                Case Else
            End Select
        End If

        ' Empty input is returned as it came in.
        Return fullsender
    End Function

#End Region

End Class
