''' <summary>
''' Keeps the data folder's configuration file as the run found it: the tests that use the App's
''' configuration share one collection, so the file is kept aside before the first of them starts the
''' App, which then loads the defaults, and put back (or removed, with any backups made of it) after the last.
''' </summary>
Public Class ConfigFileGuard
    Implements IDisposable

    Private ReadOnly _folder As String = DataAccess.StorageHelper.GetDataFolder()
    Private ReadOnly _file As String = Path.Combine(_folder, "AppConfig.config")
    Private ReadOnly _saved As Byte() = If(File.Exists(_file), File.ReadAllBytes(_file), Nothing)
    Private ReadOnly _backups As String() = Directory.CreateDirectory(_folder).GetFiles("AppConfig-*.bak").Select(Function(f) f.FullName).ToArray()

    Public Sub New()
        File.Delete(_file)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _saved Is Nothing Then File.Delete(_file) Else File.WriteAllBytes(_file, _saved)
        For Each backup As String In Directory.GetFiles(_folder, "AppConfig-*.bak").Except(_backups)
            File.Delete(backup)
        Next
    End Sub

End Class

<CollectionDefinition(ConfigFileCollection.Name)>
Public Class ConfigFileCollection
    Implements ICollectionFixture(Of ConfigFileGuard)

    Public Const Name As String = "Configuration file"
End Class
