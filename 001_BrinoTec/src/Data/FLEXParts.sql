-- The FLEXParts parts list and costs (bill of materials of a bellows, Internal mode), in SQL that SQLite runs.
-- It makes Data\FLEXParts.mdb. PartNumberID holds the codes that Bellow.GenerateBOM asks for; INTCOST is the unit cost.
CREATE TABLE tblFLEXmaster_PartsList (
    PartNumberID TEXT PRIMARY KEY, PartNumber TEXT, PartDesc TEXT, PartList REAL, PartWeight REAL);

CREATE TABLE tblFLEXmaster_QUBE (
    IN_KEY TEXT PRIMARY KEY, INTCOST REAL);

-- A 6" 150 psi bellows of two 304 plies between 150# RF carbon-steel slip-on flanges.
INSERT INTO tblFLEXmaster_PartsList VALUES ('FIT-FLGSLO-060-150RF-STL', 'FLG-SO-6-150RF-CS', '6" 150# RF slip-on flange, carbon steel', 95.0, 19.0);
INSERT INTO tblFLEXmaster_PartsList VALUES ('RAW-SHT-304-150-060-1', 'SHT-304', '304 stainless sheet, ply 1', 60.0, 3.5);
INSERT INTO tblFLEXmaster_PartsList VALUES ('RAW-SHT-304-150-060-2', 'SHT-304', '304 stainless sheet, ply 2', 60.0, 3.5);
INSERT INTO tblFLEXmaster_QUBE VALUES ('FLG-SO-6-150RF-CS', 48.5);
INSERT INTO tblFLEXmaster_QUBE VALUES ('SHT-304', 31.25);
