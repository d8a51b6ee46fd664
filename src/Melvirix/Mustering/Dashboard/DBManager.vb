' Reads mustering data from the GalaxyTrack SQL Server database into typed dataset rows, and tests
' whether a connection string can be opened. Each query method builds its own connection from the
' shared connection string and opens it through SQLConnection. It then runs a SELECT * and copies
' each column of every reader row into a new typed row, passing a per-type default to the
' SqlConnectionManager helpers. Results come back through a ByRef list, and the Boolean result
' reports success. Failures are logged and turned into False rather than thrown, and the query
' methods keep their state in locals, so calls need no set order.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports NorthernApex.Logger
Imports NorthernApex.Data
Imports Melvirix.Mustering.Dashboard
Namespace Melvirix.Mustering.Dashboard
Public Class DBManager
    Private row As dsGalaxyTrack.ObservationLogRow
    ''' <summary>
    ''' Default date handed to SqlConnectionManager.GetDateValue for each date column read below.
    ''' </summary>
    Private Const NullDate As Date = #1/1/1901#

    ''' <summary>
    ''' Returns the observations whose ObservationTime falls on any day from Begin_Dte through
    ''' End_Dte inclusive; only the date parts of the arguments matter. The result is True once the
    ''' reader has been walked without error. If no rows match, ObservationList is set to Nothing
    ''' rather than to an empty list, even though the result is True. On any failure the result is
    ''' False and ObservationList keeps whatever the caller passed in.
    ''' </summary>
    Public Function GetObsvByDate(Begin_Dte As Date, End_Dte As Date, ByRef ObservationList As List(Of dsGalaxyTrack.ObservationDataRow)) As Boolean
        Dim pass As Boolean = False


        ' Widens the range to whole days. A begin of 14:20 becomes 00:00:00 that day, and the end
        ' becomes 23:59:59.997 of its day, the last time a datetime column holds, so a single-day
        ' query covers that whole day only.
        Dim GateInDate As DateTime = New Date(Begin_Dte.Year, Begin_Dte.Month, Begin_Dte.Day)
        Dim GateOutDate As DateTime = New Date(End_Dte.Year, End_Dte.Month, End_Dte.Day, 23, 59, 59, 997)

        Dim localRow As dsGalaxyTrack.ObservationDataRow = Nothing
        Dim observationResultDT As dsGalaxyTrack.ObservationDataDataTable = Nothing
        Dim resultSet As List(Of dsGalaxyTrack.ObservationDataRow) = Nothing


        Try
            ' Using disposes the connection on every path. If the open fails, SQLConnection logs
            ' it and returns False, so pass stays False without reaching the catch blocks below.
            Using dbConn = New System.Data.SqlClient.SqlConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString())
                If SQLConnection(dbConn) Then
                    Using Cmn As SqlCommand = dbConn.CreateCommand
                        Try


                            Cmn.CommandText = "SELECT * FROM ObservationData 
                                            WHERE ObservationTime >= @begindte AND 
                                            ObservationTime <= @enddte"
                            ' Both bounds go in as DateTime parameters and both comparisons are
                            ' inclusive, so a row stamped exactly 23:59:59.997 on the end day is
                            ' returned.
                            Cmn.Parameters.AddWithValue("@begindte", GateInDate)
                            Cmn.Parameters.AddWithValue("@enddte", GateOutDate)

                            Using reader As SqlDataReader = Cmn.ExecuteReader
                                Try
                                    ' resultSet is created only when rows exist, which is why an
                                    ' empty result reaches the caller as Nothing.
                                    If reader.HasRows Then
                                        resultSet = New List(Of dsGalaxyTrack.ObservationDataRow)

                                        While reader.Read
                                            ' A new table is built for every row so that
                                            ' NewObservationDataRow has a schema to take from. The
                                            ' row is never added to that table, so each returned
                                            ' row stays detached and independent of the others.
                                            observationResultDT = New dsGalaxyTrack.ObservationDataDataTable
                                            localRow = observationResultDT.NewObservationDataRow()
                                            With localRow
                                                ' Each column is read by name and passed with a
                                                ' default suited to its type: 0 for integers, an
                                                ' empty string for text, NullDate for dates.
                                                .RecordId = SqlConnectionManager.GetIntegerValue(reader.Item("RecordId"), 0)
                                                .ObservationTime = SqlConnectionManager.GetDateValue(reader.Item("ObservationTime"), NullDate)
                                                .RFIDEPC = SqlConnectionManager.GetStringValue(reader.Item("RFIDEPC"), "", False)
                                                .FirstName = SqlConnectionManager.GetStringValue(reader.Item("FirstName"), "", True)
                                                .LastName = SqlConnectionManager.GetStringValue(reader.Item("LastName"), "", True)
                                                .TagFilterValue = SqlConnectionManager.GetIntegerValue(reader.Item("TagFilterValue"), 0)
                                                .BadgeType = SqlConnectionManager.GetIntegerValue(reader.Item("BadgeType"), 0)
                                                .BadgeDesc = SqlConnectionManager.GetStringValue(reader.Item("BadgeDesc"), "", True)
                                                .Year = SqlConnectionManager.GetIntegerValue(reader.Item("Year"), 0)
                                                .DOY = SqlConnectionManager.GetIntegerValue(reader.Item("DOY"), 0)
                                                .ReferenceNumber = SqlConnectionManager.GetIntegerValue(reader.Item("ReferenceNumber"), 0)
                                                .Identifier = SqlConnectionManager.GetStringValue(reader.Item("Identifier"), "", False)
                                                .Portal = SqlConnectionManager.GetStringValue(reader.Item("Portal"), "", False)
                                                .StationName = SqlConnectionManager.GetStringValue(reader.Item("StationName"), "", False)
                                                .Antenna = SqlConnectionManager.GetIntegerValue(reader.Item("Antenna"), 0)
                                                .ObsType = SqlConnectionManager.GetStringValue(reader.Item("ObsType"), "", False)
                                                .UserId = SqlConnectionManager.GetStringValue(reader.Item("UserId"), "", False)
                                                .ErrorCode = SqlConnectionManager.GetIntegerValue(reader.Item("ErrorCode"), 0)
                                                ' The DBNull test here reads by position, not by
                                                ' name. Ordinal 16 is the seventeenth column of the
                                                ' SELECT * result, so this check depends on the
                                                ' table's column order, while the value itself is
                                                ' read by the name Code1.
                                                If IsDBNull(reader.Item(16)) Then
                                                    .Code1 = ""
                                                Else
                                                    .Code1 = SqlConnectionManager.GetStringValue(reader.Item("Code1"), "", False)
                                                End If
                                                .SentToCloud = SqlConnectionManager.GetIntegerValue(reader.Item("SentToCloud"), 0)
                                            End With
                                            localRow.EndEdit()

                                            If localRow IsNot Nothing Then
                                                resultSet.Add(localRow)
                                            End If
                                        End While
                                    End If

                                    ' This assignment is reached only after every row has been
                                    ' read. A reader error partway through skips it, so partial
                                    ' results are never handed back.
                                    ObservationList = resultSet
                                    pass = True

                                Catch ex As Exception
                                    ' Errors are logged at three nesting levels (reader, command,
                                    ' connection) with distinct prefixes, so the log shows which
                                    ' stage failed. All three levels leave pass False.
                                    AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetObsvByDate - Reader Error - {0}", ex.Message)
                                End Try
                            End Using

                        Catch ex As Exception
                            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetObsvByDate - Cmd Error - {0}", ex.Message)
                        End Try
                    End Using
                End If
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetObsvByDate Error - {0}", ex.Message)
        End Try

        Return pass
    End Function

    ''' <summary>
    ''' Loads every row of PersonnelData with no filter, in the same way as GetObsvByDate. An empty
    ''' table gives True with PersonnelList set to Nothing, and any error gives False with the list
    ''' left untouched.
    ''' </summary>
    Public Function GetPersonnel(ByRef PersonnelList As List(Of dsGalaxyTrack.PersonnelDataRow)) As Boolean
        Dim pass As Boolean = False

        Dim localRow As dsGalaxyTrack.PersonnelDataRow = Nothing
        Dim pesonnelResultDT As dsGalaxyTrack.PersonnelDataDataTable = Nothing
        Dim resultSet As List(Of dsGalaxyTrack.PersonnelDataRow) = Nothing


        Try
            Using dbConn = New System.Data.SqlClient.SqlConnection(DataAccess.StorageHelper.GetGalaxyTrackConnectionString())
                If SQLConnection(dbConn) Then
                    Using Cmn As SqlCommand = dbConn.CreateCommand
                        Try
                            Cmn.CommandText = "SELECT * FROM PersonnelData"

                            Using reader As SqlDataReader = Cmn.ExecuteReader
                                Try
                                    If reader.HasRows Then
                                        resultSet = New List(Of dsGalaxyTrack.PersonnelDataRow)

                                        While reader.Read
                                            ' As with observations, a new table per row supplies
                                            ' the schema, and each returned row stays detached
                                            ' from it.
                                            pesonnelResultDT = New dsGalaxyTrack.PersonnelDataDataTable
                                            localRow = pesonnelResultDT.NewPersonnelDataRow()
                                            With localRow
                                                .RecId = SqlConnectionManager.GetIntegerValue(reader.Item("RecId"), 0)
                                                .BadgeType = SqlConnectionManager.GetIntegerValue(reader.Item("BadgeType"), 0)
                                                .BadgeDesc = SqlConnectionManager.GetStringValue(reader.Item("BadgeDesc"), "", True)
                                                .TagEPC = SqlConnectionManager.GetStringValue(reader.Item("TagEPC"), "", False)
                                                .TagInitDate = SqlConnectionManager.GetDateValue(reader.Item("TagInitDate"), NullDate)
                                                .TempTagEPC = SqlConnectionManager.GetStringValue(reader.Item("TempTagEPC"), "", False)
                                                .TempTagInitDate = SqlConnectionManager.GetDateValue(reader.Item("TempTagInitDate"), NullDate)
                                                .FirstName = SqlConnectionManager.GetStringValue(reader.Item("FirstName"), "", True)
                                                .LastName = SqlConnectionManager.GetStringValue(reader.Item("LastName"), "", True)
                                                .Status = SqlConnectionManager.GetStringValue(reader.Item("Status"), "", False)
                                                .OnSite = SqlConnectionManager.GetIntegerValue(reader.Item("OnSite"), 0)
                                                .GateScanTime = SqlConnectionManager.GetDateValue(reader.Item("GateScanTime"), NullDate)
                                                .CompanyName = SqlConnectionManager.GetStringValue(reader.Item("CompanyName"), "", True)
                                                ' The typed column MusteringStation is filled from
                                                ' the database column MusteringStationName. Because
                                                ' the two names differ, a rename on either side must
                                                ' be matched on this line.
                                                .MusteringStation = SqlConnectionManager.GetStringValue(reader.Item("MusteringStationName"), "", True)
                                                .LastSeenAtMustering = SqlConnectionManager.GetDateValue(reader.Item("LastSeenAtMustering"), NullDate)
                                            End With
                                            localRow.EndEdit()

                                            If localRow IsNot Nothing Then
                                                resultSet.Add(localRow)
                                            End If
                                        End While
                                    End If

                                    PersonnelList = resultSet
                                    pass = True

                                Catch ex As Exception
                                    AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetPersonnel - Reader Error - {0}", ex.Message)
                                End Try
                            End Using

                        Catch ex As Exception
                            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetPersonnel - Cmd Error - {0}", ex.Message)
                        End Try
                    End Using
                End If
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "GetPersonnel Error - {0}", ex.Message)
        End Try

        Return pass
    End Function

    ''' <summary>
    ''' Tests whether ConnectionStr can be opened, logging it at debug level first. With no As
    ''' clause, the function returns Object holding the Boolean. False covers both a malformed
    ''' string, which the builder rejects by throwing, and a failed open.
    ''' </summary>
    Public Function CheckSQLConnection(ConnectionStr As String)
        Dim isok As Boolean = False
        Try
            Dim logBuilder As New SqlConnectionStringBuilder(ConnectionStr)
            ' The password is removed only from the builder's copy, which is used just for
            ' logging. The logged text leaves it out, while the real connection below still uses
            ' the full ConnectionStr.
            logBuilder.Remove("Password")
            AppLogger.LogMsg(LogLevel.LogLevel_Debug, "CheckSQLConnection: {0}", (logBuilder.ConnectionString))
            Using dbConn = New System.Data.SqlClient.SqlConnection(ConnectionStr)
                isok = SQLConnection(dbConn)
                ' The connection exists only to prove it can open, so it is closed at once; Using
                ' then disposes it.
                dbConn.Close()
            End Using
        Catch ex As Exception
            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "CheckSQLConnection: {0}", ex.Message)
        End Try
        Return isok
    End Function

    ''' <summary>
    ''' Opens c and reports whether it reached the Open state. Any exception from Open is caught
    ''' here: its message is logged, copied into ErrMsg, and False is returned, so callers never see
    ''' the exception. On success ErrMsg keeps the value the caller passed in. The caller keeps
    ''' ownership of c and disposes it.
    ''' </summary>
    Private Function SQLConnection(c As SqlConnection, Optional ByRef ErrMsg As String = "") As Boolean
        Dim pass As Boolean = False
        Try
            c.Open()
            pass = c.State = ConnectionState.Open
        Catch ex As Exception
            pass = False
            ErrMsg = ex.Message
            AppLogger.LogMsg(LogLevel.LogLevel_Errors, "DBManager.vb - SQLConnection: {0}", ex.Message)
        End Try
        Return pass
    End Function

End Class
End Namespace
