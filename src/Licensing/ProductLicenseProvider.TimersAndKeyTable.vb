Imports System.Security.Cryptography

Namespace Licensing

    Partial Friend Class ProductLicenseProvider
        Inherits System.ComponentModel.LicenseProvider

        Partial Private Class UsageExpiryTimer
            ''' <summary>
            ''' Disposed by CheckExpiry once the expiry actions begin, so later ticks of this timer
            ''' stop arriving.
            ''' </summary>
            Friend ExpiryTimer As System.Threading.Timer
            Friend Usage As UsageCounter
            ''' <summary>
            ''' Set after this instance adds one to Usage.Count, so repeated ticks past the deadline
            ''' count this timer only once.
            ''' </summary>
            Private _counted As Boolean
            Private _settings As LicenseOptions
            ''' <summary>
            ''' Holds IssuedDate, which CheckExpiry moves to the latest clock reading it sees and
            ''' persists through SaveState.
            ''' </summary>
            Private _state As LicenseData
            Private _licenseType As Type

            ''' <summary>
            ''' Timer callback; the state argument is ignored. All work runs under
            ''' ProductLicenseProvider.SyncRoot, so it cannot interleave with the other expiry
            ''' checks that take the same lock.
            ''' </summary>
            Friend Sub CheckExpiry(timerState As Object)
                Dim message As String
                SyncLock ProductLicenseProvider.SyncRoot
                    ' IssuedDate only moves forward. When the clock reads earlier than the stored
                    ' value, the value is left as is, so setting the clock back does not drop the
                    ' comparison below NextCheck again.
                    If DateTime.Compare(DateTime.Now, _state.IssuedDate) >= 0 Then
                        _state.IssuedDate = DateTime.Now
                        ' Saved on every forward move so the latest time seen survives a restart.
                        ProductLicenseProvider.SaveState(_state, _licenseType, True, Nothing)
                    End If
                    ' Reached once the latest recorded time is at or past NextCheck. Before that,
                    ' a tick only updates the stored time.
                    If _state.IssuedDate >= _settings.NextCheck Then
                        If Not _counted Then
                            Usage.Count += 1
                            _counted = True
                        End If
                        ' With UseLimit, the expiry acts only when Count has reached Limit. For
                        ' example, with Limit 2 the first counted hit leaves Count at 1 and
                        ' nothing happens; the action runs once Count is 2. Without UseLimit, any
                        ' positive Count triggers it, and that holds right after this instance has
                        ' counted itself.
                        If (_settings.UseLimit AndAlso Usage.Limit <= Usage.Count) OrElse (Not _settings.UseLimit AndAlso Usage.Count > 0) Then
                            ' Every exception in the expiry actions is caught and dropped, so the
                            ' callback returns normally to the timer thread.
                            Try
                                ' RequireNetwork selects which expired status is recorded. The
                                ' updated license bytes are then written back to whichever
                                ' location the host reports.
                                If _settings IsNot Nothing AndAlso _settings.RequireNetwork Then
                                    LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.FullVersionExpired)
                                Else
                                    LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.EvaluationExpired)
                                End If
                                If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.HDD Then
                                    LicensingHost.LicenseHost.GetInstance().SaveToDisk(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                                End If
                                If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.ExternalAssembly Then
                                    LicensingHost.LicenseHost.GetInstance().SaveToAssembly(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                                End If
                                ' Stops further callbacks before the message is shown. Otherwise,
                                ' ticks firing during the wait would queue on SyncRoot and then
                                ' repeat the expiry steps.
                                ExpiryTimer.Dispose()
                                If _settings.AllowMigration Then
                                    ' The message is the ActivationUrl template, with the BuildKey
                                    ' placeholder replaced by NextCheck and DateKey by the current
                                    ' time, both in the default string format of the current
                                    ' culture.
                                    message = _settings.ActivationUrl
                                    message = message.Replace(LicenseKeys.BuildKey, _settings.NextCheck.ToString())
                                    message = message.Replace(LicenseKeys.DateKey, DateTime.Now.ToString())
                                    ' With AllowExport, and when IsLicensed holds, a reminder
                                    ' timer is started with RetryCount as its due time and a 30000
                                    ' ms period. The main window is also disabled before the
                                    ' message appears; a failure to disable it is ignored.
                                    If _settings.AllowExport Then
                                        If ProductLicenseProvider.IsLicensed Then
                                            ReminderTimerHolder.ReminderTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ReminderTimerHolder().OnTick), Nothing, ProductLicenseProvider.RetryCount, 30000)
                                        End If
                                        Try
                                            ProductLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                        Catch
                                        End Try
                                    End If
                                    ' Shown only when AllowMigration is set. With AllowExport, the
                                    ' process is ended right after it.
                                    ProductLicenseProvider.ShowMessage(message)
                                End If
                                If _settings.AllowExport Then
                                    Try
                                        ' Ends the process with exit code 1; a failure here is
                                        ' ignored and the method returns.
                                        ProductLicenseProvider.TerminateProcess(ProductLicenseProvider.GetCurrentProcess(), 1)
                                    Catch
                                    End Try
                                    Return
                                End If
                            Catch
                            End Try
                        End If
                    End If
                End SyncLock
            End Sub
        End Class

        ''' <summary>
        ''' Day-based variant: counts calendar days of use in _state.LicenseVersion and starts the
        ''' expiry path once that count exceeds _settings.CacheDays.
        ''' </summary>
        Private Class DaysExpiryTimer
            Friend Shared Instance As DaysExpiryTimer
            Friend CheckTimer As System.Threading.Timer
            Private _settings As LicenseOptions
            Private _state As LicenseData
            Friend Usage As UsageCounter
            Private _counted As Boolean
            Private _licenseType As Type
            Private _payloadBytes As Byte() = New Byte() {}
            Private _keyBytes As Byte() = New Byte() {}

            ''' <summary>
            ''' The arrays are kept as the same references passed in, not copies.
            ''' </summary>
            Public Sub New(settings As LicenseOptions, state As LicenseData, licenseType As Type, payloadBytes As Byte(), keyBytes As Byte())
                _settings = settings
                _state = state
                _licenseType = licenseType
                _payloadBytes = payloadBytes
                _keyBytes = keyBytes
            End Sub

            ''' <summary>
            ''' Works even when CheckTimer was never assigned; afterwards the shared Instance is
            ''' Nothing.
            ''' </summary>
            Public Sub [Stop]()
                If CheckTimer IsNot Nothing Then
                    CheckTimer.Dispose()
                End If
                Instance = Nothing
            End Sub

            ''' <summary>
            ''' Uses the same lock and the same expiry sequence as CheckExpiry; only the measure of
            ''' use differs.
            ''' </summary>
            Friend Sub CheckDays(timerState As Object)
                Dim previousDays As Integer
                Dim today As DateTime
                Dim remaining As Integer
                Dim message As String
                SyncLock ProductLicenseProvider.SyncRoot
                    previousDays = _state.LicenseVersion
                    ' previousDays equals LicenseVersion, so this test is true exactly when the
                    ' whole-day distance between now and StartDate is non-zero, in either
                    ' direction.
                    If previousDays <> _state.LicenseVersion + Math.Abs(DateTime.Now.Subtract(_state.StartDate).Days) Then
                        If DateTime.Now.CompareTo(_state.StartDate) > 0 Then
                            ' Days are added only when the clock is past StartDate. Example:
                            ' StartDate Monday 00:00 and now Wednesday 10:00 give a span of 2 days
                            ' 10 hours, so Days is 2, LicenseVersion grows by 2 and StartDate
                            ' becomes Wednesday 00:00.
                            _state.LicenseVersion += Math.Abs(DateTime.Now.Subtract(_state.StartDate).Days)
                        End If
                        ' StartDate is reset to today's midnight even when the clock is behind it.
                        ' In that case no days are added, and counting restarts from the earlier
                        ' date.
                        today = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day)
                        _state.StartDate = today
                        ' The host receives the new day total before the state is saved with it.
                        LicensingHost.LicenseHost.GetInstance().SetDaysUsed(_state.LicenseVersion)
                        ProductLicenseProvider.SaveState(_state, _licenseType, True, Nothing)
                    End If
                    ' The test is strictly greater: with CacheDays 30, the expiry path starts on
                    ' day 31.
                    If _state.LicenseVersion > _settings.CacheDays Then
                        If Not _counted Then
                            Usage.Count += 1
                            _counted = True
                        End If
                        If (_settings.UseLimit AndAlso Usage.Limit <= Usage.Count) OrElse (Not _settings.UseLimit AndAlso Usage.Count > 0) Then
                            Try
                                If _settings IsNot Nothing AndAlso _settings.RequireNetwork Then
                                    LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.FullVersionExpired)
                                Else
                                    LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.EvaluationExpired)
                                End If
                                If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.HDD Then
                                    LicensingHost.LicenseHost.GetInstance().SaveToDisk(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                                End If
                                If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.ExternalAssembly Then
                                    LicensingHost.LicenseHost.GetInstance().SaveToAssembly(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                                End If
                                CheckTimer.Dispose()
                                If _settings.AllowRename Then
                                    ' This branch runs only when LicenseVersion exceeds CacheDays,
                                    ' so the difference is negative and the clamp makes it 0.
                                    remaining = _settings.CacheDays - _state.LicenseVersion
                                    If remaining < 0 Then
                                        remaining = 0
                                    End If
                                    ' ServerUrl serves as the message template: RegionKey becomes
                                    ' the days used, EditionKey the day limit and LanguageKey the
                                    ' remaining days.
                                    message = _settings.ServerUrl
                                    message = message.Replace(LicenseKeys.RegionKey, _state.LicenseVersion.ToString())
                                    message = message.Replace(LicenseKeys.EditionKey, _settings.CacheDays.ToString())
                                    message = message.Replace(LicenseKeys.LanguageKey, remaining.ToString())
                                    If _settings.AllowExport Then
                                        If ProductLicenseProvider.IsLicensed Then
                                            ReminderTimerHolder.ReminderTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ReminderTimerHolder().OnTick), Nothing, ProductLicenseProvider.RetryCount, 30000)
                                        End If
                                        Try
                                            ProductLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                        Catch
                                        End Try
                                    End If
                                    ProductLicenseProvider.ShowMessage(message)
                                End If
                                If _settings.AllowExport Then
                                    Try
                                        ProductLicenseProvider.TerminateProcess(ProductLicenseProvider.GetCurrentProcess(), 1)
                                    Catch
                                    End Try
                                    Return
                                End If
                            Catch
                            End Try
                        End If
                    End If
                End SyncLock
            End Sub
        End Class

        ''' <summary>
        ''' Run-based variant: every callback counts as one run in _state.ValidityDays, and the
        ''' expiry path starts once that count reaches _settings.PollSeconds.
        ''' </summary>
        Private Class RunCountExpiryTimer
            Friend Shared Instance As RunCountExpiryTimer
            Friend RunTimer As System.Threading.Timer
            Private _settings As LicenseOptions
            Private _state As LicenseData
            Friend _usage As UsageCounter
            Private _counted As Boolean
            Private _licenseType As Type
            Private _payloadBytes As Byte() = New Byte() {}
            Private _keyBytes As Byte() = New Byte() {}

            Public Sub [Stop]()
                If RunTimer IsNot Nothing Then
                    RunTimer.Dispose()
                End If
                Instance = Nothing
            End Sub

            Public Sub New(settings As LicenseOptions, state As LicenseData, licenseType As Type, payloadBytes As Byte(), keyBytes As Byte())
                _settings = settings
                _state = state
                _licenseType = licenseType
                _payloadBytes = payloadBytes
                _keyBytes = keyBytes
            End Sub

            ''' <summary>
            ''' Each invocation increments the run count, reports it to the host and saves it before
            ''' any limit test, so the run is recorded even when the process is then ended.
            ''' </summary>
            Friend Sub CheckRuns(timerState As Object)
                Dim remaining As Integer
                Dim message As String
                SyncLock ProductLicenseProvider.SyncRoot
                    _state.ValidityDays += 1
                    LicensingHost.LicenseHost.GetInstance().SetRunsUsed(_state.ValidityDays)
                    ProductLicenseProvider.SaveState(_state, _licenseType, True, Nothing)
                    ' The test is inclusive: with PollSeconds 5, the fifth counted run starts the
                    ' expiry path.
                    If _state.ValidityDays >= _settings.PollSeconds Then
                        If Not _counted Then
                            _usage.Count += 1
                            _counted = True
                        End If
                        If (_settings.UseLimit AndAlso _usage.Limit <= _usage.Count) OrElse (Not _settings.UseLimit AndAlso _usage.Count > 0) Then
                            If _settings IsNot Nothing AndAlso _settings.RequireNetwork Then
                                LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.FullVersionExpired)
                            Else
                                LicensingHost.LicenseHost.GetInstance().SetStatus(IntelliLock.Licensing.LicenseStatus.EvaluationExpired)
                            End If
                            If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.HDD Then
                                LicensingHost.LicenseHost.GetInstance().SaveToDisk(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                            End If
                            If LicensingHost.LicenseHost.GetInstance().GetLocation() = IntelliLock.Licensing.LicenseLocation.ExternalAssembly Then
                                LicensingHost.LicenseHost.GetInstance().SaveToAssembly(LicensingHost.LicenseHost.GetInstance().GetLicenseBytes())
                            End If
                            RunTimer.Dispose()
                            If _settings.AllowRemote Then
                                ' As in the day check, runs used are at least the limit here, so
                                ' remaining is 0 after the clamp. For example, 5 runs against a
                                ' limit of 5 give 0 directly.
                                remaining = _settings.PollSeconds - _state.ValidityDays
                                If remaining < 0 Then
                                    remaining = 0
                                End If
                                ' ContactEmail is the template: CountKey becomes the runs used,
                                ' ExpiryWarningKey the run limit and ReleaseKey the remaining
                                ' runs.
                                message = _settings.ContactEmail
                                message = message.Replace(LicenseKeys.CountKey, _state.ValidityDays.ToString())
                                message = message.Replace(LicenseKeys.ExpiryWarningKey, _settings.PollSeconds.ToString())
                                message = message.Replace(LicenseKeys.ReleaseKey, remaining.ToString())
                                If _settings.AllowExport Then
                                    If ProductLicenseProvider.IsLicensed Then
                                        ReminderTimerHolder.ReminderTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ReminderTimerHolder().OnTick), Nothing, ProductLicenseProvider.RetryCount, 30000)
                                    End If
                                    Try
                                        ProductLicenseProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch
                                    End Try
                                End If
                                ProductLicenseProvider.ShowMessage(message)
                            End If
                            If _settings.AllowExport Then
                                Try
                                    ProductLicenseProvider.TerminateProcess(ProductLicenseProvider.GetCurrentProcess(), 1)
                                Catch
                                End Try
                            End If
                        End If
                    End If
                End SyncLock
            End Sub
        End Class

        ''' <summary>
        ''' The attribute ties this class to ProductLicenseProvider for the component-model license
        ''' machinery.
        ''' </summary>
        <System.ComponentModel.LicenseProvider(GetType(ProductLicenseProvider))>
        Private Class LicenseValidator
            Private Sub ValidateLicense()
                ' LicenseManager.Validate throws LicenseException when no valid license can be
                ' obtained for the resolved type, so this method returns only on success.
                System.ComponentModel.LicenseManager.Validate(Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554494)))
            End Sub
        End Class

        ''' <summary>
        ''' A License that only carries a key string and its owner object.
        ''' </summary>
        Private Class PendingLicense
            Inherits System.ComponentModel.License

            Private _owner As Object
            Private _key As String

            Public Sub New(owner As Object, key As String)
                _owner = owner
                _key = key
            End Sub

            Public Overrides ReadOnly Property LicenseKey As String
                Get
                    Return _key
                End Get
            End Property

            ''' <summary>
            ''' Holds nothing that needs releasing, so Dispose does nothing.
            ''' </summary>
            Public Overrides Sub Dispose()
            End Sub
        End Class

        Partial Friend Class LicenseKeyTable
            Inherits RSA

            Private Const BlockTypePublic As Integer = 1 ' &H1
            Private Const BlockTypeEncrypt As Integer = 2 ' &H2
            ''' <summary>
            ''' The DigestInfo prefix of an MD5 hash, with byte 13 zeroed as VerifySignature compares it.
            ''' </summary>
            Friend Shared Sha1DigestPrefix As Byte() = New Byte() {&H30, &H20, &H30, &HC, &H6, &H8, &H2A, &H86, &H48, &H86, &HF7, &HD, &H2, &H0, &H5, &H0, &H4, &H10}
            ''' <summary>
            ''' Key length in bytes. Every transform input, every transform output and every
            ''' signature must have exactly this length.
            ''' </summary>
            Friend _keySizeBytes As Integer
            ''' <summary>
            ''' Key components; any of them may be Nothing when the loaded key lacks it. The
            ''' transforms use only _modulus, _exponent and _d.
            ''' </summary>
            Friend _modulus As BigNumber
            Friend _exponent As BigNumber
            Friend _p As BigNumber
            Friend _q As BigNumber
            Friend _dp As BigNumber
            Friend _dq As BigNumber
            Friend _inverseQ As BigNumber
            Friend _d As BigNumber

            ''' <summary>
            ''' Defaults to 256 bytes, a 2048-bit key.
            ''' </summary>
            Public Sub New()
                Me._keySizeBytes = 256
            End Sub

            Public Sub New(keySize As Integer)
                ' Takes a size in bits: 1024 gives 128 bytes. Integer division drops any
                ' remainder, so 1020 gives 127.
                Me._keySizeBytes = keySize \ 8
            End Sub

            ''' <summary>
            ''' Parses an XML key by walking its nodes with MoveToContent. Components absent from
            ''' the input stay Nothing afterwards.
            ''' </summary>
            Public Overrides Sub FromXmlString(xmlString As String)
                Dim stringReader As System.IO.StringReader = New System.IO.StringReader(xmlString)
                Dim reader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(stringReader)
                Dim nodeType As System.Xml.XmlNodeType
                Dim name As String
                ' All components are cleared first, so no part of a previously loaded key carries
                ' into the new one.
                Me._d = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._modulus = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._inverseQ = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._dq = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._dp = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._q = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._p = CType(Nothing, ProductLicenseProvider.BigNumber)
                Me._exponent = CType(Nothing, ProductLicenseProvider.BigNumber)

                While True
                    nodeType = reader.MoveToContent()

                    Select Case nodeType
                        Case System.Xml.XmlNodeType.None
                            ' None means the reader has reached the end of the input.
                            Exit While
                        Case System.Xml.XmlNodeType.Element
                            name = reader.Name

                            ' Each component is tried against its element name from the string
                            ' table. A match consumes the whole element, so the loop moves to the
                            ' next node without further reading, and a repeated element overwrites
                            ' the earlier value.
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36752), Me._modulus) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36770), Me._exponent) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36790), Me._p) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36796), Me._q) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36802), Me._dp) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36810), Me._dq) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(36818), Me._inverseQ) Then
                                Continue While
                            End If
                            If ProductLicenseProvider.LicenseKeyTable.ReadParameter(reader, name, ResourceHost.StringTable.GetString(31666), Me._d) Then
                                Continue While
                            End If
                            ' For an element with no matching name, this steps past its start tag
                            ' and any text it holds. A wrapper element is therefore entered, and
                            ' its child elements are read on the next passes.
                            reader.ReadString()
                        Case System.Xml.XmlNodeType.EndElement
                            ' Consumes closing tags, chiefly the one of a wrapper element.
                            reader.ReadEndElement()
                        Case Else
                            ' Any other content node left after MoveToContent, such as stray text
                            ' or CDATA, rejects the input.
                            Throw New ArgumentException()
                    End Select
                End While
            End Sub

            ''' <summary>
            ''' Modulus and Exponent are always wrapped, while each private component is set only
            ''' when present. Importing a public key therefore leaves _d as Nothing, and
            ''' PrivateTransform then refuses to run.
            ''' </summary>
            Public Overrides Sub ImportParameters(parameters As RSAParameters)
                Me._modulus = New BigNumber(parameters.Modulus)
                Me._exponent = New BigNumber(parameters.Exponent)
                Me._p = If((Not Object.ReferenceEquals(parameters.P, Nothing)), New BigNumber(parameters.P), Nothing)
                Me._q = If((Not Object.ReferenceEquals(parameters.Q, Nothing)), New BigNumber(parameters.Q), Nothing)
                Me._dp = If((Not Object.ReferenceEquals(parameters.DP, Nothing)), New BigNumber(parameters.DP), Nothing)
                Me._dq = If((Not Object.ReferenceEquals(parameters.DQ, Nothing)), New BigNumber(parameters.DQ), Nothing)
                Me._inverseQ = If((Not Object.ReferenceEquals(parameters.InverseQ, Nothing)), New BigNumber(parameters.InverseQ), Nothing)
                Me._d = If((Not Object.ReferenceEquals(parameters.D, Nothing)), New BigNumber(parameters.D), Nothing)
            End Sub

            ''' <summary>
            ''' With includePrivateParameters, every private component must have been loaded, since
            ''' each one is read without a Nothing check.
            ''' </summary>
            Public Overrides Function ExportParameters(includePrivateParameters As Boolean) As RSAParameters
                Dim result As RSAParameters = New RSAParameters()
                result.Modulus = Me._modulus.GetBytes()
                result.Exponent = Me._exponent.GetBytes()

                If includePrivateParameters Then
                    result.P = Me._p.GetBytes()
                    result.Q = Me._q.GetBytes()
                    result.DP = Me._dp.GetBytes()
                    result.DQ = Me._dq.GetBytes()
                    result.InverseQ = Me._inverseQ.GetBytes()
                    result.D = Me._d.GetBytes()
                End If

                Return result
            End Function

            ''' <summary>
            ''' Raw RSA with the public exponent and no padding. It checks the length, that a
            ''' modulus is loaded and that the input is below the modulus, then returns
            ''' value^exponent mod modulus.
            ''' </summary>
            Public Function PublicTransform(data As Byte()) As Byte()
                If data.Length <> Me._keySizeBytes Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36838))
                If Object.ReferenceEquals(Me._modulus, Nothing) Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36910))
                Dim value As BigNumber = New BigNumber(data)
                If value >= Me._modulus Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36936))
                value = value.ModPow(Me._exponent, Me._modulus)
                Dim result As Byte() = value.GetBytes()
                ' GetBytes may return fewer bytes than the key size when the result has leading
                ' zeros. Padding restores the fixed width, so callers can index from the start, as
                ' VerifySignature does when it checks the leading 00 01.
                Return PadToLength(result, Me._keySizeBytes)
            End Function

            ''' <summary>
            ''' Raw RSA with the private exponent d, without the CRT components; it needs both _d
            ''' and _modulus loaded.
            ''' </summary>
            Public Function PrivateTransform(data As Byte()) As Byte()
                If data.Length <> Me._keySizeBytes Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36838))
                If Object.ReferenceEquals(Me._d, Nothing) Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36982))
                Dim value As BigNumber = New BigNumber(data)
                If value >= Me._modulus Then Throw New ArgumentException(ResourceHost.StringTable.GetString(36936))
                value = value.ModPow(Me._d, Me._modulus)
                Dim result As Byte() = value.GetBytes()
                Return PadToLength(result, Me._keySizeBytes)
            End Function

            ''' <summary>
            ''' Checks a PKCS #1 v1.5 style block over a 16-byte hash: 00 01, a run of FF bytes, a
            ''' 00 separator, then exactly 34 bytes holding an 18-byte digest prefix followed by the
            ''' hash.
            ''' </summary>
            Public Function VerifySignature(hash As Byte(), signature As Byte()) As Boolean
                Dim length As Integer = signature.Length
                ' A wrong-length signature returns False here instead of letting PublicTransform
                ' throw.
                If length <> Me._keySizeBytes Then Return False
                Dim block As Byte() = Me.PublicTransform(signature)
                If block(0) <> 0 OrElse block(1) <> 1 Then Return False
                Dim blockLength As Integer = block.Length
                Dim index As Integer = 2

                ' The bytes after 00 01 must be FF until the first 00. Any other value ends the
                ' loop, and the method returns False.
                While index < blockLength - 1
                    Dim current As Byte = block(index)
                    If current = 0 Then
                        index += 1
                        Dim remaining As Integer = blockLength - index

                        ' With a 256-byte key, the separator must sit at offset 221: 2 header
                        ' bytes plus 219 FF bytes. Index 222 then leaves 256 - 222 = 34 bytes, and
                        ' any other separator position fails.
                        If remaining = 34 Then
                            If block(index + 13) <> 5 Then Return False
                            ' Byte 13 of the prefix must be 5 and is then set to 0, so that the
                            ' block matches Sha1DigestPrefix, which holds 0 at that position.
                            block(index + 13) = 0
                            If ProductLicenseProvider.LicenseKeyTable.CompareBytes(block, index, ProductLicenseProvider.LicenseKeyTable.Sha1DigestPrefix, 0, 18) = False Then Return False
                            ' Only the first 16 bytes of hash are compared; a shorter hash makes
                            ' the indexing fail.
                            Return ProductLicenseProvider.LicenseKeyTable.CompareBytes(block, index + 18, hash, 0, 16)
                        End If

                        Return False
                    ElseIf current <> 255 Then
                        Exit While
                    End If

                    index += 1
                End While

                Return False
            End Function

            Public Function VerifyData(data As Byte(), signature As Byte()) As Boolean
                ' The hash from ResourceHost.StringTable.ComputeHash must be at least 16 bytes
                ' long, because VerifySignature compares its first 16.
                Return Me.VerifySignature(ResourceHost.StringTable.ComputeHash(data), signature)
            End Function

            ''' <summary>
            ''' Reads the Base64 value of the element the reader stands on when its name is the expected
            ''' one.
            ''' </summary>
            Friend Shared Function ReadParameter(reader As System.Xml.XmlTextReader, name As String, expected As String, ByRef target As BigNumber) As Boolean
                ' On a name mismatch, neither the reader nor target is touched.
                ' Convert.FromBase64String throws FormatException on malformed text.
                If name <> expected Then Return False
                target = New BigNumber(Convert.FromBase64String(reader.ReadElementString()))
                Return True
            End Function

            ''' <summary>
            ''' Compares count bytes starting at each offset. A count of 0 returns True, and a range
            ''' running past the end of either array throws.
            ''' </summary>
            Friend Shared Function CompareBytes(a As Byte(), aOffset As Integer, b As Byte(), bOffset As Integer, count As Integer) As Boolean
                For i As Integer = 0 To count - 1
                    If a(aOffset + i) <> b(bOffset + i) Then Return False
                Next
                Return True
            End Function

            ''' <summary>
            ''' Left-pads a big-endian number with zero bytes to the key size.
            ''' </summary>
            Friend Shared Function PadToLength(data As Byte(), length As Integer) As Byte()
                ' Input that is already long enough is returned as the same array, neither
                ' truncated nor copied. Example: 255 bytes padded to 256 become a new array with
                ' one leading zero and the data at offset 1.
                If data.Length >= length Then Return data
                Dim result As Byte() = New Byte(length - 1) {}
                Array.Copy(data, 0, result, length - data.Length, data.Length)
                Return result
            End Function
        End Class

    End Class

End Namespace
