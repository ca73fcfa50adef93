-- REPsubmittal: the booster-package site's catalog (MAXutilities.ConnectionStringSQL) in its plainest working form,
-- as SQLite SQL for the SQL Server stand-in (stubs/SqlServer). Numbers the code reads through MAXutilities.Validate
-- are INTEGER (int) or REAL (real, a Single); sizes the code reads as text are TEXT.
-- Sized: CI (1531 end suction) duplex, 150 gpm at 50 psig, 20-40-40 split (lead 50 gpm, lag 100 gpm) or an equal
-- split (100 gpm each); BG 1531 duplex (BGPB) on the same flows.

CREATE TABLE tblProjectID (ID INTEGER PRIMARY KEY AUTOINCREMENT, ProjectRequestIP TEXT, TimeStamp DATETIME);

CREATE TABLE tblFlowData ("Flow-1" INTEGER, "Flow-2" INTEGER, "Flow-3" INTEGER);
INSERT INTO tblFlowData VALUES (50, 150, 150), (100, 300, 300);

CREATE TABLE tblPressureData (NominalPressure INTEGER);
INSERT INTO tblPressureData VALUES (50), (75);

-- BRAMELIX cuts the data sheet's PumpSeries at its last "-" (the HP); BGPB keeps it whole and finds its pipe
-- sizes in tblPumpData by the first five characters ("1531-").
CREATE TABLE tblPressureBoosterDataSheet (PumpType TEXT, Flow INTEGER, PSI INTEGER, PumpSeries TEXT, RPM INTEGER, HP REAL);
INSERT INTO tblPressureBoosterDataSheet VALUES
 ('CI', 50, 50, 'CI1531-1G-3', 3500, 3),
 ('CI', 100, 50, 'CI1531-2G-5', 3500, 5);

CREATE TABLE tblPressureBoosterDataSheet_BG (PumpType TEXT, Flow INTEGER, PSI INTEGER, PumpSeries TEXT, RPM INTEGER, HP REAL);
INSERT INTO tblPressureBoosterDataSheet_BG VALUES
 ('1531', 50, 50, '1531-1G', 3500, 3),
 ('1531', 100, 50, '1531-2G', 3500, 5);

CREATE TABLE tblMotorData (Enclosure TEXT, HP REAL, RPM INTEGER, Frame TEXT);
INSERT INTO tblMotorData VALUES ('ODP', 3, 3500, '145T'), ('ODP', 5, 3500, '182T'), ('TEFC', 3, 3500, '182T'), ('TEFC', 5, 3500, '184T');

CREATE TABLE tblPumpData (PumpSeries TEXT, SuctionSize TEXT, DischargeSize TEXT);
INSERT INTO tblPumpData VALUES
 ('CI1531-1G', '1.5', '1.25'), ('CI1531-2G', '2.0', '1.5'),
 ('1531-', '2.0', '1.5');

CREATE TABLE tblPricing (IDNumber TEXT, PartNumber TEXT, Description TEXT, Multiplier REAL, Cost REAL, ListPrice REAL, Weight REAL, PriceRule TEXT);
INSERT INTO tblPricing VALUES
 ('PUMP_CI1531-1G_3_3500_ODP', '1531-1G-3ODP', 'Pump 1531-1G, 3 HP, 3500 RPM, ODP', 0.5, 900, 1800, 95, ''),
 ('PUMP_CI1531-2G_5_3500_ODP', '1531-2G-5ODP', 'Pump 1531-2G, 5 HP, 3500 RPM, ODP', 0.5, 1150, 2300, 120, ''),
 ('PUMP_1531-1G_3_3500_ODP', '1531-1G-3ODP-BG', 'BG pump 1531-1G, 3 HP, 3500 RPM, ODP', 0.5, 880, 1750, 95, ''),
 ('PUMP_1531-2G_5_3500_ODP', '1531-2G-5ODP-BG', 'BG pump 1531-2G, 5 HP, 3500 RPM, ODP', 0.5, 1120, 2250, 120, ''),
 ('SUC_PIPE_15', 'SP-15', 'Suction piping 1.5"', 0.6, 60, 110, 6, ''),
 ('SUC_PIPE_20', 'SP-20', 'Suction piping 2"', 0.6, 75, 140, 8, ''),
 ('DIS_PIPE_15', 'DP-15', 'Discharge piping 1.5"', 0.6, 65, 120, 6, ''),
 ('DIS_PIPE_20', 'DP-20', 'Discharge piping 2"', 0.6, 80, 150, 8, ''),
 ('PRV_15', 'PRV-15', 'Pressure reducing valve 1.5"', 0.6, 210, 400, 12, ''),
 ('PRV_20', 'PRV-20', 'Pressure reducing valve 2"', 0.6, 260, 500, 15, ''),
 ('HEADER_DUP_30', 'HDR-DUP-30', 'Duplex copper headers 3"', 0.6, 300, 560, 40, ''),
 ('BASE_MISC', 'BASE', 'Base, supports and hardware', 0.6, 350, 650, 150, ''),
 ('PNL_TOR_DB3_480V_3PH_60HZ_3-5HP', 'TOR-DB3-480-3-5', 'Duplex controller 480V 3PH 60HZ 3-5HP', 0.55, 1400, 2600, 60, ''),
 ('PNL_TOR_DB3_600V_3PH_60HZ_3-5HP', 'TOR-DB3-600-3-5', 'Duplex controller 600V 3PH 60HZ 3-5HP', 0.55, 1450, 2700, 60, ''),
 ('PNL_TOR_OPT_DB301', 'TOR-OPT-01', 'Alarm horn and silence switch', 1, 90, 180, 1, ''),
 ('PNL_TOR_OPT_DB302', 'TOR-OPT-02', 'Low suction pressure switch', 1, 110, 220, 1, ''),
 ('PNL_TOR_OPTSTD_DB301', 'TOR-STD-01', 'NEMA 1 enclosure', 0, 0, 0, 0, ''),
 ('PNL_TOR_OPTSTD_DB302', 'TOR-STD-02', 'Lead/lag alternation', 0, 0, 0, 0, ''),
 ('PNL_TOR_OPTSTD_DB303', 'TOR-STD-03', 'Run lights for each pump', 0, 0, 0, 0, '');

