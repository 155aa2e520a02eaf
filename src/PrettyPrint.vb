Option Compare Text
''' <summary>
''' Prints dictionaries and other arbitrary data into nice formatted strings.
''' </summary>
Module PrettyPrint

    ''' <summary>
    ''' Loops through the dictionary's elements and makes a comma split list out of it.
    ''' </summary>
    ''' <param name="dict">The dictionary to print</param>
    ''' <returns>A string of the content of the dictionary</returns>
    Function Print(dict As Dictionary(Of String, String)) As String
        Dim js As String = ""
        For Each itm In dict
            ' The separator goes before every entry except the first, so there is no leading or
            ' trailing comma. Example: {a=1, b=2} gives " Current List is: a=1, b=2".
            If js <> String.Empty Then js &= ", "
            js &= $"{itm.Key}={itm.Value}"
        Next
        ' An empty dictionary gives " Current List is: <Empty>".
        If js = String.Empty Then js = "<Empty>"
        Return " Current List is: " & js
    End Function

    ''' <summary>
    ''' Loops through the dictionary's elements and makes a comma split list out of it.
    ''' </summary>
    ''' <param name="dict">The dictionary to print</param>
    ''' <returns>A string of the content of the dictionary</returns>
    Function Print(dict As Dictionary(Of String, CheckedListBox.GalleryData)) As String
        Dim js As String = ""
        For Each itm In dict
            If js <> String.Empty Then js &= ", "
            js &= $"{itm.Key}={itm.Value.DisplayName}"
        Next
        If js = String.Empty Then js = "<Empty>"
        Return " Current List is: " & js
    End Function

    ''' <summary>
    ''' Splits input if it is upper case followed by lower case. Case is preserved.
    ''' </summary>
    ''' <param name="input">String to convert</param>
    ''' <returns>String converted with spaces before upper case characters as of second character.</returns>
    Function SplitOnUpper(input As Object) As String
        Dim output As String = ""
        ' Input must be a string or another enumerable of Char. Other types throw
        ' InvalidCastException, and Nothing throws when the loop starts.
        For Each c As Char In DirectCast(input, IEnumerable)
            ' Every capital after the first character gets a space, including consecutive ones.
            ' "PowerPoint" becomes "Power Point" and "ABTest" becomes "A B Test".
            If Char.IsUpper(c) AndAlso output.Length > 0 Then
                output &= " " & c
            Else
                output &= CStr(c)
            End If
        Next
        Return output
    End Function

    ''' <summary>
    ''' Converts the MsoTriState enumeration into a string
    ''' </summary>
    ''' <param name="input">The tristate value</param>
    ''' <returns>A yes/no kind of string</returns>
    <System.Diagnostics.DebuggerNonUserCode()>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToTriStateString(input As NetOffice.OfficeApi.Enums.MsoTriState) As String
        ' msoTrue and msoCTrue both read "Yes". Any value not listed reads "Unknown".
        Select Case input
            Case NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
                Return "Don't change"
            Case NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                Return "No"
            Case NetOffice.OfficeApi.Enums.MsoTriState.msoTrue, NetOffice.OfficeApi.Enums.MsoTriState.msoCTrue
                Return "Yes"
            Case NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateToggle
                Return "Toggle"
            Case Else
                Return "Unknown"
        End Select
    End Function

End Module
