' Stand-in for OpenXmlPowerTools.SlideSource: a range of slides of a PmlDocument (zero-based Start; Count
' Nothing means to the last slide). KeepMaster keeps the slides' own layouts and masters; without it a slide
' takes the built presentation's layout of the same name where there is one.
Namespace OpenXmlPowerTools
    Public Class SlideSource
        Public ReadOnly Property PmlDocument As PmlDocument
        Public ReadOnly Property Start As Integer
        Public ReadOnly Property Count As Integer?
        Public ReadOnly Property KeepMaster As Boolean

        Public Sub New(source As PmlDocument, keepMaster As Boolean)
            Me.New(source, 0, keepMaster)
        End Sub

        Public Sub New(source As PmlDocument, start As Integer, keepMaster As Boolean)
            PmlDocument = source
            Me.Start = start
            Me.KeepMaster = keepMaster
        End Sub

        Public Sub New(source As PmlDocument, start As Integer, count As Integer, keepMaster As Boolean)
            Me.New(source, start, keepMaster)
            Me.Count = count
        End Sub

        Friend Function Includes(index As Integer) As Boolean
            Return index >= Start AndAlso (Not Count.HasValue OrElse index < Start + Count.Value)
        End Function
    End Class
End Namespace
