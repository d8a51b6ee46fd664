Namespace Melvirix.Mustering.Dashboard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPersonnel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersonnel))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.gcPersonnelData = New DevExpress.XtraGrid.GridControl()
        Me.DsGalaxyTrackBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsGalaxyTrack = New Melvirix.Mustering.Dashboard.dsGalaxyTrack()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBadgeType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBadgeDesc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTagEPC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTagInitDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTempTagEPC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTempTagInitDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colOnSite = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colGateScanTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMusteringStation = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastSeenAtMustering = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.colCompanyName = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.gcPersonnelData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGalaxyTrackBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGalaxyTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(360, 38)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(404, 31)
        Me.lblTitle.TabIndex = 22
        Me.lblTitle.Text = " Mustering Interfaces Dashboard"
        '
        'gcPersonnelData
        '
        Me.gcPersonnelData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcPersonnelData.DataMember = "PersonnelData"
        Me.gcPersonnelData.DataSource = Me.DsGalaxyTrackBindingSource
        Me.gcPersonnelData.Location = New System.Drawing.Point(12, 184)
        Me.gcPersonnelData.MainView = Me.GridView1
        Me.gcPersonnelData.Name = "gcPersonnelData"
        Me.gcPersonnelData.Size = New System.Drawing.Size(1262, 587)
        Me.gcPersonnelData.TabIndex = 23
        Me.gcPersonnelData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'DsGalaxyTrackBindingSource
        '
        Me.DsGalaxyTrackBindingSource.DataSource = Me.DsGalaxyTrack
        Me.DsGalaxyTrackBindingSource.Position = 0
        '
        'DsGalaxyTrack
        '
        Me.DsGalaxyTrack.DataSetName = "dsGalaxyTrack"
        Me.DsGalaxyTrack.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'GridView1
        '
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.ColumnPanelRowHeight = 50
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecId, Me.colBadgeType, Me.colBadgeDesc, Me.colTagEPC, Me.colTagInitDate, Me.colTempTagEPC, Me.colTempTagInitDate, Me.colFirstName, Me.colLastName, Me.colStatus, Me.colOnSite, Me.colGateScanTime, Me.colMusteringStation, Me.colLastSeenAtMustering, Me.colCompanyName})
        Me.GridView1.GridControl = Me.gcPersonnelData
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        '
        'colRecId
        '
        Me.colRecId.FieldName = "RecId"
        Me.colRecId.Name = "colRecId"
        '
        'colBadgeType
        '
        Me.colBadgeType.FieldName = "BadgeType"
        Me.colBadgeType.Name = "colBadgeType"
        '
        'colBadgeDesc
        '
        Me.colBadgeDesc.FieldName = "BadgeDesc"
        Me.colBadgeDesc.Name = "colBadgeDesc"
        Me.colBadgeDesc.Visible = True
        Me.colBadgeDesc.VisibleIndex = 3
        Me.colBadgeDesc.Width = 94
        '
        'colTagEPC
        '
        Me.colTagEPC.FieldName = "TagEPC"
        Me.colTagEPC.Name = "colTagEPC"
        Me.colTagEPC.Visible = True
        Me.colTagEPC.VisibleIndex = 9
        Me.colTagEPC.Width = 94
        '
        'colTagInitDate
        '
        Me.colTagInitDate.DisplayFormat.FormatString = "dd/MM/yyy HH:mm"
        Me.colTagInitDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTagInitDate.FieldName = "TagInitDate"
        Me.colTagInitDate.Name = "colTagInitDate"
        Me.colTagInitDate.Visible = True
        Me.colTagInitDate.VisibleIndex = 10
        Me.colTagInitDate.Width = 94
        '
        'colTempTagEPC
        '
        Me.colTempTagEPC.FieldName = "TempTagEPC"
        Me.colTempTagEPC.Name = "colTempTagEPC"
        Me.colTempTagEPC.Visible = True
        Me.colTempTagEPC.VisibleIndex = 11
        Me.colTempTagEPC.Width = 94
        '
        'colTempTagInitDate
        '
        Me.colTempTagInitDate.DisplayFormat.FormatString = "dd/MM/yyy HH:mm"
        Me.colTempTagInitDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colTempTagInitDate.FieldName = "TempTagInitDate"
        Me.colTempTagInitDate.Name = "colTempTagInitDate"
        Me.colTempTagInitDate.Visible = True
        Me.colTempTagInitDate.VisibleIndex = 12
        Me.colTempTagInitDate.Width = 94
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Visible = True
        Me.colFirstName.VisibleIndex = 1
        Me.colFirstName.Width = 94
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Visible = True
        Me.colLastName.VisibleIndex = 2
        Me.colLastName.Width = 94
        '
        'colStatus
        '
        Me.colStatus.FieldName = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 8
        Me.colStatus.Width = 94
        '
        'colOnSite
        '
        Me.colOnSite.FieldName = "OnSite"
        Me.colOnSite.Name = "colOnSite"
        Me.colOnSite.Visible = True
        Me.colOnSite.VisibleIndex = 4
        Me.colOnSite.Width = 70
        '
        'colGateScanTime
        '
        Me.colGateScanTime.DisplayFormat.FormatString = "dd/MM/yyy HH:mm"
        Me.colGateScanTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colGateScanTime.FieldName = "GateScanTime"
        Me.colGateScanTime.Name = "colGateScanTime"
        Me.colGateScanTime.Visible = True
        Me.colGateScanTime.VisibleIndex = 5
        Me.colGateScanTime.Width = 101
        '
        'colMusteringStation
        '
        Me.colMusteringStation.FieldName = "MusteringStation"
        Me.colMusteringStation.Name = "colMusteringStation"
        Me.colMusteringStation.Visible = True
        Me.colMusteringStation.VisibleIndex = 6
        Me.colMusteringStation.Width = 101
        '
        'colLastSeenAtMustering
        '
        Me.colLastSeenAtMustering.DisplayFormat.FormatString = "dd/MM/yyy HH:mm"
        Me.colLastSeenAtMustering.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colLastSeenAtMustering.FieldName = "LastSeenAtMustering"
        Me.colLastSeenAtMustering.Name = "colLastSeenAtMustering"
        Me.colLastSeenAtMustering.Visible = True
        Me.colLastSeenAtMustering.VisibleIndex = 7
        Me.colLastSeenAtMustering.Width = 114
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(1029, 31)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(136, 50)
        Me.btnExit.TabIndex = 26
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRefresh.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(826, 109)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(136, 50)
        Me.btnRefresh.TabIndex = 28
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnExport.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(1027, 109)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(136, 50)
        Me.btnExport.TabIndex = 27
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'colCompanyName
        '
        Me.colCompanyName.Caption = "colCompanyName"
        Me.colCompanyName.FieldName = "CompanyName"
        Me.colCompanyName.Name = "colCompanyName"
        Me.colCompanyName.Visible = True
        Me.colCompanyName.VisibleIndex = 0
        '
        'frmPersonnel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.ClientSize = New System.Drawing.Size(1286, 783)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.gcPersonnelData)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPersonnel"
        Me.Text = "Mustering Interfaces Dashboard"
        CType(Me.gcPersonnelData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGalaxyTrackBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGalaxyTrack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As Label
    Friend WithEvents gcPersonnelData As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DsGalaxyTrackBindingSource As BindingSource
    Friend DsGalaxyTrack As Melvirix.Mustering.Dashboard.dsGalaxyTrack
    Friend WithEvents colRecId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBadgeType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBadgeDesc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTagEPC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTagInitDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTempTagEPC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTempTagInitDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colOnSite As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colGateScanTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMusteringStation As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastSeenAtMustering As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnExit As Button
    Friend WithEvents btnRefresh As Button
    Friend WithEvents btnExport As Button
    Friend WithEvents colCompanyName As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
