' Shows personnel records from the database in a grid and lets the user refresh the list or export
' it to an Excel file. On load it creates the database manager and an empty typed dataset whose
' PersonnelData table backs the grid, checks the connection, then fills that table through
' BindPersonnellist. Refresh empties the table and runs the same fill. _db and _dsGalaxyTrack are
' set only in Load, so the button handlers rely on Load having run first.
Imports NorthernApex.Logger
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Namespace Melvirix.Mustering.Dashboard
Public Class frmPersonnel

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private _db As DBManager = Nothing
    ''' <summary>
    ''' Holds the rows that GetPersonnel supplies; the code reads it after the call as the source to
    ''' copy from.
    ''' </summary>
    Private _PersonnelList As List(Of dsGalaxyTrack.PersonnelDataRow) = Nothing
    Private _dsGalaxyTrack As dsGalaxyTrack
    ''' <summary>
    ''' Scratch reference to the row being built in the copy loop.
    ''' </summary>
    Private _PersonnelRow As dsGalaxyTrack.PersonnelDataRow = Nothing

    Private Sub frmPersonnel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _db = New DBManager
        _dsGalaxyTrack = New dsGalaxyTrack
        ' The grid is bound to the dataset with DataMember naming the table, so rows appear as
        ' they are added to PersonnelData.
        gcPersonnelData.DataSource = _dsGalaxyTrack
        gcPersonnelData.DataMember = "PersonnelData"

        ' When the connection check fails, the message is shown and Load returns with the grid
        ' bound but empty.
        If _db.CheckSQLConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString()) Then

            _dsGalaxyTrack.ObservationLog.Clear()

            BindPersonnellist()

            Cursor = Cursors.Default
        Else
            Call NorthernApex.Windows.Forms.BigMessageBox.Show("Unable to connect to Galaxy Synergy Database. Application will terminate!", "Database connection failed", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Copies the rows returned by GetPersonnel into PersonnelData. A failure partway through
    ''' leaves the rows added so far in the grid, and is logged and shown as an incomplete list.
    ''' </summary>
    Private Sub BindPersonnellist()
        Try

            ' A False result shows the message and returns before any clearing here, so the table
            ' keeps whatever it held.
            If Not _db.GetPersonnel(_PersonnelList) Then
                NorthernApex.Windows.Forms.BigMessageBox.Show("No Personnel found", Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                Exit Sub
            End If

            If _PersonnelList IsNot Nothing Then
                ' Emptied before copying so that repeated calls do not duplicate rows.
                _dsGalaxyTrack.PersonnelData.Clear()

                For Each xPerson As dsGalaxyTrack.PersonnelDataRow In _PersonnelList
                    _PersonnelRow = _dsGalaxyTrack.PersonnelData.NewPersonnelDataRow

                    With _PersonnelRow
                        .RecId = xPerson.RecId
                        .BadgeType = xPerson.BadgeType
                        .BadgeDesc = xPerson.BadgeDesc
                        .TagEPC = xPerson.TagEPC
                        .TagInitDate = xPerson.TagInitDate
                        .TempTagEPC = xPerson.TempTagEPC
                        .TempTagInitDate = xPerson.TempTagInitDate
                        .FirstName = xPerson.FirstName
                        .LastName = xPerson.LastName
                        .Status = xPerson.Status
                        ' Only a value of 1 shows as "Y"; 0 or any other number shows as "-".
                        If xPerson.OnSite = 1 Then
                            .OnSite = "Y"
                        Else
                            .OnSite = "-"
                        End If
                        .GateScanTime = xPerson.GateScanTime
                        .MusteringStation = xPerson.MusteringStation
                        .LastSeenAtMustering = xPerson.LastSeenAtMustering
                        .CompanyName = xPerson.CompanyName
                    End With

                    _PersonnelRow.EndEdit()
                    _dsGalaxyTrack.PersonnelData.Rows.Add(_PersonnelRow)
                    ' Accepting after each add leaves every copied row in the Unchanged state.
                    _dsGalaxyTrack.PersonnelData.AcceptChanges()
                Next
            Else
                NorthernApex.Windows.Forms.BigMessageBox.Show("No Personnel found", Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
            End If
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.WARN, "BindPersonnellist :{0}", ex.Message)
            NorthernApex.Windows.Forms.BigMessageBox.Show("Reading personnel failed, the list is incomplete: " & ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Cleared here as well because BindPersonnellist clears only when it gets a list; without
        ' this, a failed reload would leave the old rows showing.
        _dsGalaxyTrack.PersonnelData.Clear()
        BindPersonnellist()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            Using SaveFileDialog As SaveFileDialog = New SaveFileDialog()

                SaveFileDialog.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
                SaveFileDialog.DefaultExt = "*.xlsx"
                SaveFileDialog.ShowDialog()

                ' Cancelling the dialog leaves FileName empty, so nothing is exported.
                If SaveFileDialog.FileName = "" Then Exit Sub

                gcPersonnelData.ExportToXlsx(SaveFileDialog.FileName)
                ' Opens the saved file with its associated program; a failure here or in the
                ' export is only logged, with no message to the user.
                System.Diagnostics.Process.Start(SaveFileDialog.FileName)

            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.WARN, "Export Personnel data :{0}", ex.Message)
        End Try
    End Sub
End Class
End Namespace
