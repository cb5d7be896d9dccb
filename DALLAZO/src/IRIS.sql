-- Schema of the IRIS database, as far as the program, the sync library and the helper library read
-- and write it: those tables, with only the columns the code uses. Statements are separated by GO
-- lines. No rows: the lookups (Organe, RadosNummern, EPDSystem, BfS*, GSF*, ...) are the IRIS
-- installation's own data.

-- Persons and their titles, classifications and appointments
create table [dbo].[Personen] (
    [Nr] int identity(1,1) not null primary key,
    [Name] nvarchar(50) null,
    [Vorname] nvarchar(50) null,
    [GebName] nvarchar(50) null,
    [GebOrt] nvarchar(50) null,
    [Nation1] nvarchar(50) null,
    [Nation2] nvarchar(50) null,
    [SSR] nvarchar(50) null,
    [Male] bit null,
    [GebDatum] datetime null,
    [EinstufungNr] int null,
    [RadosNr] int null,
    [FFNr] int null,
    [Fremd] bit null,
    [NPerson] bit null,
    [OENr] int null,
    [TNr] int null
)
GO
create table [dbo].[Titel] (
    [Nr] int identity(1,1) not null primary key,
    [Name] nvarchar(50) null
)
GO
create table [dbo].[Einstufung] (
    [Nr] int identity(1,1) not null primary key,
    [Kat] nvarchar(1) null,
    [DosiConAssignDosimeter] bit null,
    [Job1] nvarchar(50) null,
    [ERay] int null,
    [NRay] int null,
    [XRay] int null,
    [KTA] bit null,
    [Offen] bit null,
    [Nuklid1] nvarchar(50) null,
    [Nuklid2] nvarchar(50) null,
    [Nuklid3] nvarchar(50) null
)
GO
create table [dbo].[Termine] (
    [Nr] int identity(1,1) not null primary key,
    [PNr] int null,
    [ENr] int null,
    [ArtNr] int null,
    [LDatum] datetime null
)
GO
create table [dbo].[Terminart] (
    [Nr] int identity(1,1) not null primary key,
    [Name] nvarchar(50) null,
    [Jahre] int null,
    [Monate] int null
)
GO
-- Companies (MSNr 1: the dosimetry service's company numbers; DosiConID = local company ID) and
-- the employment numbers of persons in them (BNr = MSNummer.Nr)
create table [dbo].[MSNummer] (
    [Nr] int identity(1,1) not null primary key,
    [MSNr] int null,
    [Nummer] nvarchar(50) null,
    [DosiConID] int null
)
GO
create table [dbo].[P2MS] (
    [Nr] int identity(1,1) not null primary key,
    [PNr] int null,
    [BNr] int null,
    [Nummer] nvarchar(50) null,
    [Name] nvarchar(25) null,
    [Vorname] nvarchar(25) null,
    [DosiConEmployeeKey] bigint null,
    [DosiConID] int null,
    [DosiConUpdate] bit null,
    [DosiConUpdated] bit null
)
GO
-- Code mappings: IRIS radiation codes to the service's enum values, and the BfS code texts
create table [dbo].[GSFEnergie] (
    [Code] int not null primary key,
    [DosiConID] int null
)
GO
create table [dbo].[GSFNeutronen] (
    [Code] int not null primary key,
    [DosiConID] int null
)
GO
create table [dbo].[GSFXRay] (
    [Code] int not null primary key,
    [DosiConID] int null
)
GO
create table [dbo].[BfSBetriebe] (
    [Code] nvarchar(50) not null primary key,
    [Name] nvarchar(255) null
)
GO
create table [dbo].[BfSNationen] (
    [Code] nvarchar(50) not null primary key,
    [Name] nvarchar(255) null
)
GO
create table [dbo].[BfSTaetigkeiten] (
    [Code] nvarchar(50) not null primary key,
    [Name] nvarchar(255) null
)
GO
-- Accesses and their doses, visitors
create table [dbo].[RadosBegehungen] (
    [PNr] int null,
    [PersonType] int null,
    [Datum] datetime null,
    [Eingang] datetime null,
    [Dosis] int null,
    [BetaDosis] int null,
    [RWPAreaNr] int null,
    [RWPNr] int null
)
GO
create table [dbo].[RadosBesucherBegehungen] (
    [BNr] int null,
    [Von] datetime null,
    [Dosis] int null,
    [BetaDosis] int null
)
GO
create table [dbo].[Organe] (
    [Name] nvarchar(50) not null primary key,
    [WF] float null
)
GO
create table [dbo].[RadosNummern] (
    [MVon] int null,
    [MBis] int null,
    [BVon] int null,
    [BBis] int null
)
GO
create table [dbo].[RadosBesucherGruppe] (
    [Nr] int identity(1,1) not null primary key,
    [Datum] datetime null,
    [PNr] int null
)
GO
create table [dbo].[RadosB2G] (
    [GNr] int null,
    [BNr] int null,
    [IDNr] int null
)
GO
create table [dbo].[RadosBesucher] (
    [Nr] int identity(1,1) not null primary key,
    [Name] nvarchar(50) null,
    [Vorname] nvarchar(50) null,
    [GebDatum] datetime null
)
GO
create table [dbo].[RadosStatus] (
    [Typ] int null,
    [Frei] bit null,
    [DCNr] int null,
    [PNr] int null
)
GO
-- EPD systems, their areas, the dosimeters per area and the orders (radiation work permits)
create table [dbo].[EPDSystem] (
    [Nr] int not null primary key,
    [Name] nvarchar(50) null
)
GO
create table [dbo].[RadosBereiche] (
    [Nr] int identity(1,1) not null primary key,
    [EPDSystem] int null,
    [RadosName] nvarchar(50) null,
    [ServerName] nvarchar(255) null,
    [DBName] nvarchar(255) null,
    [ChkBatteryTest] bit null,
    [BatteryTestLimit] int null,
    [Aktiv] bit null
)
GO
create table [dbo].[RadosDosimeter] (
    [Nr] int identity(1,1) not null primary key,
    [DCNr] int null,
    [DNr] int null,
    [PNr] int null,
    [RadosNr] int null,
    [Status] int null,
    [Datum] datetime null,
    [ZuPNr] int null,
    [Zweck] int null,
    [EPDSystem] int null,
    [EditBy] nvarchar(50) null,
    [EditAt] datetime null,
    [RWPAreaNr] int null,
    [RWPNr] int null
)
GO
create table [dbo].[RadosAuftrag] (
    [Nr] int identity(1,1) not null primary key,
    [RWPNr] int null,
    [Titel] nvarchar(255) null,
    [Status] int null,
    [ASG] int null,
    [SSU] int null,
    [Kat] int null,
    [Gueltig] datetime null,
    [DLimit] int null,
    [DCNr] int null,
    [Inaktiv] bit null
)
GO
