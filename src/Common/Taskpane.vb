Imports Microsoft.VisualBasic
Imports System.Resources
Imports System.Windows.Forms
Imports QuaveVan.Common.CommonBL
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi

Namespace Common
   Public MustInherit Class Taskpane

        Protected Friend _ribbon As IRibbonUI
        ''' <summary>
        ''' Shared across all panes; zero means the version has not been read yet.
        ''' </summary>
        Protected Friend Shared _version As Decimal
        Protected Friend _addin As Addin
        Protected Friend WithEvents _application As NetOffice.PowerPointApi.Application
        Protected Friend StartTaskPane As _CustomTaskPane
        Private _PanelName As String
        Protected Friend Sub New(name As String, addin As Addin, application As NetOffice.PowerPointApi.Application, 
                      taskPaneFactory As ICTPFactory)

            Me._application = application

            ' Cache the parsed version number (numeric only) of the Office version used
            CacheVersion()
        End Sub


      ''' <summary>
      ''' Returns zero when no window of this class exists; with several, FindWindow picks one.
      ''' </summary>
      Protected Friend Function GetActiveWindowHwnd() As Long
         Dim wordWindowClass As String
         If IsVersion2007 Then
            wordWindowClass = "PP12FrameClass" ' Internal Window Class Name for PowerPoint 2007
         Else
            wordWindowClass = "PPTFrameClass" 'This did not change for PowerPoint 2010's release.
         End If
         ' Get the current window's class name so we can ignore all others and get a handle to the main PowerPoint window (not a container window)
         Try
            Return CommonBL.NativeMethods.FindWindow(wordWindowClass, Nothing)
         Catch ex As TypeLoadException
            ' No user32 (Dll/EntryPointNotFound: the stand-in host on Mono): its one frame window is handle 0.
            Return 0
         End Try
      End Function

      Protected Friend ReadOnly Property IsActiveWindowProtected()
         Get
            If IsVersion2007 Then
               Return False 'No protected view in PowerPoint 2007
            End If
            ' Any failure reading protected-view windows counts as not protected.
            Try
               ' Any open protected-view window counts, not only the active one.
               If _application.ProtectedViewWindows.Count > 0 Then
                  Dim activeView = _application.ActiveProtectedViewWindow
                  Return True
               End If
               Return False
            Catch
               Return False
            End Try
            End Get
      End Property

      Protected Friend ReadOnly Property IsVersion2007()
         Get
            ' Matches 12.x only: 12.0 is True, 14.0 False. Does not fill the cache itself.
            Return _version >= 12 And _version < 13
         End Get
      End Property
      Protected Friend ReadOnly Property IsVersion2013orLater()
         Get
            CacheVersion()
            ' True for 15.0 and 16.0.
            Return _version >= 15
         End Get
      End Property
      Protected Friend Property PanelName()
         Get
            Return _PanelName
         End Get
         Set(value)
            _PanelName = value
         End Set
      End Property
      ''' <summary>
      ''' Reads only while zero, so a zero result is read again on the next call.
      ''' </summary>
      Private Sub CacheVersion()
         If _version = 0 Then
            _version = OfficeVersionNumeric
         End If
      End Sub

      Protected Friend Sub SetRibbon(ribbon As IRibbonUI)
         ' Record the current ribbon element.
         _ribbon = ribbon
      End Sub


      Protected Friend ReadOnly Property ViewShowable As Boolean
            Get
                Return True
            End Get

        End Property
   End Class
End Namespace
