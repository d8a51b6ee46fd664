Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Text

Namespace Licensing
    Partial Friend Class ProductLicenseProvider
        Inherits LicenseProvider

        Friend Shared Function BuildActivationCode(useProcessor As Boolean, useEthernet As Boolean, useBaseBoard As Boolean, useNic As Boolean, useUuid As Boolean, useDrive As Boolean, applyOwner As Boolean) As String
            ' CacheLock must be assigned before the first call, because SyncLock on Nothing
            ' throws. The lock also guards reads of the shared LicenseOwner.
            SyncLock CacheLock
                ' The owner value is used only when it has at least 29 characters. Shorter or
                ' missing values leave the flags as passed.
                If applyOwner AndAlso LicenseOwner IsNot Nothing AndAlso LicenseOwner.Length >= 29 Then
                    ApplyOwnerCode(LicenseOwner, useProcessor, useEthernet, useBaseBoard, useNic, useUuid, useDrive)
                End If
                ' The result has six segments in a fixed order: UUID, processor, Ethernet, board,
                ' NIC and drive. Each segment is two formatted hash bytes, with separators between
                ' segments, so five in all.
                Dim code As String = ""
                If useUuid Then
                    Dim uuidHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetSystemUuid()))
                    code = uuidHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & uuidHash(11).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                Else
                    ' With no UUID, the code starts from a fixed string, so the later fill
                    ' segments still come out the same on every call.
                    code = ResourceHost.StringTable.GetString(29474)
                End If
                If useProcessor Then
                    Dim processorHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetProcessorId()))
                    code &= processorHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & processorHash(11).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                Else
                    ' Fill segments hash the code built so far, so each one depends on every
                    ' earlier segment. Reordering the blocks or changing a byte index alters all
                    ' later output.
                    Dim processorFill As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(code))
                    code &= processorFill(6).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & processorFill(7).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                End If
                If useEthernet Then
                    ' Indexes 3 and 11 need a hash of at least 12 bytes, and the fills use up to
                    ' index 15, so at least 16.
                    Dim ethernetHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetEthernetAddress()))
                    code &= ethernetHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & ethernetHash(11).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                Else
                    Dim ethernetFill As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(code))
                    code &= ethernetFill(15).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & ethernetFill(7).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                End If
                If useBaseBoard Then
                    Dim baseBoardHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetBaseBoardId()))
                    code &= baseBoardHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & baseBoardHash(11).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                Else
                    Dim baseBoardFill As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(code))
                    code &= baseBoardFill(2).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & baseBoardFill(14).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                End If
                If useNic Then
                    Dim nicHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetNicAddress()))
                    code &= nicHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & nicHash(11).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                Else
                    Dim nicFill As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(code))
                    code &= nicFill(1).ToString(ResourceHost.StringTable.GetString(29466))
                    code = code & nicFill(9).ToString(ResourceHost.StringTable.GetString(29466)) & ResourceHost.StringTable.GetString(27800)
                End If
                ' The last segment gets no trailing separator.
                If useDrive Then
                    Dim driveHash As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(GetDeviceId()))
                    code &= driveHash(3).ToString(ResourceHost.StringTable.GetString(29466))
                    code &= driveHash(11).ToString(ResourceHost.StringTable.GetString(29466))
                Else
                    Dim driveFill As Byte() = ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(code))
                    code &= driveFill(6).ToString(ResourceHost.StringTable.GetString(29466))
                    code &= driveFill(8).ToString(ResourceHost.StringTable.GetString(29466))
                End If
                Return code
            End SyncLock
        End Function

        Friend Shared Function EncryptToBase64(text As String) As String
            ' Placeholder key material; supply the product's own key and IV bytes.
            Dim key As Byte() = New Byte(31) {}
            Dim iv As Byte() = New Byte(15) {}
            Dim algorithm As SymmetricAlgorithm = ResourceHost.StringTable.CreateSymmetricAlgorithm()
            algorithm.Mode = CipherMode.CBC
            ' The key and IV are fixed, so equal input always encrypts to equal output. This keeps
            ' generated keys repeatable.
            Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(key, iv)
            Dim memory As New MemoryStream()
            Dim crypto As New CryptoStream(memory, encryptor, CryptoStreamMode.Write)
            Dim data As Byte() = Encoding.Unicode.GetBytes(text)
            crypto.Write(data, 0, data.Length)
            ' FlushFinalBlock must run before ToArray, or the last padded block is missing.
            crypto.FlushFinalBlock()
            Dim result As Byte() = memory.ToArray()
            memory.Close()
            crypto.Close()
            Return Convert.ToBase64String(result)
        End Function

        Friend Shared Function GenerateLicenseKey(useMachineId As Boolean) As String
            If useMachineId Then
                ' The return value is not used.
                GetMachineId()
            End If
            Dim key As String = ResourceHost.StringTable.GetString(29504)
            ' ExtraPrefix must not be Nothing when useMachineId is True, or Length throws.
            If useMachineId AndAlso ExtraPrefix.Length > 0 Then
                key = ExtraPrefix & key
            End If
            key = EncryptToBase64(key)
            ' Only the first 16 bytes are used. Base64 text is ASCII, so in UTF-16 every second
            ' byte is zero.
            Dim bytes As Byte() = Encoding.Unicode.GetBytes(key)
            key = ""
            For i As Integer = 0 To 15
                key &= bytes(i).ToString(ResourceHost.StringTable.GetString(29466))
            Next
            key = ResourceHost.StringTable.GetString(29588) & key & ResourceHost.StringTable.GetString(29594)
            ' Inserts run left to right, and each offset counts separators already added. Changing
            ' their order or the separator length shifts every group.
            key = key.Insert(9, ResourceHost.StringTable.GetString(27800))
            key = key.Insert(14, ResourceHost.StringTable.GetString(27800))
            key = key.Insert(19, ResourceHost.StringTable.GetString(27800))
            key = key.Insert(24, ResourceHost.StringTable.GetString(27800))
            ' Only machine-bound keys are kept for later checks.
            If useMachineId Then
                GeneratedKey = key
            End If
            Return key
        End Function

    End Class
End Namespace
