' Stand-in for the NorthernApex Windows Forms helpers (not served by any registry): the message
' box and the form validator members the dashboard calls.
Namespace NorthernApex.Windows.Forms

    Public NotInheritable Class BigMessageBox

        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton, options)
        End Function

    End Class

    ''' <summary>Keeps the controls that must not be left blank.</summary>
    Public Class FormValidator

        Private ReadOnly _notBlank As New List(Of Control)

        ''' <summary>Raised when an invalid control is about to get the focus.</summary>
        Public Event MovingFocusToControl(ByVal Ctrl As Control)

        Public Sub AddNotBlank(ByVal ctrl As Control, ByVal value As String)
            ctrl.Text = value
            If Not _notBlank.Contains(ctrl) Then _notBlank.Add(ctrl)
        End Sub

        Public Function IsControlValid(ByVal ctrl As Control) As Boolean
            If _notBlank.Contains(ctrl) AndAlso String.IsNullOrWhiteSpace(ctrl.Text) Then
                RaiseEvent MovingFocusToControl(ctrl)
                Return False
            End If
            Return True
        End Function

    End Class

End Namespace
