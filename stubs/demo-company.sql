-- Demo company for the DI API stand-in (stubs/SAPbobsCOM): the metadata tables that dataLoaders
-- reads, a master-data UDO with one child table, and one user table. No licence table ships.
CREATE TABLE OADM (CompnyName TEXT);
INSERT INTO OADM VALUES ('Demo Company');

-- UDOs (Type 1: master data) and their child tables.
CREATE TABLE OUDO (Code TEXT PRIMARY KEY, Name TEXT, TableName TEXT, Type INTEGER);
CREATE TABLE UDO1 (Code TEXT, TableName TEXT);
-- User tables (ObjectType 0: no object; 1: a master-data UDO's header or child table).
CREATE TABLE OUTB (TableName TEXT PRIMARY KEY, Descr TEXT, ObjectType INTEGER);

INSERT INTO OUDO VALUES ('VALX_ITEMS', 'Items', 'VALX_ITEMS', 1);
INSERT INTO UDO1 VALUES ('VALX_ITEMS', 'VALX_ITEMLINES');
INSERT INTO OUTB VALUES ('VALX_ITEMS', 'Items', 1), ('VALX_ITEMLINES', 'Item lines', 1), ('VALX_NOTES', 'Notes', 0);

-- Without rowid, rows are kept in key order, as in a table clustered on its key.
CREATE TABLE "@VALX_ITEMS" (Code TEXT PRIMARY KEY, Name TEXT, U_Text TEXT, U_Qty INTEGER) WITHOUT ROWID;
CREATE TABLE "@VALX_ITEMLINES" (Code TEXT, LineId INTEGER, U_Text TEXT, U_Qty INTEGER, PRIMARY KEY (Code, LineId)) WITHOUT ROWID;
CREATE TABLE "@VALX_NOTES" (Code TEXT PRIMARY KEY, Name TEXT, U_Text TEXT, U_Qty INTEGER) WITHOUT ROWID;

INSERT INTO "@VALX_ITEMS" VALUES ('I001', 'Shirt', 'Cotton', 10), ('I002', 'Boot', 'Leather', 4);
INSERT INTO "@VALX_ITEMLINES" VALUES ('I001', 1, 'Small', 3), ('I001', 2, 'Large', 7), ('I002', 1, 'Size 42', 4);
INSERT INTO "@VALX_NOTES" VALUES ('N001', 'First', 'Hello', 1), ('N002', 'Second', 'World', 2);
