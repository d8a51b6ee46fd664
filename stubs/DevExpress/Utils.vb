' Stand-in for the DevExpress XtraGrid (a vendor grid not available from any registry), holding
' only the members the forms use: here the appearance, text option and display format settings.
Namespace DevExpress.Utils

    Public Enum HorzAlignment
        [Default]
        Center
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum FormatType
        None
        DateTime
    End Enum

    ''' <summary>How a column's values are shown: FormatString is applied to each cell value.</summary>
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType
    End Class

    ''' <summary>The font and text options of one part of the grid, each used only when its Options flag is set.</summary>
    Public Class AppearanceObject
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property WordWrap As WordWrap
    End Class

End Namespace
