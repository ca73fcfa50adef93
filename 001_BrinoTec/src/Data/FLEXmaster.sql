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
