Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports Newtonsoft.Json

''' <summary>
''' The model behind ToastWindow. Message and title keys are looked up in the Strings resources; a
''' key with no entry is shown as it is. Args fill the {0}, {1}... places (a shortcut shows as its
''' key combination). A key the user marked "Don't show again" is kept in
''' My.Settings.NotificationsDoNotShow (a JSON list) and makes the toast unshowable.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ToastViewModel
    Inherits CloseableViewModel

    ''' <summary>
    ''' Created only when the toast is showable and autoCloseSeconds is positive; otherwise it stays
    ''' Nothing and the Tick handler never runs.
    ''' </summary>
    Private WithEvents CloseTimer As DispatcherTimer

    Public Sub New(messageType As ToastMessageType, messageKey As String, titleKey As String, autoCloseSeconds As Integer,
                   position As ToastNotification.ToastPosition, backgroundColor As String, borderColor As String,
                   foregroundColor As String, defaultButtonColor As String, cornerRadius As Integer, stack As Boolean,
                   images As Bitmap(), args As Object())
        MyBase.New()
        Me.MessageType = messageType
        Me.MessageKeyUsed = messageKey
        Me.Position = position
        Me.BackgroundColor = backgroundColor
        Me.BorderColor = borderColor
        Me.ForegroundColor = foregroundColor
        Me.DefaultButtonColor = defaultButtonColor
        Me.CornerRadius = cornerRadius
        Me.Stack = stack

        ' A missing args array becomes empty, so FormatText returns the looked-up text untouched;
        ' each Hotkeys.Shortcut argument is swapped for its KeyComboDescription before formatting.
        Dim values As Object() = If(args, New Object() {}).Select(Function(a) If(TypeOf a Is Hotkeys.Shortcut, CType(a, Hotkeys.Shortcut).KeyComboDescription, a)).ToArray()
        Me.Message = FormatText(Lookup(messageKey), values)
        ' An empty title key falls back to CommonBL.ProductName; otherwise the title is formatted
        ' with the same values as the message.
        Me.Title = If(String.IsNullOrEmpty(titleKey), CommonBL.ProductName, FormatText(Lookup(titleKey), values))
        ' Nothing entries are skipped, so Images may hold fewer items than were passed.
        Me.Images = If(images, New Bitmap() {}).Where(Function(b) b IsNot Nothing).Select(Function(b) ToImageSource(b)).ToList()

        ' Lookup returns the key itself when no resource is found, so Message is empty only when
        ' the resource text or the key is empty.
        IsShowable = Not String.IsNullOrEmpty(Message) AndAlso Not DoNotShowKeys().Contains(messageKey)

        CloseCommand = New RelayCommand(Sub(o) RaiseRequestClose())
        DontShowCommand = New RelayCommand(Sub(o) DontShowAgain())

        ' With zero or negative seconds the toast stays until closed through a command.
        If IsShowable AndAlso autoCloseSeconds > 0 Then
            CloseTimer = New DispatcherTimer With {.Interval = TimeSpan.FromSeconds(autoCloseSeconds)}
            CloseTimer.Start()
        End If
    End Sub

    Public ReadOnly Property MessageType As ToastMessageType
    Public ReadOnly Property MessageKeyUsed As String
    Public ReadOnly Property IsShowable As Boolean
    Public ReadOnly Property Title As String
    Public ReadOnly Property Message As String
    Public ReadOnly Property Images As List(Of ImageSource)
    Public ReadOnly Property Position As ToastNotification.ToastPosition
    Public ReadOnly Property Stack As Boolean
    Public ReadOnly Property BackgroundColor As String
    Public ReadOnly Property BorderColor As String
    Public ReadOnly Property ForegroundColor As String
    Public ReadOnly Property DefaultButtonColor As String
    Public ReadOnly Property CornerRadius As Integer
    Public ReadOnly Property CloseCommand As ICommand
    Public ReadOnly Property DontShowCommand As ICommand

    Private Sub CloseTimer_Tick(sender As Object, e As EventArgs) Handles CloseTimer.Tick
        ' Stopping first makes the close fire once, not on every interval.
        CloseTimer.Stop()
        RaiseRequestClose()
    End Sub

    ''' <summary>
    ''' Adds this message's key to the hidden list and closes the toast.
    ''' </summary>
    Private Sub DontShowAgain()
        ' Read, add and write back the whole JSON list; the Contains check keeps a key from being
        ' stored twice.
        Dim keys = DoNotShowKeys()
        If Not keys.Contains(MessageKeyUsed) Then keys.Add(MessageKeyUsed)
        My.Settings.NotificationsDoNotShow = JsonConvert.SerializeObject(keys)
        ' The new list goes into My.Settings and is then persisted through
        ' CommonBL.SaveMySettings.
        CommonBL.SaveMySettings(False)
        RaiseRequestClose()
    End Sub

    Private Shared Function DoNotShowKeys() As List(Of String)
        Try
            ' Both a null deserialisation result and a parse failure give an empty list, so a
            ' broken setting hides no toast.
            Return If(JsonConvert.DeserializeObject(Of List(Of String))(My.Settings.NotificationsDoNotShow), New List(Of String))
        Catch ex As Exception
            Return New List(Of String)
        End Try
    End Function

    Private Shared Function Lookup(key As String) As String
        If String.IsNullOrEmpty(key) Then Return ""
        Try
            ' Any exception from the resource lookup is swallowed, and the key is returned as the
            ' text.
            Dim text As String = My.Strings.ResourceManager.GetString(key, My.Strings.Culture)
            If Not String.IsNullOrEmpty(text) Then Return text
        Catch ex As Exception
        End Try
        Return key
    End Function

    Private Shared Function FormatText(text As String, values As Object()) As String
        ' With no values, braces in the text are left as they are and never parsed.
        If values.Length = 0 Then Return text
        Try
            ' "Saved {0} of {1}" with values {3, 5} gives "Saved 3 of 5"; with only {3}, {1} is
            ' out of range, so a FormatException is raised and the raw text is returned.
            Return String.Format(text, values)
        Catch ex As FormatException
            Return text
        End Try
    End Function

    Private Shared Function ToImageSource(bmp As Bitmap) As ImageSource
        Using ms As New IO.MemoryStream()
            bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            ms.Position = 0
            Dim img As New System.Windows.Media.Imaging.BitmapImage()
            img.BeginInit()
            ' OnLoad reads the whole stream during EndInit, so the image stays usable after the
            ' Using block disposes the stream.
            img.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
            img.StreamSource = ms
            img.EndInit()
            ' Freezing makes the image read-only and usable from threads other than the one that
            ' created it.
            img.Freeze()
            Return img
        End Using
    End Function

End Class
