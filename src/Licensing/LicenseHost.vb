Imports System.IO
Imports IntelliLock.Licensing
Imports Licensing

Namespace LicensingHost
''' <summary>
''' Joins ProductLicenseProvider and the program: it finds the licence file beside the program
''' and keeps the status that the last check worked out.
''' </summary>
Friend Class LicenseHost

    Private Shared ReadOnly _instance As New LicenseHost()
    Private _status As LicenseStatus = 0
    Private _daysUsed As Integer
    Private _runsUsed As Integer

    ''' <summary>True while a licence check is running.</summary>
    Friend Shared Property CheckStarted As Boolean

    Friend Shared Sub FinishCheck()
        CheckStarted = False
    End Sub

    Friend Shared Function GetInstance() As LicenseHost
        Return _instance
    End Function

    ''' <summary>Runs the licence check the first time, then answers with its result.</summary>
    Friend Shared Function GetCurrentLicense() As LicenseHost
        ProductLicenseProvider.InitializeOnce()
        Return _instance
    End Function

    ''' <summary>The licence file: App.license beside App.exe.</summary>
    Friend Shared ReadOnly Property LicenseFile As String
        Get
            Return Path.ChangeExtension(GetType(LicenseHost).Assembly.Location, ".license")
        End Get
    End Property

    Friend Function GetLicenseStatus() As LicenseStatus
        Return _status
    End Function

    Friend Sub SetStatus(ByVal status As LicenseStatus)
        _status = status
    End Sub

    Friend Function GetLocation() As LicenseLocation
        Return LicenseLocation.HDD
    End Function

    Friend Function GetLicenseBytes() As Byte()
        If Not File.Exists(LicenseFile) Then Return Nothing
        Return File.ReadAllBytes(LicenseFile)
    End Function

    Friend Sub SaveToDisk(ByVal licenseBytes As Byte())
        If licenseBytes IsNot Nothing Then File.WriteAllBytes(LicenseFile, licenseBytes)
    End Sub

    ''' <summary>No licence is kept in an assembly here: it goes to the file as well.</summary>
    Friend Sub SaveToAssembly(ByVal licenseBytes As Byte())
        SaveToDisk(licenseBytes)
    End Sub

    Friend Sub SetDaysUsed(ByVal days As Integer)
        _daysUsed = days
    End Sub

    Friend Sub SetRunsUsed(ByVal runs As Integer)
        _runsUsed = runs
    End Sub

End Class
End Namespace
