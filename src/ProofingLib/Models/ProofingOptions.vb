Option Compare Text
Imports NetOffice.OfficeApi.Enums

Namespace ProofingLib.Models

    ''' <summary>
    ''' Maps line dash styles to the names shown in the proofing settings. The shape instance also
    ''' offers "No Line" (id 0), which borders use to mean a hidden outline.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class LineDash
        Private Const NoLineName As String = "No Line"

        ' MsoLineDashStyle values with the names PowerPoint shows for them.
        Private Shared ReadOnly DashNames As New List(Of KeyValuePair(Of Integer, String)) From {
            New KeyValuePair(Of Integer, String)(1, "Solid"),
            New KeyValuePair(Of Integer, String)(3, "Round Dot"),
            New KeyValuePair(Of Integer, String)(2, "Square Dot"),
            New KeyValuePair(Of Integer, String)(4, "Dash"),
            New KeyValuePair(Of Integer, String)(5, "Dash Dot"),
            New KeyValuePair(Of Integer, String)(7, "Long Dash"),
            New KeyValuePair(Of Integer, String)(8, "Long Dash Dot"),
            New KeyValuePair(Of Integer, String)(9, "Long Dash Dot Dot")}

        Private ReadOnly _withNoLine As Boolean

        Public Sub New(Optional withNoLine As Boolean = False)
            _withNoLine = withNoLine
        End Sub

        Public ReadOnly Property List As List(Of String)
            Get
                Dim names As New List(Of String)
                If _withNoLine Then names.Add(NoLineName)
                names.AddRange(DashNames.Select(Function(d) d.Value))
                Return names
            End Get
        End Property

        Public Shared Function ToName(dashStyle As Integer) As String
            If dashStyle = 0 Then Return NoLineName
            Dim found = DashNames.FirstOrDefault(Function(d) d.Key = dashStyle)
            Return If(found.Value, "Mixed")
        End Function

        Public Function ToId(name As String) As Integer
            If _withNoLine AndAlso name = NoLineName Then Return 0
            Dim found = DashNames.FirstOrDefault(Function(d) d.Value = name)
            Return If(found.Value Is Nothing, MsoLineDashStyle.msoLineSolid, found.Key)
        End Function
    End Class

    ''' <summary>
    ''' The language names offered for the presentation text language, in the form that
    ''' CommonBL.LanguageAsString gives.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class Language
        Private _list As List(Of String)

        Public ReadOnly Property List As List(Of String)
            Get
                If _list Is Nothing Then
                    _list = [Enum].GetValues(GetType(MsoLanguageID)).Cast(Of MsoLanguageID)().
                        Select(Function(id) CommonBL.LanguageAsString(CType(id, MsoAppLanguageID))).
                        Where(Function(n) n <> "").Distinct().OrderBy(Function(n) n).ToList()
                End If
                Return _list
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The confirmation messages shown in the proofing pane.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ConfirmationViewModel
        Public Property Messages As New System.Collections.ObjectModel.ObservableCollection(Of ConfirmationMessage)
    End Class

End Namespace
