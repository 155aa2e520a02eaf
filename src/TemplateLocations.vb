' A Windows Forms dialog for choosing up to four template folders, each with an enabled flag, a
' folder path and a short name, kept in a shared dictionary keyed by Source. The dictionary is
' loaded on first use from the TemplateLocations setting as JSON, or from built-in defaults when
' that setting is empty, and assigning it saves it straight back. On load the dialog copies each
' entry into its row of controls, and OK writes the rows back and saves. LocationList gives the
' enabled folders in a fixed order. Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text

Imports Newtonsoft.Json

Public Class TemplateLocations

    ''' <summary>
    ''' The keys of the Locations dictionary; LocationList reads them in this declared order.
    ''' </summary>
    <Serializable()>
    <System.Runtime.InteropServices.ComVisible(False)>
    Enum Source
        Office
        OfficePersonal
        QuaveVan
        Custom
    End Enum

    ''' <summary>
    ''' Assigning through the Locations setter also saves, so opening the dialog writes the settings
    ''' back; on a first run with an empty setting this stores the defaults.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Locations = GetTemplateLocations()
    End Sub

    ''' <summary>
    ''' Loaded lazily on first read. Only assignment saves; Add, Remove, Clear and in-place changes
    ''' stay unsaved until SaveTemplateLocations is called.
    ''' </summary>
    Public Shared Property Locations As Dictionary(Of TemplateLocations.Source, TemplateData)
        Get
            If _Locations Is Nothing Then
                _Locations = GetTemplateLocations()
            End If
            Return _Locations
        End Get
        Set(ByVal value As Dictionary(Of TemplateLocations.Source, TemplateData))
            _Locations = value
            SaveTemplateLocations(value)
        End Set
    End Property

    ''' <summary>
    ''' Replaces the entry for an existing source or inserts a new one.
    ''' </summary>
    Protected Friend Shared Sub Add(Source As Source, TemplateData As TemplateData)
        If Locations.ContainsKey(Source) Then
            Locations(Source) = TemplateData
        Else
            Locations.Add(Source, TemplateData)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the source has no entry.
    ''' </summary>
    Protected Friend Shared Sub Remove(Source As Source)
        If Locations.ContainsKey(Source) Then
            Locations.Remove(Source)
        End If
    End Sub

    Protected Friend Shared Sub Clear()
        Locations.Clear()
    End Sub

    ''' <summary>
    ''' Shared initializers run in textual order, so this path is built before the next line reads
    ''' it.
    ''' </summary>
    Shared personalRegPath As String = "HKEY_CURRENT_USER\Software\Microsoft\Office\" & CommonBL.OfficeVersionRegistry & "\PowerPoint\Options"
    ''' <summary>
    ''' Registry.GetValue returns Nothing when the key or value is absent, so the default
    ''' OfficePersonal folder can be Nothing.
    ''' </summary>
    Shared defaultOfficeTemplatesPersonalPotxFilePath As String = My.Computer.Registry.GetValue(personalRegPath, "PersonalTemplates", Nothing)

    ''' <summary>
    ''' Rebuilt on every read from enabled entries only, in the order Office, OfficePersonal,
    ''' QuaveVan, Custom. For example, with the defaults the list holds three folders, because
    ''' Custom is disabled. The same list instance is returned each time, so a reference kept from
    ''' an earlier read is cleared and refilled by the next one.
    ''' </summary>
    Protected Friend Shared Property LocationList As List(Of String)
        Get
            _locationList.Clear()

            If Locations.ContainsKey(Source.Office) AndAlso Locations(Source.Office).Enabled Then
                _locationList.Add(Locations(Source.Office).Folder)
            End If
            If Locations.ContainsKey(Source.OfficePersonal) AndAlso Locations(Source.OfficePersonal).Enabled Then
                _locationList.Add(Locations(Source.OfficePersonal).Folder)
            End If
            If Locations.ContainsKey(Source.QuaveVan) AndAlso Locations(Source.QuaveVan).Enabled Then
                _locationList.Add(Locations(Source.QuaveVan).Folder)
            End If
            If Locations.ContainsKey(Source.Custom) AndAlso Locations(Source.Custom).Enabled Then
                _locationList.Add(Locations(Source.Custom).Folder)
            End If
            Return _locationList
        End Get
        Set(ByVal value As List(Of String))
            _locationList = value
        End Set
    End Property
    Private Shared _locationList As New List(Of String)
    ''' <summary>
    ''' Stays Nothing until the Locations getter or setter first runs.
    ''' </summary>
    Private Shared _Locations As Dictionary(Of TemplateLocations.Source, TemplateData)

    Private Sub TemplateLocations_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadConfiguredLocations()
    End Sub

    ''' <summary>
    ''' Sources with no entry leave their row untouched. Each checkbox ends up equal to Enabled, and
    ''' its CheckedChanged handler then sets the row's text boxes and browse button. Any exception
    ''' is swallowed, so a partial load leaves the remaining rows as they were.
    ''' </summary>
    Private Sub LoadConfiguredLocations()
        Try
            If Locations.ContainsKey(Source.Office) Then
                tbOfficeTemplates.Text = Locations(Source.Office).Folder
                tbOfficeShortname.Text = Locations(Source.Office).ShortName
                cbOfficeTemplates.Checked = True
                If Locations(Source.Office).Enabled = False Then
                    Me.cbOfficeTemplates.Checked = Locations(Source.Office).Enabled
                End If
            End If
            If Locations.ContainsKey(Source.OfficePersonal) Then
                tbOfficePersonalTemplates.Text = Locations(Source.OfficePersonal).Folder
                tbOfficePersonalShortname.Text = Locations(Source.OfficePersonal).ShortName
                cbOfficePersonalTemplates.Checked = True
                If Locations(Source.OfficePersonal).Enabled = False Then
                    Me.cbOfficePersonalTemplates.Checked = Locations(Source.OfficePersonal).Enabled
                End If
            End If
            If Locations.ContainsKey(Source.QuaveVan) Then
                tbValviLorTemplates.Text = Locations(Source.QuaveVan).Folder
                tbValviLorShortname.Text = Locations(Source.QuaveVan).ShortName
                cbValviLorTemplates.Checked = True
                If Locations(Source.QuaveVan).Enabled = False Then
                    Me.cbValviLorTemplates.Checked = Locations(Source.QuaveVan).Enabled
                End If
            End If
            If Locations.ContainsKey(Source.Custom) Then
                tbAdditionalTemplates.Text = Locations(Source.Custom).Folder
                tbAdditionalShortname.Text = Locations(Source.Custom).ShortName
                cbAdditionalTemplates.Checked = True
                If Locations(Source.Custom).Enabled = False Then
                    Me.cbAdditionalTemplates.Checked = Locations(Source.Custom).Enabled
                End If
            End If
        Catch Exception As System.Exception
            'settings not yet initialised
        End Try
    End Sub

    ''' <summary>
    ''' An empty setting, or Nothing, which VB compares equal to "", selects the defaults. If
    ''' loading throws, the empty dictionary created above is returned instead.
    ''' </summary>
    Private Shared Function GetTemplateLocations() As Dictionary(Of TemplateLocations.Source, TemplateData)
        Dim result As New Dictionary(Of TemplateLocations.Source, TemplateData)
        Try
            If My.Settings.TemplateLocations = "" Then
                result = GetDefaultPathLocations()
            Else
                result = GetSavedPathLocations()
            End If
            Return result
        Catch Exception As System.Exception
            'settings not yet initialised
        End Try
        Return result
    End Function

    Protected Friend Shared Sub SaveTemplateLocations(locationsToSave As Dictionary(Of TemplateLocations.Source, TemplateData))
        My.Settings.TemplateLocations = Newtonsoft.Json.JsonConvert.SerializeObject(locationsToSave)
        CommonBL.SaveMySettings(False)
    End Sub

    ''' <summary>
    ''' Reading Locations here loads it first if nothing has been loaded yet.
    ''' </summary>
    Protected Friend Shared Sub SaveTemplateLocations()
        My.Settings.TemplateLocations = JsonConvert.SerializeObject(Locations)
        CommonBL.SaveMySettings(False)
    End Sub

    Private Shared Function GetSavedPathLocations() As Dictionary(Of TemplateLocations.Source, TemplateData)
        Return JsonConvert.DeserializeObject(Of Dictionary(Of TemplateLocations.Source, TemplateData))(My.Settings.TemplateLocations)
    End Function

    ''' <summary>
    ''' Builds a new dictionary on each call, so a reset never shares an instance with earlier
    ''' state. Custom starts disabled with an empty folder.
    ''' </summary>
    Private Shared Function GetDefaultPathLocations() As Dictionary(Of TemplateLocations.Source, TemplateData)
        Dim DefaultLocations As New Dictionary(Of TemplateLocations.Source, TemplateData) From {
            {Source.Office, New TemplateData(True, QuaveVan.CommonBL.defaultOfficeTemplatesPath, "Office")},
            {Source.OfficePersonal, New TemplateData(True, defaultOfficeTemplatesPersonalPotxFilePath, "Office Personal")},
            {Source.QuaveVan, New TemplateData(True, CommonBL.defaultPPPTemplatesGalleryFolderPath, "Corporate")},
            {Source.Custom, New TemplateData(False, "", "Other")}}

        Return DefaultLocations
    End Function

    ''' <summary>
    ''' The indexer adds or replaces each entry, so all four sources exist after a save, even if
    ''' some were removed.
    ''' </summary>
    Private Sub SaveChanges()
        Locations(Source.Office) = New TemplateData(cbOfficeTemplates.Checked, tbOfficeTemplates.Text, tbOfficeShortname.Text)
        Locations(Source.OfficePersonal) = New TemplateData(cbOfficePersonalTemplates.Checked, tbOfficePersonalTemplates.Text, tbOfficePersonalShortname.Text)
        Locations(Source.QuaveVan) = New TemplateData(cbValviLorTemplates.Checked, tbValviLorTemplates.Text, tbValviLorShortname.Text)
        Locations(Source.Custom) = New TemplateData(cbAdditionalTemplates.Checked, tbAdditionalTemplates.Text, tbAdditionalShortname.Text)
        SaveTemplateLocations(Locations)
    End Sub

    ''' <summary>
    ''' Uses a SaveFileDialog as a folder picker: the user enters the target folder and clicks Save,
    ''' and GetDirectoryName drops the placeholder file name. For example, a FileName of
    ''' "D:\Templates\Navigate into required folder and click Save button" gives "D:\Templates".
    ''' Cancelling, or a folder that fails CanIterateFolder, returns initialFolder. An exception
    ''' thrown before folderSet is reassigned is logged and returns "".
    ''' </summary>
    Private Function SetFolder(initialFolder As String) As String
        Dim folderSet As String = ""
        Try
            Dim saveDialog As New SaveFileDialog
            saveDialog.FileName = "Navigate into required folder and click Save button"
            saveDialog.InitialDirectory = initialFolder
            saveDialog.Title = "Navigate into required folder and click Save"
            saveDialog.Filter = "Select Directory|Folder name"
            If saveDialog.ShowDialog() = DialogResult.OK Then
                folderSet = System.IO.Path.GetDirectoryName(saveDialog.FileName)
                If Not CommonBL.CanIterateFolder(folderSet, False, True) Then
                    folderSet = initialFolder
                End If
            Else
                folderSet = initialFolder
            End If
            saveDialog.Dispose()
        Catch Exception As System.Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, Exception.ToString, False)
        End Try
        Return folderSet
    End Function

    ''' <summary>
    ''' The four CheckedChanged handlers follow the same pattern: each enables its row's folder box,
    ''' short-name box and browse button only while the row is checked.
    ''' </summary>
    Private Sub cbOfficeTemplates_CheckedChanged(sender As Object, e As EventArgs) Handles cbOfficeTemplates.CheckedChanged
        tbOfficeTemplates.Enabled = cbOfficeTemplates.Checked
        tbOfficeShortname.Enabled = cbOfficeTemplates.Checked
        Button1.Enabled = cbOfficeTemplates.Checked
    End Sub

    Private Sub cbOfficePersonalTemplates_CheckedChanged(sender As Object, e As EventArgs) Handles cbOfficePersonalTemplates.CheckedChanged
        tbOfficePersonalTemplates.Enabled = cbOfficePersonalTemplates.Checked
        tbOfficePersonalShortname.Enabled = cbOfficePersonalTemplates.Checked
        Button2.Enabled = cbOfficePersonalTemplates.Checked
    End Sub

    Private Sub cbValviLorTemplates_CheckedChanged(sender As Object, e As EventArgs) Handles cbValviLorTemplates.CheckedChanged
        tbValviLorTemplates.Enabled = cbValviLorTemplates.Checked
        tbValviLorShortname.Enabled = cbValviLorTemplates.Checked
        Button3.Enabled = cbValviLorTemplates.Checked
    End Sub

    Private Sub cbAdditionalTemplates_CheckedChanged(sender As Object, e As EventArgs) Handles cbAdditionalTemplates.CheckedChanged
        tbAdditionalTemplates.Enabled = cbAdditionalTemplates.Checked
        tbAdditionalShortname.Enabled = cbAdditionalTemplates.Checked
        Button4.Enabled = cbAdditionalTemplates.Checked
    End Sub

    ''' <summary>
    ''' Browsing starts from the saved folder in Locations rather than the text box, and a cancel
    ''' puts that saved folder back in the box. The source must have an entry, or the lookup throws.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        tbOfficeTemplates.Text = SetFolder(Locations(Source.Office).Folder)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        tbOfficePersonalTemplates.Text = SetFolder(Locations(Source.OfficePersonal).Folder)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        tbValviLorTemplates.Text = SetFolder(Locations(Source.QuaveVan).Folder)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        tbAdditionalTemplates.Text = SetFolder(Locations(Source.Custom).Folder)
        ' The Custom row is checked only when a folder came back. An empty result, such as
        ' cancelling from the default empty folder, unchecks it.
        cbAdditionalTemplates.Checked = tbAdditionalTemplates.Text <> ""
    End Sub

    ''' <summary>
    ''' Only OK copies the controls into Locations. Cancel and browsing change the text boxes alone.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveChanges()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cbReset_Click(sender As Object, e As EventArgs) Handles cbReset.Click
        ' Only Yes resets; No and Cancel leave everything as it is. The dialog stays open and is
        ' refilled with the defaults.
        If CommonBL.MyMsgBox("Reset all folder locations back to default values?", vbYesNoCancel + vbQuestion, "", False, False) = vbYes Then
            ResetLocations()
            LoadConfiguredLocations()
        End If
    End Sub

    ''' <summary>
    ''' The setter already saves the defaults, and the explicit call then writes the same data
    ''' again.
    ''' </summary>
    Protected Friend Shared Sub ResetLocations()
        Locations = GetDefaultPathLocations()
        SaveTemplateLocations()
    End Sub

End Class