CREATE TABLE LAYERS (LAYname TEXT, LAYcol INTEGER, LAYltype TEXT);
INSERT INTO LAYERS VALUES ('0', 7, 'Continuous'), ('90-DIMENSIONS', 1, 'Continuous'), ('HIDDEN', 8, 'Hidden'), ('CENTER', 3, 'Center');

CREATE TABLE qryAssemblyParts (SubassemblyID INTEGER, SortNumber INTEGER, BlockName TEXT, PartNumber TEXT, PartRule TEXT, Description TEXT, PartID INTEGER, AssemblyName TEXT, InsertionString TEXT, BalloonNumber TEXT, Weight REAL, Quantity REAL);
CREATE TABLE tblMisc (BLKNAME TEXT UNIQUE, BLKDESC TEXT, "1" TEXT, "2" TEXT, "3" TEXT, "4" TEXT, "1cps" TEXT, "2cps" TEXT, "3cps" TEXT, "4cps" TEXT);
CREATE TABLE tblFittings AS SELECT * FROM tblMisc;
CREATE TABLE tblCI_Pumps AS SELECT * FROM tblMisc;
CREATE TABLE tbl1531_Pumps AS SELECT * FROM tblMisc;
CREATE TABLE tblMotorBaldor AS SELECT * FROM tblMisc;

