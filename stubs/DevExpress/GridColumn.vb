' Stand-in for the DevExpress XtraGrid (a vendor grid not available from any registry), holding
' only the members the forms use: here one column of a GridView.
Namespace DevExpress.XtraGrid.Columns

    ''' <summary>
    ''' One field of the bound rows. A column is shown only when Visible is True, in VisibleIndex
    ''' order, Width pixels wide, with DisplayFormat applied to its values.
    ''' </summary>
    Public Class GridColumn
        Public ReadOnly Property AppearanceCell As New AppearanceObject
        Public Property Caption As String = ""
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public Property FieldName As String = ""
        Public Property Name As String = ""
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 100

        ''' <summary>
        ''' The header shown and exported: Caption, or when that is empty the FieldName split into
        ''' words where a capital starts one ("FirstName" gives "First Name", "TagEPC" gives "Tag EPC").
        ''' </summary>
        Friend ReadOnly Property HeaderText As String
            Get
                If Caption <> "" Then Return Caption
                Return Text.RegularExpressions.Regex.Replace(FieldName, "(?<=[a-z0-9])(?=[A-Z])|(?<=[A-Z])(?=[A-Z][a-z])", " ")
            End Get
        End Property
    End Class

End Namespace
