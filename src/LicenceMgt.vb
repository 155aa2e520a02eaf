Option Compare Text

Imports System.Globalization
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

''' <summary>
''' The licence state of the add-in. A licence exists only while the maker's licence service says so:
''' activation (by key or e-mail) and validation post to the service's activate/validate addresses,
''' and only a reply with status "activated" sets licenceType to 2 and licenceFeatures to the bits it
''' grants. A refusal or a failed call leaves the add-in unlicensed (licenceType 0, no features). The
''' settings keep the user, key, end date and granted features so that the next start can ask the
''' service again; they grant nothing by themselves.
''' Members are Shared and the class is imported project-wide (callers use them unqualified);
''' PTRibbon also holds an instance.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class LicenceMgt

    ''' <summary>2 = activated by the licence service; any other value is unlicensed.</summary>
    Friend Shared licenceType As Integer = 0

    ''' <summary>
    ''' Feature bits granted by the licence service: 1 text tools, 2 core tools, 4 trial, 8 standard
    ''' tools, 16 library, 32 power tools, 64 and 128 advanced tools, 512 business licence. The first
    ''' three characters of a ribbon control's tag hold the bits that may use it (isOverlap).
    ''' </summary>
    Friend Shared licenceFeatures As Integer = LicenceMods.None

    ''' <summary>Set when TerminateAccessIfOverdue revoked a licence past its end date.</summary>
    Private Shared licenceOverdue As Boolean = False

    Private Const TrialFeature As Integer = 4
    Private Const StandardFeature As Integer = 8
    Private Const PowerFeature As Integer = 32
    Private Const PlusFeature As Integer = 128
    Private Const BusinessFeature As Integer = 512

    ''' <summary>
    ''' The licence tiers, as the feature bits each one carries (older and newer names of one tier
    ''' share a value). A business licence carries bit 512 with the tool bits it buys (e.g. 762) and
    ''' reads as BusinessSolutions; the trial modes carry bit 4.
    ''' </summary>
    Public Enum LicenceMode
        Free = 0
        Personal = 1
        Basic = 10
        BaseLevel = 26
        Power = 58
        Pro = 58
        Advanced = 250
        Plus = 250
        Specialized = 512
        BusinessSolutions = 512
        FreePro = 62
        FreePlus = 254
        FullTrial = 766
    End Enum

#Region "Mode and features"

    ''' <summary>
    ''' The current mode: the granted features while licensed (any business licence reads as
    ''' BusinessSolutions), otherwise None, or StarterExpired after an overdue licence was revoked.
    ''' </summary>
    Friend Shared Function GetLicenceMode() As LicenceMode
        If licenceType <> 2 Then Return If(licenceOverdue, LicenceState.StarterExpired, LicenceState.None)
        If (licenceFeatures And BusinessFeature) <> 0 AndAlso (licenceFeatures And TrialFeature) = 0 Then Return LicenceMode.BusinessSolutions
        Return licenceFeatures
    End Function

    Friend Shared Function GetLicenceModeDescription() As String
        Select Case GetLicenceMode()
            Case LicenceState.StarterExpired : Return "expired"
            Case LicenceMode.Free : Return "Free"
            Case LicenceMode.Personal : Return "Personal"
            Case LicenceMode.Basic : Return "Basic"
            Case LicenceMode.BaseLevel : Return "Base Level"
            Case LicenceMode.Pro : Return "Pro"
            Case LicenceMode.Plus : Return "Plus"
            Case LicenceMode.BusinessSolutions : Return "Business Solutions"
            Case LicenceMode.FreePro : Return "Free Pro"
            Case LicenceMode.FreePlus : Return "Free Plus"
            Case LicenceMode.FullTrial : Return "Full Trial"
            Case Else : Return "current"
        End Select
    End Function

    ''' <summary>True when the required bits (e.g. a ribbon tag's first three digits) and the features share a bit.</summary>
    Friend Shared Function isOverlap(reqLic As Long, features As Long) As Boolean
        Return (reqLic And features) <> 0
    End Function

    Friend Shared Function IsBasicOrAbove() As Boolean
        Return licenceType = 2 AndAlso isOverlap(StandardFeature Or BusinessFeature, licenceFeatures)
    End Function

    Friend Shared Function IsPowerOrAbove() As Boolean
        Return licenceType = 2 AndAlso isOverlap(PowerFeature Or BusinessFeature, licenceFeatures)
    End Function

    Friend Shared Function IsPlusOrAbove() As Boolean
        Return licenceType = 2 AndAlso isOverlap(PlusFeature Or BusinessFeature, licenceFeatures)
    End Function

    ''' <summary>A trial that includes the power tools (FreePro, FullTrial).</summary>
    Friend Shared Function IsPowerTrial() As Boolean
        Return licenceType = 2 AndAlso isOverlap(TrialFeature, licenceFeatures) AndAlso isOverlap(PowerFeature, licenceFeatures)
    End Function

    ''' <summary>The chart tools go with the modes that CoreChartTools opens its pane for.</summary>
    Friend Shared Function IsChartsEnabled() As Boolean
        Select Case GetLicenceMode()
            Case LicenceMode.Power, LicenceMode.BusinessSolutions : Return True
            Case Else : Return False
        End Select
    End Function

    Friend Shared Function IsUserLicensedForPower() As Boolean
        Return IsPowerOrAbove()
    End Function

    ''' <summary>The shortcut tiers, as in HotKeyWelcome.</summary>
    Friend Shared Function IsUserLicensedForHotkeys() As Boolean
        Select Case GetLicenceMode()
            Case LicenceMode.Pro, LicenceMode.Plus, LicenceMode.BusinessSolutions : Return True
            Case Else : Return False
        End Select
    End Function

#End Region

#Region "Online checks"

    ''' <summary>
    ''' Activates the key with the licence service. Returns 2 only when the service says
    ''' "activated"; otherwise 0 after showing the refusal (when showMsg). Network failures are
    ''' thrown to the caller (LicenceInfo restores the previous state and tells the user).
    ''' </summary>
    Friend Shared Function GetLicenceValidityss(key As String, showMsg As Boolean, pb As ProgressBar) As Integer
        Dim fields As New Dictionary(Of String, String) From {
            {"key", key}, {"email", My.Settings.Username}, {"reason", "User activation via licence key"}}
        If pb IsNot Nothing Then pb.PerformStep()
        Dim reply As JObject = PostToLicenceService(CommonBL.activateURL, fields)
        If pb IsNot Nothing Then pb.PerformStep()
        If ReplyStatus(reply) = "activated" Then
            ApplyActivation(reply, key)
        Else
            RevokeLicence()
            If showMsg Then CommonBL.MyMsgBox(ReplyMessage(reply, "The activation code was not accepted."), MsgBoxStyle.Exclamation, "", False, False)
        End If
        If pb IsNot Nothing Then pb.PerformStep()
        Return licenceType
    End Function

    ''' <summary>
    ''' Asks the licence service again: activation by the e-mail in My.Settings.Username when
    ''' activateByEmail, otherwise validation of the stored key and user. An unknown e-mail opens the
    ''' registration form from the open e-mail dialog. A refusal or a failed call leaves the add-in
    ''' unlicensed. Returns True only when the service says "activated".
    ''' </summary>
    Friend Shared Function CheckForLicenceValidity(showMsg As Boolean, saveSettings As Boolean, key As String, reason As String, activateByEmail As Boolean, invalidateRibbon As Boolean) As Boolean
        If key = "" Then key = My.Settings.Licencekey
        Try
            Dim fields As New Dictionary(Of String, String) From {
                {"key", If(activateByEmail, "", key)}, {"email", My.Settings.Username}, {"reason", reason}}
            Dim reply As JObject = PostToLicenceService(If(activateByEmail, CommonBL.activateURL, CommonBL.validateURL), fields)
            Select Case ReplyStatus(reply)
                Case "activated"
                    ApplyActivation(reply, key)
                Case "unknown"
                    RevokeLicence()
                    If activateByEmail Then
                        For Each frm In System.Windows.Forms.Application.OpenForms.OfType(Of CheckEmail).ToList()
                            frm.showNewUserScreen()
                        Next
                    ElseIf showMsg Then
                        CommonBL.MyMsgBox(ReplyMessage(reply, "These licence details are not known to the licence server."), MsgBoxStyle.Exclamation, "", False, False)
                    End If
                Case Else
                    RevokeLicence()
                    If showMsg Then CommonBL.MyMsgBox(ReplyMessage(reply, "Your license could not be validated."), MsgBoxStyle.Exclamation, "", False, False)
            End Select
        Catch ex As Exception
            RevokeLicence()
            CommonBL.SaveLog("ERROR", LogType.License, "CheckForLicenceValidity (" & reason & "): " & ex.ToString, False)
            If showMsg Then CommonBL.MyMsgBox("Error with online validation of License information. ", MsgBoxStyle.Information, "", False, False)
        End Try
        If saveSettings Then CommonBL.SaveMySettings(False)
        If invalidateRibbon Then PTRibbon.InvalidateWrapper()
        Return licenceType = 2
    End Function

    ''' <summary>
    ''' Sets the licence type at start: kept when already activated in this session, otherwise asked
    ''' of the licence service when a user or key is stored, otherwise none.
    ''' </summary>
    Friend Shared Sub SetLicenceType(showMsg As Boolean, saveSettings As Boolean)
        If licenceType <> 2 Then
            If My.Settings.Username <> "" OrElse My.Settings.Licencekey <> "" Then
                CheckForLicenceValidity(showMsg, saveSettings, "", "Start", False, False)
            Else
                RevokeLicence()
            End If
        End If
        If licenceType = 2 Then TerminateAccessIfOverdue(My.Settings.Username, My.Settings.Enddate, showMsg)
        My.Settings.Licencetype = licenceType
        If saveSettings Then CommonBL.SaveMySettings(False)
    End Sub

    ''' <summary>
    ''' Revokes an active licence whose end date (as the licence service gave it) has passed.
    ''' </summary>
    Friend Shared Sub TerminateAccessIfOverdue(userName As String, endDate As String, Optional showMsg As Boolean = True)
        Dim ends As Date
        If licenceType <> 2 Then Exit Sub
        If Not Date.TryParse(endDate, CultureInfo.InvariantCulture, DateTimeStyles.None, ends) Then Exit Sub
        If ends.Date >= Date.Today Then Exit Sub
        CommonBL.SaveLog("DEBUG", LogType.License, "Licence of " & userName & " ended " & endDate, False)
        RevokeLicence()
        licenceOverdue = True
        CommonBL.SaveMySettings(False)
        If showMsg Then CommonBL.MyMsgBox(String.Format("Your {0} license ended on {1}.{2}{2}Please renew your license to continue.", CommonBL.ProductName, ends.ToShortDateString, vbCrLf), MsgBoxStyle.Exclamation, "", False, False)
        PTRibbon.InvalidateWrapper()
    End Sub

    ''' <summary>
    ''' Sends a new user's registration to the licence service. True when the service accepted it
    ''' ("registered" or "activated"); a refusal or failure is shown to the user.
    ''' </summary>
    Friend Shared Function RegisterUser(email As String, firstName As String, lastName As String, company As String) As Boolean
        Try
            Dim fields As New Dictionary(Of String, String) From {
                {"email", email}, {"first", firstName}, {"last", lastName}, {"company", company}}
            Dim reply As JObject = PostToLicenceService(CommonBL.registerURL, fields)
            Select Case ReplyStatus(reply)
                Case "registered", "activated"
                    Return True
                Case Else
                    CommonBL.MyMsgBox(ReplyMessage(reply, "The registration was not accepted."), MsgBoxStyle.Exclamation, "", False, False)
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.License, "RegisterUser: " & ex.ToString, False)
            CommonBL.MyMsgBox("Error with online registration. " & vbCrLf & vbCrLf & "Ensure you have a network connection and not blocked via your firewall", MsgBoxStyle.Information, "", False, False)
        End Try
        Return False
    End Function

#End Region

#Region "Helpers"

    Private Shared Sub ApplyActivation(reply As JObject, key As String)
        licenceType = 2
        licenceFeatures = CInt(If(reply.Value(Of Integer?)("features"), 0))
        licenceOverdue = False
        My.Settings.Licencetype = licenceType
        My.Settings.prodCode = licenceFeatures
        My.Settings.Enddate = If(reply.Value(Of String)("enddate"), "")
        If key <> "" Then My.Settings.Licencekey = key
        My.Settings.validLicense = True
        My.Settings.lastValidityCheck = Now
    End Sub

    Private Shared Sub RevokeLicence()
        licenceType = 0
        licenceFeatures = LicenceMods.None
        My.Settings.Licencetype = 0
        My.Settings.prodCode = 0
        My.Settings.validLicense = False
    End Sub

    Private Shared Function ReplyStatus(reply As JObject) As String
        Return If(reply.Value(Of String)("status"), "").Trim.ToLowerInvariant
    End Function

    Private Shared Function ReplyMessage(reply As JObject, fallback As String) As String
        Dim msg As String = reply.Value(Of String)("message")
        Return If(String.IsNullOrWhiteSpace(msg), fallback, msg)
    End Function

    ''' <summary>
    ''' Posts the fields (with product and version) as a form to the first address of the list that
    ''' answers (direct, then relay), with the headers RequestHelper sends. The reply is read as JSON
    ''' ({"status", "message", "features", "enddate"}); a reply that is not JSON, or an HTTP error,
    ''' counts as refused. When no address answers, the last network error is thrown.
    ''' </summary>
    Private Shared Function PostToLicenceService(urls As String(), fields As Dictionary(Of String, String)) As JObject
        Dim lastError As Exception = Nothing
        fields("product") = CommonBL.ProductName
        fields("version") = CommonBL.ProductVersion
        For Each url As String In urls
            Try
                Using client As New HttpClient()
                    client.Timeout = TimeSpan.FromSeconds(30)
                    client.DefaultRequestHeaders.Add("X-API-TOKEN", CommonBL.AddinAPIKey)
                    Try
                        client.DefaultRequestHeaders.UserAgent.Add(New Headers.ProductInfoHeaderValue("PowerPoint", CStr(CommonBL.PPTVersion)))
                    Catch ex As Exception
                    End Try
                    client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("application/json"))
                    Using content As New FormUrlEncodedContent(fields)
                        Using response As HttpResponseMessage = client.PostAsync(url, content).Result
                            Dim text As String = response.Content.ReadAsStringAsync().Result
                            Dim reply As JObject
                            Try
                                reply = JObject.Parse(text)
                            Catch ex As Exception
                                reply = New JObject()
                            End Try
                            If Not response.IsSuccessStatusCode OrElse reply("status") Is Nothing Then
                                CommonBL.SaveLog("DEBUG", LogType.License, "Licence service refused: " & CInt(response.StatusCode) & " " & text, False)
                                reply("status") = "refused"
                            End If
                            Return reply
                        End Using
                    End Using
                End Using
            Catch ex As AggregateException
                lastError = ex.GetBaseException()
            Catch ex As HttpRequestException
                lastError = ex.GetBaseException()
            End Try
        Next
        Throw If(lastError, New HttpRequestException("No licence service address"))
    End Function

#End Region

End Class
