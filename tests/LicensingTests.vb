Imports System.ComponentModel
Imports Melvirix.Mustering.Dashboard

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests here delete or overwrite one shared license file, which is why the assembly-level
''' attribute above turns off parallel test runs.
''' </summary>
Public Class LicensingTests

    Private Shared ReadOnly LicenseFile As String = LicensingHost.LicenseHost.LicenseFile

    <Fact>
    Public Sub NoLicenceFile_CheckFailsWithFileNotFoundAndAHardwareKey()
        ' Removing the license makes the check take its file-missing path; File.Delete raises no
        ' error when the file is already absent.
        File.Delete(LicenseFile)
        Dim msg As String = Nothing
        Dim check As New clsIntelliLockLicense()

        Assert.False(check.CheckLicense(msg))
        Assert.Equal("File not found." & vbCrLf & "Click OK to display your hardware key for sending to the software manufacturer.", msg)
        ' Even without a license, a non-empty hardware key is produced for the user to send.
        Assert.NotEqual("", check.GetValidationCode())
    End Sub

    <Fact>
    Public Sub CorruptLicenceFile_CheckFailsAsInvalid()
        ' These bytes are not a valid license file, so validation must reject them. The Finally
        ' block deletes the file so later tests do not find it.
        File.WriteAllBytes(LicenseFile, New Byte() {4, 0, 0, 0, 1, 2, 3, 4, 5, 6, 7, 8})
        Try
            ' GetLicense, reached through the marked type, validates the file again and refuses it.
            Assert.Throws(Of LicenseException)(Sub() LicenseManager.Validate(GetType(Bootstrap2.DashboardApplication)))
            Dim msg As String = Nothing
            Assert.False(New clsIntelliLockLicense().CheckLicense(msg))
            Assert.Equal("The license file is invalid and the application will not run. The license file was probably corrupt.", msg)
        Finally
            File.Delete(LicenseFile)
        End Try
    End Sub

    <Fact>
    Public Sub NoLicenceFile_GetLicenseAnswersNotLicensed()
        File.Delete(LicenseFile)
        Assert.False(LicenseManager.IsValid(GetType(Bootstrap2.DashboardApplication)))
        ' With no license file, the host's status converts to 0.
        Assert.Equal(0, CInt(LicensingHost.LicenseHost.GetInstance().GetLicenseStatus()))
    End Sub

    <Fact>
    Public Sub DisplayHardwareKey_ShowsMessageAndKeyUntilOK()
        Dim check As New clsIntelliLockLicense()
        ' CheckLicense is run before the dialog opens, so the key shown can be compared with
        ' ValidationCode at the end.
        check.CheckLicense(Nothing)
        Dim shown As illAboutBox = Nothing
        ' The only handler checks the modal about box and then clicks OK. That closes the box and
        ' lets DisplayHardwareKey return; without it, the modal dialog would block the test.
        Using driver As New DialogDriver(Sub(f)
                                             shown = DirectCast(f, illAboutBox)
                                             Assert.True(shown.Modal)
                                             Assert.Equal(clsIntelliLockLicense.mMessage, shown.lblMessage.Text)
                                             Assert.NotEqual("", shown.txtHardwareKey.Text)
                                             shown.btnOK.PerformClick()
                                         End Sub)
            check.DisplayHardwareKey()
        End Using
        ' shown stays Nothing unless the driver actually saw the dialog, so this proves the
        ' handler ran.
        Assert.NotNull(shown)
        Assert.Equal(clsIntelliLockLicense.ValidationCode, shown.txtHardwareKey.Text)
    End Sub

End Class
