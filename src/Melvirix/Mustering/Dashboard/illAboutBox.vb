Namespace Melvirix.Mustering.Dashboard
''' <summary>
''' Shows the licence check's message and the hardware key to send to the software manufacturer.
''' </summary>
Public Class illAboutBox

    Private Sub illAboutBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblMessage.Text = clsIntelliLockLicense.mMessage
        txtHardwareKey.Text = clsIntelliLockLicense.ValidationCode
    End Sub

End Class
End Namespace
