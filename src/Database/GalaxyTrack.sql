-- GalaxyTrack database schema: the two tables the Mustering Dashboard reads.
-- Plain T-SQL that SQLite also accepts, so the same file serves SQL Server and the stand-in server.

CREATE TABLE ObservationData (
    RecordId int NOT NULL PRIMARY KEY,
    ObservationTime datetime,
    RFIDEPC nvarchar(50),
    RFIDTID nvarchar(50),
    TagFilterValue smallint,
    BadgeType int,
    Year int,
    DOY int,
    ReferenceNumber int,
    Identifier nvarchar(50),
    Portal nvarchar(50),
    StationName nvarchar(50),
    Antenna smallint,
    ObsType nvarchar(50),
    UserId nvarchar(50),
    ErrorCode int,
    Code1 nvarchar(50),
    SentToCloud smallint,
    FirstName nvarchar(50),
    LastName nvarchar(50),
    BadgeDesc nvarchar(50)
);

CREATE TABLE PersonnelData (
    RecId int NOT NULL PRIMARY KEY,
    BadgeType int,
    BadgeDesc nvarchar(50),
    TagEPC nvarchar(50),
    TagInitDate datetime,
    TempTagEPC nvarchar(50),
    TempTagInitDate datetime,
    FirstName nvarchar(50),
    LastName nvarchar(50),
    Status nvarchar(50),
    OnSite int,
    GateScanTime datetime,
    MusteringStationName nvarchar(50),
    LastSeenAtMustering datetime,
    CompanyName nvarchar(100)
);
