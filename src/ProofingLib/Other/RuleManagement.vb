' Saves and restores which proofing rules are switched on, as a JSON object mapping each rule Id
' to its RunRule flag. ToJson flattens the rule categories into that map. Load writes the map back
' onto the same category tree and ticks a category when all of its rules end up on.
Option Compare Text

Imports Newtonsoft.Json

Namespace ProofingLib.Other
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class RuleManagement
    Private _ruleList As New Dictionary(Of String, Boolean)
    Protected Friend Function ToJson(_rules As ConcurrentObservableCollection(Of ProofingLib.Models.RuleCategory)) As String
        Dim _cmdline As New Dictionary(Of String, Boolean)
        Try
            ' Items with an empty Id are left out. On a duplicate Id, Add throws and the inner
            ' catch keeps the first item's flag.
            For i As Integer = 0 To _rules.Count - 1
                For j = 0 To _rules(i).Items.Count - 1
                    If _rules(i).Items(j).Id <> "" Then
                        _cmdline.ContainsKey(_rules(i).Items(j).Id)
                        Try
                            _cmdline.Add(_rules(i).Items(j).Id, _rules(i).Items(j).RunRule)
                        Catch ex As Exception

                        End Try
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
        Return JsonConvert.SerializeObject(_cmdline)
    End Function

    Protected Friend Function Load(ByRef _ruleCollection As ConcurrentObservableCollection(Of ProofingLib.Models.RuleCategory), configJson As String) As ConcurrentObservableCollection(Of ProofingLib.Models.RuleCategory)
        Try
            ' Malformed JSON throws here. A "null" document leaves jsonConfig as Nothing, so
            ' ContainsKey throws below. Either way the catch returns the collection as far as it
            ' had been updated.
            Dim jsonConfig As Dictionary(Of String, Boolean) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Boolean))(configJson)
            For i As Integer = 0 To _ruleCollection.Count - 1
                Dim _selectAll As Boolean = True
                For j = 0 To _ruleCollection(i).Items.Count - 1
                    If _ruleCollection(i).Items(j).Id <> "" AndAlso jsonConfig.ContainsKey(_ruleCollection(i).Items(j).Id) Then
                        _ruleCollection(i).Items(j).RunRule = jsonConfig(_ruleCollection(i).Items(j).Id)
                        If _ruleCollection(i).Items(j).RunRule = False Then
                            _selectAll = False
                        End If
                    Else
                        ' Rules missing from the saved map, or without an Id, are switched off, so
                        ' any rule absent from the JSON starts disabled.
                        _ruleCollection(i).Items(j).RunRule = False
                        _selectAll = False
                    End If
                Next
                ' Selected is only ever set to True here, never cleared. A category with no items
                ' keeps _selectAll True and is marked selected.
                If _selectAll = True Then
                    _ruleCollection(i).Selected = _selectAll
                End If
            Next
        Catch ex As Exception
        End Try
        Return _ruleCollection
    End Function

    Protected Friend Sub Load(configJson As String)

    End Sub

    Protected Friend Sub Load()

    End Sub

    Protected Friend Sub Remove(idKey As String)

    End Sub

    Protected Friend Sub Clear()

    End Sub

    Protected Friend Sub AddOrUpdate(idKey As String, value As Boolean)

    End Sub

    Protected Friend Sub AddAll()

    End Sub

    Protected Friend Sub SetFavouriteDefaults()

    End Sub

    Private Sub Save()
        Dim json As String = JsonConvert.SerializeObject(_ruleList)
    End Sub
End Class
End Namespace
