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
-- 004 clsCreateAccountBackup.
CREATE TABLE Panel (GUID uniqueidentifier, paneltype int, ConnectionType int, is_remote_user_supported bit, ROMRevision nvarchar(50));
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
-- 002 clsAccountInfo: the account details of a panel and its panel type (the PIF type that reads
-- its DAT, the PEG definition file of its property pages). Panel type 25 and one panel of it, with
-- its DAT (one line a parameter, read by the PIF stand-in of stubs/PEGDLL).
ALTER TABLE Panel ADD Name nvarchar(100);
ALTER TABLE Panel ADD AccountNumber nvarchar(50);
ALTER TABLE Panel ADD Address nvarchar(250);
ALTER TABLE Panel ADD Contact nvarchar(100);
ALTER TABLE Panel ADD VoicePhone nvarchar(50);
ALTER TABLE Panel ADD DataPhone nvarchar(50);
CREATE TABLE Panels (PanelTypeID int, PanelTypeName nvarchar(100), Family int, PIFDefinition nvarchar(100), PEGDefinition nvarchar(100));
INSERT INTO Panels VALUES (25, '6412 Control Panel', 1, 'NET_PEGDLL.PIFDefinition', '6412.peg');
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
