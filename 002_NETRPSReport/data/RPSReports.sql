-- The report database (DAO; scripts/setup.d/20-report.sh makes the SQLite file RPSReports.db in
-- the PIFDataDir folder from this script): the master reports of each panel type, their sub
-- reports (a property page of the panel's PEG definition or a special case, and the layout
-- (DSR_ID) they are printed with), the panel notes and the custom header texts.
CREATE TABLE Master_Report (MR_ID INTEGER PRIMARY KEY, PANEL_TYPE_ID INTEGER, APP_MODE INTEGER, LIST_INDEX INTEGER, LIST_TEXT_ID INTEGER, TITLE_TEXT_ID INTEGER);
CREATE TABLE Sub_Report (MR_ID INTEGER, PAGE_ID INTEGER, SC_ID TEXT, SR_INDEX INTEGER, SR_POSITION TEXT, DSR_ID TEXT);
CREATE TABLE PANELNOTES (PanelGUID TEXT, NoteTypeID INTEGER, NoteHeader TEXT, Memo TEXT, Name TEXT);
CREATE TABLE CustomTextDetails (CustomText1 TEXT, CustomText2 TEXT, CustomText3 TEXT);

-- Panel type 25: account information, points (with the zone/point notes), user passcodes and
-- the output functions.
INSERT INTO Master_Report VALUES (1, 25, 0, 1, 931, 931);
INSERT INTO Master_Report VALUES (2, 25, 0, 2, 921, 921);
INSERT INTO Master_Report VALUES (3, 25, 0, 3, 550, 550);
INSERT INTO Master_Report VALUES (4, 25, 0, 4, 1201, 1201);
INSERT INTO Sub_Report VALUES (1, 100, '', 1, 'Left', '2COL_FULLPAGE');
INSERT INTO Sub_Report VALUES (2, 200, '', 1, 'Left', '5COL_FULLPAGE');
INSERT INTO Sub_Report VALUES (2, 0, 'SPECIAL_CASE_Zone_Pt_Notes', 2, 'Left', '2COL_FULLPAGE');
INSERT INTO Sub_Report VALUES (3, 300, '', 1, 'Left', '5COL_FULLPAGE');
INSERT INTO Sub_Report VALUES (4, 0, 'SPECIAL_CASE_OF_Types', 1, 'Left', '3COL_FULLPAGE');

INSERT INTO PANELNOTES VALUES ('A1B2C3D4-0000-4000-8000-000000006412', 1, 'Point 5', 'Garage door contact replaced in May.', 'Zone notes');
INSERT INTO PANELNOTES VALUES ('A1B2C3D4-0000-4000-8000-000000006412', 1, 'Point 8', 'Smoke detector tested yearly.', 'Zone notes');

INSERT INTO CustomTextDetails VALUES ('Prepared for the installer', 'Keep with the panel', 'Confidential');

-- The account note of the panel (type 2) and the system note of all panels (type 3).
INSERT INTO PANELNOTES VALUES ('A1B2C3D4-0000-4000-8000-000000006412', 2, '', 'Call the owner before any dispatch; spare keys at the bakery counter.', 'Account notes');
INSERT INTO PANELNOTES VALUES ('', 3, '', 'All panels are to be tested each spring.', 'System notes');
