' Main menu form that checks the license and prepares the database level on load, then opens the
' observations, personnel and options screens as modal dialogs. The options screen sits behind a
' password prompt that hashes the typed text and compares it with the configured value. Each
' handler catches its own exceptions and writes them to AppLogger instead of letting them reach
' the caller.
Imports NorthernApex.Logger

Namespace Melvirix.Mustering.Dashboard
Public Class frmMainMenu

    Private objLicense As clsIntelliLockLicense
    ''' <summary>
    ''' Starts empty and is not changed in this file, so CheckLicense always receives an empty
    ''' string at load.
    ''' </summary>
    Private licenseKey As String = String.Empty

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub frmMainMenu_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try

            ' Title takes the form "<product> - <version>", and the error logs below reuse it as
            ' their prefix.
            Me.Text = String.Format("{0} - {1}", My.Application.Info.ProductName, My.Application.Info.Version.ToString)

            ' Licensing
            objLicense = New clsIntelliLockLicense
            ' Me.Close does not leave this method, so after a failed check the database level and
            ' the startup log below still run.
            If Not objLicense.CheckLicense(licenseKey) Then
                objLicense.DisplayHardwareKey()
                Me.Close()
            End If

            ' Database
            StartupServices.StartupService.SetLevel()

            AppLogger.LogMsgUncond(LogLevel.Initialise, "Starting '{0}' - {1}", My.Application.Info.ProductName, My.Application.Info.Version)
        Catch ex As Exception
            ' The message is followed by the full ToString text, and the form stays open after the
            ' error.
            AppLogger.LogMsg(LogLevel.Error, "{0}.{1}: Failed: {2}", Me.Text, "Form_Load", ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub

    Private Sub frmMainMenu_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnObservations_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnObservations.Click
        Try
            ' Using disposes the modal form once ShowDialog returns, whether or not it throws.
            Using frmObs As New frmObservations
                ' The wait cursor is set on the child form before it is shown, so it applies while
                ' that dialog is displayed.
                frmObs.Cursor = Cursors.WaitCursor
                frmObs.ShowDialog()
                frmObs.Cursor = Cursors.Default
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0}.{1}: Failed: {2}", Me.Text, "Form_Load", ex.Message & vbNewLine & ex.ToString)
        Finally
            ' Finally puts this form's cursor back even when opening the dialog throws.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnPersonnel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPersonnel.Click
        Try
            Using frmPers As New frmPersonnel
                frmPers.Cursor = Cursors.WaitCursor
                frmPers.ShowDialog()
                frmPers.Cursor = Cursors.Default
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0}.{1}: Failed: {2}", Me.Text, "Form_Load", ex.Message & vbNewLine & ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub llSettings_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llSettings.LinkClicked
        Try
            ' This value is compared as an already hashed string, so it must hold the output of
            ' EncryptStringHMACSHA256AsBase64, as frmOptions stores it, not plain text.
            Dim passwd As String = App.Configuration.InstalledResourceCode

            ' A cancel and a wrong password both return False here, so the options dialog opens
            ' only on a match.
            If Not CheckPasswordEntry(passwd) Then
                Exit Sub
            End If

            Using frmOpts As New frmOptions(False)
                frmOpts.ShowDialog()
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "{0}.{1}: Failed: {2}", Me.Text, "Form_Load", ex.Message & vbNewLine & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when the entered text, hashed with EncryptStringHMACSHA256AsBase64, equals
    ''' the stored value; cancel, mismatch or any exception all give False. Cancelled is set True
    ''' only when the dialog is closed without OK.
    ''' </summary>
    Protected Function CheckPasswordEntry(ByVal EncryptedValidPassword As String, Optional ByRef Cancelled As Boolean = False) As Boolean
        Try
            Dim isValid As Boolean = False

            Using frmEP As New frmEnterPassword

                If frmEP.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If NorthernApex.Utility.Security.EncryptStringHMACSHA256AsBase64(frmEP.Password, "YOUR_HMAC_KEY") = EncryptedValidPassword Then
                        isValid = True

                    Else
                        MessageBox.Show("Incorrect Password!", "Check Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                Else
                    ' Cancelled is ByRef, so on the OK path the caller's variable keeps whatever
                    ' value it already held.
                    Cancelled = True
                End If

            End Using

            CheckPasswordEntry = isValid

        Catch ex As Exception
            ' The exception is neither logged nor shown; the caller only sees False.
            CheckPasswordEntry = False
        End Try
    End Function
End Class
End Namespace
