Imports System.IO
Imports Melvirix.Mustering.Dashboard

Namespace DataAccess
Module StorageHelper

    ''' <summary>
    ''' The Static local caches the path, so it is built once per process and reused. For a company
    ''' "Acme" and a product "Dash", the result is CommonApplicationData\Acme\Dash. The folder is
    ''' not created here.
    ''' </summary>
    Public Function GetDataFolder() As String
        Static rootDir As String = Nothing
        If rootDir Is Nothing Then
            rootDir = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            rootDir = Path.Combine(rootDir, SanitizeFileName(My.Application.Info.CompanyName))
            rootDir = Path.Combine(rootDir, SanitizeFileName(My.Application.Info.ProductName))
        End If
        Return rootDir
    End Function


    Public Function SanitizeFileName(ByVal value As String) As String
        ' CChar of an empty string yields ChrW(0), which ReplaceInvalidFileNameChars treats as
        ' "delete". So on Windows "A/B:C" becomes "ABC".
        Return ReplaceInvalidFileNameChars(value, CChar(String.Empty))
    End Function

    Public Function ReplaceInvalidFileNameChars(ByVal value As String, ByVal repacementValue As Char) As String
        ' Aggregate folds over every invalid file-name character and replaces all of its
        ' occurrences in turn. For example, "A:B" with '_' becomes "A_B". A null value throws on
        ' the first Replace.
        Return Path.GetInvalidFileNameChars().Aggregate(value, Function(current As String, c As Char) current.Replace(c.ToString(), If(repacementValue = ChrW(0), String.Empty, CStr(repacementValue))))
    End Function

    Friend Function GetGalaxyTrackConnectionString() As String

        ' Reading App.Configuration triggers App's shared constructor on first use, which may
        ' reset a corrupt config file.
        Return BuildConnectionString(App.Configuration.SQLGalaxyTRACKDataSource, App.Configuration.SQLGalaxyTRACKInitialCatalog, App.Configuration.SQLGalaxyTRACKIntegratedSecurity, App.Configuration.SQLGalaxyTRACKUser, App.Configuration.SQLGalaxyTRACKPassword)
    End Function

    Friend Function GetCustomerConnectionString() As String

        Return BuildConnectionString(App.Configuration.SQLCustomerDataSource, App.Configuration.SQLCustomerInitialCatalog, App.Configuration.SQLCustomerIntegratedSecurity, App.Configuration.SQLCustomerUser, App.Configuration.SQLCustomerPassword)

    End Function

    Private Function BuildConnectionString(ByVal DataSource As String, ByVal InitialCatalog As String, ByVal IntegrationSecurity As Boolean, ByVal User As String, ByVal Password As String) As String

        Dim builder As System.Data.SqlClient.SqlConnectionStringBuilder = New System.Data.SqlClient.SqlConnectionStringBuilder()

        builder.ApplicationName = My.Application.Info.ProductName
        ' A five-second connect timeout makes an unreachable server fail fast instead of waiting
        ' the provider default.
        builder.ConnectTimeout = 5
        builder.DataSource = DataSource
        builder.InitialCatalog = InitialCatalog

        ' With integrated security the user and password arguments are ignored and never placed in
        ' the string.
        If IntegrationSecurity Then
            builder.IntegratedSecurity = True
        Else
            builder.IntegratedSecurity = False
            builder.UserID = User
            builder.Password = Password
        End If

        Return builder.ConnectionString
    End Function

End Module
End Namespace
