Imports ClosedXML.Excel
Imports Melvirix.Mustering.Dashboard

''' <summary>
''' Checks the observations and personnel screens against a real database. Before each test the
''' constructor clears both tables through the shared class fixture. Each test then seeds rows with
''' parameterised inserts, shows a form and pumps messages so its load runs. It checks the bound
''' dataset, the grid's row count, the dialog texts DialogDriver captures and the sheet the grid
''' exports. The class sits in the configuration-file collection because its last test changes the
''' password in App.Configuration.
''' </summary>
<Collection(ConfigFileCollection.Name)>
Public Class DatabaseTests
    Implements IClassFixture(Of GalaxyTrackFixture)

    Private ReadOnly _db As GalaxyTrackFixture
    ''' <summary>
    ''' Shared, so it is read once for the class, and every test measures its dates from the same
    ''' midnight.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Date.Today

    ''' <summary>
    ''' xUnit builds a new instance for each test, so both tables start empty in every test.
    ''' </summary>
    Public Sub New(db As GalaxyTrackFixture)
        _db = db
        _db.UseServer()
        _db.Execute("DELETE FROM ObservationData")
        _db.Execute("DELETE FROM PersonnelData")
    End Sub

    Private Sub AddObservation(id As Integer, time As Date, obsType As String, sent As Short, firstName As String, code1 As Object)
        _db.Execute("INSERT INTO ObservationData (RecordId, ObservationTime, RFIDEPC, RFIDTID, TagFilterValue, BadgeType, Year, DOY, ReferenceNumber, Identifier, Portal, StationName, Antenna, ObsType, UserId, ErrorCode, Code1, SentToCloud, FirstName, LastName, BadgeDesc) " &
                    "VALUES (@p0, @p1, @p2, 'TID', 1, 2, 2026, 100, 7, 'ID', 'Portal', 'Gate A', 3, @p3, 'U1', 0, @p4, @p5, @p6, 'Lee', 'Visitor')",
                    id, time, "EPC" & id, obsType, code1, sent, firstName)
    End Sub

    Private Sub AddPerson(id As Integer, onSite As Integer, firstName As String)
        _db.Execute("INSERT INTO PersonnelData (RecId, BadgeType, BadgeDesc, TagEPC, TagInitDate, TempTagEPC, TempTagInitDate, FirstName, LastName, Status, OnSite, GateScanTime, MusteringStationName, LastSeenAtMustering, CompanyName) " &
                    "VALUES (@p0, 1, 'Staff', @p1, @p2, '', @p2, @p3, 'Smith', 'Active', @p4, @p2, 'Muster Point 2', @p2, 'Acme')",
                    id, "TAG" & id, Today.AddHours(-3), firstName, onSite)
    End Sub

    ''' <summary>
    ''' Single throws unless the grid control hosts exactly one DataGridView.
    ''' </summary>
    Private Shared Function GridOf(grid As DevExpress.XtraGrid.GridControl) As DataGridView
        Return grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Function ReadSheet(grid As DevExpress.XtraGrid.GridControl) As List(Of List(Of String))
        ' A fresh GUID name keeps parallel runs from sharing a file. Finally deletes it even when
        ' reading fails.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        grid.ExportToXlsx(file)
        Try
            Using book As New XLWorkbook(file)
                ' Each used row is read from column A to that row's last used cell, so inner
                ' blanks stay and trailing ones drop.
                Return book.Worksheet(1).RowsUsed().Select(Function(r) r.Cells(1, r.LastCellUsed().Address.ColumnNumber).Select(Function(c) c.GetString()).ToList()).ToList()
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    <Fact>
    Public Sub ObservationsScreen_ShowsTheChosenDaysAndRefreshes()
        ' The first two rows, at -2 and -5 days, fall inside the default range, but the row at -40
        ' days does not.
        AddObservation(1, Today.AddDays(-2).AddHours(9), "Gate Entering", 1, "Ann", "P1")
        AddObservation(2, Today.AddDays(-5), "Gate Exit", 0, "Bob", DBNull.Value)
        AddObservation(3, Today.AddDays(-40), "Gate Entering", 1, "Cy", "P3")
        Using form As New frmObservations()
            Using driver As New DialogDriver()
                form.Show()
                DialogDriver.Pump()
                ' Load must raise no dialog.
                Assert.Empty(driver.Messages)
            End Using
            Dim rows = CType(form.gcBadgeActivity.DataSource, dsGalaxyTrack).ObservationData.OrderBy(Function(r) r.RecordId).ToList()
            Assert.Equal({1, 2}, rows.Select(Function(r) r.RecordId))
            ' The screen turns "Gate Entering" into "Entering", "Gate Exit" into "Exiting", a
            ' SentToCloud of 1 or 0 into "Yes" or "No", and a null Code1 into "".
            Assert.Equal({"Entering", "Exiting"}, rows.Select(Function(r) r.ObsType))
            Assert.Equal({"Yes", "No"}, rows.Select(Function(r) r.SentToCloud))
            Assert.Equal({"P1", ""}, rows.Select(Function(r) r.Code1))
            Assert.Equal({"Ann", "Bob"}, rows.Select(Function(r) r.FirstName))
            Assert.Equal({"Lee", "Visitor"}, {rows(0).LastName, rows(0).BadgeDesc})
            Assert.Equal(2, GridOf(form.gcBadgeActivity).Rows.Count)

            ' The 30-day limit pulls the end to -15 days, so only the row at -40 days remains.
            form.dtpBegin.Value = Today.AddDays(-45)
            form.btnRefresh.PerformClick()
            Assert.Equal({"Cy"}, CType(form.gcBadgeActivity.DataSource, dsGalaxyTrack).ObservationData.Select(Function(r) r.FirstName))
        End Using
    End Sub

    <Fact>
    Public Sub ObservationsScreen_KeepsTheRangeWithin30Days()
        AddObservation(1, Today.AddDays(-2), "Gate Entering", 1, "Ann", "P1")
        Using form As New frmObservations()
            form.Show()
            form.dtpBegin.Value = form.dtpEnd.Value.AddDays(-45)
            ' A precision of 3 compares the day spans rounded to three decimals.
            Assert.Equal(30, (form.dtpEnd.Value - form.dtpBegin.Value).TotalDays, 3)
            form.dtpEnd.Value = form.dtpBegin.Value.AddDays(50)
            Assert.Equal(30, (form.dtpEnd.Value - form.dtpBegin.Value).TotalDays, 3)
            ' An end set before the begin still leaves a 30-day span.
            form.dtpEnd.Value = form.dtpBegin.Value.AddDays(-1)
            Assert.Equal(30, (form.dtpEnd.Value - form.dtpBegin.Value).TotalDays, 3)
        End Using
    End Sub

    <Fact>
    Public Sub ObservationsScreen_SaysNoRecordsForAnEmptyRange()
        AddObservation(1, Today.AddDays(-2), "Gate Entering", 1, "Ann", "P1")
        Using form As New frmObservations()
            form.Show()
            ' Pumping before the driver exists keeps load dialogs out, so only the refresh's
            ' message is counted.
            DialogDriver.Pump()
            ' The range is 10 days long and holds no seeded row.
            form.dtpBegin.Value = Today.AddDays(-100)
            form.dtpEnd.Value = Today.AddDays(-90)
            Using driver As New DialogDriver()
                form.btnRefresh.PerformClick()
                Assert.Equal({"no records"}, driver.Messages)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ObservationsExport_WritesTheGridsCaptionsAndRows()
        AddObservation(1, Today.AddDays(-1).AddHours(8), "Gate Entering", 0, "Ann", "P1")
        Using form As New frmObservations()
            form.Show()
            DialogDriver.Pump()
            Dim sheet = ReadSheet(form.gcBadgeActivity)
            Assert.Equal({"Observation Time", "Tag ID", "First Name", "Last Name", "Badge Desc", "Station Name", "Action", "Portal", "Sent to cloud"}, sheet(0))
            Assert.Equal(2, sheet.Count)
            ' Skip(1) leaves out the time column, whose text format is not checked.
            Assert.Equal({"EPC1", "Ann", "Lee", "Visitor", "Gate A", "Entering", "P1", "No"}, sheet(1).Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub PersonnelScreen_ShowsEveryPersonAndRefreshes()
        Using form As New frmPersonnel()
            Using driver As New DialogDriver()
                form.Show()
                DialogDriver.Pump()
                ' An empty table makes load show this message.
                Assert.Equal({"No Personnel found"}, driver.Messages)
            End Using
            AddPerson(1, 1, "Ann")
            AddPerson(2, 0, "Bob")
            form.btnRefresh.PerformClick()
            Dim rows = CType(form.gcPersonnelData.DataSource, dsGalaxyTrack).PersonnelData.OrderBy(Function(r) r.RecId).ToList()
            Assert.Equal({"Ann", "Bob"}, rows.Select(Function(r) r.FirstName))
            ' OnSite 1 shows as "Y" and 0 shows as "-".
            Assert.Equal({"Y", "-"}, rows.Select(Function(r) r.OnSite))
            Assert.Equal("Muster Point 2", rows(0).MusteringStation)
            Assert.Equal(Today.AddHours(-3), rows(0).GateScanTime)
            Assert.Equal(2, GridOf(form.gcPersonnelData).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub PersonnelExport_WritesTheGridsCaptionsAndRows()
        AddPerson(1, 1, "Ann")
        Using form As New frmPersonnel()
            form.Show()
            DialogDriver.Pump()
            ' The expected headers are taken from the visible view columns in visible order, each
            ' matched by field name to its DataGridView column. A change in layout therefore does
            ' not break the test.
            Dim captions As List(Of String) = form.GridView1.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).Select(Function(c) GridOf(form.gcPersonnelData).Columns.Cast(Of DataGridViewColumn)().Single(Function(g) g.DataPropertyName = c.FieldName).HeaderText).ToList()
            Dim sheet = ReadSheet(form.gcPersonnelData)
            Assert.Equal(captions, sheet(0))
            Assert.Contains("Ann", sheet(1))
            Assert.Contains("Y", sheet(1))
            Assert.Equal(2, sheet.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Screens_ReportAFailedConnection()
        Dim db As New DBManager()
        Assert.True(db.CheckSQLConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString()))
        ' Changing only the password makes the same helper build a connection string that fails.
        App.Configuration.SQLGalaxyTRACKPassword = "wrong"
        Assert.False(db.CheckSQLConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString()))
        Using driver As New DialogDriver()
            Using form As New frmObservations()
                form.Show()
            End Using
            Using form As New frmPersonnel()
                form.Show()
            End Using
            ' Each form reports in the order it was opened.
            Assert.Equal({"Connection to db failed", "Unable to connect to Galaxy Synergy Database. Application will terminate!"}, driver.Messages)
        End Using
    End Sub

End Class
