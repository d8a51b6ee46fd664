Imports System.IO
Imports Westwind.Utilities.Configuration

Namespace Melvirix.Mustering.Dashboard
''' <summary>
''' The dashboard's settings, kept in AppConfig.config in the data folder.
''' </summary>
Public Class AppConfig
    Inherits AppConfiguration

    Public Property SQLGalaxyTRACKDataSource As String = "127.0.0.1,14330"
    Public Property SQLGalaxyTRACKInitialCatalog As String = "GalaxyTrack"
    Public Property SQLGalaxyTRACKIntegratedSecurity As Boolean = False
    Public Property SQLGalaxyTRACKUser As String = "mustering"
    Public Property SQLGalaxyTRACKPassword As String = "mustering"

    Public Property SQLCustomerDataSource As String = "127.0.0.1,14330"
    Public Property SQLCustomerInitialCatalog As String = "Customer"
    Public Property SQLCustomerIntegratedSecurity As Boolean = False
    Public Property SQLCustomerUser As String = "mustering"
    Public Property SQLCustomerPassword As String = "mustering"

    ''' <summary>
    ''' The stored hash of the Settings password; the first password is "admin".
    ''' </summary>
    Public Property InstalledResourceCode As String = "SRKGw78tvdqlSl7Q9QpiEJ3SjNW3Gdq8v48kadY6bJo="
    Public Property CoreEndPointName As String = ""
    Public Property MessageTimeOut_Seconds As Integer = 10
    Public Property VerboseLoggingEnabled As Boolean = False

    Protected Overrides Function OnCreateDefaultProvider(ByVal sectionName As String, ByVal configData As Object) As IConfigurationProvider
        Dim folder As String = DataAccess.StorageHelper.GetDataFolder()
        Directory.CreateDirectory(folder)
        Return New ConfigurationFileConfigurationProvider(Of AppConfig)() With {
            .ConfigurationFile = Path.Combine(folder, "AppConfig.config"),
            .ConfigurationSection = "AppConfig"
        }
    End Function

    ''' <summary>
    ''' The provider would write the defaults over a file that it cannot load, so such a file is
    ''' reported instead: App then keeps a copy of it before the defaults are loaded.
    ''' </summary>
    Protected Overrides Sub OnInitialize(ByVal provider As IConfigurationProvider, ByVal sectionName As String, ByVal configData As Object)
        If provider Is Nothing Then provider = OnCreateDefaultProvider(sectionName, configData)
        Me.Provider = provider
        Dim configFile As String = DirectCast(provider, ConfigurationFileConfigurationProvider(Of AppConfig)).ConfigurationFile
        If File.Exists(configFile) Then
            Call New Xml.XmlDocument().Load(configFile)
        End If
        MyBase.OnInitialize(provider, sectionName, configData)
    End Sub

End Class
End Namespace
