' Stand-in for the NorthernApex data helpers (not served by any registry): the value readers
' the dashboard calls, where DBNull or Nothing gives the default.
Namespace NorthernApex.Data

    Public NotInheritable Class SqlConnectionManager

        Public Shared Function GetIntegerValue(ByVal value As Object, ByVal defaultValue As Integer) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return Convert.ToInt32(value)
        End Function

        Public Shared Function GetDateValue(ByVal value As Object, ByVal defaultValue As Date) As Date
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return Convert.ToDateTime(value)
        End Function

        Public Shared Function GetStringValue(ByVal value As Object, ByVal defaultValue As String, Optional ByVal trim As Boolean = False) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Dim text As String = Convert.ToString(value)
            Return If(trim, text.Trim(), text)
        End Function

    End Class

End Namespace
