' Gives the application a check for whether any of its document windows is currently active.
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports System.Runtime.CompilerServices
Imports System.Drawing
Imports System.Linq

Module WindowExtensions

#Region "Returns Type Boolean"


    <Extension()>
    Public Function IsAnyActiveWindow(app As Application) As Boolean
        'Use because active presentation.activewindow is returning nothing
        Return app.Windows.Cast(Of DocumentWindow).Any(Function(window) CBool(window.Active))
    End Function


#End Region

End Module
