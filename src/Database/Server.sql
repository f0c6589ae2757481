-- Server database (My.Settings.ConnectionString): the fleet's tables and the Messages queue.
CREATE TABLE [dbo].[Cars](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [PhoneNumber] [nvarchar](13) NULL,
    [Alias] [varchar](15) NULL,
    [IMEI] [varchar](25) NULL,
    [PlateNumber] [nvarchar](10) NULL,
    [Garage] [nvarchar](15) NULL,
    [Model] [nvarchar](20) NULL,
    [OwnerCode] [smallint] NULL,
    [GPSModel] [smallint] NULL,
    [GPSPassword] [varchar](6) NULL,
    [SMSLoadSchedule] [datetime] NULL,
    [Awake] [bit] NULL,
    [Interval] [smallint] NULL,
    [CurrentInterval] [smallint] NULL,
    [SpeedLimit] [tinyint] NULL,
    [LastKnownLatLonDate] [datetime] NULL,
    [LastKnownLatitude] [float] NOT NULL,
    [LastKnownLongitude] [float] NOT NULL,
    [LastKnownID] [int] NULL,
    [ValidTo] [datetime] NULL,
    [LastKnownStreet] [varchar](100) NULL,
    [LastKnownBarangay] [varchar](60) NULL,
    [LastKnownCity] [varchar](50) NULL,
    [LastKnownStreetID] [int] NULL,
    [LastKnownBarangayID] [int] NULL,
    [LastKnownCityID] [int] NULL,
    [LastKnownSpeed] [int] NULL,
    [LastKnownAcc] [int] NULL,
    [LastKnownPower] [int] NULL,
    [LastKnownDoor] [int] NULL,
    [Switch] [bit] NULL,
    [UserType] [tinyint] NULL,
    [GarageLatitude] [float] NULL,
    [GarageLongitude] [float] NULL,
    [CodingDay] [tinyint] NULL,
    [CurrentKM] [int] NULL,
    [GeoFenceStatus] [smallint] NULL,
    [Immobilized] [tinyint] NULL,
    [ReceivedBy] [varchar](13) NULL,
    [LastKnownGeoCodeLocationDistance] [float] NULL,
    [FixThreshold] [int] NULL,
    [LastKnownGPSSignalDate] [datetime] NULL,
    [LastKnownSentCommand] [varchar](15) NULL,
    [LastKnownSentCommandDate] [datetime] NULL,
    [LastKnownSentCommandSender] [varchar](20) NULL,
    [LimitWhere] [bit] NULL,
    [InstalledDate] [datetime] NULL,
    [Grouping1] [varchar](20) NULL,
    [DateModified] [datetime] NULL,
    [DateCreated] [datetime] NULL,
    [Agent] [varchar](20) NULL,
    [DateDelivered] [datetime] NULL
   ) ON [PRIMARY]
GO
CREATE TABLE [dbo].[GPSUser](
    [id] [int] IDENTITY(1,1) NOT NULL,
    [UserName] [varchar](50) NOT NULL,
    [PhoneNumber] [varchar](13) NOT NULL,
    [ValidFrom] [datetime] NULL,
    [ValidTo] [datetime] NULL,
    [GatewayNotification] [varchar](15) NULL,
    [PhoneNetwork] [varchar](50) NULL,
    [Phone_Network] [tinyint] NULL,
    [PhoneNetworkCappingInterval] [int] NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[LandMark](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [LongName] [varchar](100) NULL,
    [Latitude] [float] NULL,
    [Longitude] [float] NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[Messages](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [sysCreator] [int] NULL,
    [DirectionID] [int] NULL,
    [SendReceiveDateTime] [datetime] NULL,
    [PhoneNumber] [varchar](20) NULL,
    [Body] [varchar](500) NULL,
    [status] [int] NULL,
    [ReceivedBy] [varchar](20) NULL,
    [Phone_Network] [int] NULL
) ON [PRIMARY]
GO
CREATE VIEW [dbo].[vw_LiveCars] AS SELECT * FROM [dbo].[Cars]
GO
CREATE VIEW [dbo].[vw_liveGPSUser] AS SELECT * FROM [dbo].[GPSUser]
GO
