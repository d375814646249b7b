-- Template.MDB, the empty database that Database > New copies (fMain.NewDBA). The build runs this file
-- through sqlite3 (Template.targets). Column types are those the Jet stand-in (stubs/OleDb) writes for
-- Jet's: TEXT(n) Text, LONGTEXT Memo, TINYINT Byte, SMALLINT Integer, INT Long, FLOAT4 Single,
-- DOUBLE Double, DATETIME Date/Time kept as 'yyyy-MM-dd HH:mm:ss', BIT Yes/No (-1 / 0, never Null).
-- Text compares as in Jet, without regard to case. Column order matters: the program inserts by position.
BEGIN;

CREATE TABLE Project (ID TINYINT PRIMARY KEY, Name TEXT(50) COLLATE NOCASE, SurfaceName TEXT(100) COLLATE NOCASE,
  Description LONGTEXT COLLATE NOCASE) WITHOUT ROWID;

CREATE TABLE Station (ID SMALLINT PRIMARY KEY, ProjectID TINYINT, Name TEXT(50) COLLATE NOCASE, X DOUBLE, Y DOUBLE,
  [Group] TEXT(50) COLLATE NOCASE, Distance DOUBLE, Color INT) WITHOUT ROWID;

-- One row per data table. ColumnS..ColumnDpT: sheet letters of station, date, from / to depth ('' = none;
-- no station letter = a project-level table).
CREATE TABLE Category (ID TINYINT PRIMARY KEY, [Lock] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
  Name TEXT(64) COLLATE NOCASE, ColumnS TEXT(3) COLLATE NOCASE, ColumnD TEXT(3) COLLATE NOCASE,
  ColumnDpF TEXT(3) COLLATE NOCASE, ColumnDpT TEXT(3) COLLATE NOCASE) WITHOUT ROWID;

-- One row per parameter: the columns [Name] and [Name<] of the category's table. UnitID 0: free-text Unit.
CREATE TABLE CategoryD (CategoryID TINYINT, [Lock] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
  Name TEXT(64) COLLATE NOCASE, UnitID INT, Unit TEXT(50) COLLATE NOCASE, LimitH DOUBLE, LimitL DOUBLE,
  LimitD DOUBLE, [Column] TEXT(3) COLLATE NOCASE, Color INT, PRIMARY KEY (CategoryID, Name)) WITHOUT ROWID;

-- Type 1: units of category 2, 2: of category 3, 3: of categories 4 and up.
CREATE TABLE Unit (ID INT PRIMARY KEY, Name TEXT(20) COLLATE NOCASE, Description TEXT(100) COLLATE NOCASE,
  Type TINYINT) WITHOUT ROWID;

-- Stratification: metalimnion from / to depth per station and date (0, 0 = isothermal).
CREATE TABLE Metalimnion (ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME, DepthF FLOAT4, DepthT FLOAT4);

-- Chart colours (ARGB), read and written by position; no row = the program's defaults.
CREATE TABLE [Misc Color] (Trend INT, Epilimnion INT, Metalimnion INT, Hypolimnion INT, Isothermal INT,
  EpilimnionLine INT, MetalimnionLine INT, HypolimnionLine INT, DistanceStation INT, RangeMin INT, RangeMax INT,
  HistogramMean INT, LoadingLimit INT, TrophicState INT);

INSERT INTO Unit VALUES (1, 'ft', 'feet', 1);
INSERT INTO Unit VALUES (2, 'm', 'meters', 1);
INSERT INTO Unit VALUES (3, 'cfs', 'cubic feet per second', 2);
INSERT INTO Unit VALUES (4, 'm³/s', 'cubic meters per second', 2);
INSERT INTO Unit VALUES (5, 'mg/L', 'milligrams per liter', 3);
INSERT INTO Unit VALUES (6, 'µg/L', 'micrograms per liter', 3);
INSERT INTO Unit VALUES (7, '#/L', 'organisms per liter', 3);
INSERT INTO Unit VALUES (8, 'cells/mL', 'cells per milliliter', 3);
INSERT INTO Unit VALUES (9, 'mg/m³', 'milligrams per cubic meter', 3);

-- The categories the program names: Field (1, profiles and stratification), Elevation (2, project level),
-- Flow (3) and the plankton (10 to 13). All locked; the parameters the program names are locked too. The
-- plankton's Total is not: the database wizard (fDatabasePr) rewrites their sheets' unlocked parameters
-- from column F, and one in 11 (13) must also be in 10 (12).
INSERT INTO Category VALUES (1, -1, 'Field', 'B', 'C', 'D', 'E');
INSERT INTO Category VALUES (2, -1, 'Elevation', '', 'B', '', '');
INSERT INTO Category VALUES (3, -1, 'Flow', 'B', 'C', '', '');
INSERT INTO Category VALUES (10, -1, 'Zooplankton Concentration', 'B', 'C', 'D', 'E');
INSERT INTO Category VALUES (11, -1, 'Zooplankton Biomass', 'B', 'C', 'D', 'E');
INSERT INTO Category VALUES (12, -1, 'Phytoplankton Concentration', 'B', 'C', 'D', 'E');
INSERT INTO Category VALUES (13, -1, 'Phytoplankton Biomass', 'B', 'C', 'D', 'E');

INSERT INTO CategoryD VALUES (1, -1, 'Temperature', 0, '°C', 0, 0, 0, 'F', NULL);
INSERT INTO CategoryD VALUES (2, -1, 'Elevation', 1, '', 0, 0, 0, 'C', NULL);
INSERT INTO CategoryD VALUES (3, -1, 'Flow', 3, '', 0, 0, 0, 'D', NULL);
INSERT INTO CategoryD VALUES (10, 0, 'Total', 7, '', 0, 0, 0, 'F', NULL);
INSERT INTO CategoryD VALUES (11, 0, 'Total', 6, '', 0, 0, 0, 'F', NULL);
INSERT INTO CategoryD VALUES (12, 0, 'Total', 8, '', 0, 0, 0, 'F', NULL);
INSERT INTO CategoryD VALUES (13, 0, 'Total', 9, '', 0, 0, 0, 'F', NULL);

-- One table per category, named as it: ID, ProjectID (project-level rows), StationID (station-level rows),
-- Date, depths, then per parameter its value and its "<" (below detection limit) flag.
CREATE TABLE Field (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME, DepthF FLOAT4,
  DepthT FLOAT4, Temperature DOUBLE, [Temperature<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE Elevation (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME, DepthF FLOAT4,
  DepthT FLOAT4, Elevation DOUBLE, [Elevation<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE Flow (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME, DepthF FLOAT4,
  DepthT FLOAT4, Flow DOUBLE, [Flow<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE [Zooplankton Concentration] (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME,
  DepthF FLOAT4, DepthT FLOAT4, Total DOUBLE, [Total<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE [Zooplankton Biomass] (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME,
  DepthF FLOAT4, DepthT FLOAT4, Total DOUBLE, [Total<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE [Phytoplankton Concentration] (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME,
  DepthF FLOAT4, DepthT FLOAT4, Total DOUBLE, [Total<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;
CREATE TABLE [Phytoplankton Biomass] (ID INT PRIMARY KEY, ProjectID TINYINT, StationID SMALLINT, [Date] DATETIME,
  DepthF FLOAT4, DepthT FLOAT4, Total DOUBLE, [Total<] BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0) WITHOUT ROWID;

COMMIT;
