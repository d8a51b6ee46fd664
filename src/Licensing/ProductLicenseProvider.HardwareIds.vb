Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Net.NetworkInformation
Imports ResourceHost

Namespace Licensing
    Partial Friend Class ProductLicenseProvider
        Inherits System.ComponentModel.LicenseProvider


        Partial Friend Class LicenseKeys
            Friend Shared VariantKey As String

            Friend Shared ActivationLimitKey As String

            Friend Shared DateKey As String

            Friend Shared CountKey As String
        End Class

        Private providerState As UInteger = 1UI

        Friend Shared Function IsFlagAlphaSet() As Boolean
            Return True
        End Function

        Friend Shared Function IsFlagBetaSet() As Boolean
            Return False
        End Function

        Friend Shared Function IsFlagGammaSet() As Boolean
            Return True
        End Function

        Friend Shared Function IsFlagDeltaSet() As Boolean
            Return False
        End Function

        Friend Shared Function IsFlagEpsilonSet() As Boolean
            Return True
        End Function

        Friend Shared Function IsFlagZetaSet() As Boolean
            Return False
        End Function

        '***********************************************************************************
        ' Returns a unique string that identifies the hardware that the app is running on.
        '***********************************************************************************


        Friend Shared Function GetMachineId() As String
            ClientId = ""

            ' A cached value is reused only when it has at least 29 characters; Nothing or a
            ' shorter string sends the lookup to the hardware queries.
            If CachedId IsNot Nothing AndAlso CachedId.Length >= 29 Then
                ClientId = CachedId
            Else
                ' The next source is tried only when the previous call throws; an empty string
                ' returned without an exception is kept and still goes through the steps below.
                Try
                    ClientId = GetBaseBoardId()
                Catch
                    Try
                        ClientId = GetAdapterMacAddress()
                    Catch
                        Try
                            ClientId = GetProcessorId()
                        Catch
                            ClientId = ""
                        End Try
                    End Try
                End Try
            End If

            ' The suffix and prefix are added before encryption, so both feed into the encrypted
            ' text.
            ClientId += StringTable.GetString(29600)

            ' ExtraPrefix must hold a string before this runs; Nothing makes .Length throw
            ' NullReferenceException.
            If ExtraPrefix.Length > 0 Then
                ClientId = ExtraPrefix & ClientId
            End If

            ClientId = EncryptToBase64(ClientId)

            ' UTF-16 gives two bytes per character, so the 16 bytes read below come from the first
            ' 8 characters of the Base64 text; a shorter result makes idBytes(i) throw
            ' IndexOutOfRangeException.
            Dim idBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(ClientId)

            ClientId = ""
            ' Only these 16 bytes reach the output, so anything later in the encrypted text does
            ' not change the machine code.
            For i As Integer = 0 To 15
                ClientId += idBytes(i).ToString(StringTable.GetString(29466))
            Next
            ClientId = StringTable.GetString(29588) & ClientId & StringTable.GetString(29594)

            ' Each Insert shifts everything after it, so 14, 19 and 24 count positions in the
            ' string as it stands after the earlier inserts. With a one-character separator that
            ' leaves 9 characters before the first separator and 4 between each of the others.
            ' Each insert needs the current length to be at least its index, so with one-character
            ' separators the string needs 21 characters before the first insert.
            ClientId = ClientId.Insert(9, StringTable.GetString(27800))
            ClientId = ClientId.Insert(14, StringTable.GetString(27800))
            ClientId = ClientId.Insert(19, StringTable.GetString(27800))
            ClientId = ClientId.Insert(24, StringTable.GetString(27800))

            Return ClientId
        End Function



        Friend Shared Function WriteSecureFile(ByVal fileName As String, ByVal streamName As String, ByVal contents As String) As UInteger
            '**********************************************************************
            ' Creates the specified file, and writes the string contents to the file.
            ' Includes error handling.
            '*********************************************************************
            Try
                Dim written As UInteger = WriteNamedFile(contents, fileName, streamName)
                Return written
            Catch
            End Try
            ' Returned on any exception; a successful write of empty contents also yields 0, while
            ' a failed WriteFile call yields 33.
            Return 0
        End Function
        Friend Shared Function ReadFileTextOrEmpty(ByVal fileName As String, ByVal streamName As String) As String
            '**********************************************************************
            ' Reads the specified file, returning its contents as a string.
            '********************************************************************
            Try
                Return ReadNamedFileText(fileName, streamName)
            Catch
            End Try
            Return ""
        End Function

        Friend Shared Function CreateRsaVerifier(xmlKey As String, keySize As Integer) As LicenseKeyTable
            Dim verifier As New LicenseKeyTable(keySize)
            verifier.FromXmlString(xmlKey)
            Return verifier
        End Function

        Friend Shared Function VerifySignature(verifier As LicenseKeyTable, data As Byte(), signature As Byte()) As Boolean
            Return verifier.VerifyData(data, signature)
        End Function

        Friend Shared Function ReadAllBytes(fileName As String) As Byte()
            ' It opens the file, and creates a byte array to hold
            ' the data.
            Using input As New System.IO.FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim offset As Integer = 0
                Dim length = input.Length
                ' CInt throws OverflowException for files longer than Integer.MaxValue bytes; an
                ' empty file gives a zero-length buffer and skips the loop.
                Dim remaining As Integer = CInt(length)
                Dim buffer(remaining - 1) As Byte
                ' Stream.Read can return fewer bytes than asked for, so the loop continues until
                ' the whole length has arrived.
                While remaining > 0
                    Dim count = input.Read(buffer, offset, remaining)
                    offset += count
                    remaining -= count
                End While
                Return buffer
            End Using
        End Function

        Public Shared Sub WriteAllBytes(fileName As String, data As Byte())
            ' FileMode.Create truncates an existing file; FileShare.Read lets other readers open
            ' it during the write.
            Using output As New System.IO.FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.Read)
                output.Write(data, 0, data.Length)
            End Using
        End Sub

        Private Shared Function ReadNamedFileText(ByVal fileName As String, ByVal streamName As String) As String
            ' Win32 CreateFile with GENERIC_READ, FILE_SHARE_READ and OPEN_EXISTING: the stream
            ' must already exist, and a failed open returns INVALID_HANDLE_VALUE, which as a
            ' UInteger is UInteger.MaxValue.
            Dim handle As UInteger = CreateFile(fileName & StringTable.GetString(29684) & streamName, BitFlag31, 1, IntPtr.Zero, 3, 0, IntPtr.Zero)
            If (handle <> UInteger.MaxValue) Then
                ' Now read the file into the buffer : Get the file
                ' file size first
                Dim size As UInteger = GetFileSize(handle, IntPtr.Zero)
                ' size is UInteger and 1 is Integer, so the subtraction is done in Long; a
                ' zero-length stream gives New Byte(-1), an empty array, and so an empty string.
                Dim buffer As Byte() = New Byte(size - 1) {}
                Dim bytesRead As UInteger = 0
                ReadFile(handle, buffer, size, bytesRead, IntPtr.Zero)
                CloseHandle(handle)
                ' ASCII decoding turns every byte above 127 into a question mark.
                Return System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length)
            End If
            ' ReadFileTextOrEmpty turns this exception into an empty string.
            Throw New System.Exception(fileName)
        End Function

        Private Shared Function WriteNamedFile(ByVal contents As String, ByVal fileName As String, ByVal streamName As String) As UInteger
            Dim bytesWritten As UInteger = 0
            ' ASCII encoding replaces characters outside 0 to 127 with a question mark, so such
            ' text does not read back unchanged.
            Dim data() As Byte = System.Text.Encoding.ASCII.GetBytes(contents)
            ' GENERIC_WRITE with CREATE_ALWAYS replaces any existing stream content rather than
            ' appending to it.
            Dim handle As UInteger = CreateFile(fileName & StringTable.GetString(29684) & streamName, BitFlag30, 2, IntPtr.Zero, 2, 0, IntPtr.Zero)
            ' Now write the data to the file
            Dim succeeded As Boolean = WriteFile(handle, data, CUInt(data.Length), bytesWritten, IntPtr.Zero)
            CloseHandle(handle)
            ' If the function fails the return value is zero.
            If (Not succeeded) Then Return 33
            Return bytesWritten
        End Function


        Private Shared Function GetProcessorId() As String
            If Not HasError Then
                Try
                    Dim serial, unusedValue As String
                    serial = String.Empty
                    unusedValue = String.Empty
                    Dim wmiClass As New ManagementClass(StringTable.GetString(29690))
                    Dim instances As ManagementObjectCollection = wmiClass.GetInstances()

                    For Each instance As ManagementObject In instances
                        If serial = String.Empty Then

                            Try

                                ' An instance whose property is missing or Nothing throws here and
                                ' is skipped; the loop stops at the first non-empty value.
                                serial = instance.Properties(StringTable.GetString(29724)).Value.ToString()
                                If (serial.Length = 0) Then

                                    serial = String.Empty

                                Else
                                    Exit For
                                End If
                            Catch
                            End Try
                        End If
                    Next

                    ErrorMessage = serial
                Catch
                End Try
                ' Set after the Try, so the query runs once per process whether it succeeded or
                ' not; later calls return the stored value.
                HasError = True
            End If
            If ErrorMessage = String.Empty Then
                ErrorMessage = ""
            End If
            Return ErrorMessage
        End Function

        Private Shared Function GetBaseBoardId() As String
            If Not IsOnline Then
                ' The flag is set before the query, so a query that throws is not retried; later
                ' calls return whatever LastResponse holds.
                IsOnline = True
                Try
                    Dim instances As ManagementObjectCollection = QueryClassInstances(StringTable.GetString(29750))
                    ' Each property comes from the first instance whose value can be read; a
                    ' missing one adds an empty string instead of failing the whole value.
                    LastResponse =
                        GetFirstPropertyValue(instances, StringTable.GetString(29784)) & GetFirstPropertyValue(instances, StringTable.GetString(29802)) &
                        GetFirstPropertyValue(instances, StringTable.GetString(29830))
                Catch
                End Try

                ' Comparing Nothing with String.Empty by = is True in Visual Basic, so this turns
                ' a never-assigned value into an empty string and callers never get Nothing.
                If LastResponse = String.Empty Then
                    LastResponse = ""
                End If
            End If
            Return LastResponse
        End Function

        Private Shared Function GetMacAddress() As String
            If Not IsSynced Then
                Try
                    ' The native adapter list is tried first; WMI is queried only when it yields
                    ' an empty string.
                    Dim address As String = GetAdapterAddressHex()

                    If address.Length = 0 Then
                        address = String.Empty
                        Dim wmiClass As New ManagementClass(StringTable.GetString(29858))
                        Dim instances As ManagementObjectCollection = wmiClass.GetInstances()
                        For Each instance As ManagementObject In instances
                            If address <> String.Empty Then
                                Exit For
                            End If
                            Try

                                ' The first instance whose flag property is true and whose address
                                ' property is non-empty wins; the check at the top of the loop
                                ' then exits.
                                If instance(StringTable.GetString(29928)) IsNot Nothing Then
                                    If CBool(instance(StringTable.GetString(29928))) Then
                                        If (instance(StringTable.GetString(29950)) IsNot Nothing) AndAlso
                                           (instance(StringTable.GetString(29950)).ToString.Length > 0) Then
                                            address = instance(StringTable.GetString(29950)).ToString.ToUpper()
                                            address = address.Replace(StringTable.GetString(29684), "")
                                        End If
                                    End If
                                End If
                            Catch
                            End Try
                        Next
                    End If
                    HostName = address
                Catch
                End Try
                ' Set after the Try, so even a failed lookup is not repeated.
                IsSynced = True
            End If
            If HostName = String.Empty Then
                HostName = ""
            End If
            Return HostName
        End Function

        '********************************************************************************
        ' Returns a mac address for a network interface.
        ' Idea is to return the address of the interface with the lowest index.
        '********************************************************************************

        Friend Shared Function HasMacHash(hashKey As String) As Boolean
            ' Keys are built as in GetEthernetAddress, from bytes 3 and 11 of the hash of the
            ' separated address.
            If (FeatureFlags.Contains(hashKey)) Then
                Return True
            End If
            Return False
        End Function

        Private Shared Function GetEthernetAddress() As String
            If Not IsLoaded Then
                Try
                    Dim adapterAddresses As New List(Of String)()

                    Dim searcher As New ManagementObjectSearcher(StringTable.GetString(29974))
                    For Each adapter As ManagementObject In searcher.[Get]()
                        If adapter(StringTable.GetString(30202)).ToString().Contains(StringTable.GetString(30228)) Then
                            Dim adapterAddress As String = adapter(StringTable.GetString(30240)).ToString().Replace(StringTable.GetString(29684), "")
                            adapterAddresses.Add(adapterAddress)
                        End If
                    Next
                    Dim bestAddress As String = ""
                    Dim lowestIndex As Integer = Integer.MaxValue
                    Dim formatted As String = ""
                    ' Every qualifying adapter is hashed into FeatureFlags, but only adapters also
                    ' listed by the WMI query can become the returned address.
                    For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If nic.NetworkInterfaceType = NetworkInterfaceType.Ethernet OrElse
                           nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetFx OrElse
                           nic.NetworkInterfaceType = NetworkInterfaceType.FastEthernetT Then
                            If nic.Supports(NetworkInterfaceComponent.IPv4) Then
                                ' PhysicalAddress.ToString gives the address as hex digits with no
                                ' separators, the form compared against adapterAddresses below.
                                Dim rawAddress As String = nic.GetPhysicalAddress().ToString()
                                If (rawAddress IsNot Nothing) AndAlso (rawAddress.Length > 0) Then
                                    formatted = ""
                                    If (rawAddress.Length > 0) Then
                                        ' Integer division pairs the hex digits: for a 12-digit
                                        ' address i runs 0 to 5 and five separators go between the
                                        ' six pairs. An odd trailing digit is dropped.
                                        For i As Integer = 0 To (rawAddress.Length \ 2) - 1
                                            If i > 0 Then
                                                formatted = formatted & StringTable.GetString(27800)
                                            End If
                                            formatted = formatted & rawAddress.Substring(i * 2, 2)
                                        Next
                                        Dim hash As Byte() = StringTable.ComputeHash(System.Text.Encoding.Unicode _
                                                .GetBytes(formatted))
                                        ' Only bytes 3 and 11 of the hash form the key, so
                                        ' ComputeHash must return at least 12 bytes.
                                        Dim hashKey As String = hash(3).ToString(StringTable.GetString(29466)) & hash(11) _
                                            .ToString(StringTable.GetString(29466))

                                        ' Hashtable.Add throws on a key already present, and
                                        ' FeatureFlags must already hold a Hashtable. Either
                                        ' exception lands in the outer Catch, which stops the scan
                                        ' and leaves ProxyUrl empty.
                                        FeatureFlags.Add(hashKey, hashKey)
                                    End If
                                End If
                                If adapterAddresses.Contains(rawAddress) Then
                                    Dim ipv4Properties As IPv4InterfaceProperties = nic.GetIPProperties _
                                        () _
                                        .GetIPv4Properties()
                                    ' The adapter with the lowest IPv4 interface index wins; on a
                                    ' tie the first one seen is kept.
                                    If (ipv4Properties IsNot Nothing) AndAlso (ipv4Properties.Index <
                                                                               lowestIndex) Then
                                        lowestIndex = ipv4Properties.Index
                                        bestAddress = rawAddress
                                    End If
                                End If
                            End If
                        End If
                    Next
                    formatted = ""
                    If bestAddress.Length > 0 Then
                        Dim position As Integer
                        For position = 0 To (bestAddress.Length \ 2) - 1
                            If position > 0 Then
                                formatted = formatted & StringTable.GetString(27800)
                            End If
                            formatted = formatted & bestAddress.Substring(position * 2, 2)
                        Next
                        ProxyUrl = formatted
                    Else
                        ProxyUrl = ""
                    End If
                Catch
                    ProxyUrl = ""
                End Try
                ' Reached on success and failure alike, so the scan runs once per process.
                IsLoaded = True
                If ProxyUrl = String.Empty Then
                    ProxyUrl = ""
                End If
            End If
            Return ProxyUrl
        End Function
        '*************************************************************************
        ' Returns the value of the given property from the first instance
        ' of the given class.
        '*************************************************************************
        Friend Shared Function GetWmiProperty(className As String, propertyName As String) As String
            Dim result As String = ""
            Try
                Dim wmiClass As New ManagementClass(className)
                Dim instances As ManagementObjectCollection = wmiClass.GetInstances()
                For Each instance As ManagementObject In instances
                    If result = "" Then
                        Try
                            ' A missing property makes the indexer or ToString throw; that
                            ' instance is skipped and the next one tried. The function never
                            ' throws to its caller; any failure yields an empty string.
                            result = instance(propertyName).ToString()
                            Exit For
                        Catch
                            result = ""
                        End Try
                    End If
                Next
            Catch
                result = ""
            End Try
            Return result
        End Function
        '*************************************************************************
        ' Returns the value of the given property from the first object
        ' in the collection.
        '*************************************************************************
        Friend Shared Function GetFirstPropertyValue(instances As ManagementObjectCollection,
                                                     propertyName As String) _
            As String
            Dim result As String = ""
            Try
                For Each instance As ManagementObject In instances
                    If result = "" Then
                        Try
                            result = instance(propertyName).ToString()
                            Exit For
                        Catch
                            result = ""
                        End Try
                    End If
                Next
            Catch
                result = ""
            End Try
            Return result
        End Function


        Friend Shared Function QueryClassInstances(className As String) As ManagementObjectCollection
            ' *********************************************
            ' Returns all instances of the given class.
            ' *********************************************
            Dim wmiClass As New ManagementClass(className)
            Dim instances As ManagementObjectCollection = wmiClass.GetInstances()
            Return instances
        End Function

        Private Shared Function GetSystemUuid() As String
            If Not IsAllowed Then
                Try
                    ' Set before the query, so a failure is not retried and later calls return the
                    ' empty string.
                    IsAllowed = True
                    Dim instances As ManagementObjectCollection = QueryClassInstances(StringTable.GetString(30264))
                    ' The four values are joined with no separator, so a missing one just shortens
                    ' the result.
                    FeatureNote =
                        GetFirstPropertyValue(instances, StringTable.GetString(29802)) & GetFirstPropertyValue(instances, StringTable.GetString(30288)) &
                        GetFirstPropertyValue(instances, StringTable.GetString(30326)) & GetFirstPropertyValue(instances, StringTable.GetString(13632))
                Catch
                    FeatureNote = ""
                End Try
            End If
            Return FeatureNote
        End Function

        Private Shared Function GetSecondaryId() As String
            If Not IsCached Then
                Try
                    IsCached = True
                    Token = GetWmiProperty(StringTable.GetString(30352), StringTable.GetString(29830))
                Catch
                    Token = ""
                End Try
            End If
            Return Token
        End Function

        ' *********************************************
        ' Returns the Mac address of first hardware
        ' device with an IP enabled.
        ' *********************************************

        Private Shared Function GetAdapterMacAddress() As String
            ' Later calls return the stored value even when the first lookup found nothing or
            ' failed.
            If IsEnabled Then Return Signature

            IsEnabled = True
            Signature = ""

            Try
                Dim adapterIds As ArrayList = New ArrayList()
                Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(StringTable.GetString(30398))
                Dim adapters As ManagementObjectCollection = searcher.[Get]()


                For Each adapter As ManagementObject In adapters
                    ' An adapter needs a non-Nothing ID property and a second property that
                    ' differs from both excluded values; GetNicAddress uses the same filter.
                    If adapter(StringTable.GetString(30460)) IsNot Nothing AndAlso
                       adapter(StringTable.GetString(30480)) IsNot Nothing AndAlso adapter(StringTable.GetString(30480)) _
                        .ToString() <>
                       StringTable.GetString(30510) AndAlso adapter(StringTable.GetString(30480)).ToString() <>
                       StringTable.GetString(30520) Then
                        adapterIds.Add(adapter(StringTable.GetString(30460)).ToString())
                    End If
                Next

                searcher = New ManagementObjectSearcher(StringTable.GetString(30532))
                Dim configurations As ManagementObjectCollection = searcher.[Get]()

                ' Adapters are taken in the order the first query returned them; the first one
                ' with a usable value wins.
                For Each adapterId As String In adapterIds
                    For Each configuration As ManagementObject In configurations
                        If configuration(StringTable.GetString(30602)) IsNot Nothing Then
                            Dim configurationId As String = configuration(StringTable.GetString(30602)).ToString
                            If configurationId = adapterId AndAlso configuration(StringTable.GetString(29830)) IsNot Nothing Then
                                Dim value As Object = configuration(StringTable.GetString(29830))

                                ' An empty value, or one beginning with the character of code 31,
                                ' ends the search for this adapter and moves on to the next one.
                                If value Is Nothing OrElse value.ToString = String.Empty OrElse _
                                    value.ToString()(0) = Convert.ToChar(31) Then
                                    Exit For
                                Else
                                    'sufficient to use only the first one.
                                    Signature = value.ToString.Trim()
                                    Return value.ToString().Trim
                                End If
                            End If
                        End If
                    Next

                Next
            Catch
                Signature = ""
            End Try
            Return ""
        End Function

        Friend Shared Function HasNicHash(hashKey As String) As Boolean
            ' Keys are built as in GetNicAddress, from bytes 3 and 11 of the hash of an adapter
            ' address.
            If (RegistryMap.Contains(hashKey)) Then
                Return True
            End If
            Return False
        End Function

        ' *********************************************
        ' Get the mac address of first nic that has an ip address.
        ' *********************************************

        Private Shared Function GetNicAddress() As String
            If IsLocked Then Return Region
            ' Set before the query, so RegistryMap is filled at most once per process and a failed
            ' scan is not repeated.
            IsLocked = True
            Region = ""

            Dim found As Boolean = False

            Try
                Dim adapterIds As ArrayList = New ArrayList()
                Dim addresses As New Dictionary(Of String, String)()

                Dim searcher As ManagementObjectSearcher = New ManagementObjectSearcher(StringTable.GetString(30398))
                Dim adapters As ManagementObjectCollection = searcher.[Get]()

                For Each adapter As ManagementObject In adapters
                    If adapter(StringTable.GetString(30460)) IsNot Nothing AndAlso
                       adapter(StringTable.GetString(30480)) IsNot Nothing AndAlso adapter(StringTable.GetString(30480)) _
                        .ToString() <>
                       StringTable.GetString(30510) AndAlso adapter(StringTable.GetString(30480)).ToString() <>
                       StringTable.GetString(30520) Then
                        adapterIds.Add(adapter(StringTable.GetString(30460)).ToString())
                        If adapter(StringTable.GetString(29830)) IsNot Nothing AndAlso
                           adapter(StringTable.GetString(29830)).ToString().Trim().Length > 0 Then
                            ' Assigning through the indexer keeps the last address for a repeated
                            ' ID instead of throwing.
                            addresses(adapter(StringTable.GetString(30460)).ToString()) =
                                adapter(StringTable.GetString(29830)).ToString().Trim()
                        End If

                    End If
                Next

                searcher = New ManagementObjectSearcher(StringTable.GetString(30532))
                Dim configurations As ManagementObjectCollection = searcher.[Get]()

                For Each adapterId As String In adapterIds
                    For Each configuration As ManagementObject In configurations
                        If configuration(StringTable.GetString(30602)) IsNot Nothing Then
                            Dim configurationId As String = configuration(StringTable.GetString(30602)).ToString
                            If configurationId = adapterId AndAlso addresses.ContainsKey(configurationId) Then

                                Dim hash As Byte() = StringTable.ComputeHash(System.Text.Encoding.Unicode _
                                    .GetBytes(addresses(
                                        configurationId)))
                                Dim hashKey As String = hash(3).ToString(StringTable.GetString(29466)) & hash(11) _
                                    .ToString(
                                        StringTable.GetString(29466))

                                ' Add throws on a repeated key, for example two adapters with the
                                ' same address. The Catch then ends the scan, but an address
                                ' already chosen is still returned.
                                RegistryMap.Add(hashKey, hashKey)
                                ' Region keeps the first match in adapter order; later matches are
                                ' only hashed.
                                If Not found Then
                                    found = True
                                    Region = addresses(configurationId)
                                End If

                            End If
                        End If
                    Next

                Next
            Catch
            End Try

            If found Then Return Region
            Return ""
        End Function

        Private Shared Function GetDeviceId() As String
            If Not IsDirty Then
                IsDirty = True

                Try
                    Dim serial, unusedValue As String
                    serial = String.Empty
                    unusedValue = String.Empty
                    Dim wmiClass As New ManagementClass(StringTable.GetString(30612))
                    Dim instances As ManagementObjectCollection = wmiClass.GetInstances()
                    For Each instance As ManagementObject In instances
                        Try
                            If (serial = String.Empty) AndAlso (instance.Properties(StringTable.GetString(30646)) IsNot Nothing) _
                                AndAlso (instance.Properties(StringTable.GetString(30646)).Value IsNot Nothing) Then
                                serial = instance.Properties(StringTable.GetString(30646)).Value.ToString()
                                ' An instance rejected by this or the following checks resets
                                ' serial to empty, so the next instance is examined.
                                If (serial.Length > 0) AndAlso (serial.IndexOf(StringTable.GetString(30672)) >= 0) Then
                                    serial = ""
                                End If
                                If (instance.Properties(StringTable.GetString(30480)) IsNot Nothing) AndAlso _
                                    (instance.Properties(StringTable.GetString(30480)).Value IsNot Nothing) Then
                                    If instance.Properties(StringTable.GetString(30480)).Value.ToString() = StringTable.GetString(30510) _
                                        Then
                                        serial = ""
                                    End If
                                    If instance.Properties(StringTable.GetString(30480)).Value.ToString() = StringTable.GetString(30520) _
                                        Then
                                        serial = ""
                                    End If
                                End If
                                If (serial.Length = 0) Then

                                    serial = String.Empty

                                Else
                                    Exit For
                                End If
                            End If
                        Catch
                        End Try
                    Next

                    If serial = String.Empty Then serial = ""
                    Nonce = serial
                    If Nonce.Length > 0 Then
                        ' Keeps the text after the last backslash: "A\B\C" gives "C", and a value
                        ' with no backslash is kept whole.
                        Dim parts = Nonce.Split("\"c)
                        Nonce = parts(parts.Length - 1)
                    End If

                Catch
                    Nonce = ""
                End Try
            End If
            Return Nonce
        End Function


        '
        ' Updates for MAC address.
        '

        Friend Shared Function GetAdapterAddressHex() As String
            '
            Dim result As String = String.Empty

            Try
                Dim bufferLength As Long = 0

                Dim buffer As IntPtr
                bufferLength = Marshal.SizeOf _
                    (GetType(AdapterInfoList))

                buffer = Marshal.AllocHGlobal(New IntPtr _
                    (bufferLength))

                Dim status As Integer = GetAdaptersInfo _
                    (buffer, bufferLength)

                ' GetAdaptersInfo returns 111 when the buffer is too small and stores the size it
                ' needs in bufferLength. The buffer is grown to that size and the call is repeated
                ' once.
                If (status = 111) Then
                    'buffer overflow.
                    buffer = ReAllocHGlobal _
                        (buffer, New IntPtr(bufferLength))

                    status = GetAdaptersInfo _
                        (buffer, bufferLength)
                End If
                ' Any status other than 0, including a second 111, leaves result empty.
                If (status = 0) Then

                    Dim ptr As IntPtr = buffer
                    ' Only the first adapter in the returned list is read; its AddressLength bytes
                    ' are formatted one after another with no separator.
                    Dim info As AdapterInfoList = _
                        CType(PtrToStructure(ptr,
                                             GetType(AdapterInfoList)),
                             AdapterInfoList)

                    For n As Integer = 0 To info.AddressLength - 1

                        result &= info.Address(n).ToString(StringTable.GetString(29466))

                    Next

                    FreeHGlobal(buffer)
                Else
                    'error.
                    FreeHGlobal(buffer)
                End If

            Catch ' do nothing.

            End Try

            If (result = String.Empty) _
            Then result = ""

            Return result
        End Function

    End Class

End Namespace