-- Parts by sub-assembly: BOM sets (ReadBOMParts) and the valves the pump assemblies stack (ReadAssemblyParts; one
-- block each, inserted at the point the previous part returned). PartRule terms are ConfigString keys.
INSERT INTO qryAssemblyParts VALUES
 (61, 1, 'PMP-CI1531-1G-125', 'CI1531-1G-3ODP', 'PMPSERIESLEAD/CI1531-1G&MOTLEADHP/3', 'Lead pump CI1531-1G, 3 HP ODP', 1, 'LEAD PUMP', '', '1', 95, 1),
 (61, 2, 'PMP-CI1531-2G-125', 'CI1531-2G-5ODP', 'PMPSERIESLEAD/CI1531-2G&MOTLEADHP/5', 'Lead pump CI1531-2G, 5 HP ODP', 2, 'LEAD PUMP', '', '1', 120, 1),
 (56, 1, 'VLV-BALL', 'BV-15', 'PRVLEAD/1.5', 'Lead suction ball valve 1.5"', 3, 'LEAD SUCTION', '', '2', 3, 1),
 (56, 2, 'VLV-BALL', 'BV-20', 'PRVLEAD/2.0', 'Lead suction ball valve 2"', 4, 'LEAD SUCTION', '', '2', 4, 1),
 (57, 1, 'VLV-CHECK', 'CV-15', 'PRVLEAD/1.5', 'Lead discharge check valve 1.5"', 5, 'LEAD DISCHARGE', '', '3', 4, 1),
 (57, 2, 'VLV-CHECK', 'CV-20', 'PRVLEAD/2.0', 'Lead discharge check valve 2"', 6, 'LEAD DISCHARGE', '', '3', 5, 1),
 (62, 1, 'PMP-CI1531-2G-125', 'CI1531-2G-5ODP', 'PMPSERIESLAG1/CI1531-2G&MOTLAG1HP/5', 'Lag pump CI1531-2G, 5 HP ODP', 7, 'LAG PUMP', '', '4', 120, 1),
 (58, 1, 'VLV-BALL', 'BV-20', 'PRVLAG1/2.0', 'Lag suction ball valve 2"', 8, 'LAG SUCTION', '', '5', 4, 1),
 (59, 1, 'VLV-CHECK', 'CV-20', 'PRVLAG1/2.0', 'Lag discharge check valve 2"', 9, 'LAG DISCHARGE', '', '6', 5, 1),
 (52, 1, 'RELSUC', 'RV-KIT-S', 'PKGTYPE/2#PKGTYPE/3&GPM/[0-300]', 'Relief valve and sensor kit, to 300 gpm', 10, 'RELIEF VALVE', '', '7', 6, 1),
 (52, 2, 'RELSUC', 'RV-KIT-L', 'PKGTYPE/2#PKGTYPE/3&GPM/[301-2000]', 'Relief valve and sensor kit, over 300 gpm', 11, 'RELIEF VALVE', '', '7', 9, 1),
 (55, 1, '', 'GAUGE-KIT', 'SWP/125', 'Suction and discharge gauge kit, 125 psi', 12, 'GAUGES', '', '8', 2, 1),
 (29, 1, 'VLV-CHECK', 'CV', 'PKGTYPE/[2-3]', 'Check valve', 0, 'LAG DISCHARGE', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-CHECK;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=0;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (29, 2, 'VLV-BALL', 'BV', 'PKGTYPE/[2-3]', 'Ball valve', 0, 'LAG DISCHARGE', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-BALL;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=0;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (27, 1, 'VLV-CHECK', 'CV', 'PKGTYPE/[2-3]', 'Check valve', 0, 'LEAD DISCHARGE', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-CHECK;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=0;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (20, 1, 'VLV-CHECK', 'CV', 'PKGTYPE/[2-3]', 'Check valve', 0, 'LAG DISCHARGE', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-CHECK;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=0;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (17, 1, 'VLV-CHECK', 'CV', 'PKGTYPE/[2-3]', 'Check valve', 0, 'LEAD DISCHARGE', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-CHECK;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=0;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (19, 1, 'VLV-BALL', 'BV', 'PKGTYPE/[2-3]', 'Ball valve', 0, 'LAG SUCTION', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-BALL;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=90;ANGLEMODE=1;CONNPT=2', '', 0, 1),
 (25, 1, 'VLV-BALL', 'BV', 'PKGTYPE/[2-3]', 'Ball valve', 0, 'LEAD SUCTION', 'TABLE=tblFittings;STACK=1;BLOCK=VLV-BALL;VIEW=1;INSPT=ORGREF;SCALEX=1;SCALEY=1;ANGLE=90;ANGLEMODE=1;CONNPT=2', '', 0, 1);

-- Drawing blocks: BLKNAME, BLKDESC, one entity text per view (1 front, 2 side, 3 top or side, 4 top) and its
-- connection points (<n>cps): L/C/T entities separated by |, points 'i x,y|'.
INSERT INTO tblMisc VALUES ('ASY-BASE42X24', 'Duplex base 42 x 24', 'L 0 0,0 42,0|L 0 42,0 42,4|L 0 42,4 0,4|L 0 0,4 0,0|L 0 0,3.5 42,3.5|', 'L 0 0,0 24,0|L 0 24,0 24,4|L 0 24,4 0,4|L 0 0,4 0,0|L 0 0,3.5 24,3.5|', 'L 0 0,0 42,0|L 0 42,0 42,24|L 0 42,24 0,24|L 0 0,24 0,0|L HIDDEN 0.5,0.5 41.5,0.5|L HIDDEN 41.5,0.5 41.5,23.5|L HIDDEN 41.5,23.5 0.5,23.5|L HIDDEN 0.5,23.5 0.5,0.5|C 0 1,1 0.25|C 0 41,1 0.25|C 0 41,23 0.25|C 0 1,23 0.25|', NULL, '1 0,0|2 0,4|3 42,4|4 42,0|', '1 0,0|2 10,4|3 24,4|4 24,0|5 0,4|6 24,4|', '1 0,0|2 0,24|3 42,24|4 42,0|5 0,12|6 42,12|7 41,1|8 41,23|9 1,23|10 1,1|', NULL);
INSERT INTO tblMisc VALUES ('PNL-TOR-DUP', 'Duplex controller', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -3,28 4.5,28|L 0 4.5,28 4.5,29.5|L 0 4.5,29.5 -3,29.5|L 0 -3,29.5 -3,28|L 0 -3,29.5 4.5,29.5|L 0 4.5,29.5 4.5,52|L 0 4.5,52 -3,52|L 0 -3,52 -3,29.5|', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -2,28 18,28|L 0 18,28 18,29.5|L 0 18,29.5 -2,29.5|L 0 -2,29.5 -2,28|L 0 -2,29.5 18,29.5|L 0 18,29.5 18,52|L 0 18,52 -2,52|L 0 -2,52 -2,29.5|T 0 1,40 1.2 ''CONTROLLER''|', 'L 0 0,-0.75 1.5,-0.75|L 0 1.5,-0.75 1.5,0.75|L 0 1.5,0.75 0,0.75|L 0 0,0.75 0,-0.75|L 0 -2,-4 18,-4|L 0 18,-4 18,4|L 0 18,4 -2,4|L 0 -2,4 -2,-4|L 0 -2,-4 -1.5,-4|L 0 -1.5,-4 -1.5,4|L 0 -1.5,4 -2,4|L 0 -2,4 -2,-4|', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -3,28 4.5,28|L 0 4.5,28 4.5,29.5|L 0 4.5,29.5 -3,29.5|L 0 -3,29.5 -3,28|L 0 -3,29.5 4.5,29.5|L 0 4.5,29.5 4.5,52|L 0 4.5,52 -3,52|L 0 -3,52 -3,29.5|', '1 0.75,0|2 0.75,52|3 4.5,52|4 4.5,28|5 0.75,28|6 0.75,52|', '1 0.75,0|2 0.75,52|3 18,52|4 18,28|5 8,28|6 0.75,28|', '1 0.75,0|2 0,4|3 0,-4|4 18,0|5 8,-4|6 8,4|', '1 0.75,0|2 0.75,52|3 4.5,52|4 4.5,28|5 0.75,28|6 0.75,52|');
INSERT INTO tblMisc VALUES ('ASY-PNLMTD', 'Controller uprights', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -3,28 4.5,28|L 0 4.5,28 4.5,29.5|L 0 4.5,29.5 -3,29.5|L 0 -3,29.5 -3,28|', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -2,28 18,28|L 0 18,28 18,29.5|L 0 18,29.5 -2,29.5|L 0 -2,29.5 -2,28|', 'L 0 0,-0.75 1.5,-0.75|L 0 1.5,-0.75 1.5,0.75|L 0 1.5,0.75 0,0.75|L 0 0,0.75 0,-0.75|L 0 -2,-4 -1.5,-4|L 0 -1.5,-4 -1.5,4|L 0 -1.5,4 -2,4|L 0 -2,4 -2,-4|', 'L 0 0,0 1.5,0|L 0 1.5,0 1.5,52|L 0 1.5,52 0,52|L 0 0,52 0,0|L 0 -3,28 4.5,28|L 0 4.5,28 4.5,29.5|L 0 4.5,29.5 -3,29.5|L 0 -3,29.5 -3,28|', '1 0.75,0|2 0.75,52|3 4.5,52|4 4.5,28|5 0.75,28|6 0.75,52|', '1 0.75,0|2 0.75,52|3 18,52|4 18,28|5 8,28|6 0.75,28|', '1 0.75,0|2 0,4|3 0,-4|4 18,0|5 8,-4|6 8,4|', '1 0.75,0|2 0.75,52|3 4.5,52|4 4.5,28|5 0.75,28|6 0.75,52|');
INSERT INTO tblCI_Pumps VALUES ('PMP-CI1531-1G-125', 'Pump CI1531-1G, 125 psi', 'C 0 0,0 4|C 0 0,0 1.2|L 0 -1,3.7 1,3.7|L 0 1,3.7 1,6|L 0 1,6 -1,6|L 0 -1,6 -1,3.7|L 0 -3,-5.5 3,-5.5|L 0 3,-5.5 3,-5|L 0 3,-5 -3,-5|L 0 -3,-5 -3,-5.5|L 0 -1,-4 -1,-5|L 0 1,-4 1,-5|', NULL, 'L 0 0,-1.2 2,-1.2|L 0 2,-1.2 2,1.2|L 0 2,1.2 0,1.2|L 0 0,1.2 0,-1.2|L 0 2,-4 7,-4|L 0 7,-4 7,4|L 0 7,4 2,4|L 0 2,4 2,-4|L 0 3.5,4 5.5,4|L 0 5.5,4 5.5,6|L 0 5.5,6 3.5,6|L 0 3.5,6 3.5,4|L 0 1.5,-5.5 7.5,-5.5|L 0 7.5,-5.5 7.5,-5|L 0 7.5,-5 1.5,-5|L 0 1.5,-5 1.5,-5.5|L 0 4.5,-4 4.5,-5|', 'L 0 -1.2,0 1.2,0|L 0 1.2,0 1.2,2|L 0 1.2,2 -1.2,2|L 0 -1.2,2 -1.2,0|L 0 -4,-3 4,-3|L 0 4,-3 4,0|L 0 4,0 -4,0|L 0 -4,0 -4,-3|C 0 0,-1.5 1|', '1 0,0|2 0,6|3 0,-5.5|4 0,-5.5|', NULL, '1 0,0|2 4.5,6|3 7,0|4 4.5,-5.5|', '1 0,2|2 0,0|3 0,-3|4 0,0|');
INSERT INTO tblCI_Pumps VALUES ('PMP-CI1531-2G-125', 'Pump CI1531-2G, 125 psi', 'C 0 0,0 5|C 0 0,0 1.2|L 0 -1,4.7 1,4.7|L 0 1,4.7 1,7|L 0 1,7 -1,7|L 0 -1,7 -1,4.7|L 0 -3,-6.5 3,-6.5|L 0 3,-6.5 3,-6|L 0 3,-6 -3,-6|L 0 -3,-6 -3,-6.5|L 0 -1,-5 -1,-6|L 0 1,-5 1,-6|', NULL, 'L 0 0,-1.2 2,-1.2|L 0 2,-1.2 2,1.2|L 0 2,1.2 0,1.2|L 0 0,1.2 0,-1.2|L 0 2,-5 7,-5|L 0 7,-5 7,5|L 0 7,5 2,5|L 0 2,5 2,-5|L 0 3.5,5 5.5,5|L 0 5.5,5 5.5,7|L 0 5.5,7 3.5,7|L 0 3.5,7 3.5,5|L 0 1.5,-6.5 7.5,-6.5|L 0 7.5,-6.5 7.5,-6|L 0 7.5,-6 1.5,-6|L 0 1.5,-6 1.5,-6.5|L 0 4.5,-5 4.5,-6|', 'L 0 -1.2,0 1.2,0|L 0 1.2,0 1.2,2|L 0 1.2,2 -1.2,2|L 0 -1.2,2 -1.2,0|L 0 -5,-3 5,-3|L 0 5,-3 5,0|L 0 5,0 -5,0|L 0 -5,0 -5,-3|C 0 0,-1.5 1|', '1 0,0|2 0,7|3 0,-6.5|4 0,-6.5|', NULL, '1 0,0|2 4.5,7|3 7,0|4 4.5,-6.5|', '1 0,2|2 0,0|3 0,-3|4 0,0|');
INSERT INTO tbl1531_Pumps VALUES ('1531-1G', 'BG pump 1531-1G', 'C 0 0,0 4|C 0 0,0 1.2|L 0 -1,3.7 1,3.7|L 0 1,3.7 1,6|L 0 1,6 -1,6|L 0 -1,6 -1,3.7|L 0 -3,-5.5 3,-5.5|L 0 3,-5.5 3,-5|L 0 3,-5 -3,-5|L 0 -3,-5 -3,-5.5|L 0 -1,-4 -1,-5|L 0 1,-4 1,-5|', NULL, 'L 0 0,-1.2 2,-1.2|L 0 2,-1.2 2,1.2|L 0 2,1.2 0,1.2|L 0 0,1.2 0,-1.2|L 0 2,-4 7,-4|L 0 7,-4 7,4|L 0 7,4 2,4|L 0 2,4 2,-4|L 0 3.5,4 5.5,4|L 0 5.5,4 5.5,6|L 0 5.5,6 3.5,6|L 0 3.5,6 3.5,4|L 0 1.5,-5.5 7.5,-5.5|L 0 7.5,-5.5 7.5,-5|L 0 7.5,-5 1.5,-5|L 0 1.5,-5 1.5,-5.5|L 0 4.5,-4 4.5,-5|', 'L 0 -1.2,0 1.2,0|L 0 1.2,0 1.2,2|L 0 1.2,2 -1.2,2|L 0 -1.2,2 -1.2,0|L 0 -4,-3 4,-3|L 0 4,-3 4,0|L 0 4,0 -4,0|L 0 -4,0 -4,-3|C 0 0,-1.5 1|', '1 0,0|2 0,6|3 0,-5.5|4 0,-5.5|', NULL, '1 0,0|2 4.5,6|3 7,0|4 4.5,-5.5|', '1 0,2|2 0,0|3 0,-3|4 0,0|');
INSERT INTO tbl1531_Pumps VALUES ('1531-2G', 'BG pump 1531-2G', 'C 0 0,0 5|C 0 0,0 1.2|L 0 -1,4.7 1,4.7|L 0 1,4.7 1,7|L 0 1,7 -1,7|L 0 -1,7 -1,4.7|L 0 -3,-6.5 3,-6.5|L 0 3,-6.5 3,-6|L 0 3,-6 -3,-6|L 0 -3,-6 -3,-6.5|L 0 -1,-5 -1,-6|L 0 1,-5 1,-6|', NULL, 'L 0 0,-1.2 2,-1.2|L 0 2,-1.2 2,1.2|L 0 2,1.2 0,1.2|L 0 0,1.2 0,-1.2|L 0 2,-5 7,-5|L 0 7,-5 7,5|L 0 7,5 2,5|L 0 2,5 2,-5|L 0 3.5,5 5.5,5|L 0 5.5,5 5.5,7|L 0 5.5,7 3.5,7|L 0 3.5,7 3.5,5|L 0 1.5,-6.5 7.5,-6.5|L 0 7.5,-6.5 7.5,-6|L 0 7.5,-6 1.5,-6|L 0 1.5,-6 1.5,-6.5|L 0 4.5,-5 4.5,-6|', 'L 0 -1.2,0 1.2,0|L 0 1.2,0 1.2,2|L 0 1.2,2 -1.2,2|L 0 -1.2,2 -1.2,0|L 0 -5,-3 5,-3|L 0 5,-3 5,0|L 0 5,0 -5,0|L 0 -5,0 -5,-3|C 0 0,-1.5 1|', '1 0,0|2 0,7|3 0,-6.5|4 0,-6.5|', NULL, '1 0,0|2 4.5,7|3 7,0|4 4.5,-6.5|', '1 0,2|2 0,0|3 0,-3|4 0,0|');
INSERT INTO tblCI_Pumps VALUES ('BRK-CI1531-1G-145', 'Motor bracket CI1531-1G, 145T frame', 'L 0 0,-2.5 3,-2.5|L 0 3,-2.5 3,2.5|L 0 3,2.5 0,2.5|L 0 0,2.5 0,-2.5|L CENTER 0,0 3,0|', NULL, NULL, NULL, '1 0,0|2 3,0|', NULL, NULL, NULL);
INSERT INTO tblCI_Pumps VALUES ('BRK-CI1531-2G-182', 'Motor bracket CI1531-2G, 182T frame', 'L 0 0,-2.5 3,-2.5|L 0 3,-2.5 3,2.5|L 0 3,2.5 0,2.5|L 0 0,2.5 0,-2.5|L CENTER 0,0 3,0|', NULL, NULL, NULL, '1 0,0|2 3,0|', NULL, NULL, NULL);
INSERT INTO tblMotorBaldor VALUES ('B_3_ODP_030_3500_145T', 'Motor 3 HP ODP 3500 RPM 145T', NULL, 'L 0 0,-3.5 10,-3.5|L 0 10,-3.5 10,3.5|L 0 10,3.5 0,3.5|L 0 0,3.5 0,-3.5|L 0 10,-3 12,-3|L 0 12,-3 12,3|L 0 12,3 10,3|L 0 10,3 10,-3|L 0 2,-5 8,-5|L 0 8,-5 8,-3.5|L 0 8,-3.5 2,-3.5|L 0 2,-3.5 2,-5|', NULL, 'L 0 -3.5,-10 3.5,-10|L 0 3.5,-10 3.5,0|L 0 3.5,0 -3.5,0|L 0 -3.5,0 -3.5,-10|L 0 -3,-12 3,-12|L 0 3,-12 3,-10|L 0 3,-10 -3,-10|L 0 -3,-10 -3,-12|', NULL, '1 0,3.5|2 0,0|3 12,0|4 10,3.5|5 5,-5|6 5,-5|', NULL, '1 -3.5,0|2 0,0|3 0,-12|');
INSERT INTO tblMotorBaldor VALUES ('B_3_ODP_050_3500_182T', 'Motor 5 HP ODP 3500 RPM 182T', NULL, 'L 0 0,-4.5 12,-4.5|L 0 12,-4.5 12,4.5|L 0 12,4.5 0,4.5|L 0 0,4.5 0,-4.5|L 0 12,-4 14,-4|L 0 14,-4 14,4|L 0 14,4 12,4|L 0 12,4 12,-4|L 0 2,-6 10,-6|L 0 10,-6 10,-4.5|L 0 10,-4.5 2,-4.5|L 0 2,-4.5 2,-6|', NULL, 'L 0 -4.5,-12 4.5,-12|L 0 4.5,-12 4.5,0|L 0 4.5,0 -4.5,0|L 0 -4.5,0 -4.5,-12|L 0 -4,-14 4,-14|L 0 4,-14 4,-12|L 0 4,-12 -4,-12|L 0 -4,-12 -4,-14|', NULL, '1 0,4.5|2 0,0|3 14,0|4 12,4.5|5 6,-6|6 6,-6|', NULL, '1 -4.5,0|2 0,0|3 0,-14|');
INSERT INTO tblMisc VALUES ('ASY-PMP-SUPP-12', 'Pump support', 'L 0 -4,-0.5 4,-0.5|L 0 4,-0.5 4,0|L 0 4,0 -4,0|L 0 -4,0 -4,-0.5|L 0 -4,-0.25 4,-0.25|', 'L 0 -4,-0.5 4,-0.5|L 0 4,-0.5 4,0|L 0 4,0 -4,0|L 0 -4,0 -4,-0.5|L 0 -4,-0.25 4,-0.25|', 'L 0 -4,-0.5 4,-0.5|L 0 4,-0.5 4,0|L 0 4,0 -4,0|L 0 -4,0 -4,-0.5|L 0 -4,-0.25 4,-0.25|', NULL, '1 -4,0|2 4,0|3 0,0|4 0,0|5 -4,-0.5|6 4,-0.5|7 0,-0.5|8 0,0|', '1 -4,0|2 4,0|3 0,0|4 0,0|5 -4,-0.5|6 4,-0.5|7 0,-0.5|8 0,0|', '1 -4,0|2 4,0|3 0,0|4 0,0|5 -4,-0.5|6 4,-0.5|7 0,-0.5|8 0,0|', NULL);
INSERT INTO tblMisc VALUES ('RAW-CHNL-4X6', 'Channel 4 x 6', 'L 0 -3,0 3,0|L 0 3,0 3,4|L 0 3,4 -3,4|L 0 -3,4 -3,0|L 0 -3,0.4 3,0.4|L 0 -3,3.6 3,3.6|', NULL, NULL, NULL, '1 -3,0|2 0,0|3 3,0|4 0,4|5 0,4|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('HEADER-30', 'Header 3" copper, section', 'C 0 0,0 1.562|L CENTER -2,0 2,0|L CENTER 0,-2 0,2|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('CAPCPR-30', 'Cap 3" copper', 'L 0 0,-1.7 0.6,-1.7|L 0 0.6,-1.7 0.6,1.7|L 0 0.6,1.7 0,1.7|L 0 0,1.7 0,-1.7|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('RELSUC', 'Relief valve, suction side', 'L 0 0,0 0,1|L 0 -0.8,1 0.8,1|L 0 0.8,1 0.8,3|L 0 0.8,3 -0.8,3|L 0 -0.8,3 -0.8,1|L 0 -0.8,1 0.8,3|T 0 1,1.5 0.6 ''RV''|', NULL, NULL, NULL, '1 0,0|2 0,3|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('RELDIS', 'Relief valve, discharge side', 'L 0 0,0 0,1|L 0 -0.8,1 0.8,1|L 0 0.8,1 0.8,3|L 0 0.8,3 -0.8,3|L 0 -0.8,3 -0.8,1|L 0 0.8,1 -0.8,3|C 0 0,3.8 0.8|', NULL, NULL, NULL, '1 0,0|2 0,4.6|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('TB_B_BG', 'Title block B, submittal', 'L 0 0,0 17,0|L 0 17,0 17,11|L 0 17,11 0,11|L 0 0,11 0,0|L 0 0.25,0.25 16.75,0.25|L 0 16.75,0.25 16.75,10.75|L 0 16.75,10.75 0.25,10.75|L 0 0.25,10.75 0.25,0.25|L 0 11.9,2.9 16.75,2.9|L 0 16.75,2.9 16.75,5.8|L 0 16.75,5.8 11.9,5.8|L 0 11.9,5.8 11.9,2.9|L 0 11.9,4.4 16.75,4.4|L 0 11.9,5.4 16.75,5.4|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('TB_B', 'Title block B', 'L 0 0,0 17,0|L 0 17,0 17,11|L 0 17,11 0,11|L 0 0,11 0,0|L 0 0.25,0.25 16.75,0.25|L 0 16.75,0.25 16.75,10.75|L 0 16.75,10.75 0.25,10.75|L 0 0.25,10.75 0.25,0.25|L 0 11.2,1.5 16.75,1.5|L 0 16.75,1.5 16.75,4.3|L 0 16.75,4.3 11.2,4.3|L 0 11.2,4.3 11.2,1.5|L 0 11.2,3.2 16.75,3.2|L 0 11.2,4 16.75,4|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('TB_A', 'Title block A, shop drawings', 'L 0 0,0 17,0|L 0 17,0 17,11|L 0 17,11 0,11|L 0 0,11 0,0|L 0 0.25,0.25 16.75,0.25|L 0 16.75,0.25 16.75,10.75|L 0 16.75,10.75 0.25,10.75|L 0 0.25,10.75 0.25,0.25|L 0 2.2,0.25 7.5,0.25|L 0 7.5,0.25 7.5,1.35|L 0 7.5,1.35 2.2,1.35|L 0 2.2,1.35 2.2,0.25|L 0 2.2,0.65 7.5,0.65|L 0 2.2,0.95 7.5,0.95|L 0 5,0.25 5,0.95|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblMisc VALUES ('TB_A_BG', 'Title block A, BG shop drawings', 'L 0 0,0 17,0|L 0 17,0 17,11|L 0 17,11 0,11|L 0 0,11 0,0|L 0 0.25,0.25 16.75,0.25|L 0 16.75,0.25 16.75,10.75|L 0 16.75,10.75 0.25,10.75|L 0 0.25,10.75 0.25,0.25|L 0 2.2,0.25 7.5,0.25|L 0 7.5,0.25 7.5,1.35|L 0 7.5,1.35 2.2,1.35|L 0 2.2,1.35 2.2,0.25|L 0 2.2,0.65 7.5,0.65|L 0 2.2,0.95 7.5,0.95|L 0 5,0.25 5,0.95|', NULL, NULL, NULL, '1 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('ADAPCM05', 'Copper adapter 05', 'L 0 0,-0.412 1.2,-0.412|L 0 1.2,-0.412 1.2,0.412|L 0 1.2,0.412 0,0.412|L 0 0,0.412 0,-0.412|L 0 0.6,-0.412 0.6,0.412|', NULL, NULL, NULL, '1 1.2,0|2 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('ADAPCM10', 'Copper adapter 10', 'L 0 0,-0.662 1.2,-0.662|L 0 1.2,-0.662 1.2,0.662|L 0 1.2,0.662 0,0.662|L 0 0,0.662 0,-0.662|L 0 0.6,-0.662 0.6,0.662|', NULL, NULL, NULL, '1 1.2,0|2 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('ADAPCM15', 'Copper adapter 15', 'L 0 0,-0.912 1.2,-0.912|L 0 1.2,-0.912 1.2,0.912|L 0 1.2,0.912 0,0.912|L 0 0,0.912 0,-0.912|L 0 0.6,-0.912 0.6,0.912|', NULL, NULL, NULL, '1 1.2,0|2 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('ADAPCM20', 'Copper adapter 20', 'L 0 0,-1.163 1.2,-1.163|L 0 1.2,-1.163 1.2,1.163|L 0 1.2,1.163 0,1.163|L 0 0,1.163 0,-1.163|L 0 0.6,-1.163 0.6,1.163|', NULL, NULL, NULL, '1 1.2,0|2 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('ADADCC0510', 'Copper adapter 10', 'L 0 0,-0.662 1.2,-0.662|L 0 1.2,-0.662 1.2,0.662|L 0 1.2,0.662 0,0.662|L 0 0,0.662 0,-0.662|L 0 0.6,-0.662 0.6,0.662|', NULL, NULL, NULL, '1 1.2,0|2 0,0|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('VLV-CHECK', 'Check valve', 'L 0 -1.3,0 1.3,0|L 0 1.3,0 1.3,5|L 0 1.3,5 -1.3,5|L 0 -1.3,5 -1.3,0|L 0 -1.3,0 1.3,5|L CENTER 0,0 0,5|', NULL, NULL, NULL, '1 0,0|2 0,5|', NULL, NULL, NULL);
INSERT INTO tblFittings VALUES ('VLV-BALL', 'Ball valve', 'L 0 -1.2,0 1.2,3|L 0 1.2,0 -1.2,3|L 0 -1.2,0 1.2,0|L 0 -1.2,3 1.2,3|C 0 0,1.5 0.5|', NULL, NULL, NULL, '1 0,0|2 0,3|', NULL, NULL, NULL);
