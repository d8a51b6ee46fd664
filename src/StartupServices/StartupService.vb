Imports NorthernApex.Logger
Imports Melvirix.Mustering.Dashboard

Namespace StartupServices
Public NotInheritable Class StartupService

    ''' <summary>
    ''' Sets the log level from the configuration: debug lines when verbose logging is on, errors
    ''' only when it is off.
    ''' </summary>
    Public Shared Sub SetLevel()
        AppLogger.Level = If(App.Configuration.VerboseLoggingEnabled, LogLevel.LogLevel_Debug, LogLevel.LogLevel_Errors)
    End Sub

End Class
End Namespace
