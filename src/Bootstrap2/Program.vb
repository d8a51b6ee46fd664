Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports Melvirix.Mustering.Dashboard
Imports Licensing

Namespace Bootstrap2
''' <summary>
''' The provider type named in this attribute is the same one passed to LicenseManager.Validate in
''' both Main and the shared constructor.
''' </summary>
<LicenseProvider(GetType(ProductLicenseProvider))>
Friend Class DashboardApplication
    Inherits WindowsFormsApplicationBase

    Friend Const StoredKey As String = "STORED_KEY_PLACEHOLDER"

    ''' <summary>
    ''' Set only in Main, so GetInstance returns Nothing and CloseSplashScreen fails inside its Try
    ''' block if either is called before Main has run.
    ''' </summary>
    Private Shared Singleton As DashboardApplication

    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        ' LicenseManager.Validate throws a LicenseException when no valid license is granted, so a
        ' refused license ends Main before any instance exists or any form is shown.
        LicenseManager.Validate(GetType(ProductLicenseProvider))
        Singleton = New DashboardApplication()
        ' Run blocks until shutdown, which happens after frmMainMenu closes. Because
        ' IsSingleInstance is True, a second launch hands its arguments to the running instance
        ' and exits.
        Singleton.Run(args)
    End Sub

    Public Shared Function GetInstance() As DashboardApplication
        Return Singleton
    End Function

    Public Sub New()
        ' Windows authentication makes My.User reflect the current Windows identity.
        MyBase.New(AuthenticationMode.Windows)
        Me.EnableVisualStyles = True
        Me.IsSingleInstance = True
        Me.SaveMySettingsOnExit = True
        Me.ShutdownStyle = ShutdownMode.AfterMainFormCloses
    End Sub

    ''' <summary>
    ''' Safe to call from any thread: off the UI thread it re-invokes itself on the splash screen's
    ''' thread, and that nested call does the Close. The main-form check only shows a message and
    ''' does not stop the close.
    ''' </summary>
    Public Shared Sub CloseSplashScreen()
        Try
            If Singleton.MainForm Is Nothing OrElse Not Singleton.MainForm.IsHandleCreated Then
                MessageBox.Show("Fatal Error")
            End If
            If Singleton.SplashScreen IsNot Nothing Then
                If Singleton.SplashScreen.InvokeRequired Then
                    Singleton.SplashScreen.Invoke(New MethodInvoker(AddressOf CloseSplashScreen))
                Else
                    Singleton.SplashScreen.Close()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error while handling error: " & ex.Message)
        End Try
    End Sub

    Public Shared Function Is64Bit() As Boolean
        ' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one, so this reports the bitness
        ' of the process rather than of the OS.
        Return IntPtr.Size = 8
    End Function

    Public Shared Sub ConfigureFullScreenForm(ByVal form As Form)
        ' With AutoScaleMode set to None, control sizes are not rescaled for DPI, so the
        ' borderless maximized layout keeps its designed pixel sizes.
        form.AutoScaleMode = AutoScaleMode.None
        form.FormBorderStyle = FormBorderStyle.None
        form.ControlBox = False
        form.MaximizeBox = False
        form.MinimizeBox = False
        form.StartPosition = FormStartPosition.CenterScreen
        form.WindowState = FormWindowState.Maximized
    End Sub

    Protected Overrides Sub OnCreateMainForm()

        System.Windows.Forms.Application.EnableVisualStyles()
        ' Assigning MainForm here is what ShutdownMode.AfterMainFormCloses watches to end Run.
        Me.MainForm = New frmMainMenu()

    End Sub

    ''' <summary>
    ''' Empty override, so the base class creates no splash screen here.
    ''' </summary>
    Protected Overrides Sub OnCreateSplashScreen()
    End Sub

    Protected Overrides Function OnInitialize(ByVal commandLineArgs As ReadOnlyCollection(Of String)) As Boolean

        Thread.CurrentThread.Name = "Main"
        ' Affinity mask 1 limits every thread in the process to the first logical processor only.
        Process.GetCurrentProcess().ProcessorAffinity = New IntPtr(1)


        Return MyBase.OnInitialize(commandLineArgs)

    End Function

    Protected Overrides Function OnStartup(ByVal eventArgs As StartupEventArgs) As Boolean

        Return MyBase.OnStartup(eventArgs)

    End Function

    Protected Overrides Function OnUnhandledException(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean

        ' The message is shown before the base handler runs, so the user sees it even if the base
        ' call then ends the application.
        MessageBox.Show("Fatal Error: " & e.Exception.Message, "Application Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return MyBase.OnUnhandledException(e)

    End Function

    ''' <summary>
    ''' The shared constructor runs before Main's body on first use of the class, so on a normal
    ''' start the license is validated twice.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(ProductLicenseProvider))
    End Sub

End Class
End Namespace
