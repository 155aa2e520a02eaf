' Provides WPF binding converters for the add-in's task pane, each a small stateless mapping from
' a bound value to a brush, Visibility, alignment, string, image or Boolean. Option Compare Text
' makes every string test here case-insensitive, so converter parameters such as "ff" or "bgr"
' match their upper-case forms. Most ConvertBack methods throw NotSupportedException, so those
' converters must be used in one-way bindings. HasPropertyConverterExtension lets XAML build a
' configured HasPropertyConverter inline.
Option Compare Text
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows
Imports QuaveVan.ProofingLib.Models
Imports System.Windows.Markup
Imports System.Drawing

Namespace ProofingLib.Converters

    Public Class BoolToHAlign
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Only a real Boolean True gives Center; False, Nothing or any other type gives Left.
            Dim iValue As Integer = If(TypeOf value Is Boolean, If(CType(value, Boolean), 1, 0), 0)
            Dim iCurrent As Integer = If(iValue = 0, HorizontalAlignment.Left, HorizontalAlignment.Center)

            Return CType(iCurrent, HorizontalAlignment)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Return Binding.DoNothing
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class AllChildItemsHiddenConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Expects exactly two values: a Boolean for whether the suggestion is visible, then the
        ''' child item collection. Any other shape of input returns Binding.DoNothing, which leaves
        ''' the target unchanged.
        ''' </summary>
        Private Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            If values.Length <> 2 OrElse Not TypeOf values(0) Is Boolean OrElse Not TypeOf values(1) Is IEnumerable Then
                Return Binding.DoNothing
            End If

            Dim collItems = CType(values(1), IEnumerable).Cast(Of Object)()
            ' Enumerable.All is True for an empty collection. So a finding with no children
            ' returns Not isSuggestionVisible: True when the suggestion is hidden, False when it
            ' is shown.
            Dim areAllChildItemsHidden = collItems.All(Function(item) TryCast(item, FindingItem)?.IsVisible = False)
            Dim isSuggestionVisible = CBool(values(0))

            Return areAllChildItemsHidden AndAlso Not isSuggestionVisible
        End Function

        Private Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class FilterToBackgroundColorConverter
        Implements IValueConverter

        ''' <summary>
        ''' Gives a transparent brush for True, for non-Boolean input, and when reading the theme
        ''' color throws. Only False gets the highlighter color.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim bgColor As System.Windows.Media.Color = Colors.Transparent

            'https://social.technet.microsoft.com/wiki/contents/articles/20680.how-to-change-the-background-color-of-the-selected-item-in-the-wpf-listview-control.aspx
            'And https://stackoverflow.com/questions/11265/how-to-convert-a-net-system-drawing-color-into-a-wpf-color
            'to help with the parameter and get the color just the way we want it. 
            If TypeOf value Is Boolean Then
                Try
                    If value = False Then
                        Dim orig As System.Drawing.Color
                        orig = AddinCore.OfficeThemeColor.BackgroundHighlighter
                        ' Alpha is forced to 255, so the highlighter color is always opaque
                        ' whatever the source color's alpha.
                        bgColor = System.Windows.Media.Color.FromArgb(255, orig.R, orig.G, orig.B)
                        If parameter = "BGR" Then
                            ' With the "BGR" parameter, the red and blue channels are swapped: a
                            ' source of R=10, G=20, B=30 becomes R=30, G=20, B=10.
                            bgColor = System.Windows.Media.Color.FromArgb(255, orig.B, orig.G, orig.R)

                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            Return New SolidColorBrush(bgColor)

        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class TwoValuesToVisibilityConverter
        Implements IMultiValueConverter

        ''' <summary>
        ''' Combines two Boolean-like values into Visibility. The parameter names the pattern that
        ''' must hold for Visible: "FF", "FT" or "TF", or their long forms. Any other parameter,
        ''' including none, needs both values True.
        ''' </summary>
        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            If values.Length <> 2 Then
                Return Visibility.Collapsed
            End If

            Dim bool1 As Boolean = False
            Dim bool2 As Boolean = False

            ' TryParse works on the ToString text, so a Boolean, the strings "True" and "False",
            ' or Nothing are accepted. Nothing or text that does not parse counts as False.
            Boolean.TryParse(values(0)?.ToString, bool1)
            Boolean.TryParse(values(1)?.ToString, bool2)

            Dim combination As String = TryCast(parameter, String)

            If combination = "FalseFalse" OrElse combination = "FF" Then
                If bool1 OrElse bool2 Then
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Visible
                End If
            ElseIf combination = "FalseTrue" OrElse combination = "FT" Then
                ' "FT" is Visible only when the first value is False and the second is True; every
                ' other pair collapses.
                If bool1 OrElse Not bool2 Then
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Visible
                End If
            ElseIf combination = "TrueFalse" OrElse combination = "TF" Then
                If Not bool1 OrElse bool2 Then
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Visible
                End If
            Else
                If bool1 AndAlso bool2 Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End If
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class OpenTabToIsSelectedConverter
        Implements IValueConverter

        ''' <summary>
        ''' Compares the current tab id with the id passed as ConverterParameter, which XAML usually
        ''' supplies as a string. A value of 2 with a parameter of "2" gives True. A non-numeric
        ''' parameter throws from CInt.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim nCurrentId As Integer = CInt(value)
            Dim nTabId As Integer = CInt(parameter)

            Return nCurrentId = nTabId
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class
    '# WARNING, the >Visibility.Hidden< option may cause problems on some systems, 
    '# especially with Windows 10 and newer machines. If you are having issues with PPP crashing,
    '# see if you have this [Visibility.hidden option] and 
    '# try changing it to Visibility.Collapsed as the fix was put for Powerpoint 2019 on Win10.
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class BooleanToHiddenVisibility
        Implements IValueConverter

        ''' <summary>
        ''' Treats a Boolean, a nullable Boolean (null counts as False), an Integer of 1 or more, or
        ''' a non-Nothing ICommand as True. Anything else is compared with "", so Nothing or an
        ''' empty string is False.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim v As Boolean = False

            If TypeOf value Is Boolean Then
                v = CBool(value)
            ElseIf TypeOf value Is Nullable(Of Boolean) Then
                v = CType(value, Nullable(Of Boolean)).GetValueOrDefault
            ElseIf TypeOf value Is Integer Then
                v = (value >= 1)
            ElseIf TypeOf value Is System.Windows.Input.ICommand Then
                v = (value IsNot Nothing)
            Else
                v = (value <> "")
            End If

            If v = True Then
                Return Visibility.Visible
            Else
                ' False maps to Hidden, which keeps the element's layout space, unlike the
                ' Collapsed converter below.
                Return Visibility.Hidden

            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            If TypeOf value Is Visibility Then
                ' Visible is the enum value 0, so only Visible converts back to True; Hidden and
                ' Collapsed give False.
                Return (CByte(value) = Visibility.Visible)
            End If
            Return False
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
     Public Class BooleanToCollapsedVisibility
        Implements IValueConverter

        ''' <summary>
        ''' Uses the same truth rules as BooleanToHiddenVisibility without the ICommand case, but
        ''' False collapses the element so it takes no space.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim v As Boolean = False

            If TypeOf value Is Boolean Then
                v = CBool(value)
            ElseIf TypeOf value Is Nullable(Of Boolean) Then
                v = CType(value, Nullable(Of Boolean)).GetValueOrDefault
            ElseIf TypeOf value Is Integer Then
                v = (value >= 1)
            Else
                v = (value <> "")
            End If

            If v = True Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed

            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            If TypeOf value Is Visibility Then
                Return (CByte(value) = Visibility.Visible)
            End If
            Return False
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
        Public Class InvertedBooleanToCollapsedVisibility
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim v As Boolean = False

            If TypeOf value Is Boolean Then
                v = CBool(value)
            ElseIf TypeOf value Is Nullable(Of Boolean) Then
                v = CType(value, Nullable(Of Boolean)).GetValueOrDefault
            ElseIf TypeOf value Is Integer Then
                v = (value >= 1)
            Else
                v = (value <> "")
            End If

            ' Reversed mapping: a true value collapses the element and a false one shows it.
            ' ConvertBack below returns True for Collapsed to match.
            If v = True Then
                Return Visibility.Collapsed
            Else
                Return Visibility.Visible

            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
                                    culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            If TypeOf value Is Visibility Then
                Return (CByte(value) = Visibility.Collapsed)
            End If
            Return False
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
        Public Class BooleanToStringConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object,
                                culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Values that are neither Boolean nor a nullable Boolean stay False and give "0".
            Dim v As Boolean = False

            If TypeOf value Is Boolean Then
                v = CBool(value)
            ElseIf TypeOf value Is Nullable(Of Boolean) Then
                v = CType(value, Nullable(Of Boolean)).GetValueOrDefault
            End If

            If v = False Then

                Return "0"
            Else
                Return "1"

            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object,
                                    culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' Only the exact string "1" converts back to True; "0", other text and non-strings
            ' give False.
            If TypeOf value Is String Then
                Return (CStr(value) = "1")
            End If
            Return False
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class BitmapToImageSourceConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Dim bmp As System.Drawing.Bitmap = TryCast(value, System.Drawing.Bitmap)

            If bmp IsNot Nothing Then
                ' The GDI+ bitmap is re-encoded as PNG into memory because a WPF BitmapImage
                ' cannot take a System.Drawing.Bitmap directly.
                Dim bitmapImage As New System.Windows.Media.Imaging.BitmapImage

                Using stream As New System.IO.MemoryStream
                    bmp.Save(stream, System.Drawing.Imaging.ImageFormat.Png)
                    ' The stream must be rewound after Save, or the decoder would start reading at
                    ' the end and find no data.
                    stream.Position = 0

                    bitmapImage.BeginInit()
                    bitmapImage.StreamSource = stream
                    ' OnLoad makes EndInit decode the whole image at once, which lets the Using
                    ' block dispose the stream without breaking the returned image.
                    bitmapImage.CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                    bitmapImage.EndInit()
                End Using

                Return bitmapImage
            Else
                Return Nothing
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class FixStateToBackgroundConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Beige is kept only when the value is not a string. Every string gets a color from
            ' the Select Case below.
            Dim stateColor As System.Windows.Media.Color = Colors.Beige

            If TypeOf value Is String Then
                Try
                    Select Case value.ToLower
                        ' "fixing..." is matched here, so it gets white. Select Case takes the
                        ' first matching case, and the later "fixing..." entry is never reached.
                        Case "show all", "fix all", "delete all", "fixing..."
                            stateColor = System.Windows.Media.ColorConverter.ConvertFromString("#ffffff")
                        Case "fixed", "undo all", "undo", "deleted", "removed"
                            stateColor = System.Windows.Media.ColorConverter.ConvertFromString("#E5F0FF")
                        Case "fixing", "fixing..."
                            ' Only the plain "fixing" label gets this stronger blue.
                            stateColor = System.Windows.Media.ColorConverter.ConvertFromString("#66A9FF")
                        Case Else
                            ' Unknown labels fall back to plain white.
                            stateColor = Colors.White
                    End Select
                Catch ex As Exception

                End Try
            End If

            Return New SolidColorBrush(stateColor)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class HasPropertyConverter
        Implements IValueConverter

        ''' <summary>
        ''' Set from XAML; the converter cannot work without it.
        ''' </summary>
        Public Property PropertyName As String

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Without a property name, the converter returns UnsetValue, which makes the binding
            ' use its fallback value.
            If String.IsNullOrWhiteSpace(PropertyName) Then
                Return DependencyProperty.UnsetValue
            Else
                ' Returns True when the bound object's runtime type has a public property with
                ' this name. A Nothing value gives False through the null-conditional call.
                Return value?.GetType().GetProperty(PropertyName) IsNot Nothing
            End If
        End Function

        Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException
        End Function
    End Class

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class HasPropertyConverterExtension
        Inherits MarkupExtension

        Public Property PropertyName As String

        ''' <summary>
        ''' Each use in XAML creates a new converter carrying the PropertyName set on the extension,
        ''' so no separate resource declaration is needed.
        ''' </summary>
        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return New HasPropertyConverter With {
                .PropertyName = PropertyName
            }
        End Function
    End Class
End Namespace
