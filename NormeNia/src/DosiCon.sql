-- Schema of the local DosiCon database: the tables and columns that the sync library and the
-- program read and write. Local IDs are identity ints, service keys bigint, enum values int,
-- flags bit, dates datetime, texts nvarchar. Statements are separated by GO lines.
--
-- Not created here: the code tables that the structure check at start (DatabaseEdit ->
-- WriteEnums -> DownloadENum) creates and fills itself (eAddressType, eCompanyClassification2,
-- eCountry, eDosimeterFunction, eDosimeterState, eDosimeterType, eGender, eJobClassification2,
-- eMeasurementCategory, eMeasurementRemark, eMonitoringReason, eRadiationCodeE, eRadiationCodeN,
-- eRadiationCodeX, eRadProtArea, eResponseResult, eWearingPeriodType), and the DosiConConnection
-- row, which the program inserts when the table is empty.

create table [dbo].[CompanyIdentifier] (
    [ID] int identity(1,1) not null primary key,
    [companyKey] bigint null,
    [awstCompanyNumber] nvarchar(50) null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[CompanyDTO] (
    [ID] int identity(1,1) not null primary key,
    [companyId] int null,
    [name] nvarchar(255) null,
    [companyActive] bit null,
    [companyClassification2] int null,
    [ustid] nvarchar(50) null,
    [phoneNumber] nvarchar(50) null,
    [faxNumber] nvarchar(50) null,
    [lastModified] datetime null,
    [lastSynchronized] datetime null,
    [Available] bit null
)
GO
create table [dbo].[CompanyAddressDTO] (
    [ID] int identity(1,1) not null primary key,
    [companyId] int null,
    [addressType] int null,
    [nameLine1] nvarchar(255) null,
    [nameLine2] nvarchar(255) null,
    [nameLine3] nvarchar(255) null,
    [additionalLine] nvarchar(255) null,
    [postalCode] nvarchar(50) null,
    [city] nvarchar(255) null,
    [pobox] nvarchar(50) null,
    [street] nvarchar(255) null,
    [houseNumber] nvarchar(50) null,
    [country] int null
)
GO
create table [dbo].[DosimeterIdentifier] (
    [ID] int identity(1,1) not null primary key,
    [dosimeterKey] bigint null,
    [awstDosimeterNumber] nvarchar(50) null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[AvailableDosimeterDTO] (
    [ID] int identity(1,1) not null primary key,
    [dosimeterId] int null,
    [dosimeterType] int null,
    [dosimeterSpecificationName] nvarchar(255) null,
    [wearingPeriodeType] int null,
    [shippingDate] datetime null,
    [deliveryNoteNumber] nvarchar(50) null,
    [companyId] int null,
    [assignedEmployeeId] int null,
    [wearingStartDate] datetime null,
    [wearingEndDate] datetime null,
    [maximumWearingEndDate] datetime null,
    [nonLegal] bit null,
    [unworn] bit null,
    [dosimeterFunction] int null,
    [radiationCodeN] int null,
    [lastModified] datetime null,
    [lastSynchronized] datetime null,
    [IsNew] bit null
)
GO
create table [dbo].[ShippedDosimeterDTO] (
    [ID] int identity(1,1) not null primary key,
    [dosimeterId] int null,
    [dosimeterType] int null,
    [dosimeterSpecificationName] nvarchar(255) null,
    [state] int null,
    [wearingPeriodeType] int null,
    [shippingDate] datetime null,
    [deliveryNoteNumber] nvarchar(50) null,
    [companyId] int null,
    [assignedEmployeeId] int null,
    [wearingStartDate] datetime null,
    [wearingEndDate] datetime null,
    [maximumWearingEndDate] datetime null,
    [nonLegal] bit null,
    [unworn] bit null,
    [dosimeterFunction] int null,
    [radiationCodeN] int null,
    [lastModified] datetime null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[AssignmentDTO] (
    [ID] int identity(1,1) not null primary key,
    [dosimeterId] int null,
    [assignedEmployeeId] int null,
    [wearingStartDate] datetime null,
    [wearingEndDate] datetime null,
    [nonLegal] bit null,
    [unworn] bit null,
    [dosimeterFunction] int null,
    [radiationCodeN] int null,
    [LogsId] int null
)
GO
create table [dbo].[LostDosimeterDTO] (
    [ID] int identity(1,1) not null primary key,
    [dosimeterId] int null
)
GO
create table [dbo].[DosiConLogs] (
    [ID] int identity(1,1) not null primary key,
    [Status] int null,
    [TimeStamp] datetime null,
    [Info] nvarchar(1000) null,
    [Exeption] nvarchar(1000) null,
    [isFromBRABEZA] bit null,
    [BRABEZA_Result] int null
)
GO
create table [dbo].[ResponseMessageLogs] (
    [ID] int identity(1,1) not null primary key,
    [LogsId] int null,
    [Severity] int null,
    [MessageCode] int null,
    [AdditionalInfo] nvarchar(1000) null
)
GO
create table [dbo].[EmployeeIdentifier] (
    [ID] int identity(1,1) not null primary key,
    [employeeKey] bigint null,
    [awstEmployeeNumber] nvarchar(50) null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[EmployeePersonDTO] (
    [ID] int identity(1,1) not null primary key,
    [lastName] nvarchar(255) null,
    [firstName] nvarchar(255) null,
    [gender] int null,
    [dateOfBirth] datetime null,
    [nameOfBirth] nvarchar(255) null,
    [placeOfBirth] nvarchar(255) null,
    [radiationPassportNo] nvarchar(50) null,
    [currentlyMonitored] bit null,
    [jobClassification2] int null,
    [assignOnShipment] bit null,
    [companyDivison] nvarchar(255) null,
    [awstPersonId] nvarchar(50) null,
    [degree] nvarchar(50) null,
    [extPersonNumber] nvarchar(50) null,
    [ssrNummer] nvarchar(50) null,
    [Nationalitaet1] nvarchar(50) null,
    [Nationalitaet2] nvarchar(50) null,
    [RadProtArea] int null,
    [lastSynchronized] datetime null,
    [IRISID] int not null default 0
)
GO
create table [dbo].[EmployeeContextDTO] (
    [ID] int identity(1,1) not null primary key,
    [monitoringReason] int null,
    [radiationCodeE] int null,
    [radiationCodeN] int null,
    [radiationCodeX] int null,
    [reactor] bit null,
    [openSubstance] bit null,
    [nuclide1] nvarchar(50) null,
    [nuclide2] nvarchar(50) null,
    [nuclide3] nvarchar(50) null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[EmployeeDTO] (
    [ID] int identity(1,1) not null primary key,
    [employeeId] int null,
    [companyId] int null,
    [personData] int null,
    [contextData] int null,
    [lastModified] datetime null,
    [isModified] bit null,
    [logsId] int null,
    [lastSynchronized] datetime null,
    [isKnown] int null
)
GO
-- Only emptied at start.
create table [dbo].[EmployeeCreateDTO] (
    [ID] int identity(1,1) not null primary key
)
GO
create table [dbo].[EmployeeContextCreateDTO] (
    [ID] int identity(1,1) not null primary key
)
GO
create table [dbo].[EmployeePersonCreateDTO] (
    [ID] int identity(1,1) not null primary key
)
GO
create table [dbo].[MeasurementResultDTO] (
    [ID] int identity(1,1) not null primary key,
    [resultIdentifier] bigint null,
    [resultSheetNumber] nvarchar(50) null,
    [parentResultSheetNumber] nvarchar(50) null,
    [shippingDate] datetime null,
    [companyIdentifier] int null,
    [dosimeterId] int null,
    [awstDosimeterNumber] nvarchar(50) null,
    [dosimeterSpecificationName] nvarchar(255) null,
    [substituteResult] bit null,
    [reportedInMonthlyReport] bit null,
    [reportedInSpecialReport] bit null,
    [employeeId] int null,
    [awstEmployee] nvarchar(50) null,
    [lastName] nvarchar(255) null,
    [firstName] nvarchar(255) null,
    [companyDivison] nvarchar(255) null,
    [wearingStartDate] datetime null,
    [wearingEndDate] datetime null,
    [x_gamma_dose] int null,
    [radiationQuality] nvarchar(50) null,
    [neutron_dose] int null,
    [beta_dose] int null,
    [nonLegal] bit null,
    [unworn] bit null,
    [sentBackTooLate] bit null,
    [rushMeasurement] bit null,
    [parentResultIdentifier] bigint null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[DoseValueDTO] (
    [ID] int identity(1,1) not null primary key,
    [value] int null,
    [legal] bit null,
    [MeasurementCategory] int null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[MeasurementRemarks] (
    [ID] int identity(1,1) not null primary key,
    [Value] int null,
    [measurementResultId] int null,
    [lastSynchronized] datetime null
)
GO
create table [dbo].[DosiConConnection] (
    [ID] int identity(1,1) not null primary key,
    [Username] nvarchar(50) null,
    [Password] nvarchar(50) null,
    [URLType] int null
)
GO
-- Action 0 = employees, 1 = available dosimeters, 2 = results; the code only updates these rows.
create table [dbo].[DosiConDownUpLoad] (
    [Action] int not null primary key,
    [LastDownLoad] datetime null,
    [LastUpLoad] datetime null
)
GO
insert into [dbo].[DosiConDownUpLoad] ([Action]) values (0)
GO
insert into [dbo].[DosiConDownUpLoad] ([Action]) values (1)
GO
insert into [dbo].[DosiConDownUpLoad] ([Action]) values (2)
GO
-- Code tables that the code fills (citizenships and nuclides from the service, Nr = ID) or only
-- reads, but that nothing creates; same layout as the tables DownloadENum creates.
create table [dbo].[eCitizenship] (
    [ID] int identity(1,1) not null primary key,
    [Nr] int not null default 0,
    [Name] nvarchar(50) not null,
    [Text] nvarchar(200) null
)
GO
create table [dbo].[eNuclideCode] (
    [ID] int identity(1,1) not null primary key,
    [Nr] int not null default 0,
    [Name] nvarchar(50) not null,
    [Text] nvarchar(200) null
)
GO
create table [dbo].[eSubstanceCode] (
    [ID] int identity(1,1) not null primary key,
    [Nr] int not null default 0,
    [Name] nvarchar(50) not null
)
GO
-- The program drops this constraint on every start.
alter table [dbo].[EmployeeDTO] add constraint [FK_EmployeeDTO_DosiConLogs] foreign key ([logsId]) references [dbo].[DosiConLogs] ([ID])
GO
