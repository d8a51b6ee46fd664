' Supplies licences to .NET components by deriving from LicenseProvider and checking a signed,
' encrypted licence file that the LicensingHost singleton supplies. GetLicense runs
' ValidateLicense directly, or hands it to a BackgroundWorker and returns a PendingLicense at
' once. ValidateLicense reports its outcome through host.SetStatus and the shared IsLicensed and
' CurrentSession fields. Every check path ends with LicenseHost.FinishCheck under SyncRoot: the
' synchronous path, the worker's completion handler and InitializeOnce. The file also holds Win32
' declarations, an adapter-list layout for GetAdaptersInfo and an unsigned big-number wrapper.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Licensing
<DesignTimeVisible(False)>
Partial Friend Class ProductLicenseProvider
    Inherits LicenseProvider

    Private Const ProductCode As Integer = 1718264361
    Private Const InvTwoPow31 As Double = 4.656612873077393E-10
    Private Const InvTwoPow32 As Double = 2.3283064365386963E-10
    Private Const SeedA As UInteger = 842502087UI
    Private Const SeedB As UInteger = 3579807591UI
    Private Const SeedC As UInteger = 273326509UI
    Private Const BitFlag30 As UInteger = 1073741824UI
    Private Const BitFlag31 As UInteger = 2147483648UI
    Private Const StateIdle As UInteger = 1UI
    Private Const StateBusy As UInteger = 2UI
    Private Const StateReady As UInteger = 1UI
    Private Const StateWaiting As UInteger = 2UI
    Private Const StateDone As UInteger = 3UI
    Private Const StateClosed As UInteger = 4UI

    ''' <summary>
    ''' One lock for the worker body, its completion handler and InitializeOnce, so two validations
    ''' never overwrite the shared status fields at the same time.
    ''' </summary>
    Friend Shared SyncRoot As Object = New Object()
    Friend Shared CacheLock As Object = New Object()
    Private Shared CachedLicenses As System.Collections.SortedList = New System.Collections.SortedList()
    Private Shared PendingResults As System.Collections.SortedList = New System.Collections.SortedList()
    ''' <summary>
    ''' Set when GetLicense starts a check; while it is set, later GetLicense calls return an empty
    ''' PendingLicense instead of starting a second check.
    ''' </summary>
    Private Shared IsChecking As Boolean = False
    Private Shared IsInitialized As Boolean = False
    Friend Shared KeyBytes As Byte() = New Byte() {}
    Private ChunkCount As UInteger
    Private ChunkIndex As UInteger
    Private ChunkOffset As UInteger
    Private ChunkLength As UInteger
    Private ReadState As UInteger
    ''' <summary>
    ''' The 32-byte key and 16-byte IV serve both ValidateLicense, which decrypts the licence text,
    ''' and SaveState, which re-encrypts it, so both must change together.
    ''' </summary>
    Friend Shared SecretKey As Byte() = New Byte(31) {}
    Friend Shared IvBytes As Byte() = New Byte(15) {}
    Friend Shared ExtraPrefix As String = ""
    Friend Shared LicenseUserText As String = ""
    Private Shared CheckTimer As System.Timers.Timer
    Private Shared LastCheckTime As DateTime
    ''' <summary>
    ''' Holds the last state written by SaveState, as the UTF-16 bytes of the encrypted text.
    ''' </summary>
    Private Shared CachedBlob As Byte() = New Byte() {}
    Private Shared IsValidated As Boolean = False
    Private Shared ProductEdition As String = String.Empty
    Private Shared ProductVersion As String = String.Empty
    Private Shared LicenseOwner As String = String.Empty
    Private Shared CachedId As String = String.Empty
    Private Shared IsActivated As Boolean = False
    Private Shared IsExpired As Boolean = False
    Private Shared SessionLock As Object = New Object()
    Private Shared IsRevoked As Boolean = False
    ''' <summary>
    ''' Cleared at the start of every ValidateLicense call and set again only after the hardware
    ''' hash matches, so a failed recheck withdraws an earlier success.
    ''' </summary>
    Friend Shared IsLicensed As Boolean = False
    Friend Shared RetryCount As Integer = -1
    ''' <summary>
    ''' The LicenseOptions whose signature check passed in the last successful validation; failed
    ''' checks leave the earlier value in place.
    ''' </summary>
    Friend Shared CurrentSession As ProductLicenseProvider.LicenseOptions = Nothing
    Private Shared ActiveKey As String = Nothing
    Friend Shared GeneratedKey As String = ""
    Friend Shared ClientId As String = ""
    Private Shared ErrorMessage As String = ""
    Private Shared HasError As Boolean = False
    Private Shared LastResponse As String = ""
    Private Shared IsOnline As Boolean = False
    Private Shared HostName As String = ""
    Private Shared IsSynced As Boolean = False
    Private Shared ProxyUrl As String = ""
    Private Shared IsLoaded As Boolean = False
    Private Shared FeatureFlags As Hashtable = New Hashtable()
    Private Shared FeatureNote As String = ""
    Private Shared IsAllowed As Boolean = False
    Private Shared Token As String = ""
    Private Shared IsCached As Boolean = False
    Private Shared Signature As String = ""
    Private Shared IsEnabled As Boolean = False
    Private Shared RegistryMap As Hashtable = New Hashtable()
    Private Shared Region As String = ""
    Private Shared IsLocked As Boolean = False
    Private Shared Nonce As String = ""
    Private Shared IsDirty As Boolean = False

    <DllImport("user32.dll", EntryPoint:="EnableWindow")>
    Friend Shared Function EnableWindow(hWnd As IntPtr, bEnable As Boolean) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetModuleFileName", SetLastError:=True)>
    Public Shared Function GetModuleFileName(<[In]> hModule As IntPtr, <Out> lpFilename As StringBuilder, <[In], MarshalAs(UnmanagedType.U4)> nSize As Integer) As UInteger
    End Function

    <DllImport("kernel32.dll", EntryPoint:="TerminateProcess", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function TerminateProcess(hProcess As IntPtr, uExitCode As Integer) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="GetCurrentProcess", CharSet:=CharSet.Ansi, SetLastError:=True)>
    Friend Shared Function GetCurrentProcess() As IntPtr
    End Function

    <DllImport("kernel32", EntryPoint:="GetFileSize", SetLastError:=True)>
    Private Shared Function GetFileSize(hFile As UInteger, lpFileSizeHigh As IntPtr) As UInteger
    End Function

    <DllImport("kernel32", EntryPoint:="ReadFile", SetLastError:=True)>
    Private Shared Function ReadFile(hFile As UInteger, lpBuffer As Byte(), nNumberOfBytesToRead As UInteger, ByRef lpNumberOfBytesRead As UInteger, lpOverlapped As IntPtr) As UInteger
    End Function

    ''' <summary>
    ''' This overload returns the handle as UInteger so it can be passed straight to the ReadFile,
    ''' WriteFile, GetFileSize and CloseHandle declarations, which take UInteger handles.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInteger, dwShareMode As UInteger, lpSecurityAttributes As IntPtr, dwCreationDisposition As UInteger, dwFlagsAndAttributes As UInteger, hTemplateFile As IntPtr) As UInteger
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInteger, dwShareMode As Integer, lpSecurityAttributes As IntPtr, dwCreationDisposition As Integer, dwFlagsAndAttributes As Integer, hTemplateFile As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
    Private Shared Function WriteFile(hFile As UInteger, lpBuffer As Byte(), nNumberOfBytesToWrite As UInteger, ByRef lpNumberOfBytesWritten As UInteger, lpOverlapped As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
    Private Shared Function CloseHandle(hObject As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' The buffer size is passed by reference so that the call can report how many bytes the
    ''' adapter list needs.
    ''' </summary>
    <DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)>
    Friend Shared Function GetAdaptersInfo(pAdapterInfo As IntPtr, ByRef pBufOutLen As Long) As Integer
    End Function

    Private Shared Function GetProductCode() As Integer
        Return ProductCode
    End Function

    Private Sub OnLicenseWork(sender As Object, e As DoWorkEventArgs)
        ' The array order (context, type, instance, allowExceptions) must match the array that
        ' GetLicense passes to RunWorkerAsync.
        Dim args As Object() = CType(e.Argument, Object())
        Dim context As LicenseContext = TryCast(args(0), LicenseContext)
        Dim licensedType As Type = TryCast(args(1), Type)
        Dim instance As Object = args(2)
        Dim allowExceptions As Boolean = CBool(args(3))
        ' The worker's result goes to e.Result, and the completion handler does not read it back;
        ' callers learn the outcome through the host's status and IsLicensed.
        SyncLock SyncRoot
            e.Result = ValidateLicense(context, licensedType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
        End SyncLock
    End Sub

    Private Sub OnLicenseWorkCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        SyncLock SyncRoot
            LicensingHost.LicenseHost.FinishCheck()
        End SyncLock
    End Sub

    Public Overrides Function GetLicense(context As LicenseContext, licensedType As Type, instance As Object, allowExceptions As Boolean) As License
        ' Set before the re-entrancy test, so even a call that is turned away marks on the host
        ' that a check has started.
        LicensingHost.LicenseHost.CheckStarted = True
        If IsChecking Then
            Return New ProductLicenseProvider.PendingLicense(Me, "")
        End If
        IsChecking = True
        Dim runAsync As Boolean = True
        ' A missing context counts as runtime; only a design-time context forces the check to run
        ' on the calling thread.
        If context IsNot Nothing AndAlso context.UsageMode = LicenseUsageMode.Designtime Then
            runAsync = False
        End If
        Dim worker As BackgroundWorker
        Dim result As License
        If GetProductCode() <> ProductCode Then
            If runAsync Then
                worker = New BackgroundWorker()
                AddHandler worker.DoWork, AddressOf OnLicenseWork
                AddHandler worker.RunWorkerCompleted, AddressOf OnLicenseWorkCompleted
                ' On this path GetLicense returns before validation ends, and the host is told of
                ' the end by OnLicenseWorkCompleted instead of by the lines below.
                worker.RunWorkerAsync(New Object() {context, licensedType, instance, allowExceptions})
                Return New ProductLicenseProvider.PendingLicense(Me, "")
            End If
        End If
        result = ValidateLicense(context, licensedType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
        ' Cleared only after a synchronous check, and before FinishCheck, so the host sees the
        ' provider as free again.
        IsChecking = False
        LicensingHost.LicenseHost.FinishCheck()
        Return result
    End Function

    Friend Shared Sub InitializeOnce()
        If Not IsInitialized Then
            IsInitialized = True
            SyncLock SyncRoot
                ' Runs one check with no context, against the type that the resolver gives for
                ' this handle, and discards the returned License. What it leaves behind is the
                ' host status, IsLicensed and CurrentSession.
                Call New ProductLicenseProvider().ValidateLicense(Nothing, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554494)), True, True, False, False, False, "", "", Nothing, False, False, False)
                LicensingHost.LicenseHost.FinishCheck()
            End SyncLock
        End If
    End Sub

    Friend Shared Function FormatLicenseError(message As String) As String
        Dim contextName As String = GetContextDescription(LicenseManager.CurrentContext)
        ' The two format arguments are the usage mode (empty without a context) and the assembly's
        ' simple name joined by a table string to the message. FormatLicenseWarning differs only
        ' in the format entry it reads.
        Return String.Format(ResourceHost.StringTable.GetString(27740), contextName, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554487)).Assembly.GetName().Name & ResourceHost.StringTable.GetString(27766) & message)
    End Function

    Friend Shared Function FormatLicenseWarning(message As String) As String
        Dim contextName As String = GetContextDescription(LicenseManager.CurrentContext)
        Return String.Format(ResourceHost.StringTable.GetString(27772), contextName, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554487)).Assembly.GetName().Name & ResourceHost.StringTable.GetString(27766) & message)
    End Function

    ''' <summary>
    ''' Works out the licence status from the licence file that the host finds beside the program:
    ''' none gives status 0, a file whose signature does not verify gives LicenseFileNotFound, and a
    ''' verified one is read and its machine hash compared with this machine's. Only a licensed check
    ''' returns a License.
    ''' </summary>
    Private Function ValidateLicense(context As LicenseContext, licensedType As Type, instance As Object, allowExceptions As Boolean, flag1 As Boolean, flag2 As Boolean, flag3 As Boolean, text1 As String, text2 As String, data As Byte(), flag4 As Boolean, flag5 As Boolean, flag6 As Boolean) As License
        Dim host As LicensingHost.LicenseHost = LicensingHost.LicenseHost.GetInstance()
        ' Reset first, so every early return below leaves the provider unlicensed.
        IsLicensed = False
        Dim licenseBytes As Byte() = host.GetLicenseBytes()
        If licenseBytes Is Nothing Then
            host.SetStatus(0)
            Return Nothing
        End If
        Dim options As New LicenseOptions()
        Dim state As New LicenseData()
        Dim verified As Boolean = False
        Try
            ' The signed data after the signature is the encrypted licence text.
            If options.VerifySignature(licenseBytes) Then
                ' Layout: a 4-byte signature length, the signature, then ASCII ciphertext. For
                ' example, a 300-byte file that starts with length 128 gives text from offset 132,
                ' 168 bytes long.
                Dim signatureLength As Integer = BitConverter.ToInt32(licenseBytes, 0)
                ' An exception from the signature check, a bad length or decryption lands in the
                ' empty Catch, leaving verified False.
                verified = state.TryLoad(Encoding.ASCII.GetString(licenseBytes, 4 + signatureLength, licenseBytes.Length - 4 - signatureLength), SecretKey, IvBytes)
            End If
        Catch
        End Try
        If Not verified Then
            host.SetStatus(IntelliLock.Licensing.LicenseStatus.LicenseFileNotFound)
            Return Nothing
        End If
        ' The six flag getters pick which hardware parts go into the code, and the last argument
        ' is always True here.
        Dim machineCode As String = BuildActivationCode(IsFlagAlphaSet(), IsFlagBetaSet(), IsFlagGammaSet(), IsFlagDeltaSet(), IsFlagEpsilonSet(), IsFlagZetaSet(), True)
        ' The code's UTF-16 bytes are hashed, and the first 8 bytes of the hash, read as a UInt64,
        ' must equal the hash stored in the licence.
        If state.MachineHash <> BitConverter.ToUInt64(ResourceHost.StringTable.ComputeHash(Encoding.Unicode.GetBytes(machineCode)), 0) Then
            host.SetStatus(IntelliLock.Licensing.LicenseStatus.HardwareNotMatched)
            Return Nothing
        End If
        ' Session, flag and status are updated only here, after both the signature and the
        ' hardware match have passed.
        CurrentSession = options
        IsLicensed = True
        host.SetStatus(IntelliLock.Licensing.LicenseStatus.Licensed)
        Return New PendingLicense(Me, machineCode)
    End Function

    ''' <summary>
    ''' Keeps the licence state, encrypted as it is stored, after the expiry timers change it.
    ''' </summary>
    Friend Shared Sub SaveState(state As LicenseData, licenseType As Type, save As Boolean, data As Byte())
        If save Then
            ' Nothing is stored when save is False, and each save replaces the earlier blob.
            CachedBlob = Encoding.Unicode.GetBytes(state.Encrypt(SecretKey, IvBytes))
        End If
    End Sub

    Friend Shared Sub ShowMessage(message As String)
        MessageBox.Show(message)
    End Sub

    ''' <summary>
    ''' The first six characters of the owner code switch the hardware parts on ("1") or off, in the
    ''' order of the flags.
    ''' </summary>
    Friend Shared Sub ApplyOwnerCode(ownerCode As String, ByRef useProcessor As Boolean, ByRef useEthernet As Boolean, ByRef useBaseBoard As Boolean, ByRef useNic As Boolean, ByRef useUuid As Boolean, ByRef useDrive As Boolean)
        ' The code needs at least six characters, or indexing throws. Any character other than "1"
        ' turns a part off; for example "101000" turns on only the processor and the base board.
        useProcessor = ownerCode(0) = "1"c
        useEthernet = ownerCode(1) = "1"c
        useBaseBoard = ownerCode(2) = "1"c
        useNic = ownerCode(3) = "1"c
        useUuid = ownerCode(4) = "1"c
        useDrive = ownerCode(5) = "1"c
    End Sub

    Friend Shared Function GetContextDescription(context As LicenseContext) As String
        ' A missing context gives an empty string; otherwise the result is the enum name,
        ' "Runtime" or "Designtime".
        If context Is Nothing Then Return String.Empty
        Return context.UsageMode.ToString()
    End Function

    ''' <summary>
    ''' Keeps the main window disabled while an expired licence's message is up.
    ''' </summary>
    Friend Class ReminderTimerHolder
        Friend Shared ReminderTimer As System.Threading.Timer

        ''' <summary>
        ''' Its signature fits TimerCallback. Each tick disables the window again, undoing any
        ''' re-enable since the last one, and ignores errors so the timer keeps running.
        ''' </summary>
        Friend Sub OnTick(state As Object)
            Try
                EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' IP_ADAPTER_INFO as GetAdaptersInfo fills it, as far as the adapter address.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Friend Structure AdapterInfoList
        ''' <summary>
        ''' The native list is walked by following Next, because this layout stops at Address and
        ''' Marshal.SizeOf gives only the size of the fields shown.
        ''' </summary>
        Friend [Next] As IntPtr
        Friend ComboIndex As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Friend AdapterName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)>
        Friend Description As String
        ''' <summary>
        ''' Only the first AddressLength bytes of the 8-byte Address hold the hardware address.
        ''' </summary>
        Friend AddressLength As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)>
        Friend Address As Byte()
    End Structure

    ''' <summary>
    ''' An unsigned big-endian number over BigInteger, for the RSA transforms of LicenseKeyTable.
    ''' </summary>
    Friend Class BigNumber
        Private ReadOnly _value As Numerics.BigInteger

        Friend Sub New(ByVal bigEndian As Byte())
            ' The VB upper bound gives one byte more than the input, and it stays zero as the top
            ' byte. That keeps the value non-negative: {0x80} becomes {0x80, 0x00}, which is 128
            ' rather than -128, and an empty input gives zero.
            Dim littleEndian As Byte() = New Byte(bigEndian.Length) {}
            For i As Integer = 0 To bigEndian.Length - 1
                littleEndian(i) = bigEndian(bigEndian.Length - 1 - i)
            Next
            _value = New Numerics.BigInteger(littleEndian)
        End Sub

        Private Sub New(ByVal value As Numerics.BigInteger)
            _value = value
        End Sub

        Friend Function GetBytes() As Byte()
            Dim littleEndian As Byte() = _value.ToByteArray()
            Dim length As Integer = littleEndian.Length
            ' ToByteArray may end with a zero sign byte. High zero bytes are trimmed but one byte
            ' is kept, so 128 gives {0x80} and zero gives {0}. Leading zeros of the original input
            ' are not restored.
            While length > 1 AndAlso littleEndian(length - 1) = 0
                length -= 1
            End While
            Dim bigEndian As Byte() = New Byte(length - 1) {}
            For i As Integer = 0 To length - 1
                bigEndian(i) = littleEndian(length - 1 - i)
            Next
            Return bigEndian
        End Function

        Friend Function ModPow(ByVal exponent As BigNumber, ByVal modulus As BigNumber) As BigNumber
            ' A zero modulus makes BigInteger.ModPow throw DivideByZeroException.
            Return New BigNumber(Numerics.BigInteger.ModPow(_value, exponent._value, modulus._value))
        End Function

        ''' <summary>
        ''' Only &gt;= and &lt;= are defined, and they compare numeric values, so byte arrays that
        ''' differ only in leading zeros compare as equal.
        ''' </summary>
        Public Shared Operator >=(ByVal a As BigNumber, ByVal b As BigNumber) As Boolean
            Return a._value >= b._value
        End Operator

        Public Shared Operator <=(ByVal a As BigNumber, ByVal b As BigNumber) As Boolean
            Return a._value <= b._value
        End Operator
    End Class

    Friend Class UsageCounter
        Friend Count As Integer
        Friend Limit As Integer
    End Class

End Class
End Namespace
