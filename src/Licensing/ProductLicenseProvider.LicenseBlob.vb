' Checks a byte blob against a key that is loaded once from an encrypted embedded resource and
' cached in CurrentLevel. The first call decrypts the resource with a CBC-mode cipher and reads
' its big-number fields into a LicenseKeyTable, and later calls reuse that table. The blob is then
' split in two and passed to VerifySignature, and any exception gives False.
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing
Partial Friend Class ProductLicenseProvider
    Inherits LicenseProvider
    Partial Friend Class LicenseOptions

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function ValidateLicenseBlob(ByVal c As Byte()) As Boolean
            Try
                Try
                    ' Loading runs only while CurrentLevel is Nothing, and its errors are
                    ' swallowed. CurrentLevel may therefore stay Nothing or be only partly filled
                    ' when blob parsing starts.
                    If CurrentLevel Is Nothing Then
                        Dim reader As New BinaryReader(Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554488)).Assembly.GetManifestResourceStream(ResourceHost.StringTable.GetString(34270)))
                        reader.BaseStream.Position = 0
                        Dim bytes() As Byte = reader.ReadBytes(CInt(reader.BaseStream.Length))
                        Dim key() As Byte = New Byte(31) {}
                        Dim vector() As Byte = New Byte(15) {135, 255, 220, 85, 24, 203, 82, 33, 40, 236, 211, 214, 199, 10, 117, 80}
                        Dim algo As SymmetricAlgorithm = ResourceHost.StringTable.CreateAlgorithm()
                        algo.Mode = CipherMode.CBC
                        Dim decryptor As ICryptoTransform = algo.CreateDecryptor(key, vector)
                        Dim stream As New MemoryStream
                        Dim crypto As New CryptoStream(stream, decryptor, CryptoStreamMode.Write)
                        crypto.Write(bytes, 0, bytes.Length)
                        crypto.FlushFinalBlock()
                        Dim bytesDecrypted() As Byte = stream.ToArray()
                        stream.Close()
                        crypto.Close()
                        reader.Close()
                        CurrentLevel = New LicenseKeyTable(1024)
                        Dim index As Integer = 0
                        ' ReadChunk advances index by reference, so the chunks must be read in
                        ' this order: modulus, exponent, then the optional fields.
                        CurrentLevel._modulus = New BigNumber(ReadChunk(index, bytesDecrypted))
                        CurrentLevel._exponent = New BigNumber(ReadChunk(index, bytesDecrypted))
                        ' The remaining fields are read only while at least two decrypted bytes
                        ' are left. For a 300-byte buffer with index at 299, they are skipped.
                        If (index < (bytesDecrypted.Length - 1)) Then
                            CurrentLevel._p = New BigNumber(ReadChunk(index, bytesDecrypted))
                            CurrentLevel._q = New BigNumber(ReadChunk(index, bytesDecrypted))
                            CurrentLevel._dp = New BigNumber(ReadChunk(index, bytesDecrypted))
                            CurrentLevel._dq = New BigNumber(ReadChunk(index, bytesDecrypted))
                            CurrentLevel._inverseQ = New BigNumber(ReadChunk(index, bytesDecrypted))
                            CurrentLevel._d = New BigNumber(ReadChunk(index, bytesDecrypted))
                        End If
                    End If
                Catch
                End Try
                If c Is Nothing Then
                    Return False
                End If
                Dim blobStream As New MemoryStream(c)
                Dim blobReader As New BinaryReader(blobStream)
                blobStream.Position = 0
                ' The blob starts with a little-endian Int32 length N, followed by N bytes for c2,
                ' and the rest goes to m. For a 140-byte blob that starts with 128, m gets
                ' 140-4-128 = 8 bytes.
                Dim c2 As Byte() = blobReader.ReadBytes(blobReader.ReadInt32())
                Dim m As Byte() = blobReader.ReadBytes(CInt(blobStream.Length - 4 - c2.Length))
                blobReader.Close()

                ' A short blob makes ReadBytes return fewer bytes, while a negative length throws
                ' and ends in False.
                If ProductLicenseProvider.VerifySignature(CurrentLevel, m, c2) Then
                    Return True
                End If
                Return False
            Catch
                Return False
            End Try
        End Function
    End Class


End Class
End Namespace
