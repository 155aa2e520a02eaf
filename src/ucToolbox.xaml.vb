Namespace GUI
    ''' <summary>
    ''' The slide elements toolbox: a tile for each element, which inserts it, and the guides
    ''' switch.
    ''' </summary>
    Public Class GuidesView
        Public Sub New()
            InitializeComponent()
            Dim vm As New Guides.GuidesViewModel
            vm.ReloadThumbnails()
            vm.GetGuides()
            DataContext = vm
        End Sub
    End Class
End Namespace
