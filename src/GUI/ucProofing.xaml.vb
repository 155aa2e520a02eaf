Imports QuaveVan.ProofingLib.ViewModels

Namespace GUI
    ''' <summary>
    ''' The proofing (Inspect) view: findings by rule or by slide, the rules to run and their
    ''' settings, all bound to a vmProofing.
    ''' </summary>
    Partial Public Class ucProofing
        Public Sub New()
            InitializeComponent()
            Dim vm As New vmProofing With {.ShowFindingsBySlide = True}
            vm.LoadRules()
            AddHandler vm.ChangeWindowVisibility, Sub(visible) Visibility = If(visible, Windows.Visibility.Visible, Windows.Visibility.Collapsed)
            AddHandler vm.ScrollToItemRequested, Sub(sender, e)
                                                     For Each item In {e.ItemBottom, e.ItemTop}
                                                         TryCast(ConfigList.ItemContainerGenerator.ContainerFromItem(item), Windows.FrameworkElement)?.BringIntoView()
                                                     Next
                                                 End Sub
            DataContext = vm
        End Sub
    End Class
End Namespace
