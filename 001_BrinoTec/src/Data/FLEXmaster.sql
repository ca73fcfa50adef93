-- The FLEXmaster quotation catalog (quotes, their items, customers, ship-to addresses), in SQL that SQLite runs.
-- It makes Data\FLEXmaster.mdb for Local mode and the FLEXmaster catalog of the SQL Server stand-in for Network mode.
CREATE TABLE tblFLEXmaster_Customers (
    CustomerID INTEGER PRIMARY KEY AUTOINCREMENT,
    CustName TEXT, CustContact TEXT, CustAddress TEXT, CustCountry TEXT, CustCity TEXT, CustState TEXT,
    CustZipCode TEXT, CustPhone TEXT, CustFax TEXT);

CREATE TABLE tblFLEXmaster_ShipTo (
    ShipToID INTEGER PRIMARY KEY AUTOINCREMENT,
    CustomerID INT,
    ShipName TEXT, ShipContact TEXT, ShipAddress TEXT, ShipCountry TEXT, ShipCity TEXT, ShipState TEXT,
    ShipZipCode TEXT, ShipPhone TEXT, ShipFax TEXT);

CREATE TABLE tblFLEXmaster_Quotations (
    QuoteID INTEGER PRIMARY KEY AUTOINCREMENT,
    CustomerID INT, QuoteNumber TEXT, ShipToID INT, DateEntered DATETIME, DateShipped DATETIME, LeadTime INT,
    ShipVIA TEXT, TotalPrice REAL, ProjectTag TEXT, Revision INT);

CREATE TABLE tblFLEXmaster_QuotationItems (
    QuoteItemID INTEGER PRIMARY KEY AUTOINCREMENT,
    QuoteID INT, Item INT, ProductData TEXT, ProductProperties TEXT, Quantity INT, Price REAL, Weight REAL);

-- The dimensions that Part_Flange and Part_Lug read when they are built from the database.
CREATE TABLE tblFLEXmaster_SlipOnFlanges (
    NominalPipeID TEXT, FlangeType TEXT, Dim_O REAL, Dim_Q REAL, Dim_R REAL, Dim_X REAL, Dim_Y REAL, Dim_W REAL,
    Dim_NumOfHoles INT, Dim_DiaOfHole REAL, Dim_DiaOfBoltCirc REAL);

CREATE TABLE tblFLEXmaster_Lugs (
    NominalPipeID TEXT, LUG_WD REAL, LUG_HT REAL, LUG_TH REAL, LUG_HOLE_DIA REAL, LUG_HOLE_DIS REAL, LUG_ROD_DIA REAL,
    LUG_ROD_DIA_FRA TEXT);
