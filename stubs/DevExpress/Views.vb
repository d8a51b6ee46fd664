' Stand-in for the DevExpress XtraGrid (a vendor grid not available from any registry), holding
' only the members the forms use: here the views a GridControl shows its rows through.
Namespace DevExpress.XtraGrid.Views.Base

    Public MustInherit Class BaseView
        Public Property GridControl As GridControl
        Public Property Name As String = ""
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>Which columns the grid shows, in what order, and how its header and rows look.</summary>
    Public Class GridView
        Inherits BaseView
        Implements ISupportInitialize

        Public ReadOnly Property Appearance As New GridViewAppearances
        ''' <summary>The header row's height in pixels; 0 leaves it to the grid.</summary>
        Public Property ColumnPanelRowHeight As Integer
        Public ReadOnly Property Columns As New List(Of GridColumn)
        Public ReadOnly Property FormatRules As New List(Of GridFormatRule)
        Public ReadOnly Property OptionsView As New GridOptionsView

        ''' <summary>The columns with Visible True, ordered by VisibleIndex.</summary>
        Friend ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Lets the grid show the columns set up since BeginInit.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If GridControl IsNot Nothing Then GridControl.Rebuild()
        End Sub
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property HeaderPanel As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
    End Class

    Public Class GridOptionsView
        ''' <summary>True stretches the columns, in proportion to their Width, to fill the grid.</summary>
        Public Property ColumnAutoWidth As Boolean = True
    End Class

End Namespace
