' Stand-in for StringPool.ResourceStrings (the hidden-string pool of the original build):
' nothing is decoded, every string is empty.
Namespace StringPool
    Public Module ResourceStrings
        Public Function GetString(id As Integer) As String
            Return ""
        End Function
    End Module
End Namespace
