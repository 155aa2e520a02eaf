' Drives a horizontally scrollable row of toolbox tab buttons (Guides, Proofing, Library) with a
' path underline whose notch sits under the selected button. Selection comes from the view model's
' SelectedTargetName. The view subscribes to PropertyChanged on Loaded and detaches on Unloaded,
' and each change calls UpdateTabLineTarget. UpdateTabLineTarget sets TargetControl and writes
' three mutually exclusive show flags to settings. Setting TargetControl redraws the underline and
' scrolls the chosen button to the left of the viewport. Failures are written through
' CommonBL.SaveLog instead of being rethrown, and Option Compare Text makes the string comparisons
' below case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace GUI
Public Class ToolboxNavigationView


    Public Sub New()
        InitializeComponent()
        ' Sets the geometry directly rather than through TargetControl, so no scrolling happens
        ' and _TargetControl stays Nothing. Only the Proofing and Guides flags are checked, so
        ' when only the gallery flag is set nothing is drawn until Loaded. No layout pass has run
        ' yet, so sizes read here are 0.
        If My.Settings.ProofingToolsShow Then
            NavigationTabUnderline.Data = TargetControlPointer(ProofingButton)
        ElseIf My.Settings.GuidesShow Then
            NavigationTabUnderline.Data = TargetControlPointer(GuidesButton)
        End If
    End Sub

    ''' <summary>
    ''' Remembers the exact instance subscribed, so it can be unsubscribed even if DataContext
    ''' changes later.
    ''' </summary>
    Private _subscribedViewModel As ToolboxNavigationViewModel

    Private Sub ParentControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Loaded can fire again when the view re-enters the tree. Detaching first prevents a
        ' second subscription to the same view model.
        DetachViewModel()
        Dim viewModel = TryCast(DataContext, ToolboxNavigationViewModel)
        If viewModel IsNot Nothing Then
            AddHandler viewModel.PropertyChanged, AddressOf OnViewModelPropertyChanged
            _subscribedViewModel = viewModel
            ' Syncs the underline with the selection that already exists at load time.
            UpdateTabLineTarget(viewModel.SelectedTargetName)
        End If
    End Sub

    Private Sub ParentControl_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        DetachViewModel()
    End Sub

    Private Sub DetachViewModel()
        If _subscribedViewModel IsNot Nothing Then
            RemoveHandler _subscribedViewModel.PropertyChanged, AddressOf OnViewModelPropertyChanged
            _subscribedViewModel = Nothing
        End If
    End Sub

    Private Sub OnViewModelPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName = "SelectedTargetName" Then
            Dim viewModel = TryCast(sender, ToolboxNavigationViewModel)
            UpdateTabLineTarget(viewModel.SelectedTargetName)
        End If
    End Sub

    Protected Friend Sub UpdateTabLineTarget(targetName As String)
        Try
            ' Matches against the buttons' names without regard to case. A name matching none of
            ' them changes nothing.
            Select Case targetName
                Case GuidesButton.Name
                    ' Each branch sets exactly one of the three show flags to True; the
                    ' constructor reads these flags to draw the initial underline.
                    TargetControl = GuidesButton
                    My.Settings.GuidesShow = True
                    My.Settings.ProofingToolsShow = False
                    My.Settings.galleryToolsPaneShow = False
                Case ProofingButton.Name
                    TargetControl = ProofingButton
                    My.Settings.GuidesShow = False
                    My.Settings.ProofingToolsShow = True
                    My.Settings.galleryToolsPaneShow = False
                Case LibraryButton.Name
                    TargetControl = LibraryButton
                    My.Settings.GuidesShow = False
                    My.Settings.ProofingToolsShow = False
                    My.Settings.galleryToolsPaneShow = True
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "UpdateTabLineTarget " & ex.ToString, False)
        End Try
    End Sub

