Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Licensing
<DesignTimeVisible(False)>
Partial Friend Class ProductLicenseProvider
    Inherits LicenseProvider

    Private Const ProductCode As Integer = 1718264361
    ''' <summary>
    ''' 1/2^31 (1/2147483648); multiplying a 31-bit integer by it gives a value in [0, 1).
    ''' </summary>
    Private Const InvTwoPow31 As Double = 4.656612873077393E-10
    ''' <summary>
    ''' 1/2^32 (1/4294967296); multiplying a full 32-bit unsigned value by it gives a value in [0,
    ''' 1).
    ''' </summary>
    Private Const InvTwoPow32 As Double = 2.3283064365386963E-10
    Private Const SeedA As UInteger = 842502087UI
    Private Const SeedB As UInteger = 3579807591UI
    Private Const SeedC As UInteger = 273326509UI
    ''' <summary>
    ''' 2^30; with BitFlag31 (2^31) these are the top two bits of a UInteger.
    ''' </summary>
    Private Const BitFlag30 As UInteger = 1073741824UI
    Private Const BitFlag31 As UInteger = 2147483648UI
    Private Const StateIdle As UInteger = 1UI
    Private Const StateBusy As UInteger = 2UI
    ''' <summary>
    ''' StateReady and StateWaiting reuse the values of StateIdle and StateBusy, so a state from one
    ''' set must never be compared against a constant from the other.
    ''' </summary>
    Private Const StateReady As UInteger = 1UI
    Private Const StateWaiting As UInteger = 2UI
    Private Const StateDone As UInteger = 3UI
    Private Const StateClosed As UInteger = 4UI

    Friend Shared SyncRoot As Object = New Object()
    Friend Shared CacheLock As Object = New Object()
    Private Shared CachedLicenses As System.Collections.SortedList = New System.Collections.SortedList()
    Private Shared PendingResults As System.Collections.SortedList = New System.Collections.SortedList()
    Private Shared IsChecking As Boolean = False
    Private Shared IsInitialized As Boolean = False
    Friend Shared KeyBytes As Byte() = New Byte() {}
    Private ChunkCount As UInteger
    Private ChunkIndex As UInteger
    Private ChunkOffset As UInteger
    Private ChunkLength As UInteger
    Private ReadState As UInteger
    ''' <summary>
    ''' In VB the bound is the upper index, so this is 32 bytes and IvBytes is 16.
    ''' </summary>
    Friend Shared SecretKey As Byte() = New Byte(31) {}
    Friend Shared IvBytes As Byte() = New Byte(15) {}
    Friend Shared ExtraPrefix As String = ""
    Friend Shared LicenseUserText As String = ""
    Private Shared CheckTimer As System.Timers.Timer
    Private Shared LastCheckTime As DateTime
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
    Friend Shared IsLicensed As Boolean = False
    Friend Shared RetryCount As Integer = -1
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

    <DllImport("kernel32", EntryPoint:="CreateFile", SetLastError:=True)>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInteger, dwShareMode As UInteger, lpSecurityAttributes As IntPtr, dwCreationDisposition As UInteger, dwFlagsAndAttributes As UInteger, hTemplateFile As IntPtr) As UInteger
    End Function

    ''' <summary>
    ''' Second CreateFile overload: the argument types at the call site decide whether the
    ''' UInteger-handle or the IntPtr-handle form is bound.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
    Private Shared Function CreateFile(lpFileName As String, dwDesiredAccess As UInteger, dwShareMode As Integer, lpSecurityAttributes As IntPtr, dwCreationDisposition As Integer, dwFlagsAndAttributes As Integer, hTemplateFile As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
    Private Shared Function WriteFile(hFile As UInteger, lpBuffer As Byte(), nNumberOfBytesToWrite As UInteger, ByRef lpNumberOfBytesWritten As UInteger, lpOverlapped As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
    Private Shared Function CloseHandle(hObject As UInteger) As Boolean
    End Function

    <DllImport("iphlpapi.dll", EntryPoint:="GetAdaptersInfo", CharSet:=CharSet.Ansi)>
    Friend Shared Function GetAdaptersInfo(pAdapterInfo As IntPtr, ByRef pBufOutLen As Long) As Integer
    End Function

    Private Shared Function GetProductCode() As Integer
        Return ProductCode
    End Function

    Private Sub OnLicenseWork(sender As Object, e As DoWorkEventArgs)
        ' The array must keep the order built in GetLicense: context, type, instance,
        ' allowExceptions; the fourth item must convert with CBool.
        Dim args As Object() = CType(e.Argument, Object())
        Dim context As LicenseContext = TryCast(args(0), LicenseContext)
        Dim licensedType As Type = TryCast(args(1), Type)
        Dim instance As Object = args(2)
        Dim allowExceptions As Boolean = CBool(args(3))
        ' Validation in the background holds SyncRoot so it never overlaps InitializeOnce or the
        ' completion handler.
        SyncLock SyncRoot
            e.Result = ValidateLicense(context, licensedType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
        End SyncLock
    End Sub

    Private Sub OnLicenseWorkCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        SyncLock SyncRoot
            ' Runs under SyncRoot so the host is not told the check finished while another
            ' validation still holds the lock.
            LicensingHost.LicenseHost.FinishCheck()
        End SyncLock
    End Sub

    Public Overrides Function GetLicense(context As LicenseContext, licensedType As Type, instance As Object, allowExceptions As Boolean) As License
        LicensingHost.LicenseHost.CheckStarted = True
        ' A call arriving while a check is running gets a placeholder licence instead of starting
        ' a second validation.
        If IsChecking Then
            Return New ProductLicenseProvider.PendingLicense(Me, "")
        End If
        IsChecking = True
        Dim runAsync As Boolean = True
        ' At design time the check always runs on the calling thread, so the designer gets a real
        ' result.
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
                worker.RunWorkerAsync(New Object() {context, licensedType, instance, allowExceptions})
                Return New ProductLicenseProvider.PendingLicense(Me, "")
            End If
        End If
        result = ValidateLicense(context, licensedType, instance, allowExceptions, False, False, False, "", "", Nothing, False, False, False)
        ' Cleared only after the synchronous result is in hand, so calls made during validation
        ' keep getting the placeholder.
        IsChecking = False
        ' The host must be told the check ended on every synchronous return, or it keeps waiting.
        LicensingHost.LicenseHost.FinishCheck()
        Return result
    End Function

    Friend Shared Sub InitializeOnce()
        If Not IsInitialized Then
            ' The flag is set before validating, so a call back into this method during validation
            ' does not validate again.
            IsInitialized = True
            SyncLock SyncRoot
                Call New ProductLicenseProvider().ValidateLicense(Nothing, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554494)), True, True, False, False, False, "", "", Nothing, False, False, False)
                LicensingHost.LicenseHost.FinishCheck()
            End SyncLock
        End If
    End Sub

    Friend Shared Function FormatLicenseError(message As String) As String
        ' Both formatters fill {0} with the context description and {1} with the assembly name,
        ' separator resource 27766 and the message; only the format string differs.
        Dim contextName As String = GetContextDescription(LicenseManager.CurrentContext)
        Return String.Format(ResourceHost.StringTable.GetString(27740), contextName, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554487)).Assembly.GetName().Name & ResourceHost.StringTable.GetString(27766) & message)
    End Function

    Friend Shared Function FormatLicenseWarning(message As String) As String
        Dim contextName As String = GetContextDescription(LicenseManager.CurrentContext)
        Return String.Format(ResourceHost.StringTable.GetString(27772), contextName, Type.GetTypeFromHandle(Global.Reflection.MetadataResolver.ResolveTypeHandle(33554487)).Assembly.GetName().Name & ResourceHost.StringTable.GetString(27766) & message)
    End Function

End Class
End Namespace
