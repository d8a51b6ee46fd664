' Stand-in for the NorthernApex security helpers (not served by any registry): the keyed hash
' the dashboard stores its Settings password with.
Imports System.Security.Cryptography
Imports System.Text

Namespace NorthernApex.Utility

    Public NotInheritable Class Security

        ''' <summary>HMAC-SHA256 of the UTF-8 text under the UTF-8 key, as Base64.</summary>
        Public Shared Function EncryptStringHMACSHA256AsBase64(ByVal text As String, ByVal key As String) As String
            Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(key))
                Return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(text)))
            End Using
        End Function

    End Class

End Namespace
