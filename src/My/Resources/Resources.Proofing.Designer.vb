Namespace My.Resources
    Partial Friend Module Resources
        '''<summary>
        '''  Looks up a localized string similar to Numbers found.
        '''</summary>
        Friend ReadOnly Property NumbersfoundinTaskpane() As String
            Get
                Return ResourceManager.GetString("NumbersfoundinTaskpane", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
