Imports System.IO
Imports NorthernApex.Logger
Imports Westwind.Utilities.Configuration

Namespace Melvirix.Mustering.Dashboard
Public Class App
    Public Shared Property Configuration As AppConfig = Nothing

    ''' <summary>
    ''' Runs on first access to App. If Initialize throws, the config file is moved aside as
    ''' AppConfig-yyyyMMddHHmmss.bak in the same folder, and a new AppConfig is initialized with
    ''' defaults.
    ''' </summary>
    Shared Sub New()
        Configuration = New AppConfig()
        Try
            Configuration.Initialize()
        Catch ex As Exception
            'Make a backup of current config then reset file
            Dim currentConfigFile As String = DirectCast(Configuration.Provider, ConfigurationFileConfigurationProvider(Of AppConfig)).ConfigurationFile
            Dim newFileName As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(currentConfigFile), String.Format("{0}-{1}.bak", "AppConfig", Now.ToString("yyyyMMddHHmmss")))
            ' If the move or the second Initialize throws, the exception leaves the shared
            ' constructor and later uses of App raise TypeInitializationException.
            File.Move(currentConfigFile, newFileName)


            'Load new config file.
            Configuration = New AppConfig()
            Configuration.Initialize()
            ' The original read exception is passed to the log.
            AppLogger.LogMsgUncond(LogLevel.NoLogging, "An error occurred reading the Mustering Dasboard configuration file, the default settings have been reloaded.", ex)
        End Try
    End Sub
End Class
End Namespace
