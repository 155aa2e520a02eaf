' Margin setting kinds numbered 0 to 5, with Normal as the zero default.
Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums


Namespace Margins.BL
<ComVisible(False)> _
Public Enum MarginTypes
    Normal = 0
    None = 1
    Narrow = 2
    Wide = 3
    Custom = 4
    Mixed = 5
End Enum
End Namespace