#Region "Dependency Properties and other"
    ''' <summary>
    ''' A plain backing field, so assigning TargetControl raises no change notification.
    ''' </summary>
    Private _TargetControl As Controls.Button


    Public Property TargetControl As Controls.Button
        Get
            Return _TargetControl
        End Get
        Set(ByVal value As Controls.Button)
            Try
                _TargetControl = value
                ' If value is Nothing, TargetControlPointer falls back to a notch at the left
                ' edge, and the next line's failure is logged below.
                NavigationTabUnderline.Data = TargetControlPointer(value)
                Dim ControlRelativePosition As Point = value.TranslatePoint(New Point(0, 0), NavigationPanel)
                ' Scrolls so the button's left margin edge lines up with the viewport's left edge.
                ' For example, a button at X=250 with a left margin of 10 gives offset 240.
                ButtonsScrollViewer.ScrollToHorizontalOffset(ControlRelativePosition.X - value.Margin.Left)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Connect, "TargetControl " & ex.ToString, False)
            End Try
        End Set
    End Property


    Private Function TargetControlPointer(value As Button) As Media.Geometry
        Dim UnderlineRectangle As Media.Geometry
        Dim lineWidth As Double = 6.5
        Dim arrowMarginLeft As Double = 0
        Try
            Dim ControlRelativePosition As Point = value.TranslatePoint(New Point(0, 0), NavigationPanel)
            ' Example: X=110, left margin 10 and width 80 give -10+110+40-3.25=136.75. The notch
            ' then rises to its apex at 143.25 and drops back at 149.75.
            arrowMarginLeft = -value.Margin.Left + ControlRelativePosition.X + (value.ActualWidth / 2) - 3.25
            ' The final point at the panel width plus 1 carries the line one unit past the panel's
            ' right edge.
            UnderlineRectangle = Media.Geometry.Parse(
                    String.Format(
                        System.Globalization.CultureInfo.InvariantCulture,
                        "M 0,8 L {0},8 L {1},0 L {2},8 L {3},8",
                        arrowMarginLeft,
                        arrowMarginLeft + lineWidth,
                        (arrowMarginLeft + (lineWidth * 2)),
                        NavigationPanel.ActualWidth + 1
                    )
                )
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "TargetControlPointer " & ex.ToString, False)
            ' If the failure came before arrowMarginLeft was computed, it is still 0, so the notch
            ' is drawn at the far left, from 0 to 13.
            UnderlineRectangle = Media.Geometry.Parse(
                    String.Format(
                        System.Globalization.CultureInfo.InvariantCulture,
                        "M 0,8 L {0},8 L {1},0 L {2},8 L {3},8",
                        arrowMarginLeft,
                        arrowMarginLeft + lineWidth,
                        (arrowMarginLeft + (lineWidth * 2)),
                        NavigationPanel.ActualWidth + 1
                    )
                )
        End Try
        Return UnderlineRectangle
    End Function

    ' Line color
    Private _lineColor As Brush = Brushes.DarkGray

    ' Property for LineColor
    Public Property LineColor As Brush
        Get
            Return _lineColor
        End Get
        Set(value As Brush)
            _lineColor = value
        End Set
    End Property


    ' Define the amount to scroll on each button click
    Private Const ScrollStep As Double = 40

    ' Handle Left Arrow Button Click
    Private Sub LeftScroll_Click(sender As Object, e As RoutedEventArgs)
        ' Clamped at 0, so from an offset of 25 the step lands on 0 rather than -15.
        Try
            ' Decrease the horizontal offset
            Dim newOffset As Double = Math.Max(0, ButtonsScrollViewer.HorizontalOffset - ScrollStep)
            ButtonsScrollViewer.ScrollToHorizontalOffset(newOffset)
            ' Makes the clicked arrow button's Visibility binding re-read its source now that the
            ' offset has changed.
            RefreshButtonVisibility(LeftScrollButton)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "LeftScroll_Click " & ex.ToString, False)
        End Try
    End Sub

    ' Handle Right Arrow Button Click
    Private Sub RightScroll_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Increase the horizontal offset
            Dim newOffset As Double = Math.Min(ButtonsScrollViewer.ScrollableWidth, ButtonsScrollViewer.HorizontalOffset + ScrollStep)
            ButtonsScrollViewer.ScrollToHorizontalOffset(newOffset)
            RefreshButtonVisibility(RightScrollButton)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "RightScroll_Click " & ex.ToString, False)
        End Try
    End Sub

    Private Sub RefreshButtonVisibility(btn As Button)
        Dim bindingExpression As System.Windows.Data.BindingExpressionBase
        Try
            ' Returns Nothing when Visibility has no binding, in which case there is nothing to
            ' refresh.
            bindingExpression = System.Windows.Data.BindingOperations.GetBindingExpressionBase(btn, UIElement.VisibilityProperty)
            If bindingExpression IsNot Nothing Then
                bindingExpression.UpdateTarget()
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "RefreshButtonVisibility " & ex.ToString, False)
        End Try
    End Sub
#End Region

End Class
End Namespace
