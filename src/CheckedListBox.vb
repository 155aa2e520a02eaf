' Extends a checked list box whose first row acts as a select-all toggle over gallery rows,
' checking rows in an Excel-like way and mapping checked rows to gallery records by display name.
' Mouse-down and Space key-down arm processIndexChange. Selection change, key press and
' double-click all route into OverrideDefaultSelectionBehaviour. Mouse-up and key-up then record
' the row's check state, so the next click on the same row flips it. SelectionSize and
' SelectedGalleries read the check states against galleryDictionary, matching rows by DisplayName.
' Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.ComVisible(False)> _
Partial Public Class CheckedListBox
    <ComVisible(False)>
    Public Structure GalleryData
        Public DisplayName As String
        Public DirectoryName As String
        Public Filesize As Single
        Public FilesizeBytes As Double
        Public ModifiedDate As Long
    End Structure

    ''' <summary>
    ''' SelectedGalleries and UpdateSelectAll skip index 0 by position, so the row holding this text
    ''' is expected to be first.
    ''' </summary>
    Public Const SelectAllString As String = "(Select All)"

    Private LastSelectedItemValue As String
    Private CurrentSelectedItemValue As String
    ''' <summary>
    ''' The state that a repeated selection of the same row flips from; MouseUp and KeyUp refresh it
    ''' from the row after each action.
    ''' </summary>
    Private LastSelectedValue As CheckState
    ''' <summary>
    ''' Set by mouse-down or Space and cleared by any other key, so other key navigation moves the
    ''' selection without toggling checks.
    ''' </summary>
    Private processIndexChange As Boolean = False
    Protected Friend Shared galleryHelper As New Gallery

    Protected Friend galleryDictionary As New Dictionary(Of String, GalleryData)
    Protected Friend gallerySize As New Dictionary(Of String, Long)

    ''' <summary>
    ''' Anchor of the previous selection for modifier-key range checking; while it is 0, range mode
    ''' is off.
    ''' </summary>
    Private lastIndex As Integer
    ''' <summary>
    ''' Only the first selection of row 0 inverts its state; after that, row 0 reapplies the state
    ''' it already has.
    ''' </summary>
    Dim firstSelection As Boolean = True

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    Protected Friend ReadOnly Property SelectionSize As String
        Get
            Dim sum As Single
            Dim i As Integer
            ' Every checked row except the select-all text adds the Filesize of each record with
            ' the same DisplayName, so duplicate names count more than once.
            For i = Items.Count - 1 To 0 Step -1
                If Items.Item(i) = SelectAllString Then Continue For
                If Me.GetItemCheckState(i) = CheckState.Checked Then
                    For Each Item As String In galleryDictionary.Keys.ToList()
                        If galleryDictionary(Item).DisplayName = Items.Item(i) Then
                            sum += galleryDictionary(Item).Filesize
                        End If
                    Next
                End If
            Next

            ' Precision drops as the total grows: 0.456 gives "0.46Mb", 3.27 gives "3.3Mb" and
            ' 12.6 gives "13Mb".
            Dim DecimalPlaces As Integer
            If sum < 1 Then
                DecimalPlaces = 2
            ElseIf sum < 10 Then
                DecimalPlaces = 1
            Else
                DecimalPlaces = 0
            End If

            Return Math.Round(sum, DecimalPlaces).ToString() + "Mb"
        End Get
    End Property

    ''' <summary>
    ''' Returns galleryDictionary itself after pruning, so records of unchecked rows stay removed
    ''' for later calls; on any exception it logs the error and returns Nothing.
    ''' </summary>
    Protected Friend Function SelectedGalleries() As Dictionary(Of String, GalleryData)
        Try
            ' With nothing checked, an empty dictionary is returned and galleryDictionary is left
            ' untouched.
            If CheckedItems.Count = 0 Then
                Return New Dictionary(Of String, GalleryData)
            End If

            For i As Integer = Items.Count - 1 To 1 Step -1
                ' Row 0 is skipped, and only Unchecked rows are pruned, so Indeterminate rows are
                ' kept like checked ones.
                If Me.GetItemCheckState(i) = 0 Then '0 = unchecked, 1 = indeterminate, 2 = checked
                    'Remove item
                    For Each Item As String In galleryDictionary.Keys.ToList()
                        ' The keys are iterated from a ToList copy so Remove can run mid-loop;
                        ' Exit For drops only the first record whose DisplayName matches.
                        If galleryDictionary(Item).DisplayName = Items.Item(i) Then
                            galleryDictionary.Remove(Item)
                            Exit For
                        End If
                    Next
                Else
                    SaveLog("DEBUG", LogType.GalleryTools, "SelectedGalleries checked: " & Items.Item(i), False)
                End If
            Next

            ' Records whose names match no list row are never removed.
            Return galleryDictionary
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
            Return Nothing
        End Try
    End Function

    Private Sub CheckedListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Me.SelectedIndexChanged
        OverrideDefaultSelectionBehaviour()
    End Sub

    ''' <summary>
    ''' Turns a selection into a check toggle using range, select-all and single-row rules, then
    ''' stores the row as the new anchor.
    ''' </summary>
    Public Sub OverrideDefaultSelectionBehaviour()
        If Me.SelectedItem Is Nothing Then
            Return
        End If

        Dim selection As String = Me.SelectedItem.ToString()
        Dim index As Integer = Me.SelectedIndex

        'GetItemCheckState -- same behaviour as Excel
        Dim lastNewState As CheckState
        'Detect if a modifier key was used for multi-item selection - Excel-style
        If CBool(Control.ModifierKeys) And lastIndex > 0 Then
            'Set new state to opposite 
            lastNewState = If(Me.GetItemCheckState(index) = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
            ' With any modifier held and an anchor above row 0, every row from the anchor to the
            ' index inclusive gets the inverse of the clicked row's state; for example, anchor 2
            ' and a click on checked row 5 uncheck rows 2 to 5, while equal indexes set nothing.
            If lastIndex < index Then
                For i As Integer = lastIndex To index
                    Me.SetItemCheckState(i, lastNewState)
                Next
            ElseIf lastIndex > index Then
                For i As Integer = lastIndex To index Step -1
                    Me.SetItemCheckState(i, lastNewState)
                Next
            End If

            ' Range edits can complete or break the all-checked set, so row 0 is recomputed.
            UpdateSelectAll()
        Else
            If processIndexChange = True Then
                If index = 0 Then
                    lastNewState = Me.GetItemCheckState(index)
                    If firstSelection Then
                        lastNewState = If(lastNewState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
                        firstSelection = False
                    End If

                    ' When row 0 holds the select-all text, its state is spread to every row.
                    If Me.SelectedItem.ToString() = SelectAllString Then
                        Me.SelectAll(lastNewState)
                    Else
                        Me.SetItemCheckState(0, lastNewState)
                    End If
                Else
                    ' When the row's name matches LastSelectedItemValue, LastSelectedValue is
                    ' flipped; a different row flips its own current state instead.
                    If LastSelectedItemValue = selection Then
                        LastSelectedValue = If(LastSelectedValue = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
                        If Me.SelectedItem.ToString() = SelectAllString Then
                            Me.SelectAll(LastSelectedValue)
                        Else
                            Me.SetItemCheckState(index, LastSelectedValue)
                        End If
                    Else
                        LastSelectedValue = If(Me.GetItemCheckState(index) = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
                        If Me.SelectedItem.ToString() = SelectAllString Then
                            Me.SelectAll(LastSelectedValue)
                        Else
                            Me.SetItemCheckState(index, LastSelectedValue)
                        End If
                    End If
                    ' Keeps row 0 in step after a single-row or select-all change.
                    UpdateSelectAll()
                End If

                LastSelectedItemValue = selection
            Else
                ' Selections without mouse-down or Space only log and change no check state.
                SaveLog("DEBUG", LogType.LogError, "Ignoring index change", False)
            End If
        End If

        ' Updated even when the change was ignored, so the next range starts here.
        lastIndex = index
    End Sub

    Public Sub SelectAll(state As CheckState)
        For i As Integer = 0 To Items.Count - 1
            ' Row 0 is included, so the select-all row takes the same state.
            Me.SetItemCheckState(i, state)
        Next
    End Sub

    Private Sub UpdateSelectAll()
        'Check if all items are selected or not, and update the selectAll checkbox
        Dim okToCheckAll As Boolean = True

        ' Row 0 is checked only when no later row is Unchecked; Indeterminate counts as checked,
        ' and a list holding only row 0 gets checked.
        For j As Integer = 1 To Items.Count - 1
            If Me.GetItemCheckState(j) = CheckState.Unchecked Then
                okToCheckAll = False
                Exit For
            End If
        Next

        If okToCheckAll Then
            Me.SetItemCheckState(0, System.Windows.Forms.CheckState.Checked)

        Else
            Me.SetItemCheckState(0, System.Windows.Forms.CheckState.Unchecked)
        End If
    End Sub

    Private Sub CheckedListBox_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        processIndexChange = True
    End Sub

    Private Sub CheckedListBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Space Then
            processIndexChange = True
        Else
            processIndexChange = False
        End If
    End Sub

    Private Sub CheckedListBox_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        If Me.SelectedItem Is Nothing = False Then
            CurrentSelectedItemValue = Me.SelectedItem.ToString()
            Dim index As Integer = Me.SelectedIndex
            ' Captured after the control has handled the click, so a repeated selection flips from
            ' the row's actual state.
            LastSelectedValue = Me.GetItemCheckState(index)
        End If
    End Sub

    Private Sub CheckedListBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        OverrideDefaultSelectionBehaviour()
    End Sub

    Private Sub CheckedListBox_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If Me.SelectedItem Is Nothing = False Then
            CurrentSelectedItemValue = Me.SelectedItem.ToString()
            Dim index As Integer = Me.SelectedIndex
            ' Mirrors MouseUp for keyboard toggles.
            LastSelectedValue = Me.GetItemCheckState(index)
        End If
    End Sub

    Public Sub ResetActions()
        ' Clears the row name that OverrideDefaultSelectionBehaviour compares against when
        ' choosing between flipping LastSelectedValue and flipping the row's current state.
        LastSelectedItemValue = ""
    End Sub

    Private Sub CheckedListBox_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        OverrideDefaultSelectionBehaviour()
    End Sub
End Class
