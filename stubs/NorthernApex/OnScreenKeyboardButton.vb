' Stand-in for the NorthernApex on-screen keyboard button (a touch-screen keyboard, not served
' by any registry): the control and the members the Options dialog uses. It shows no keyboard.
Namespace NorthernApex

    Public Class OnScreenKeyboardButton
        Inherits UserControl

        ''' <summary>The control that typed keys go to.</summary>
        Public Property FocusControl As Control

        ''' <summary>Where the keyboard window opens.</summary>
        Public Property KeyboardLocation As Point

        Public Sub PositionKeyboard(ByVal x As Integer, ByVal y As Integer)
            KeyboardLocation = New Point(x, y)
        End Sub

    End Class

End Namespace
