' Holds the product name, logo and colours that the UI draws with, starting from defaults that
' match the first brand in CustomBrand. Initiate reads Branding, which checks the saved username
' on each read, and calls one setter that overwrites every property. Properties keep their
' defaults until Initiate is called.
Imports System.Drawing

<Runtime.InteropServices.ComVisible(False)> _
Public Class StyleSheet
    <Runtime.InteropServices.ComVisible(False)> _
    Public Enum CustomBrand
        QuaveVan
        Ixdavel
        Garrolix
    End Enum

    ''' <summary>
    ''' Auto-property initialisers run in declaration order, so the label colours below copy
    ''' ColorAccent and ColorGreyText after those are set. Color is a structure, so later changes to
    ''' the accent don't flow into them.
    ''' </summary>
    Protected Friend Property ProductName As String = "QuaveVan"
    Protected Friend Property Logo As Image = My.Resources.ppt_logo_at200_transp_bg
    Protected Friend Property ColorAccentLightest As Drawing.Color = Drawing.Color.FromArgb(249, 252, 255)
    Protected Friend Property ColorAccentLight As Drawing.Color = Drawing.Color.FromArgb(229, 240, 255)
    Protected Friend Property ColorAccentMid As Drawing.Color = Drawing.Color.FromArgb(102, 169, 255)
    Protected Friend Property ColorAccent As Drawing.Color = Drawing.Color.FromArgb(0, 112, 255)
    Protected Friend Property ColorBlack As Drawing.Color = System.Drawing.Color.Black

    Protected Friend Property ColorGreyText As Drawing.Color = Drawing.Color.FromArgb(58, 58, 58)

    Protected Friend Property ExpandedLabelColor As Color = ColorAccent
    Protected Friend Property CollapsedLabelColor As Color = ColorGreyText

    Protected Friend Property ExpandedColorisedLabelColor As Color = ColorGreyText
    Protected Friend Property CollapsedColorisedLabelColor As Color = ColorGreyText

    Protected Friend Sub Initiate()

        ' Case Else covers the first brand and any value not listed.
        Select Case Branding
            Case CustomBrand.Ixdavel
                SetIxdavel()
            Case CustomBrand.Garrolix
                SetGarrolix()
            Case Else
                SetDefault()
        End Select

    End Sub

    ''' <summary>
    ''' Re-evaluated from My.Settings.Username on every read. Ixdavel is tested first, so a name
    ''' matching both domains gets Ixdavel.
    ''' </summary>
    Public Shared ReadOnly Property Branding As CustomBrand
        Get
            If CBool(MatchCustomer("ixdavel.example")) Then
                Return CustomBrand.Ixdavel
            ElseIf CBool(MatchCustomer("garrolix.example")) Then
                Return CustomBrand.Garrolix
            Else
                Return CustomBrand.QuaveVan
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no As clause this returns Object, which Branding turns back into a Boolean with CBool.
    ''' When IsAdminEmail("") is true, the domain may appear anywhere in the username. Otherwise it
    ''' must follow an @ directly, so a subdomain in front of it won't match. Contains is
    ''' case-sensitive.
    ''' </summary>
    Private Shared Function MatchCustomer(str As String)
        If CommonBL.IsAdminEmail("") Then
            Return My.Settings.Username.Contains(str)
        Else
            Return My.Settings.Username.Contains("@" & str)
        End If
    End Function

    Private Sub SetDefault()

        ProductName = "QuaveVan"

        ' Each setter assigns every property, so calling Initiate again fully replaces the earlier
        ' brand.
        Logo = AddinCore.OfficeThemeColor.LogoThemed200

        ColorAccent = Drawing.Color.FromArgb(0, 112, 255)
        ColorAccentMid = Drawing.Color.FromArgb(102, 169, 255)
        ColorAccentLight = Drawing.Color.FromArgb(229, 240, 255)
        ColorAccentLightest = Drawing.Color.FromArgb(249, 252, 255)

        ColorBlack = System.Drawing.Color.Black
        ColorGreyText = Drawing.Color.FromArgb(58, 58, 58)

        ' Label colours are reassigned after the accent because they hold copies, not references.
        ExpandedLabelColor = ColorAccent
        CollapsedLabelColor = ColorGreyText

        ExpandedColorisedLabelColor = ColorGreyText
        CollapsedColorisedLabelColor = ColorGreyText

    End Sub

    ''' <summary>
    ''' Used for the second enum member.
    ''' </summary>
    Private Sub SetIxdavel()

        ProductName = "Ixdavel QuaveVan"

        Logo = AddinCore.OfficeThemeColor.LogoThemed200

        ColorAccent = Drawing.Color.FromArgb(134, 188, 37)
        ColorAccentMid = Drawing.Color.FromArgb(102, 169, 255)
        ColorAccentLight = Drawing.Color.FromArgb(230, 241, 211)
        ColorAccentLightest = Drawing.Color.FromArgb(251, 253, 246)

        ColorBlack = System.Drawing.Color.Black
        ColorGreyText = Drawing.Color.FromArgb(58, 58, 58)

        ' Ixdavel draws all four label states in the accent colour, where the other brands use
        ' grey for three of them.
        ExpandedLabelColor = ColorAccent
        CollapsedLabelColor = ColorAccent

        ExpandedColorisedLabelColor = ColorAccent
        CollapsedColorisedLabelColor = ColorAccent

    End Sub
    ''' <summary>
    ''' Used for the third enum member. It sets the same logo and colours as SetDefault and differs
    ''' only in ProductName.
    ''' </summary>
    Private Sub SetGarrolix()

        ProductName = "Clipper - QuaveVan"

        Logo = AddinCore.OfficeThemeColor.LogoThemed200

        ColorAccent = Drawing.Color.FromArgb(0, 112, 255)
        ColorAccentMid = Drawing.Color.FromArgb(102, 169, 255)
        ColorAccentLight = Drawing.Color.FromArgb(229, 240, 255)
        ColorAccentLightest = Drawing.Color.FromArgb(249, 252, 255)

        ColorBlack = System.Drawing.Color.Black
        ColorGreyText = Drawing.Color.FromArgb(58, 58, 58)

        ExpandedLabelColor = ColorAccent
        CollapsedLabelColor = ColorGreyText

        ExpandedColorisedLabelColor = ColorGreyText
        CollapsedColorisedLabelColor = ColorGreyText
    End Sub

End Class
