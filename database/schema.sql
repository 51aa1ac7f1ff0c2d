-- The program's SQL Server database: the tables, columns and stored procedures that the code's SQL
-- uses, in their plainest working form. The SQL Server stand-in (stubs/SqlServer) loads it into a
-- fresh database at its start. Batches are separated by GO lines; each part adds what its jobs need.

-- 003 CUtility lock checks.
CREATE TABLE LockPanel (PanelGUID uniqueidentifier, OperatorGUID uniqueidentifier);
CREATE TABLE UnlockPanel (PanelGUID uniqueidentifier, Date datetime);
GO
-- 012 DatFileOperations: a panel's DAT image by panel GUID, and the default DAT of a panel type.
CREATE TABLE DAT (GUID uniqueidentifier, Data nvarchar(max));
CREATE TABLE DefaultDat (PanelTypeID int, Data nvarchar(max));
GO
-- 004 clsCreateAccountBackup and BRATEZA.DataBaseManager.CDatabaseManager: an account is a Panel row.
CREATE TABLE Panel (GUID uniqueidentifier, paneltype int, ConnectionType int, is_remote_user_supported bit, ROMRevision nvarchar(50), Name nvarchar(100), PanelSource int, PifDataFile nvarchar(100), Template nvarchar(50), AccountID nvarchar(100));
GO
-- 004 FirmwareUpdate: the firmware library (data: the record as CCrypt encrypts it) and its groups
-- (Firmware_Type PNL or MOD; a module group names the panel group it belongs to in ParentGroupId).
CREATE TABLE Firmware (GUID nvarchar(50), FileName nvarchar(100), Version nvarchar(20), Description nvarchar(100), GroupId int, data nvarchar(max));
CREATE TABLE PanelGroup (GroupId int, Display_Name nvarchar(50), Firmware_Type nchar(3), ParentGroupId int);
-- The panel types (PIF data file, cellular and cloud support) and the accounts' related rows.
CREATE TABLE Panels (PanelTypeID int, PIFDataFile nvarchar(100), IsCellularSupported bit, IsCloudSupported bit);
CREATE TABLE Settings (FileID int);
INSERT INTO Settings (FileID) VALUES (0);
CREATE TABLE Areas (PanelGUID uniqueidentifier, AreaNumber int, AccountID nvarchar(100));
CREATE TABLE Cellular (PanelGUID nvarchar(50), MEID nvarchar(50), PhoneNumber nvarchar(50), IPAddress nvarchar(50), Port int, UseVPN bit);
CREATE TABLE PanelCloud (PanelCloudID integer PRIMARY KEY, AccountGUID nvarchar(50), PanelID nvarchar(50), RSCToken nvarchar(250), IsRegistered nvarchar(10), IsConnected nvarchar(10), LicenseExpiration nvarchar(50), LastStatusDateTime nvarchar(50));
CREATE TABLE UOM (GUID uniqueidentifier, PanelID int, ActionMask int, UOMZoneOffset int);
CREATE TABLE WorklistAreaMapping (WorkListGUID uniqueidentifier, PanelGUID uniqueidentifier);
CREATE TABLE PanelNotes (PanelGUID uniqueidentifier, NoteTypeID int, NoteHeader nvarchar(100), Memo nvarchar(max));
CREATE TABLE PanelInfo (GUID uniqueidentifier, Family nvarchar(20), Data nvarchar(max));
CREATE TABLE NAV7 (PanelTypeID int, Data nvarchar(max));
GO
-- 007 frmHistory.
CREATE TABLE History (PanelGUID uniqueidentifier, PanelName nvarchar(100), EventID int, EventDate datetime, EventTime datetime, CreateDate datetime, AccountNum nvarchar(50), AreaNum nvarchar(50), Details nvarchar(max));
CREATE TABLE tblHistoryGroupEvents (EventID int, EventName nvarchar(100));
GO
-- 010 clsCBSDetails: proxy, web services (ID 1 cellular, ID 2 cloud) and the operators' credentials.
CREATE TABLE accountpanelmapping (AccountGUID uniqueidentifier, PanelProductID nvarchar(50));
CREATE TABLE PROXY_SETTINGS (UseProxy bit, URL nvarchar(250), Port nvarchar(10));
CREATE TABLE PROXY_CREDENTIALS (OperatorGUID uniqueidentifier, UseDefault bit, [User] nvarchar(100), Password nvarchar(250), Domain nvarchar(100));
CREATE TABLE OPERATOR_WEBSERVICE (ID int, URL nvarchar(250));
CREATE TABLE WEBSERVICEUSER_MASTER (OperatorGUID uniqueidentifier, ID int, WSUserName nvarchar(100), WSPassword nvarchar(250), WSDealerdID nvarchar(100));
GO
CREATE PROCEDURE NET_GetProxy AS
SELECT UseProxy, URL, Port FROM PROXY_SETTINGS
GO
CREATE PROCEDURE NET_GetOperatorProxyCredentials @OperatorGUID nvarchar(250) AS
SELECT UseDefault, [User], Password, Domain FROM PROXY_CREDENTIALS WHERE OperatorGUID = @OperatorGUID
GO
CREATE PROCEDURE NET_GetWebServiceTypes AS
SELECT ID, URL FROM OPERATOR_WEBSERVICE
GO
CREATE PROCEDURE NET_GetOperatorWSCredentials @OperatorGUID nvarchar(250) AS
SELECT ID, WSUserName, WSPassword, WSDealerdID FROM WEBSERVICEUSER_MASTER WHERE OperatorGUID = @OperatorGUID
GO
-- 005 RpsPanelInfoDriver (001 reads panels through it; it also reads Panel.Name, DAT and PanelCloud):
-- a panel's product, DAT format and connection settings, the products' connections, the operators
-- and the lowest security level of each function, where the cloud web services are, and the dealer.
ALTER TABLE Panel ADD ProductID int;
ALTER TABLE Panel ADD PifStructureVersion tinyint;
ALTER TABLE Panel ADD IPAddress nvarchar(50);
ALTER TABLE Panel ADD Port int;
ALTER TABLE Panel ADD DataLockCode nvarchar(10);
ALTER TABLE Panel ADD ProxyIPAddress nvarchar(50);
ALTER TABLE Panel ADD ProxyPort int;
CREATE TABLE Product (ProductID int, SupportsWyless bit, SupportsCloud bit);
CREATE TABLE Operator (OperatorGUID uniqueidentifier, UserName nvarchar(50), Password nvarchar(250), SecurityLevel int);
CREATE TABLE SecurityLevelSettings (FunctionID int, MinLevel int);
CREATE TABLE CloudWebServices (Url nvarchar(250), Port int);
CREATE TABLE Dealer (Name nvarchar(100), PhoneNumber nvarchar(50), Logo varbinary(max));
CREATE TABLE RPSVersion (Version nvarchar(20));
GO
-- 007 ReadSecurityLevel: the lowest level of the features it names (an operator's level is
-- Operator.SecurityLevel).
ALTER TABLE SecurityLevelSettings ADD SettingName nvarchar(100);
-- 002 clsAccountInfo: the account details of a panel and its panel type (the PIF type that reads
-- its DAT, the PEG definition file of its property pages). Panel type 25 and one panel of it, with
-- its DAT (one line a parameter, read by the PIF stand-in of stubs/PEGDLL).
ALTER TABLE Panel ADD AccountNumber nvarchar(50);
ALTER TABLE Panel ADD Address nvarchar(250);
ALTER TABLE Panel ADD Contact nvarchar(100);
ALTER TABLE Panel ADD VoicePhone nvarchar(50);
ALTER TABLE Panel ADD DataPhone nvarchar(50);
ALTER TABLE Panels ADD PanelTypeName nvarchar(100);
ALTER TABLE Panels ADD Family int;
ALTER TABLE Panels ADD PIFDefinition nvarchar(100);
ALTER TABLE Panels ADD PEGDefinition nvarchar(100);
INSERT INTO Panels (PanelTypeID, PanelTypeName, Family, PIFDefinition, PEGDefinition) VALUES (25, '6412 Control Panel', 1, 'NET_PEGDLL.PIFDefinition', '6412.peg');
INSERT INTO Panel (GUID, paneltype, Name, AccountNumber, Address, Contact, VoicePhone, DataPhone)
VALUES ('A1B2C3D4-0000-4000-8000-000000006412', 25, 'Harbor Street Bakery', '004211', '12 Harbor Street, Portland', 'Maria Lopez', '555-0142', '555-0143');
INSERT INTO DAT VALUES ('A1B2C3D4-0000-4000-8000-000000006412', 'ACCT_NUMBER=004211
INSTALLER=North Alarm Service
INSTALL_DATE=2021-03-15
SITE_PHONE=555-0142
DEALER=D-117
PT_TEXT=Front Door|Back Door|Living Room|Kitchen|Garage|Basement|Bedroom|Smoke Hall
PT_TYPE=2|0|1|1|2|1|1|3
PT_AREA=1|1|1|1|2|2|1|1
PT_ENTRY=30|0|0|0|45|0|0|0
USER_NAME=Master|Anna|Ben|Service
USER_CODE=1234|5678|2468|9999
USER_LEVEL=0|1|1|2');
GO
