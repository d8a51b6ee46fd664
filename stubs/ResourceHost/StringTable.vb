' Stand-in for the product's hidden string table, which is not in these sources. It holds no
' strings: every id answers String.Empty. Its hash and cipher factories are real.
Imports System.Security.Cryptography

Namespace ResourceHost

    Public NotInheritable Class StringTable

        Public Shared Function GetString(ByVal id As Integer) As String
            Return String.Empty
        End Function

        ''' <summary>MD5: the callers read bytes 0 to 15.</summary>
        Public Shared Function ComputeHash(ByVal data As Byte()) As Byte()
            Using md5 As MD5 = MD5.Create()
                Return md5.ComputeHash(data)
            End Using
        End Function

        ''' <summary>AES, for the 32-byte keys and 16-byte IVs the callers pass.</summary>
        Public Shared Function CreateSymmetricAlgorithm() As SymmetricAlgorithm
            Return Aes.Create()
        End Function

        Public Shared Function CreateAlgorithm() As SymmetricAlgorithm
            Return Aes.Create()
        End Function

    End Class

End Namespace
