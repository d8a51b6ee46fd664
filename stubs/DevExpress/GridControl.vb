' Stand-in for the DevExpress XtraGrid (a vendor grid not available from any registry), holding
' only the members the forms use: here the grid control itself.
Namespace DevExpress.XtraGrid

    ''' <summary>
    ''' Shows the rows of DataSource/DataMember in MainView's visible columns, through a read-only
    ''' DataGridView docked inside it, and exports the same columns and rows to .xlsx.
    ''' </summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _grid As New DataGridView With {
            .Dock = DockStyle.Fill,
            .ReadOnly = True,
            .AutoGenerateColumns = False,
            .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False,
            .RowHeadersVisible = False}
        Private _dataSource As Object
        Private _dataMember As String = ""
        Private _mainView As BaseView
        Private _initializing As Boolean

        Public Sub New()
            Controls.Add(_grid)
        End Sub

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Rebuild()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(value As String)
                _dataMember = value
                Rebuild()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                Rebuild()
            End Set
        End Property

        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Rebuild()
        End Sub

        ''' <summary>
        ''' Remakes the shown columns from MainView and binds them again to DataSource/DataMember.
        ''' Waits for EndInit, and for a BindingSource's own EndInit, as the designer sets
        ''' DataMember before the source it belongs to is filled in.
        ''' </summary>
        Friend Sub Rebuild()
            If _initializing Then Return
            Dim source = TryCast(_dataSource, ISupportInitializeNotification)
            If source IsNot Nothing AndAlso Not source.IsInitialized Then
                RemoveHandler source.Initialized, AddressOf DataSourceInitialized
                AddHandler source.Initialized, AddressOf DataSourceInitialized
                Return
            End If
            _grid.DataSource = Nothing
            _grid.Columns.Clear()
            Dim view = TryCast(_mainView, GridView)
            If view IsNot Nothing Then
                For Each column In view.VisibleColumns
                    Dim shown As New DataGridViewTextBoxColumn With {
                        .Name = column.Name,
                        .HeaderText = column.HeaderText,
                        .DataPropertyName = column.FieldName,
                        .Width = column.Width}
                    shown.DefaultCellStyle.Format = column.DisplayFormat.FormatString
                    If column.AppearanceCell.Options.UseTextOptions AndAlso column.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center Then
                        shown.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    End If
                    If view.OptionsView.ColumnAutoWidth Then
                        shown.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        shown.FillWeight = column.Width
                    End If
                    _grid.Columns.Add(shown)
                Next
                ApplyAppearance(view)
            End If
            _grid.DataSource = _dataSource
            _grid.DataMember = _dataMember
        End Sub

        Private Sub DataSourceInitialized(sender As Object, e As EventArgs)
            RemoveHandler CType(sender, ISupportInitializeNotification).Initialized, AddressOf DataSourceInitialized
            Rebuild()
        End Sub

        Private Sub ApplyAppearance(view As GridView)
            Dim header = view.Appearance.HeaderPanel
            If header.Options.UseFont Then _grid.ColumnHeadersDefaultCellStyle.Font = header.Font
            If header.Options.UseTextOptions AndAlso header.TextOptions.WordWrap <> WordWrap.Default Then
                _grid.ColumnHeadersDefaultCellStyle.WrapMode = If(header.TextOptions.WordWrap = WordWrap.Wrap, DataGridViewTriState.True, DataGridViewTriState.False)
            End If
            If view.Appearance.Row.Options.UseFont Then _grid.DefaultCellStyle.Font = view.Appearance.Row.Font
            If view.ColumnPanelRowHeight > 0 Then
                _grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                _grid.ColumnHeadersHeight = view.ColumnPanelRowHeight
            End If
        End Sub

        ''' <summary>
        ''' Writes the shown columns (a header row of their captions) and the grid's rows, in grid
        ''' order, to an .xlsx file: dates as dates in the column's DisplayFormat, numbers as
        ''' numbers, text as text, and empty values as empty cells.
        ''' </summary>
        Public Sub ExportToXlsx(filePath As String)
            Dim columns = CType(_mainView, GridView).VisibleColumns
            Using book As New XLWorkbook()
                Dim sheet = book.Worksheets.Add("Sheet1")
                For c = 0 To columns.Count - 1
                    sheet.Cell(1, c + 1).SetValue(columns(c).HeaderText)
                Next
                For r = 0 To _grid.Rows.Count - 1
                    For c = 0 To columns.Count - 1
                        WriteCell(sheet.Cell(r + 2, c + 1), _grid.Rows(r).Cells(c).Value, columns(c).DisplayFormat.FormatString)
                    Next
                Next
                book.SaveAs(filePath)
            End Using
        End Sub

        Private Shared Sub WriteCell(cell As IXLCell, value As Object, formatString As String)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return
            If TypeOf value Is Date Then
                cell.SetValue(CDate(value))
                If formatString <> "" Then cell.Style.DateFormat.Format = formatString
            ElseIf TypeOf value Is String Then
                cell.SetValue(CStr(value))
            Else
                cell.Value = value
            End If
        End Sub
    End Class

End Namespace
