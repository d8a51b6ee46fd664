Imports IntelliLock.Licensing
Imports LicensingHost
Imports HardwareKeys

Namespace Melvirix.Mustering.Dashboard

Public Class clsIntelliLockLicense

    ''' <summary>
    ''' Filled only by GetValidationCode and stays empty until it succeeds.
    ''' </summary>
    Private Shared intellilockValidationcode As String = String.Empty
    ''' <summary>
    ''' Holds the last message CheckLicense produced, for callers that cannot use the ByRef
    ''' argument.
    ''' </summary>
    Public Shared mMessage As String = String.Empty

    Public Shared ReadOnly Property ValidationCode
        Get
            Return intellilockValidationcode
        End Get
    End Property

    ''' <summary>
    ''' Each branch queries GetLicenseStatus again and picks a message per status value. Only
    ''' LicenseStatus.Licensed returns True. Any exception is swallowed, which leaves Msg and
    ''' mMessage unchanged and returns False.
    ''' </summary>
    Public Function CheckLicense(ByRef Msg As String) As Boolean
        Dim llLicensed As Boolean = False
        Try

            If (LicenseHost.GetCurrentLicense().GetLicenseStatus()) = LicenseStatus.Licensed Then
                Msg = "The application is licensed. The application will now run with full functionality."
                mMessage = Msg
                llLicensed = True
            ElseIf LicenseHost.GetCurrentLicense().GetLicenseStatus() = 0 Then
                Msg = "File not found." + vbCrLf + "Click OK to display your hardware key for sending to the software manufacturer."
                mMessage = Msg
            ElseIf LicenseHost.GetCurrentLicense().GetLicenseStatus() = LicenseStatus.HardwareNotMatched Then
                Msg = "The hardware key does not match the key in the file." + vbCrLf + "Make sure that the licence file is correct and from the original sender."
                mMessage = Msg
            ElseIf LicenseHost.GetCurrentLicense().GetLicenseStatus() = LicenseStatus.LicenseFileNotFound Then
                Msg = "The license file is invalid and the application will not run. The license file was probably corrupt."
                mMessage = Msg

            Else
                Msg = "You are not licensed, please contact the software administrator."
                mMessage = Msg
            End If
        Catch ex As Exception

        End Try

        Return llLicensed
    End Function

    Public Sub DisplayHardwareKey()
        ' Runs first so that ValidationCode holds a freshly generated key before the illAboutBox
        ' dialog opens.
        GetValidationCode()
        illAboutBox.ShowDialog()
    End Sub

    Public Function GetValidationCode() As String
        Dim llCode As String = String.Empty
        Try
            ' On an exception the shared field keeps its previous value and the method returns an
            ' empty string.
            intellilockValidationcode = CustomHardwareKeyProvider.GenerateKey(True, False, True, True, True, False)
            llCode = intellilockValidationcode
        Catch ex As Exception

        End Try

        Return llCode
    End Function

End Class

End Namespace
