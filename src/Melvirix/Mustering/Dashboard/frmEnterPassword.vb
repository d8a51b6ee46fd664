Namespace Melvirix.Mustering.Dashboard
''' <summary>
''' Asks for the Settings password.
''' </summary>
Public Class frmEnterPassword

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property

End Class
End Namespace
