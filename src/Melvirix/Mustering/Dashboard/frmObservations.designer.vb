Namespace Melvirix.Mustering.Dashboard
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObservations
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridFormatRule1 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule()
        Dim FormatConditionRuleValue1 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObservations))
        Me.colSentToCloud = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.gbxSelectData = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.dtpBegin = New System.Windows.Forms.DateTimePicker()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.gcBadgeActivity = New DevExpress.XtraGrid.GridControl()
        Me.DsGalaxyTrackBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsGalaxyTrack = New Melvirix.Mustering.Dashboard.dsGalaxyTrack()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colRecordId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colObservationTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRFIDEPC = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTagFilterValue = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBadgeType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBadgeDesc = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colYear = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDOY = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colReferenceNumber = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIdentifier = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colStationName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAntenna = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colObsType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colUserId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colErrorCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colCode1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.gbxSelectData.SuspendLayout()
        CType(Me.gcBadgeActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGalaxyTrackBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsGalaxyTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colSentToCloud
        '
        Me.colSentToCloud.AppearanceCell.Options.UseTextOptions = True
        Me.colSentToCloud.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colSentToCloud.Caption = "Sent to cloud"
        Me.colSentToCloud.FieldName = "SentToCloud"
        Me.colSentToCloud.Name = "colSentToCloud"
        Me.colSentToCloud.Visible = True
        Me.colSentToCloud.VisibleIndex = 8
        Me.colSentToCloud.Width = 101
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(387, 29)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(301, 31)
        Me.lblTitle.TabIndex = 22
        Me.lblTitle.Text = "Tag Observation Data"
        '
        'gbxSelectData
        '
        Me.gbxSelectData.Controls.Add(Me.btnRefresh)
        Me.gbxSelectData.Controls.Add(Me.Label2)
        Me.gbxSelectData.Controls.Add(Me.Label1)
        Me.gbxSelectData.Controls.Add(Me.dtpEnd)
        Me.gbxSelectData.Controls.Add(Me.dtpBegin)
        Me.gbxSelectData.Controls.Add(Me.btnExport)
        Me.gbxSelectData.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxSelectData.Location = New System.Drawing.Point(12, 91)
        Me.gbxSelectData.Name = "gbxSelectData"
        Me.gbxSelectData.Size = New System.Drawing.Size(1120, 87)
        Me.gbxSelectData.TabIndex = 23
        Me.gbxSelectData.TabStop = False
        Me.gbxSelectData.Text = "Select Data"
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Location = New System.Drawing.Point(761, 28)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(136, 50)
        Me.btnRefresh.TabIndex = 20
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(347, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 21)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "End Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 21)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Begin Date"
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = ""
        Me.dtpEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(428, 42)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(151, 29)
        Me.dtpEnd.TabIndex = 1
        '
        'dtpBegin
        '
        Me.dtpBegin.CustomFormat = ""
        Me.dtpBegin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpBegin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBegin.Location = New System.Drawing.Point(120, 42)
        Me.dtpBegin.Name = "dtpBegin"
        Me.dtpBegin.Size = New System.Drawing.Size(147, 29)
        Me.dtpBegin.TabIndex = 0
        '
        'btnExport
        '
        Me.btnExport.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(962, 28)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(136, 50)
        Me.btnExport.TabIndex = 17
        Me.btnExport.Text = "Export To Excel"
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'gcBadgeActivity
        '
        Me.gcBadgeActivity.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcBadgeActivity.DataMember = "ObservationData"
        Me.gcBadgeActivity.DataSource = Me.DsGalaxyTrackBindingSource
        Me.gcBadgeActivity.Location = New System.Drawing.Point(12, 195)
        Me.gcBadgeActivity.MainView = Me.GridView1
        Me.gcBadgeActivity.Name = "gcBadgeActivity"
        Me.gcBadgeActivity.Size = New System.Drawing.Size(1165, 579)
        Me.gcBadgeActivity.TabIndex = 24
        Me.gcBadgeActivity.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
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
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.GridView1.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.ColumnPanelRowHeight = 50
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colRecordId, Me.colObservationTime, Me.colRFIDEPC, Me.colFirstName, Me.colLastName, Me.colTagFilterValue, Me.colBadgeType, Me.colBadgeDesc, Me.colYear, Me.colDOY, Me.colReferenceNumber, Me.colIdentifier, Me.colPortal, Me.colStationName, Me.colAntenna, Me.colObsType, Me.colUserId, Me.colErrorCode, Me.colCode1, Me.colSentToCloud})
        GridFormatRule1.Column = Me.colSentToCloud
        GridFormatRule1.ColumnApplyTo = Me.colSentToCloud
        GridFormatRule1.Name = "Format0"
        FormatConditionRuleValue1.Expression = "[SentToCloud] = 'No'"
        GridFormatRule1.Rule = FormatConditionRuleValue1
        Me.GridView1.FormatRules.Add(GridFormatRule1)
        Me.GridView1.GridControl = Me.gcBadgeActivity
        Me.GridView1.Name = "GridView1"
        '
        'colRecordId
        '
        Me.colRecordId.FieldName = "RecordId"
        Me.colRecordId.Name = "colRecordId"
        '
        'colObservationTime
        '
        Me.colObservationTime.DisplayFormat.FormatString = "dd-MM-yyyy HH:mm:ss"
        Me.colObservationTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colObservationTime.FieldName = "ObservationTime"
        Me.colObservationTime.Name = "colObservationTime"
        Me.colObservationTime.Visible = True
        Me.colObservationTime.VisibleIndex = 0
        Me.colObservationTime.Width = 150
        '
        'colRFIDEPC
        '
        Me.colRFIDEPC.Caption = "Tag ID"
        Me.colRFIDEPC.FieldName = "RFIDEPC"
        Me.colRFIDEPC.Name = "colRFIDEPC"
        Me.colRFIDEPC.Visible = True
        Me.colRFIDEPC.VisibleIndex = 1
        Me.colRFIDEPC.Width = 240
        '
        'colFirstName
        '
        Me.colFirstName.FieldName = "FirstName"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Visible = True
        Me.colFirstName.VisibleIndex = 2
        Me.colFirstName.Width = 86
        '
        'colLastName
        '
        Me.colLastName.FieldName = "LastName"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Visible = True
        Me.colLastName.VisibleIndex = 3
        Me.colLastName.Width = 99
        '
        'colTagFilterValue
        '
        Me.colTagFilterValue.FieldName = "TagFilterValue"
        Me.colTagFilterValue.Name = "colTagFilterValue"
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
        Me.colBadgeDesc.VisibleIndex = 4
        Me.colBadgeDesc.Width = 100
        '
        'colYear
        '
        Me.colYear.FieldName = "Year"
        Me.colYear.Name = "colYear"
        '
        'colDOY
        '
        Me.colDOY.FieldName = "DOY"
        Me.colDOY.Name = "colDOY"
        '
        'colReferenceNumber
        '
        Me.colReferenceNumber.FieldName = "ReferenceNumber"
        Me.colReferenceNumber.Name = "colReferenceNumber"
        '
        'colIdentifier
        '
        Me.colIdentifier.FieldName = "Identifier"
        Me.colIdentifier.Name = "colIdentifier"
        '
        'colPortal
        '
        Me.colPortal.FieldName = "Portal"
        Me.colPortal.Name = "colPortal"
        Me.colPortal.Width = 109
        '
        'colStationName
        '
        Me.colStationName.FieldName = "StationName"
        Me.colStationName.Name = "colStationName"
        Me.colStationName.Visible = True
        Me.colStationName.VisibleIndex = 5
        Me.colStationName.Width = 125
        '
        'colAntenna
        '
        Me.colAntenna.FieldName = "Antenna"
        Me.colAntenna.Name = "colAntenna"
        '
        'colObsType
        '
        Me.colObsType.Caption = "Action"
        Me.colObsType.FieldName = "ObsType"
        Me.colObsType.Name = "colObsType"
        Me.colObsType.Visible = True
        Me.colObsType.VisibleIndex = 6
        Me.colObsType.Width = 100
        '
        'colUserId
        '
        Me.colUserId.FieldName = "UserId"
        Me.colUserId.Name = "colUserId"
        '
        'colErrorCode
        '
        Me.colErrorCode.FieldName = "ErrorCode"
        Me.colErrorCode.Name = "colErrorCode"
        '
        'colCode1
        '
        Me.colCode1.Caption = "Portal"
        Me.colCode1.FieldName = "Code1"
        Me.colCode1.Name = "colCode1"
        Me.colCode1.Visible = True
        Me.colCode1.VisibleIndex = 7
        Me.colCode1.Width = 139
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(996, 22)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(136, 50)
        Me.btnExit.TabIndex = 25
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'frmObservations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(1189, 786)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.gcBadgeActivity)
        Me.Controls.Add(Me.gbxSelectData)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmObservations"
        Me.Text = "Tag Observations"
        Me.gbxSelectData.ResumeLayout(False)
        Me.gbxSelectData.PerformLayout()
        CType(Me.gcBadgeActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGalaxyTrackBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsGalaxyTrack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As Label
    Friend WithEvents gbxSelectData As GroupBox
    Friend WithEvents btnRefresh As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents dtpBegin As DateTimePicker
    Friend WithEvents btnExport As Button
    Friend WithEvents gcBadgeActivity As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnExit As Button
    Friend WithEvents DsGalaxyTrackBindingSource As BindingSource
    Friend WithEvents DsGalaxyTrack As dsGalaxyTrack
    Friend WithEvents colRecordId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colObservationTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colRFIDEPC As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTagFilterValue As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBadgeType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBadgeDesc As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colYear As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDOY As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colReferenceNumber As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIdentifier As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPortal As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colStationName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAntenna As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colObsType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colUserId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colErrorCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colCode1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSentToCloud As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
