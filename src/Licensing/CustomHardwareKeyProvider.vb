Imports Licensing

Namespace HardwareKeys
''' <summary>
''' The hardware key shown to the user for the software manufacturer.
''' </summary>
Friend NotInheritable Class CustomHardwareKeyProvider

    Friend Shared Function GenerateKey(ByVal useProcessor As Boolean, ByVal useEthernet As Boolean, ByVal useBaseBoard As Boolean, ByVal useNic As Boolean, ByVal useUuid As Boolean, ByVal useDrive As Boolean) As String
        Return ProductLicenseProvider.BuildActivationCode(useProcessor, useEthernet, useBaseBoard, useNic, useUuid, useDrive, False)
    End Function

End Class
End Namespace
