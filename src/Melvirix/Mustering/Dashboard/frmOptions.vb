' Options dialog that shows a few configuration values, saves them and lets the user change the
' stored password. A left-hand menu of buttons in tlpMenu drives a tab control whose header is not
' used for navigation: each menu button named "btnX" is paired by name with a tab page named
' "tabX". HighlightMenuButton, CheckSelectedMenuButton and ActivateTabPage call each other in that
' order, and _lastTabPageActive stops a repeat activation of the same page. On load, values are
' read from App.Configuration into the controls; OK validates them, writes them back and closes
' the dialog.
Imports NorthernApex.Windows.Forms

Namespace Melvirix.Mustering.Dashboard
Public Class frmOptions

    ''' <summary>
    ''' Last page shown by ActivateTabPage, which returns early when asked for this page again.
    ''' </summary>
    Private _lastTabPageActive As TabPage = Nothing
    Private _viewOnly As Boolean = False
    Private mValidator As FormValidator

    Public Sub New(ByVal ViewOnly As Boolean)
        InitializeComponent()
        _viewOnly = ViewOnly
        btnTestConnection.Visible = False
        lblRG950Status.Text = Nothing
        lblRG950Info.Text = Nothing
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' lblVersion.Tag must hold a format string with a {0} placeholder for the application
        ' version.
        lblVersion.Text = String.Format(lblVersion.Tag.ToString, My.Application.Info.Version.ToString)

        For Each page As Control In tbcPanels.TabPages
            page.Enabled = Not _viewOnly
        Next

        _lastTabPageActive = Nothing
        HighlightMenuButton(btnGeneral)
        ' HighlightMenuButton has already activated the General page, so this call meets the
        ' _lastTabPageActive guard and returns.
        CheckSelectedMenuButton(btnGeneral)
        mValidator = New FormValidator
        ' The validator exists only from here on, so PopulateUI must run after this line.
        AddHandler mValidator.MovingFocusToControl, AddressOf mValidator_MovingFocusToControl

        PopulateUI()
    End Sub

    Private Sub btnSetNewPassword_Click(sender As Object, e As EventArgs) Handles btnSetNewPassword.Click
        ' Only a keyed HMAC-SHA256 hash of the password is stored, so the typed current password
        ' is hashed the same way and the two Base64 strings are compared.
        If NorthernApex.Utility.Security.EncryptStringHMACSHA256AsBase64(txtCurrentPassword.Text, "YOUR_HMAC_KEY") = App.Configuration.InstalledResourceCode Then
            If txtNewPassword1.Text = txtNewPassword2.Text Then
                ' The new password is saved as its hash and written to configuration at once,
                ' separately from the OK button.
                App.Configuration.InstalledResourceCode = NorthernApex.Utility.Security.EncryptStringHMACSHA256AsBase64(txtNewPassword1.Text, "YOUR_HMAC_KEY")
                App.Configuration.Write()
                txtCurrentPassword.Text = Nothing
                txtNewPassword1.Text = Nothing
                txtNewPassword2.Text = Nothing
            Else
                BigMessageBox.Show("Passwords do not match", "Security", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If
        Else
            BigMessageBox.Show("Invalid current password", "Security", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If ValidateSettings() Then
            SaveSettings()
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Only a direct child of a TabPage switches pages; for a control nested deeper, tp is Nothing
    ''' and ActivateTabPage does nothing.
    ''' </summary>
    Public Sub mValidator_MovingFocusToControl(ByVal Ctrl As System.Windows.Forms.Control)
        Dim tp As TabPage = TryCast(Ctrl.Parent, TabPage)
        ActivateTabPage(tp, Nothing)
    End Sub


    Private Sub cbEnableVerboseLogging_CheckedChanged(sender As Object, e As EventArgs) Handles cbEnableVerboseLogging.CheckedChanged
        If cbEnableVerboseLogging.Checked Then
            ' Image 0 stands for the checked state and image 1 for the unchecked state.
            cbEnableVerboseLogging.ImageIndex = 0
        Else
            cbEnableVerboseLogging.ImageIndex = 1
        End If
    End Sub

#Region "Populate / Save"
    Private Sub PopulateUI()

        mValidator.AddNotBlank(txtCoreEndPointName, App.Configuration.CoreEndPointName)
        nudMsgTimeOut.Value = App.Configuration.MessageTimeOut_Seconds
        cbEnableVerboseLogging.Checked = App.Configuration.VerboseLoggingEnabled
    End Sub

    Private Function ValidateSettings() As Boolean

        If Not mValidator.IsControlValid(txtCoreEndPointName) Then
            BigMessageBox.Show("Core Endpoint Name must be supplied.", "Configuration Incomplete",
                          MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            ' The page is chosen by its key here, not through ActivateTabPage, so the menu
            ' highlight and lblOptionName are left as they were.
            tbcPanels.SelectedTab = tbcPanels.TabPages("tabRFIDReader")
            txtCoreEndPointName.Select()
            ValidateSettings = False
        Else
            ValidateSettings = True
        End If

    End Function

    Private Sub SaveSettings()

        App.Configuration.CoreEndPointName = txtCoreEndPointName.Text
        App.Configuration.VerboseLoggingEnabled = cbEnableVerboseLogging.Checked
        ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
        App.Configuration.MessageTimeOut_Seconds = Convert.ToInt32(nudMsgTimeOut.Value)

        App.Configuration.Write()
    End Sub

#End Region

    Private Sub CheckSelectedMenuButton(ByVal btn As Button)
        If btn Is Nothing Then Return
        ' The "btn" prefix is dropped and "tab" is added, so btnRFIDReader is matched with the
        ' page tabRFIDReader.
        Dim tp As TabPage = TryCast(FindControlRecursively(tbcPanels, "tab" & btn.Name.Substring(3)), TabPage)
        ActivateTabPage(tp, btn)
    End Sub

    Private Sub ActivateTabPage(ByVal tp As TabPage, ByVal btn As Button)
        If tp Is Nothing Then Return
        If tp.Equals(_lastTabPageActive) Then Return

        tbcPanels.SelectedTab = tp
        _lastTabPageActive = tp

        ' When activation comes from the validator, no button is passed in, so it is found by the
        ' reverse name mapping, for example tabSecurity gives btnSecurity.
        If btn Is Nothing Then btn = FindMenuButton(tlpMenu, MakeButtonNameFromTabPageName(tp))
        If btn Is Nothing Then
            lblOptionName.Text = "Cannot find menu button"
        Else
            lblOptionName.Text = btn.Text & " :"
        End If
    End Sub

    Private Function FindMenuButton(ByVal Panel As TableLayoutPanel, ByVal ButtonName As String) As Button
        If Panel Is Nothing Then Return Nothing
        Return TryCast(FindControlRecursively(Panel, ButtonName), Button)
    End Function

    ''' <summary>
    ''' All direct children are checked before any child is searched, so a shallower match wins over
    ''' a deeper one. Returns Nothing if no control has that name.
    ''' </summary>
    Private Function FindControlRecursively(ByVal Root As Control, ByVal FindControlName As String) As Control
        Dim c As Control

        For Each c In Root.Controls
            If c.Name = FindControlName Then Return c
        Next

        For Each c In Root.Controls
            Dim tgt As Control = FindControlRecursively(c, FindControlName)
            If tgt IsNot Nothing Then Return tgt
        Next

        Return Nothing
    End Function

    Private Function MakeButtonNameFromTabPageName(ByVal tp As TabPage) As String
        Return "btn" & tp.Name.Substring(3)
    End Function

    ''' <summary>
    ''' Shared handler for all menu buttons. Highlighting the clicked button also activates its page
    ''' through HighlightMenuButton.
    ''' </summary>
    Private Sub CheckSelectedMenuButton(ByVal sender As Object, ByVal e As EventArgs) Handles btnGeneral.Click, btnRFIDReader.Click, btnSecurity.Click
        Dim clickedBtn As Button = TryCast(sender, Button)
        HighlightMenuButton(clickedBtn)
    End Sub

    Private Sub HighlightMenuButton(ByVal btn As Button)
        ' Every child of tlpMenu is cast to Button here, so the menu panel must hold only buttons.
        For Each c As Button In tlpMenu.Controls
            c.BackColor = SystemColors.Control
        Next
        If btn IsNot Nothing Then
            btn.BackColor = Color.LightGreen
            CheckSelectedMenuButton(btn)
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the hour and minute parts, so 1.02:30:45 becomes 02:30:00 and any days and
    ''' seconds are lost.
    ''' </summary>
    Private Shared Function GetOccurenceTime(ByVal time As TimeSpan) As TimeSpan
        Return New TimeSpan(time.Hours, time.Minutes, 0)
    End Function

    Private Sub txtCoreEndpointName_GotFocus(sender As Object, e As EventArgs) Handles txtCoreEndPointName.GotFocus, txtNewPassword1.GotFocus, txtNewPassword2.GotFocus, txtCurrentPassword.GotFocus, txtRFIDPower.GotFocus, txtSQLConnectionString.GotFocus
    End Sub

    Private Sub oskbOptions_Load(sender As Object, e As EventArgs) Handles oskbOptions.Load
        ' Places the on-screen keyboard flush with the form's left edge, just below its bottom
        ' edge.
        oskbOptions.PositionKeyboard(Me.Left, Me.Top + Me.Height)
    End Sub

End Class
End Namespace
