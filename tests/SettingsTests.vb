Imports System.Reflection
Imports Melvirix.Mustering.Dashboard
Imports NorthernApex.Logger

''' <summary>
''' Each test starts from the configuration as it stands, written to the file, and puts that file back
''' afterwards; ConfigFileGuard puts back the file that the run found.
''' </summary>
<Collection(ConfigFileCollection.Name)>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' The data folder and config file paths are resolved once and shared by every test in the
    ''' class.
    ''' </summary>
    Private Shared ReadOnly Folder As String = DataAccess.StorageHelper.GetDataFolder()
    Private Shared ReadOnly ConfigFile As String = Path.Combine(Folder, "AppConfig.config")
    Private ReadOnly _saved As String

    ''' <summary>
    ''' Writing the current configuration first makes the file exist and match what is in memory, so
    ''' _saved holds a state that Dispose can restore.
    ''' </summary>
    Public Sub New()
        App.Configuration.Write()
        _saved = File.ReadAllText(ConfigFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(ConfigFile, _saved)
        ' A fresh AppConfig loaded from the restored file replaces whatever the test changed in
        ' memory.
        App.Configuration = New AppConfig()
        App.Configuration.Initialize()
    End Sub

    Private Shared Function Hash(password As String) As String
        ' Passwords are kept as this keyed HMAC in Base64, so the tests compare hashes rather than
        ' plain text.
        Return NorthernApex.Utility.Security.EncryptStringHMACSHA256AsBase64(password, "YOUR_HMAC_KEY")
    End Function

    Private Shared Function ReadFile() As AppConfig
        ' A new instance loads from the file, which shows what was actually saved rather than what
        ' sits in App.Configuration.
        Dim config As New AppConfig()
        config.Initialize()
        Return config
    End Function

    Private Shared Function OpenOptions() As frmOptions
        ' The form is shown modelessly so the test can drive its controls. The short pump lets it
        ' load and fill its fields before they are read.
        Dim opts As New frmOptions(False)
        opts.Show()
        DialogDriver.Pump(100)
        Return opts
    End Function

    ''' <summary>
    ''' This is used as a DialogDriver handler: it fills in the password prompt and confirms it.
    ''' </summary>
    Private Shared Sub TypePassword(form As Form, password As String)
        Dim prompt As frmEnterPassword = DirectCast(form, frmEnterPassword)
        prompt.txtPassword.Text = password
        prompt.btnOK.PerformClick()
    End Sub

    <Fact>
    Public Sub SettingsLink_OpensOptionsOnlyForTheStoredPassword()
        App.Configuration.InstalledResourceCode = Hash("secret")
        Using menu As New frmMainMenu()
            ' OnLinkClicked is protected, so it is invoked through reflection with the label's
            ' first link. That raises LinkClicked as a user click would.
            Dim click As Action = Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu.llSettings, {New LinkLabelLinkClickedEventArgs(menu.llSettings.Links(0))})
            ' With the wrong password, the driver records the message and sees only the prompt, so
            ' the options form never opens.
            Using driver As New DialogDriver(Sub(f) TypePassword(f, "wrong"))
                click()
                Assert.Equal({"Incorrect Password!"}, driver.Messages)
                Assert.IsType(Of frmEnterPassword)(driver.Forms.Single())
            End Using
            Using driver As New DialogDriver(Sub(f) TypePassword(f, "secret"))
                click()
                Assert.Empty(driver.Messages)
                ' With the right password, the prompt uses up the only handler, so the options
                ' form is the second form seen (index 1); with no handler left, the driver just
                ' closes it.
                Assert.IsType(Of frmOptions)(driver.Forms(1))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OptionsDialog_ShowsTheFileSwitchesPagesAndSavesOnOK()
        App.Configuration.CoreEndPointName = "CoreA"
        App.Configuration.MessageTimeOut_Seconds = 5
        Using opts As frmOptions = OpenOptions()
            Assert.True(opts.tabGeneral.Enabled)
            Assert.Equal("CoreA", opts.txtCoreEndPointName.Text)
            ' NumericUpDown.Value is a Decimal, hence the 5D literal.
            Assert.Equal(5D, opts.nudMsgTimeOut.Value)
            Assert.Equal("Version : 1.0.0.4", opts.lblVersion.Text)

            opts.btnSecurity.PerformClick()
            Assert.Same(opts.tabSecurity, opts.tbcPanels.SelectedTab)
            ' Switching pages also sets the caption to the button's text followed by " :".
            Assert.Equal(opts.btnSecurity.Text & " :", opts.lblOptionName.Text)

            opts.txtCoreEndPointName.Text = "CoreB"
            opts.nudMsgTimeOut.Value = 15
            opts.cbEnableVerboseLogging.Checked = True
            ' OK sets DialogResult and saves the settings, which ReadFile checks from the file
            ' after the form is disposed.
            opts.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, opts.DialogResult)
        End Using
        Dim saved As AppConfig = ReadFile()
        Assert.Equal("CoreB", saved.CoreEndPointName)
        Assert.Equal(15, saved.MessageTimeOut_Seconds)
        Assert.True(saved.VerboseLoggingEnabled)
    End Sub

    <Fact>
    Public Sub OptionsOK_RefusesABlankCoreEndpointNameAndShowsItsPage()
        App.Configuration.CoreEndPointName = "CoreA"
        Using opts As frmOptions = OpenOptions()
            ' A single space is refused as blank, as the message below shows.
            opts.txtCoreEndPointName.Text = " "
            ' A driver with no handlers records and closes the message box, and it would also
            ' close any other modal form.
            Using driver As New DialogDriver()
                opts.btnOK.PerformClick()
                Assert.Equal({"Core Endpoint Name must be supplied."}, driver.Messages)
            End Using
            ' The refusal switches to the page holding the field, tabRFIDReader, and leaves
            ' DialogResult at None.
            Assert.Same(opts.tabRFIDReader, opts.tbcPanels.SelectedTab)
            Assert.Equal(DialogResult.None, opts.DialogResult)
        End Using
        ' The in-memory configuration keeps its old value, so nothing from the refused dialog was
        ' applied.
        Assert.Equal("CoreA", App.Configuration.CoreEndPointName)
    End Sub

    <Fact>
    Public Sub SetNewPassword_RefusesAWrongCurrentOneAndAMismatchThenStoresTheNewHash()
        App.Configuration.InstalledResourceCode = Hash("old")
        Using opts As frmOptions = OpenOptions()
            opts.btnSecurity.PerformClick()
            ' Both failing attempts run under one driver, so Messages keeps them in order: the
            ' wrong current password first, then the mismatch.
            Using driver As New DialogDriver()
                opts.txtCurrentPassword.Text = "bad"
                opts.txtNewPassword1.Text = "new"
                opts.txtNewPassword2.Text = "new"
                opts.btnSetNewPassword.PerformClick()
                opts.txtCurrentPassword.Text = "old"
                opts.txtNewPassword2.Text = "newer"
                opts.btnSetNewPassword.PerformClick()
                Assert.Equal({"Invalid current password", "Passwords do not match"}, driver.Messages)
            End Using
            ' Neither failed attempt changed the stored hash.
            Assert.Equal(Hash("old"), App.Configuration.InstalledResourceCode)

            ' The current password "old" and both new fields "new" now agree, so the hash of "new"
            ' is written to the file.
            opts.txtNewPassword2.Text = "new"
            opts.btnSetNewPassword.PerformClick()
        End Using
        Assert.Equal(Hash("new"), ReadFile().InstalledResourceCode)
    End Sub

    <Fact>
    Public Sub VerboseLogging_LetsDebugLinesIntoTheLog()
        Dim db As New DBManager()
        App.Configuration.VerboseLoggingEnabled = False
        ' SetLevel applies the flag to the logger; each change must be followed by this call
        ' before the next log line is written.
        StartupServices.StartupService.SetLevel()
        ' Port 1 on loopback with a 1-second timeout makes the check fail quickly. Only the
        ' catalog names tell the two log entries apart.
        db.CheckSQLConnection("Data Source=127.0.0.1,1;Initial Catalog=QuietCatalog;Connect Timeout=1")
        App.Configuration.VerboseLoggingEnabled = True
        StartupServices.StartupService.SetLevel()
        db.CheckSQLConnection("Data Source=127.0.0.1,1;Initial Catalog=VerboseCatalog;Connect Timeout=1")

        Dim log As String = File.ReadAllText(AppLogger.LogFile)
        Assert.DoesNotContain("Initial Catalog=QuietCatalog", log)
        Assert.Contains("CheckSQLConnection: Data Source=127.0.0.1,1;Initial Catalog=VerboseCatalog", log)
    End Sub

    <Fact>
    Public Sub UnreadableConfigFile_IsMovedAsideAndTheDefaultsLoad()
        File.WriteAllText(ConfigFile, "not a configuration file")
        ' Backups already present are listed first, so that Single below finds only the one this
        ' test creates.
        Dim before As String() = Directory.GetFiles(Folder, "AppConfig-*.bak")

        ' Invoking App's shared constructor again repeats start-up loading, which meets the
        ' unreadable file.
        GetType(App).TypeInitializer.Invoke(Nothing, Nothing)

        Dim backup As String = Directory.GetFiles(Folder, "AppConfig-*.bak").Except(before).Single()
        Try
            ' The backup name carries a 14-digit stamp between "AppConfig-" and ".bak".
            Assert.Matches("AppConfig-\d{14}\.bak$", backup)
            Assert.Equal("not a configuration file", File.ReadAllText(backup))
            ' The in-memory setting equals a fresh AppConfig's value, showing that the defaults
            ' were loaded.
            Assert.Equal(New AppConfig().InstalledResourceCode, App.Configuration.InstalledResourceCode)
            Assert.Contains("the default settings have been reloaded", File.ReadAllText(AppLogger.LogFile))
        Finally
            File.Delete(backup)
        End Try
    End Sub

End Class
