-- Local database (My.Settings.ConnectionStringLocalDB): the reminders, the phone prefixes, the
-- scheduler's tables, and the program's own copy of GPSUser, which the reminders list joins before
-- the first copy (the program makes its Cars copy itself).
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
