' Adds the update button field to the partial agenda user control.
Imports System.Diagnostics.CodeAnalysis
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports NetOffice.OfficeApi

Namespace Features
Partial Public Class AgendaControl
    Inherits UserControl
    Implements IAgenda

    ''' <summary>
    ''' WithEvents lets methods subscribe to this button's events with Handles clauses instead of
    ''' AddHandler.
    ''' </summary>
    Private WithEvents btnUpdateAgenda As System.Windows.Forms.Button
End Class
End Namespace
