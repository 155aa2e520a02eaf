' Stand-in for the XAML namespace mapping of the Xceed WPF toolkit (Xceed.Wpf.Toolkit.dll).
<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.xceed.com/wpf/xaml/toolkit", "Xceed.Wpf.Toolkit")>
<Assembly: System.Windows.Markup.XmlnsPrefix("http://schemas.xceed.com/wpf/xaml/toolkit", "xctk")>
