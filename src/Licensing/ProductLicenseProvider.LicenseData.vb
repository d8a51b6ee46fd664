' Holds the string-table field names, the option defaults and the license record used by
' ProductLicenseProvider. LicenseData writes its twelve fields as alternating name and value text,
' encodes that as UTF-16, encrypts it in CBC mode with a caller-supplied key and IV, and returns
' Base64; TryLoad runs the same steps in reverse and assigns each pair whose name it recognizes.
' Both directions take their field names from LicenseKeys, so the same key table must be in place
' when text is written and when it is read back. LicenseOptions carries settings with defaults and
' checks a signature over a length-prefixed byte blob through the provider's verifier.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports ResourceHost

Namespace Licensing
Partial Friend Class ProductLicenseProvider
    Inherits LicenseProvider

    Partial Friend Class LicenseKeys

        ''' <summary>
        ''' Each name is fetched from the string table once, when LicenseKeys is first used.
        ''' LicenseData uses these values as field names in its serialized text, so changing an
        ''' entry makes previously written text stop matching. The fields are not ReadOnly, so
        ''' reassigning one changes what later Encrypt and TryLoad calls write and recognize.
        ''' </summary>
        Friend Shared ProductCodeKey As String = ResourceHost.StringTable.GetString(30690)
        Friend Shared CustomerNameKey As String = ResourceHost.StringTable.GetString(30736)
        Friend Shared CustomerEmailKey As String = ResourceHost.StringTable.GetString(30752)
        Friend Shared PurchaseDateKey As String = ResourceHost.StringTable.GetString(30802)
        Friend Shared ExpiryDateKey As String = ResourceHost.StringTable.GetString(30842)
        Friend Shared LicenseTypeKey As String = ResourceHost.StringTable.GetString(30880)
        Friend Shared ResourceString07 As String = ResourceHost.StringTable.GetString(30912)
        Friend Shared MachineIdKey As String = ResourceHost.StringTable.GetString(30950)
        Friend Shared ResourceString09 As String = ResourceHost.StringTable.GetString(30992)
        Friend Shared ChecksumKey As String = ResourceHost.StringTable.GetString(31034)
        Friend Shared ResourceString11 As String = ResourceHost.StringTable.GetString(31072)
        Friend Shared ResourceString12 As String = ResourceHost.StringTable.GetString(31110)
        Friend Shared NotesKey As String = ResourceHost.StringTable.GetString(31156)
        Friend Shared DefaultPlanKey As String = ResourceHost.StringTable.GetString(31190)
        Friend Shared RegionKey As String = ResourceHost.StringTable.GetString(31252)
        Friend Shared LanguageKey As String = ResourceHost.StringTable.GetString(31284)
        Friend Shared ReleaseKey As String = ResourceHost.StringTable.GetString(31310)
        Friend Shared EditionKey As String = ResourceHost.StringTable.GetString(31340)
        Friend Shared BuildKey As String = ResourceHost.StringTable.GetString(31364)
        Friend Shared ResourceString20 As String = ResourceHost.StringTable.GetString(31402)
        Friend Shared ResourceString21 As String = ResourceHost.StringTable.GetString(31434)
        Friend Shared OwnerKey As String = ResourceHost.StringTable.GetString(31476)
        Friend Shared ActivationKey As String = ResourceHost.StringTable.GetString(31512)
        Friend Shared ActivationCountKey As String = ResourceHost.StringTable.GetString(31550)
        Friend Shared ResourceString25 As String = ResourceHost.StringTable.GetString(31584)
        Friend Shared ExpiryWarningKey As String = ResourceHost.StringTable.GetString(31620)
        Friend Shared GraceDaysKey As String = ResourceHost.StringTable.GetString(31648)
        ''' <summary>
        ''' Despite their generic names, ResourceString28 and ResourceString33 are the field names
        ''' LicenseData uses for ValidityDays and StartDate.
        ''' </summary>
        Friend Shared ResourceString28 As String = ResourceHost.StringTable.GetString(7864)
        Friend Shared LicenseVersionKey As String = ResourceHost.StringTable.GetString(31654)
        Friend Shared ReminderDaysKey As String = ResourceHost.StringTable.GetString(6630)
        Friend Shared MachineHashKey As String = ResourceHost.StringTable.GetString(31660)
        Friend Shared IssuedDateKey As String = ResourceHost.StringTable.GetString(31666)
        Friend Shared ResourceString33 As String = ResourceHost.StringTable.GetString(31672)
        Friend Shared CustomerIdKey As String = ResourceHost.StringTable.GetString(31678)
        Friend Shared ResetDateKey As String = ResourceHost.StringTable.GetString(31684)
        Friend Shared IsActiveKey As String = ResourceHost.StringTable.GetString(31690)
        Friend Shared CompanyKey As String = ResourceHost.StringTable.GetString(31696)
        Friend Shared NoteKey As String = ResourceHost.StringTable.GetString(31702)
        Friend Shared ProductFamilyKey As String = ResourceHost.StringTable.GetString(31708)
        Friend Shared ProductSkuKey As String = ResourceHost.StringTable.GetString(31716)

    End Class

    Partial Friend Class LicenseOptions

        ''' <summary>
        ''' These initializers run for each new LicenseOptions instance, so each instance starts
        ''' from the same defaults.
        ''' </summary>
        Friend ProductName As String = ""
        Friend Messages As New ArrayList
        Friend AllowOffline As Boolean = True
        Friend AllowTrial As Boolean = True
        Friend ShowNotice As Boolean
        Friend ShowReminder As Boolean
        Friend ShowWatermark As Boolean

        Friend WebsiteUrl As String = ""
        Friend SupportUrl As String = ""
        Friend SilentMode As Boolean
        Friend EnableUpdates As Boolean
        Friend ValidateClock As Boolean = True
        Friend StrictMode As Boolean
        Friend AllowTransfer As Boolean
        Friend ProtectFiles As Boolean = True
        Friend ShowDialog As Boolean
        Friend AutoRenew As Boolean
        Friend RequireNetwork As Boolean
        Friend UseLimit As Boolean

        Friend Salt As String = ""
        Friend UseChecksum As Boolean = True
        Friend ForceActivation As Boolean
        Friend ReportErrors As Boolean
        Friend KeyFormat As String = ResourceHost.StringTable.GetString(31786)
        Friend LockHardware As Boolean
        Friend ReminderStartDays As Integer = 28
        ''' <summary>
        ''' The key's value is copied when the instance is constructed; reassigning
        ''' LicenseKeys.DefaultPlanKey later does not change instances that already exist.
        ''' </summary>
        Friend DefaultPlan As String = LicenseKeys.DefaultPlanKey
        Friend MaxRetries As Integer = 5
        Friend ConnectTimeout As Integer
        Friend AllowProxy As Boolean
        Friend CacheLicense As Boolean
        Friend CacheDays As Integer = 31

        Friend AllowRoaming As Boolean
        ''' <summary>
        ''' Evaluated at construction, so each instance's NextCheck is one day after the moment it
        ''' was created, time of day included.
        ''' </summary>
        Friend NextCheck As Date = Date.Now.AddDays(1)
        Friend CompressData As Boolean

        Friend GraceHours As Integer = 20
        Friend EncryptTransport As Boolean
        Friend RetryDelay As Integer = 10
        Friend UseSsl As Boolean

        Friend PollSeconds As Integer = 60
        Friend ShowExpiry As Boolean
        Friend Revision As Integer = 1
        Friend AllowDowngrade As Boolean

        Friend AllowUpgrade As Boolean = True
        Friend AllowHardwareMismatch As Boolean = True
        Friend AllowRebind As Boolean = True
        Friend AllowExport As Boolean = True

        Friend AllowBackup As Boolean = True
        Friend AllowRename As Boolean = True
        Friend AllowMigration As Boolean = True
        Friend CheckTamper As Boolean = True

        Friend LogEvents As Boolean = True
        Friend VerifySignature2 As Boolean = True
        Friend AllowVirtual As Boolean = True
        Friend AllowRemote As Boolean = True

        Friend DetectDebugger As Boolean
        Friend DetectSandbox As Boolean = True
        Friend ProtectMemory As Boolean = True
        Friend AllowDisplayName As Boolean = True

        Friend ServerUrl As String = ResourceHost.StringTable.GetString(31804)
        Friend ActivationUrl As String = ResourceHost.StringTable.GetString(32116)
        Friend DeactivationUrl As String = ResourceHost.StringTable.GetString(32338)
        Friend PublicKey As String = ResourceHost.StringTable.GetString(32766)
        Friend VendorName As String = ResourceHost.StringTable.GetString(33036)
        Friend ContactEmail As String = ResourceHost.StringTable.GetString(33210)
        Friend BillingUrl As String = ResourceHost.StringTable.GetString(33544)
        Friend PurchaseUrl As String = ResourceHost.StringTable.GetString(33598)
        Friend RenewalUrl As String = ResourceHost.StringTable.GetString(33760)
        Friend TrialUrl As String = ResourceHost.StringTable.GetString(33952)
        Friend ValidationUrl As String = ResourceHost.StringTable.GetString(34138)

        Friend AllowRenewal As Boolean = True

        Friend OfflineDays As Integer = 90
        Friend Token As String = ""

        Friend AppIdentifier As String = ResourceHost.StringTable.GetString(34248)

        Friend CustomValues As New Hashtable

        ''' <summary>
        ''' Shared, so a single value is seen by every LicenseOptions instance.
        ''' </summary>
        Friend Shared CurrentLevel As LicenseKeyTable

        Public Sub New()

        End Sub

        ' This is run on the client to check the license
        Friend Function VerifySignature(ByVal licenseBytes As Byte()) As Boolean

            Try

                ' Expected layout: a four-byte length, then that many signature bytes, then the
                ' signed data running to the end of the blob.
                Dim stream As New MemoryStream(licenseBytes)
                Dim reader As New BinaryReader(stream)
                stream.Position = 0
                ' BinaryReader reads the length as a little-endian Int32; a negative length makes
                ' ReadBytes throw, which the Catch turns into False.
                Dim signature As Byte() = reader.ReadBytes(reader.ReadInt32())
                ' The data length is whatever remains after the prefix and the signature; for
                ' example, a 300-byte blob with a 256-byte signature leaves 300 - 4 - 256 = 40
                ' data bytes.
                Dim data As Byte() = reader.ReadBytes(CType(stream.Length - 4L - signature.Length, Integer))
                reader.Close()

                ' The verifier is built from string-table entry 28312 and the value 2048, then
                ' checked against the data and signature split out above.
                If ProductLicenseProvider.VerifySignature(ProductLicenseProvider.CreateRsaVerifier(ResourceHost.StringTable.GetString(28312), 2048), data, signature) Then
                    Return True
                End If

                Return False

            Catch

                ' Any failure, whether malformed framing, a bad length or an error inside
                ' verification, is reported as an invalid signature rather than thrown.
                Return False

            End Try

        End Function

        ' Reads the length of next data block from a byte array, then copy the data into byte array and return it as a return value
        Private Shared Function ReadChunk(ByRef index As Integer, ByVal buffer As Byte()) As Byte()
            ' The length prefix is a single byte, so a chunk holds at most 255 bytes. For example,
            ' with index 0 and a buffer starting {3, a, b, c}, it returns {a, b, c} and moves
            ' index to 4, the next length byte.
            Dim chunk As Byte() = New Byte(CType(buffer(index), Integer) - 1) {}
            Array.Copy(buffer, index + 1, chunk, 0, chunk.Length)
            index = index + 1 + chunk.Length

            Return chunk
        End Function

    End Class

    Friend Class LicenseData

        ''' <summary>
        ''' IssuedDate and StartDate default to today's date with no time part; like the other
        ''' defaults, they are kept when the loaded text lacks their key.
        ''' </summary>
        Friend IssuedDate As Date = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
        Friend StartDate As Date = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
        Friend ResetDate As Date = New Date(1700, 1, 1)
        Friend GraceDays As Integer
        Friend ValidityDays As Integer
        Friend LicenseVersion As Integer = 1
        Friend MachineHash As ULong
        Friend ReminderDays As Integer
        Friend CustomerId As String = ""
        Friend IsActive As Boolean = True
        Friend Company As String = ""
        Friend Note As String = ""

        ''' <summary>
        ''' Holds the name/value text while Encrypt builds it and the Base64 ciphertext afterwards;
        ''' AppendField and AppendValue both append to it.
        ''' </summary>
        Private _serializedBuffer As String = ""

        Public Sub New()

        End Sub

        Friend Function TryLoad(ByVal encodedText As String, ByVal key As Byte(), ByVal iv As Byte()) As Boolean

            ' The Base64 decode and decryption run outside the Try, so bad Base64, a wrong key or
            ' IV, or a bad final block throws to the caller instead of returning False.
            Dim cipherBytes As Byte() = Convert.FromBase64String(encodedText)
            Dim algorithm As SymmetricAlgorithm = StringTable.CreateSymmetricAlgorithm()
            algorithm.Mode = CipherMode.CBC
            Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(key, iv)
            Dim output As New MemoryStream
            Dim cryptoStream As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
            cryptoStream.Write(cipherBytes, 0, cipherBytes.Length)
            cryptoStream.FlushFinalBlock()
            Dim plainBytes As Byte() = output.ToArray
            output.Close()
            cryptoStream.Close()

            ' The plaintext is decoded as UTF-16 to match Encrypt, which encodes with
            ' Encoding.Unicode.
            encodedText = System.Text.Encoding.Unicode.GetString(plainBytes, 0, plainBytes.Length)
            Try

                ' Entries are read as pairs: even positions are names, the following odd positions
                ' are values. A value containing '|' would shift every later pair out of step.
                Dim parts As String() = encodedText.Split("|"c)
                Dim i As Integer = 0
                ' Integer division drops an unpaired last entry; for example, 5 parts give 2 pairs
                ' and the fifth part is ignored.
                For i = 0 To (parts.Length \ 2) - 1
                    ' Names that match no key are skipped. If a name repeats, the later value
                    ' overwrites the earlier one.
                    If parts(i * 2) = LicenseKeys.GraceDaysKey Then
                        GraceDays = ParseInt(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.ResourceString28 Then
                        ValidityDays = ParseInt(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.LicenseVersionKey Then
                        LicenseVersion = ParseInt(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.ReminderDaysKey Then
                        ReminderDays = ParseInt(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.MachineHashKey Then
                        MachineHash = ParseULong(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.IssuedDateKey Then
                        IssuedDate = ParseDate(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.ResourceString33 Then
                        StartDate = ParseDate(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.ResetDateKey Then
                        ResetDate = ParseDate(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.IsActiveKey Then
                        IsActive = ParseBool(parts(i * 2 + 1))
                    ElseIf parts(i * 2) = LicenseKeys.CustomerIdKey Then
                        ' String fields are taken as they stand, with no parsing.
                        CustomerId = parts(i * 2 + 1)
                    ElseIf parts(i * 2) = LicenseKeys.CompanyKey Then
                        Company = parts(i * 2 + 1)
                    ElseIf parts(i * 2) = LicenseKeys.NoteKey Then
                        Note = parts(i * 2 + 1)
                    End If
                Next

            Catch
                ' Fields assigned before the failing pair keep their new values, so a False result
                ' can leave the object partly updated.
                Return False
            End Try

            Return True
        End Function

        Friend Function ParseBool(ByVal value As String) As Boolean

            ' Encrypt writes entry 28030 for True, so a saved True reads back as True; any other
            ' text, including the False marker, gives False.
            If value = StringTable.GetString(28030) Then
                Return True
            Else
                Return False
            End If

        End Function

        Friend Function ParseInt(ByVal value As String) As Integer

            ' Convert.ToInt32 throws on empty or non-numeric text, which ends TryLoad with False.
            Return Convert.ToInt32(value)

        End Function

        Friend Function ParseULong(ByVal value As String) As ULong

            Return Convert.ToUInt64(value)

        End Function

        Friend Function ParseDate(ByVal value As String) As Date

            ' The first eight characters are read as four year digits, two month digits and two
            ' day digits, matching how AppendValue writes dates. Text shorter than eight
            ' characters throws in Substring; out-of-range parts throw in the Date constructor;
            ' characters after the eighth are ignored.
            Dim yearText As String = value.Substring(0, 4)
            Dim monthText As String = value.Substring(4, 2)
            Dim dayText As String = value.Substring(6, 2)

            Return New Date(Convert.ToInt32(yearText), Convert.ToInt32(monthText), Convert.ToInt32(dayText))

        End Function

        Friend Function Encrypt(ByVal key As Byte(), ByVal iv As Byte()) As String

            ' The buffer is cleared first so AppendField adds no separator before the first name
            ' and leftover Base64 from an earlier call is discarded.
            _serializedBuffer = ""
            ' The resulting text alternates name, separator and value for twelve fields, giving 24
            ' items. TryLoad matches by name, so the order here does not have to match any order
            ' on the reading side.
            AppendField(LicenseKeys.GraceDaysKey)
            AppendValue(GraceDays)
            AppendField(LicenseKeys.ResourceString28)
            AppendValue(ValidityDays)
            AppendField(LicenseKeys.LicenseVersionKey)
            AppendValue(LicenseVersion)
            AppendField(LicenseKeys.ReminderDaysKey)
            AppendValue(ReminderDays)
            AppendField(LicenseKeys.MachineHashKey)
            AppendValue(MachineHash)
            AppendField(LicenseKeys.IssuedDateKey)
            AppendValue(IssuedDate)
            AppendField(LicenseKeys.ResourceString33)
            AppendValue(StartDate)
            AppendField(LicenseKeys.ResetDateKey)
            AppendValue(ResetDate)
            AppendField(LicenseKeys.IsActiveKey)
            AppendValue(IsActive)
            AppendField(LicenseKeys.CustomerIdKey)
            AppendValue(CustomerId)
            AppendField(LicenseKeys.CompanyKey)
            AppendValue(Company)
            AppendField(LicenseKeys.NoteKey)
            AppendValue(Note)

            ' UTF-16 encoding here is what TryLoad assumes when it decodes.
            Dim bytesToEncrypt As Byte() = System.Text.Encoding.Unicode.GetBytes(_serializedBuffer)
            ' The mode is forced to CBC on the algorithm supplied by StringTable; key and iv must
            ' suit that algorithm, and the same pair must be passed to TryLoad.
            Dim algorithm As SymmetricAlgorithm = StringTable.CreateSymmetricAlgorithm()
            algorithm.Mode = CipherMode.CBC
            Dim encryptor As ICryptoTransform = algorithm.CreateEncryptor(key, iv)
            Dim output As New MemoryStream
            Dim cryptoStream As New CryptoStream(output, encryptor, CryptoStreamMode.Write)
            cryptoStream.Write(bytesToEncrypt, 0, bytesToEncrypt.Length)
            cryptoStream.FlushFinalBlock()
            Dim encryptedBytes As Byte() = output.ToArray
            output.Close()
            cryptoStream.Close()

            ' The buffer now holds the Base64 ciphertext, which is also what is returned.
            _serializedBuffer = Convert.ToBase64String(encryptedBytes)
            Return _serializedBuffer

        End Function

        Friend Sub AppendField(ByVal fieldName As String)

            ' A separator goes before each name except the first, so the text never begins with
            ' one.
            If _serializedBuffer.Length > 0 Then
                _serializedBuffer &= StringTable.GetString(31722)
            End If
            _serializedBuffer &= fieldName

        End Sub

        Friend Sub AppendValue(ByVal value As Object)

            ' A separator always precedes the value, pairing it with the name appended just
            ' before.
            _serializedBuffer &= StringTable.GetString(31722)
            If TypeOf value Is Integer Then
                _serializedBuffer &= DirectCast(value, Integer).ToString()
            ElseIf TypeOf value Is Date Then
                ' Dates are written as year, month and day with format strings 31728 and 31736,
                ' which ParseDate reads back by fixed positions.
                _serializedBuffer &= DirectCast(value, Date).Year.ToString(StringTable.GetString(31728)) & DirectCast(value, Date).Month.ToString(StringTable.GetString(31736)) & DirectCast(value, Date).Day.ToString(StringTable.GetString(31736))
            ElseIf TypeOf value Is ULong Then
                _serializedBuffer &= DirectCast(value, ULong).ToString()
            ElseIf TypeOf value Is String Then
                _serializedBuffer &= DirectCast(value, String).ToString()
            ElseIf TypeOf value Is Boolean Then
                If DirectCast(value, Boolean) = True Then
                    _serializedBuffer &= StringTable.GetString(28030)
                Else
                    _serializedBuffer &= StringTable.GetString(31744)
                End If
            Else
                ' Values of any type other than the five handled above, such as Long or Short,
                ' throw instead of being written.
                Throw New System.Exception(StringTable.GetString(31750))
            End If

        End Sub

    End Class

End Class
End Namespace
