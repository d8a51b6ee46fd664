' Stand-in for the DevExpress XtraGrid (a vendor grid not available from any registry), holding
' only the members the forms use: here the conditional format rule, which is kept but not painted.
Namespace DevExpress.XtraGrid

    Public Class GridFormatRule
        Public Property Column As GridColumn
        Public Property ColumnApplyTo As GridColumn
        Public Property Name As String = ""
        Public Property Rule As FormatConditionRuleValue
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Class FormatConditionRuleValue
        Public Property Expression As String = ""
    End Class

End Namespace
