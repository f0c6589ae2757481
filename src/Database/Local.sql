-- Local database (My.Settings.ConnectionStringLocalDB): the reminders, the phone prefixes, the
-- scheduler's tables, and the program's own copies of Cars and GPSUser.
CREATE TABLE [dbo].[ScheduledSMS](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [GPSUser_ID] [int] NULL,
    [PhoneNumber] [varchar](20) NULL,
    [MessageToSend] [varchar](500) NULL,
    [LastRunTime] [datetime] NULL,
    [NextRunTime] [datetime] NULL,
    [Increment_in_Minutes] [int] NULL,
    [SenderModem] [varchar](20) NULL,
    [SMSType] [varchar](10) NULL,
    [Command] [varchar](500) NULL,
    [Switch] [bit] NULL,
    [CoveredHours] [varchar](100) NULL,
    [SendMinute] [int] NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[libPhoneNetwork](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [PhoneNetwork] [varchar](50) NULL,
    [PhonePrefix] [varchar](5) NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[Schedule](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Name] [varchar](100) NULL,
    [Status] [varchar](20) NULL,
    [TriggersDescription] [varchar](500) NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[ScheduleTrigger](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Schedule_ID] [int] NULL,
    [TriggerType] [varchar](10) NULL,
    [Details] [varchar](500) NULL,
    [StartDate] [datetime] NULL,
    [DailyWeeklyRecur] [int] NULL,
    [Months] [varchar](50) NULL,
    [Days] [varchar](200) NULL,
    [nthDay] [varchar](20) NULL,
    [WeekDay] [varchar](20) NULL,
    [Enabled] [bit] NULL,
    [NextRuntime] [datetime] NULL
) ON [PRIMARY]
GO
CREATE TABLE [dbo].[ScheduleTriggerDetails](
    [ID] [int] IDENTITY(1,1) NOT NULL,
    [Schedule_ID] [int] NULL,
    [ScheduleTrigger_ID] [int] NULL,
    [TriggerType] [varchar](10) NULL,
    [StartDate] [datetime] NULL,
    [DailyWeeklyRecur] [int] NULL,
    [Weekday] [varchar](20) NULL,
    [Enabled] [bit] NULL,
    [NextRunTime] [datetime] NULL
) ON [PRIMARY]
GO
CREATE PROCEDURE [dbo].[sp_Insert_Schedule]
    @Name varchar(100),
    @Status varchar(20),
    @TriggersDescription varchar(500)
AS
BEGIN
    INSERT INTO Schedule (Name, Status, TriggersDescription) VALUES (@Name, @Status, @TriggersDescription)
    RETURN SCOPE_IDENTITY()
END
GO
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
