' Stand-in for the IntelliLock licensing runtime's enums (not served by any registry): the
' members the dashboard's licensing code uses. A status of 0 carries no member.
Namespace IntelliLock.Licensing

    Public Enum LicenseStatus
        Licensed = 1
        HardwareNotMatched = 2
        LicenseFileNotFound = 3
        EvaluationExpired = 4
        FullVersionExpired = 5
    End Enum

    Public Enum LicenseLocation
        HDD = 1
        ExternalAssembly = 2
    End Enum

End Namespace
