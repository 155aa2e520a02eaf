Imports System.Runtime.CompilerServices
Imports NetOffice.OfficeApi

''' <summary>
''' Proofing helpers on TextFrame2 text.
''' </summary>
Public Module TextRange2Extensions
    ''' <summary>
    ''' The outline level (1-9) of the range's paragraph.
    ''' </summary>
    <Extension> Public Function IndentLevel(tr2 As TextRange2) As Integer
        Return tr2.ParagraphFormat.IndentLevel
    End Function
End Module
