''' <summary>
''' Declares an empty class, hidden from COM, with no members or behavior.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Proofing

End Class
