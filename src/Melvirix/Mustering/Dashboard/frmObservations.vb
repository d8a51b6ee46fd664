' Shows RFID badge observations for a chosen date range in a grid and can export them to an Excel
' file. On load the form opens a DBManager, binds the grid to the ObservationData table of a fresh
' dsGalaxyTrack, and fills it only if the database connection check passes. PopulateGrid asks
' DBManager for the rows between the two date pickers and copies each one into ObservationData,
' rewriting ObsType and SentToCloud as display text. The picker handlers keep the range between
' zero and thirty days, but changing a date does not reload the grid; Refresh does.
Imports NorthernApex.Logger
Imports NorthernApex.Windows.Forms
Imports DataAccess
Namespace Melvirix.Mustering.Dashboard
Public Class frmObservations

    Dim _dbMgr As DBManager = Nothing

    Dim _obsLst As List(Of dsGalaxyTrack.ObservationDataRow) = Nothing
    Dim iCount As Integer = 0


    Dim _ds As dsGalaxyTrack
    Dim _drObs As dsGalaxyTrack.ObservationDataRow = Nothing

    Dim calAllow As Boolean = False 'calendar control only allows 1 change
    Dim obsBgn As Date = New Date(2999, 12, 31)
    Dim obsEnd As Date = New Date(1900, 1, 1)

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        'add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmObservations_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        _dbMgr = New DBManager

        ' End is set first and begin second, each from its own read of Now, so the span comes out
        ' just under 30 days and neither picker handler moves the other.
        dtpEnd.Value = Now
        dtpBegin.Value = Now.AddDays(-30)

        _ds = New dsGalaxyTrack
        ' The grid shows ObservationData, the table PopulateGrid rebuilds, not the ObservationLog
        ' table cleared before each load.
        gcBadgeActivity.DataSource = _ds
        gcBadgeActivity.DataMember = "ObservationData"

        If _dbMgr.CheckSQLConnection(StorageHelper.GetGalaxyTrackConnectionString()) Then

            _ds.ObservationLog.Clear()
            PopulateGrid()
            Me.Cursor = Cursors.Default
        Else
            BigMessageBox.Show("Connection to db failed", "Database Connectivity", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End If

    End Sub


    Private Sub PopulateGrid()

        Try


            ' The rows are read from _obsLst after this call returns True.
            If _dbMgr.GetObsvByDate(dtpBegin.Value, dtpEnd.Value, _obsLst) = False Then
                BigMessageBox.Show("GetObsvByDate failed", Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))

            Else

                'POST-PROCESS the data

                If _obsLst Is Nothing = False Then

                    'process observations into corresponding observation data rows

                    _ds.ObservationData.Clear()

                    For Each obs As dsGalaxyTrack.ObservationDataRow In _obsLst

                        _drObs = _ds.ObservationData.NewObservationDataRow()

                        With _drObs

                            .RecordId = obs.RecordId 'Int64
                            .ObservationTime = obs.ObservationTime 'DateTime
                            .RFIDEPC = obs.RFIDEPC 'String
                            .FirstName = obs.FirstName 'String
                            .LastName = obs.LastName 'String
                            .TagFilterValue = obs.TagFilterValue 'String
                            .BadgeType = obs.BadgeType 'String
                            .BadgeDesc = obs.BadgeDesc 'String
                            .Year = obs.Year 'String
                            .DOY = obs.DOY 'String
                            .ReferenceNumber = obs.ReferenceNumber 'String
                            .Identifier = obs.Identifier 'String
                            .Portal = obs.Portal 'String
                            .StationName = obs.StationName 'String
                            .Antenna = obs.Antenna 'String

                            ' The test is case-sensitive, and any value without "Entering",
                            ' including an empty one, is shown as "Exiting".
                            If obs.ObsType.Contains("Entering") Then
                                .ObsType = "Entering"
                            Else
                                .ObsType = "Exiting"
                            End If

                            .UserId = obs.UserId 'Int64
                            .ErrorCode = obs.ErrorCode 'Int32
                            .Code1 = obs.Code1 'String

                            ' CShort turns a numeric value into a number, so only 1 gives "Yes"
                            ' and 0 or 2 give "No". A non-numeric string throws and ends the loop
                            ' in the Catch below.
                            If CShort(obs.SentToCloud) = 1 Then
                                .SentToCloud = "Yes"
                            Else
                                .SentToCloud = "No"
                            End If

                        End With

                        _drObs.EndEdit()

                        _ds.ObservationData.Rows.Add(_drObs)
                        ' AcceptChanges runs after each row, so every added row is marked
                        ' Unchanged rather than Added.
                        _ds.ObservationData.AcceptChanges()


                    Next

                Else
                    BigMessageBox.Show("no records", Nothing, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
                End If

            End If

        Catch ex As Exception
            ' Rows added before the exception stay in the grid, and the user is told that the list
            ' is incomplete.
            AppLogger.LogMsg(LogLevel.Error, "Populate Grid", ex.Message)
            BigMessageBox.Show("Populate Grid failed, the list is incomplete: " & ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions))
        End Try 'end try - all context
    End Sub

    Private Sub dtpBegin_ValueChanged(sender As Object, e As EventArgs) Handles dtpBegin.ValueChanged

        Try

            Dim spanInterval As TimeSpan = New TimeSpan
            spanInterval = dtpEnd.Value.Subtract(dtpBegin.Value)

            ' For example, begin set to Jan 1 while end is Feb 15 gives 45 days, so end moves to
            ' Jan 31. Moving end back before begin gives a negative span, so end becomes begin
            ' plus 30. The change fires dtpEnd_ValueChanged, which sees exactly 30 days and
            ' changes nothing more.
            If spanInterval.TotalDays > 30 Or spanInterval.TotalDays < 0 Then
                dtpEnd.Value = dtpBegin.Value.AddDays(30)
            End If


        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "dtpBegin ValueChanged", ex.Message)
        End Try


    End Sub

    Private Sub dtpEnd_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnd.ValueChanged

        Try

            Dim spanInterval As TimeSpan = New TimeSpan
            spanInterval = dtpEnd.Value.Subtract(dtpBegin.Value)

            ' This mirrors the begin handler, but here begin is pulled to 30 days before end, so
            ' the most recently edited date is the one that stays.
            If spanInterval.TotalDays > 30 Or spanInterval.TotalDays < 0 Then
                dtpBegin.Value = dtpEnd.Value.AddDays(-30)
            End If


        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.Error, "dtpEnd ValueChanged", ex.Message)
        End Try

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click

        _ds.ObservationLog.Clear()
        PopulateGrid()

    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try

            Using sfd As New SaveFileDialog
                sfd.Filter = "(*.xlsx)|*.xlsx"
                sfd.DefaultExt = ".xlsx"
                sfd.ShowDialog()
                ' ShowDialog's result is not checked. A cancelled dialog leaves FileName empty,
                ' and that empty name is what skips the export.
                If sfd.FileName <> "" Then

                    Me.gcBadgeActivity.ExportToXlsx(sfd.FileName)
                    ' The file is opened with whatever program the system associates with .xlsx. A
                    ' failure here or in the export is only logged, and the user sees no message.
                    Process.Start(sfd.FileName)
                End If
            End Using
        Catch ex As Exception

            AppLogger.LogMsg(LogLevel.Error, "Writing to Xls", ex.Message)
        End Try

    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click

        Me.Close()

    End Sub

End Class
End Namespace
