-- The FLEXParts parts list and costs (bill of materials of a bellows, Internal mode), in SQL that SQLite runs.
-- It makes Data\FLEXParts.mdb. PartNumberID holds the codes that Bellow.GenerateBOM asks for; INTCOST is the unit cost.
CREATE TABLE tblFLEXmaster_PartsList (
    PartNumberID TEXT PRIMARY KEY, PartNumber TEXT, PartDesc TEXT, PartList REAL, PartWeight REAL);

CREATE TABLE tblFLEXmaster_QUBE (
    IN_KEY TEXT PRIMARY KEY, INTCOST REAL);
