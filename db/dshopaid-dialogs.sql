-- DShopaid: what the shop program's dialogs call by name, MariaDB dialect, loaded after
-- db/dshopaid.sql: the auto-list procedures of the masters the forms list (AutoList*, AutolistWidth),
-- shortcut help, number series, month end, database care, EAN look-up; the few tables and the seed
-- rows a dialog cannot start without (option rows, auto-list layouts, shortcut keys).
-- Parameters are named as the callers name them (without "@"); a column that shares a parameter's
-- name is written with its table's alias, since MariaDB reads a bare name as the parameter.
-- Seed rows use INSERT IGNORE, so a row another file gives first is kept.

CREATE DATABASE IF NOT EXISTS DShopaid;
USE DShopaid;

-- ---------------------------------------------------------------------------------------------
-- Tables no row class of 025 names, read by the dialogs
-- ---------------------------------------------------------------------------------------------

SET SESSION innodb_strict_mode = OFF;

-- The month end keeps each month's pending payments of customers and suppliers: the month, then
-- every column of the live table (025 CPendingPayment/SPendingPayment.CreateTrans insert
-- "select month, * from CPendingPayments"; 024 CalcUtil reads them by MonthOfStatistics).
CREATE TABLE IF NOT EXISTS `H_CPendingPayments` AS
  SELECT CAST(NULL AS DATETIME) AS MonthofStatistics, c.* FROM CPendingPayments c WHERE 1 = 0;
CREATE TABLE IF NOT EXISTS `H_SPendingPayments` AS
  SELECT CAST(NULL AS DATETIME) AS MonthofStatistics, s.* FROM SPendingPayments s WHERE 1 = 0;

-- UpdateNumberseriesNew: the series ticked in advance at year end (LastBillNo "True" ticks it).
CREATE TABLE IF NOT EXISTS `YearEndNumberSeries` (
  `TransId` INT,
  `SeriesName` VARCHAR(255) NOT NULL,
  `LastBillNo` VARCHAR(255),
  PRIMARY KEY (`SeriesName`)
);

-- Util.LoginUnderProcessNew: the process (0 SqlUpd, 1 split, 2 day end, 3 month end) that holds the
-- shop while it runs.
CREATE OR REPLACE VIEW `dvw_LoginProcess` AS SELECT lp.ProcessId, lp.UserName, lp.SystemName FROM LoginProcess lp;

-- The product auto-list: a product with the stock of its batches.
CREATE OR REPLACE VIEW `dvw_ProductAutoList` AS
  SELECT p.ProductCode, p.ProductName, p.MRP, p.SalePrice, p.isActive, p.DivisionCode,
         IFNULL((SELECT SUM(b.Stock) FROM Batches b WHERE b.ProductCode = p.ProductCode), 0) AS Stock
  FROM Products p;

DELIMITER //

-- ---------------------------------------------------------------------------------------------
-- Auto-lists (Util.ShowAutoSuggestBox4Spread, FrmSearchIndex.AutoSuggestBox4Spread, FrmColPopUp)
-- ---------------------------------------------------------------------------------------------

-- The rows of a master's auto-list. The columns are the master's MasterAutolist fields in their
-- order (CustomizeFieldOrder), each FieldName shown under its FieldCaption; the list column 0 is
-- the code the caller keeps and column 1 the name it shows. SearchMode is the position of the
-- field searched (the master's Searchmode=1 field when no field has that position); Criteria is
-- a LIKE pattern ("par%"), sent with its quotes doubled as for a statement built by text.
-- Source is the master's table (or view) and Condition limits its rows (active ones, say).
CREATE OR REPLACE PROCEDURE dsp_AutoList(IN FormNo INT, IN Source VARCHAR(64), IN Criteria VARCHAR(255),
  IN SearchMode INT, IN Condition_ TEXT)
BEGIN
  DECLARE Cols TEXT;
  DECLARE SearchField VARCHAR(255);
  SELECT GROUP_CONCAT(CONCAT('`', a.FieldName, '` AS `', REPLACE(a.FieldCaption, '`', '``'), '`')
           ORDER BY a.CustomizeFieldOrder SEPARATOR ', ')
    INTO Cols FROM MasterAutolist a WHERE a.FormId = FormNo;
  SELECT MIN(a.FieldName) INTO SearchField FROM MasterAutolist a WHERE a.FormId = FormNo AND a.CustomizeFieldOrder = SearchMode;
  IF SearchField IS NULL THEN
    SELECT MIN(a.FieldName) INTO SearchField FROM MasterAutolist a WHERE a.FormId = FormNo AND a.SearchMode = 1;
  END IF;
  SET @AutoListSql = CONCAT('SELECT ', Cols, ' FROM `', Source, '` WHERE CAST(`', SearchField, '` AS CHAR) LIKE ?',
    IFNULL(CONCAT(' AND (', Condition_, ')'), ''), ' ORDER BY `', SearchField, '`');
  SET @AutoListCriteria = REPLACE(IFNULL(Criteria, '%'), '''''', '''');
  PREPARE AutoListStmt FROM @AutoListSql;
  EXECUTE AutoListStmt USING @AutoListCriteria;
  DEALLOCATE PREPARE AutoListStmt;
END //

-- The width and field id of each column of a master's auto-list, in column order; a hidden field
-- has width 0.
CREATE OR REPLACE PROCEDURE AutolistWidth(IN FormID INT)
BEGIN
  SELECT IF(IFNULL(a.Visible, 1) <> 0, IFNULL(a.Width, a.DefaultWidth), 0) AS Width, a.FieldId
  FROM MasterAutolist a WHERE a.FormId = FormID ORDER BY a.CustomizeFieldOrder;
END //

-- SpreadList.ShowProdList: products whose name is like Pname.
CREATE OR REPLACE PROCEDURE dsp_ProductsList(IN Pname VARCHAR(255))
BEGIN
  SELECT p.ProductCode AS Code, p.ProductName AS `Product Name`, p.MRP, p.SalePrice AS Rate
  FROM Products p WHERE p.ProductName LIKE Pname AND IFNULL(p.isActive, 1) <> 0 ORDER BY p.ProductName;
END //

-- FindSpreadWithEANCode: the product of a scanned bar code (EAN/UPC), from the bar codes given to
-- products or the product's own universal code.
CREATE OR REPLACE PROCEDURE Dsp_GetProductCode(IN Barcode VARCHAR(255))
BEGIN
  SELECT b.Productcode FROM Barcode b WHERE b.Barcode = TRIM(Barcode)
  UNION
  SELECT p.ProductCode FROM Products p WHERE p.UniversalProductCode = TRIM(Barcode);
END //

-- ---------------------------------------------------------------------------------------------
-- Shortcut help (ShortcutHelp)
-- ---------------------------------------------------------------------------------------------

-- The shortcut keys of a module for the package, as the help lists them: description, Ctrl,
-- Shift, key code. A key hidden by the user (CustomVisibility 0, else DefaultVisibility 0) is
-- left out; so is a key whose option is role specific when the role's value is not 1; ReportId
-- (0: any) picks the keys of a report.
CREATE OR REPLACE PROCEDURE dsp_Shortcuthelp1(IN PackageId INT, IN ModuleID INT, IN RoleID INT, IN ReportId INT)
BEGIN
  SELECT s.Caption AS Description, s.ControlKey AS Ctrl, s.ShiftKey AS Shift, s.Shortcut AS KeyCode
  FROM Settings4Shortcutkey s
  WHERE s.ModuleId = ModuleID AND (s.PackageId = PackageId OR s.PackageId = 0)
    AND IFNULL(s.CustomVisibility, IFNULL(s.DefaultVisibility, 1)) <> 0
    AND (IFNULL(ReportId, 0) = 0 OR IFNULL(s.ReportId, '') = '' OR FIND_IN_SET(ReportId, REPLACE(s.ReportId, ' ', '')) > 0)
    AND NOT EXISTS (SELECT 1 FROM Optionparameter o
                    WHERE o.Optiongroupid = s.OptionGroupId AND o.Parameterid = s.ParameterId AND o.IsRoleSpecific = 1
                      AND NOT EXISTS (SELECT 1 FROM Option4Role r WHERE r.GroupID = RoleID AND r.OptionGroupID = s.OptionGroupId
                                        AND r.ParameterID = s.ParameterId AND r.ParameterValue = '1'))
  ORDER BY s.Shortcut, s.Caption;
END //

-- ---------------------------------------------------------------------------------------------
-- Number series (UpdateNumberseriesNew)
-- ---------------------------------------------------------------------------------------------

-- The active number series to tick, as the dialog's columns: tick (0), description, module (the
-- series' transaction), series name, transaction id.
CREATE OR REPLACE PROCEDURE dsp_Numberseries()
BEGIN
  SELECT 0 AS `Select`, n.SeriesDescription AS `Series`, tm.TransDescription AS `Module`, n.SeriesName, n.TransID AS TransId
  FROM NumberSeries n LEFT JOIN TransactionMaster tm ON tm.TransID = n.TransID
  WHERE IFNULL(n.IsActive, 1) <> 0
  ORDER BY n.SeriesName;
END //

-- Notes that User resets the last bill number of Series: the number it had reached (highest of
-- the terminals) goes to ResetNumber with the day; the dialog then sets the terminals' number to 0.
CREATE OR REPLACE PROCEDURE dsp_UpdNumberSeries(IN Series VARCHAR(255), IN User VARCHAR(255))
BEGIN
  INSERT INTO ResetNumber (SeriesName, LastBillNo, LastResetDate, UserName)
  SELECT Series, IFNULL(MAX(t.LastBillNo), 0), NOW(), User FROM NumberSeries4Terminal t WHERE t.SeriesName = Series;
END //

-- ---------------------------------------------------------------------------------------------
-- Month end and database care (Util.MonthEndProcedure*, BackupDB, Util.CheckDbIsExists)
-- ---------------------------------------------------------------------------------------------

-- The divisions closed month by month on their own: code and operating date (the month to close).
CREATE OR REPLACE PROCEDURE dsp_GetDivisions4MonthEnd()
BEGIN
  SELECT d.DivisionCode, d.OperatingDate FROM Divisions d
  WHERE d.OperatingDate IS NOT NULL AND IFNULL(d.isActive, 1) <> 0
  ORDER BY d.DivisionCode;
END //

-- 1 when a database of that name exists, else 0.
CREATE OR REPLACE PROCEDURE dsp_CheckDbIsExist(IN DbName VARCHAR(128))
BEGIN
  SELECT COUNT(*) AS DbExists FROM information_schema.SCHEMATA s WHERE s.SCHEMA_NAME = DbName;
END //

-- Shrinks database Db after month end: every table holding free space is rebuilt (OPTIMIZE), which
-- gives that space back to the file system; one row per table rebuilt.
CREATE OR REPLACE PROCEDURE dsp_ShrinkDb(IN Db VARCHAR(128))
BEGIN
  DECLARE Done INT DEFAULT 0;
  DECLARE T VARCHAR(128);
  DECLARE Cur CURSOR FOR SELECT t.TABLE_NAME FROM information_schema.TABLES t
    WHERE t.TABLE_SCHEMA = Db AND t.TABLE_TYPE = 'BASE TABLE' AND t.DATA_FREE > 0;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET Done = 1;
  IF (SELECT COUNT(*) FROM information_schema.SCHEMATA s WHERE s.SCHEMA_NAME = Db) = 0 THEN
    SIGNAL SQLSTATE '42000' SET MESSAGE_TEXT = 'dsp_ShrinkDb: no such database';
  END IF;
  OPEN Cur;
  Tables_: LOOP
    FETCH Cur INTO T;
    IF Done = 1 THEN LEAVE Tables_; END IF;
    SET @ShrinkSql = CONCAT('OPTIMIZE TABLE `', REPLACE(Db, '`', '``'), '`.`', REPLACE(T, '`', '``'), '`');
    PREPARE ShrinkStmt FROM @ShrinkSql;
    EXECUTE ShrinkStmt;
    DEALLOCATE PREPARE ShrinkStmt;
  END LOOP;
  CLOSE Cur;
END //

DELIMITER ;

-- ---------------------------------------------------------------------------------------------
-- The template a new shop database is made from (Util.CreateNewDbwithTemplate detaches it, copies
-- its files and attaches the copy): the shop database's tables, empty.
-- ---------------------------------------------------------------------------------------------
CREATE DATABASE IF NOT EXISTS DShopaidTemplate;

DELIMITER //
CREATE OR REPLACE PROCEDURE dsp_MakeShopTemplate()
BEGIN
  DECLARE Done INT DEFAULT 0;
  DECLARE T VARCHAR(128);
  DECLARE Cur CURSOR FOR SELECT t.TABLE_NAME FROM information_schema.TABLES t
    WHERE t.TABLE_SCHEMA = 'DShopaid' AND t.TABLE_TYPE = 'BASE TABLE';
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET Done = 1;
  OPEN Cur;
  Tables_: LOOP
    FETCH Cur INTO T;
    IF Done = 1 THEN LEAVE Tables_; END IF;
    SET @TemplateSql = CONCAT('CREATE TABLE IF NOT EXISTS DShopaidTemplate.`', T, '` LIKE DShopaid.`', T, '`');
    PREPARE TemplateStmt FROM @TemplateSql;
    EXECUTE TemplateStmt;
    DEALLOCATE PREPARE TemplateStmt;
  END LOOP;
  CLOSE Cur;
END //
DELIMITER ;
CALL dsp_MakeShopTemplate();
DROP PROCEDURE dsp_MakeShopTemplate;

-- ---------------------------------------------------------------------------------------------
-- The auto-list procedures, one a master, and the masters' auto-list layouts (MasterForms row:
-- FormID = the AUTOLISTMASTER value, FormName = the row class; MasterAutolist: code first, name
-- second, the name searched by default).
-- ---------------------------------------------------------------------------------------------
INSERT IGNORE INTO MasterForms (FormID, FormName, TableName, IsExport, ModuleId, IsMaster, FormCaption, CheckPermission4MenuId) VALUES
  (1, 'Customer', 'Customers', 0, 0, 1, 'Customer', 0),
  (2, 'Product', 'Products', 0, 0, 1, 'Product', 0),
  (3, 'Supplier', 'Suppliers', 0, 0, 1, 'Supplier', 0),
  (4, 'Area', 'Area', 0, 0, 1, 'Area', 0),
  (5, 'Bank', 'Bank', 0, 0, 1, 'Bank', 0),
  (6, 'Company', 'Company', 0, 0, 1, 'Company', 0),
  (7, 'Manufacturer', 'Manufacturers', 0, 0, 1, 'Manufacturer', 0),
  (8, 'SalesRep', 'SalesRep', 0, 0, 1, 'Sales Rep', 0),
  (9, 'Tax', 'Tax', 0, 0, 1, 'Tax', 0),
  (10, 'User', 'Users', 0, 0, 1, 'User', 0),
  (11, 'Location', 'Location', 0, 0, 1, 'Location', 0),
  (13, 'TransportMaster', 'TransportMaster', 0, 0, 1, 'Transport', 0),
  (15, 'MasterForm', 'MasterForms', 0, 0, 1, 'Master Form', 0),
  (16, 'City', 'City', 0, 0, 1, 'City', 0),
  (17, 'CreditDebitMaster', 'CreditDebitMaster', 0, 0, 1, 'Credit Debit Master', 0),
  (19, 'TransactionMaster', 'TransactionMaster', 0, 0, 1, 'Transaction Master', 0),
  (20, 'CardType', 'CardTypes', 0, 0, 1, 'Card Type', 0),
  (22, 'Role', 'Roles', 0, 0, 1, 'Role', 0),
  (26, 'Division', 'Divisions', 0, 0, 1, 'Division', 0),
  (27, 'RateMaster', 'RateMaster', 0, 0, 1, 'Rate Master', 0),
  (28, 'UnitDescription', 'UnitDescription', 0, 0, 1, 'Unit Description', 0),
  (29, 'RackMaster', 'RackMaster', 0, 0, 1, 'Rack', 0),
  (31, 'ReportInputParameter', 'ReportInputParameter', 0, 0, 1, 'Report Input Parameter', 0),
  (33, 'ReportsSetting', 'ReportsSettings', 0, 0, 1, 'Report Setting', 0),
  (34, 'CategoryMaster', 'CategoryMaster', 0, 0, 1, 'Category', 0),
  (35, 'SubCategory', 'SubCategory', 0, 0, 1, 'Sub Category', 0),
  (36, 'BrandMaster', 'BrandMaster', 0, 0, 1, 'Brand', 0),
  (37, 'Store', 'Stores', 0, 0, 1, 'Store', 0),
  (38, 'CBank', 'CBank', 0, 0, 1, 'Customer Bank', 0),
  (39, 'Batch', 'Batches', 0, 0, 1, 'Batch', 0),
  (48, 'Packing', 'Packing', 0, 0, 1, 'Packing', 0),
  (88, 'SubClass', 'SubClass', 0, 0, 1, 'Sub Class', 0);

INSERT IGNORE INTO MasterAutolist (FormId, FieldId, FieldOrder, FieldName, DefaultFieldCaption, FieldCaption, DefaultVisibility, Visible,
  DefaultWidth, Width, DefaultSearchMode, SearchMode, IsHide, UpdAutolist, CustomizeFieldOrder) VALUES
  (1, 1, 1, 'Customercode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (1, 2, 2, 'Customername', 'Customer Name', 'Customer Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (1, 3, 3, 'Address1', 'Address', 'Address', 1, 1, 160, 160, 0, 0, 0, 0, 3),
  (1, 4, 4, 'Phone', 'Phone', 'Phone', 1, 1, 90, 90, 0, 0, 0, 0, 4),
  (2, 1, 1, 'ProductCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (2, 2, 2, 'ProductName', 'Product Name', 'Product Name', 1, 1, 240, 240, 1, 1, 0, 0, 2),
  (2, 3, 3, 'MRP', 'MRP', 'MRP', 1, 1, 65, 65, 0, 0, 0, 0, 3),
  (2, 4, 4, 'SalePrice', 'Rate', 'Rate', 1, 1, 65, 65, 0, 0, 0, 0, 4),
  (2, 5, 5, 'Stock', 'Stock', 'Stock', 1, 1, 65, 65, 0, 0, 0, 0, 5),
  (3, 1, 1, 'Suppliercode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (3, 2, 2, 'Suppliername', 'Supplier Name', 'Supplier Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (3, 3, 3, 'Abbreviation', 'Short Name', 'Short Name', 1, 1, 90, 90, 0, 0, 0, 0, 3),
  (4, 1, 1, 'Areacode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (4, 2, 2, 'Description', 'Area', 'Area', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (5, 1, 1, 'Bankcode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (5, 2, 2, 'Bankname', 'Bank Name', 'Bank Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (6, 1, 1, 'Companycode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (6, 2, 2, 'Companyname', 'Company Name', 'Company Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (7, 1, 1, 'Manufacturercode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (7, 2, 2, 'Manufacturername', 'Manufacturer Name', 'Manufacturer Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (8, 1, 1, 'Salesmancode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (8, 2, 2, 'Salesmanname', 'Sales Rep Name', 'Sales Rep Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (8, 3, 3, 'IsInternalSalesrep', 'IsInternalSalesrep', 'IsInternalSalesrep', 0, 0, 0, 0, 0, 0, 1, 0, 3),
  (9, 1, 1, 'Taxcode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (9, 2, 2, 'Description', 'Tax', 'Tax', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (9, 3, 3, 'TaxApplicable', 'Tax For', 'Tax For', 0, 0, 0, 0, 0, 0, 1, 0, 3),
  (10, 1, 1, 'Username', 'User Name', 'User Name', 1, 1, 150, 150, 1, 1, 0, 0, 1),
  (10, 2, 2, 'RoleId', 'Role', 'Role', 1, 1, 60, 60, 0, 0, 0, 0, 2),
  (11, 1, 1, 'Locationid', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (11, 2, 2, 'Description', 'Location', 'Location', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (13, 1, 1, 'TransportCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (13, 2, 2, 'TransportName', 'Transport Name', 'Transport Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (15, 1, 1, 'FormID', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (15, 2, 2, 'FormName', 'Form Name', 'Form Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (16, 1, 1, 'CityCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (16, 2, 2, 'CityName', 'City', 'City', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (17, 1, 1, 'CreditDebitId', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (17, 2, 2, 'Narration', 'Narration', 'Narration', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (19, 1, 1, 'TransID', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (19, 2, 2, 'TransDescription', 'Transaction', 'Transaction', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (20, 1, 1, 'CardType', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (20, 2, 2, 'Description', 'Card Type', 'Card Type', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (22, 1, 1, 'RoleID', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (22, 2, 2, 'Rolename', 'Role Name', 'Role Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (26, 1, 1, 'DivisionCode', 'Code', 'Code', 1, 1, 70, 70, 0, 0, 0, 0, 1),
  (26, 2, 2, 'DivisionName', 'Division Name', 'Division Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (27, 1, 1, 'RateID', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (27, 2, 2, 'RateDesc', 'Rate', 'Rate', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (28, 1, 1, 'Unitcode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (28, 2, 2, 'Unitdescription', 'Unit', 'Unit', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (29, 1, 1, 'RackCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (29, 2, 2, 'RackDescription', 'Rack', 'Rack', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (31, 1, 1, 'ParameterId', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (31, 2, 2, 'ParameterName', 'Parameter', 'Parameter', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (33, 1, 1, 'ReportId', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (33, 2, 2, 'ReportName', 'Report Name', 'Report Name', 1, 1, 220, 220, 1, 1, 0, 0, 2),
  (34, 1, 1, 'CategoryCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (34, 2, 2, 'Description', 'Category', 'Category', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (35, 1, 1, 'SubCategoryCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (35, 2, 2, 'Description', 'Sub Category', 'Sub Category', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (36, 1, 1, 'BrandCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (36, 2, 2, 'BrandName', 'Brand Name', 'Brand Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (37, 1, 1, 'StoreCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (37, 2, 2, 'StoreName', 'Store Name', 'Store Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (38, 1, 1, 'Bankcode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (38, 2, 2, 'Bankname', 'Bank Name', 'Bank Name', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (39, 1, 1, 'BatchCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (39, 2, 2, 'BatchDescription', 'Batch', 'Batch', 1, 1, 120, 120, 1, 1, 0, 0, 2),
  (39, 3, 3, 'ExpiryDate', 'ExpiryDate', 'ExpiryDate', 1, 1, 80, 80, 0, 0, 0, 0, 3),
  (39, 4, 4, 'MRP', 'MRP', 'MRP', 1, 1, 65, 65, 0, 0, 0, 0, 4),
  (39, 5, 5, 'Stock', 'Stock', 'Stock', 1, 1, 65, 65, 0, 0, 0, 0, 5),
  (48, 1, 1, 'PackingCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (48, 2, 2, 'PackingName', 'Packing', 'Packing', 1, 1, 200, 200, 1, 1, 0, 0, 2),
  (88, 1, 1, 'SubClassCode', 'Code', 'Code', 1, 1, 60, 60, 0, 0, 0, 0, 1),
  (88, 2, 2, 'Description', 'Sub Class', 'Sub Class', 1, 1, 200, 200, 1, 1, 0, 0, 2);

CREATE OR REPLACE PROCEDURE AutoListCustomer(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(1, 'Customers', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListProduct(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(2, 'dvw_ProductAutoList', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListSupplier(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(3, 'Suppliers', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListArea(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(4, 'Area', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListBank(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(5, 'Bank', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListCompany(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(6, 'Company', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListManufacturer(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(7, 'Manufacturers', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListSalesRep(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(8, 'SalesRep', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListSalesMan(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(8, 'SalesRep', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListTax(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(9, 'Tax', Criteria, SearchMode, 'IFNULL(InActive, 0) = 0');
CREATE OR REPLACE PROCEDURE AutoListUser(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(10, 'Users', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListLocation(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(11, 'Location', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListTransport(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(13, 'TransportMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListMasterForm(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(15, 'MasterForms', Criteria, SearchMode, NULL);
CREATE OR REPLACE PROCEDURE AutoListCity(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(16, 'City', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListCreditDebitMaster(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(17, 'CreditDebitMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListTransactionMaster(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(19, 'TransactionMaster', Criteria, SearchMode, NULL);
CREATE OR REPLACE PROCEDURE AutoListCardType(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(20, 'CardTypes', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListRole(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(22, 'Roles', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListDivision(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(26, 'Divisions', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListRateMaster(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(27, 'RateMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListUnitDescription(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(28, 'UnitDescription', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListUnitDesc(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(28, 'UnitDescription', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListRackMaster(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(29, 'RackMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListReportInputParameter(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(31, 'ReportInputParameter', Criteria, SearchMode, NULL);
CREATE OR REPLACE PROCEDURE AutoListReportsSetting(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(33, 'ReportsSettings', Criteria, SearchMode, NULL);
CREATE OR REPLACE PROCEDURE AutoListCategory(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(34, 'CategoryMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListSubCategory(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(35, 'SubCategory', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListBrandMaster(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(36, 'BrandMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListBrand(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(36, 'BrandMaster', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListStore(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(37, 'Stores', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListCBank(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(38, 'CBank', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListBatch(IN Criteria VARCHAR(255), IN SearchMode INT, IN PCode INT)
  CALL dsp_AutoList(39, 'Batches', Criteria, SearchMode, IF(PCode IS NULL, NULL, CONCAT('ProductCode = ', PCode)));
CREATE OR REPLACE PROCEDURE AutoListPacking(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(48, 'Packing', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');
CREATE OR REPLACE PROCEDURE AutoListSubClass(IN Criteria VARCHAR(255), IN SearchMode INT) CALL dsp_AutoList(88, 'SubClass', Criteria, SearchMode, 'IFNULL(isActive, 1) <> 0');

-- ---------------------------------------------------------------------------------------------
-- Seed rows the dialogs cannot start without
-- ---------------------------------------------------------------------------------------------

-- Options read by the dialogs' code with no fallback (CBool/CDbl of an empty value fails):
-- Util.AcceptRemarks asks for remarks when AcceptRemarks is Yes; the month end values the
-- opening stock at ItemCostPercentage of the item cost.
INSERT IGNORE INTO Optionparameter (Optiongroupid, Parameterid, Parameterdescription, Parameterkey, Parentid,
  Parametertype, Parametertext, Defaultvalue, Parametervalue, IsRoleSpecific, OptionOverRule, ModuleId,
  DefaultRoleSpecific, OptionChange, ClientSpecific) VALUES
  (1, 101, 'Accept remarks when a transaction is cancelled or modified', 'AcceptRemarks', 0, 2, 'Yes-1;No-0', '1', '1', 0, 0, 0, 0, 0, 0),
  (1, 102, 'Item cost percentage for the opening stock value at month end', 'ItemCostPercentage', 0, 1, NULL, '0', '0', 0, 0, 0, 0, 0, 0);

-- The menu whose theme the remarks dialog takes (Util.AcceptRemarks: GetMenuGroupID("Add Tax")).
INSERT INTO MenuPermission4Roles (MenuID, Caption, ParentID, HasChild, Shortcut, MenuGroupID, MenuLevel, ModuleId, Menutype)
  SELECT 1001, 'Add Tax', 0, 0, NULL, 1, 1, 0, 'Master' FROM DUAL
  WHERE NOT EXISTS (SELECT 1 FROM MenuPermission4Roles m WHERE m.Caption = 'Add Tax');

-- Shortcut keys of the master screens (module 0) that ShortcutHelp lists.
INSERT IGNORE INTO Settings4Shortcutkey (ModuleId, `Keys`, Caption, Shortcut, ControlKey, AltKey, ShiftKey, DefaultVisibility,
  CustomVisibility, ShortcutDescription, OptionGroupId, ParameterId, PackageId, HelpDescription, ReportId) VALUES
  (0, 'SaveGridLayout', 'Save Grid Layout', 83, 1, 0, 0, 1, 1, 'Saves the column layout of the grid', 0, 0, 0, NULL, NULL),
  (0, 'ShowDropDown', 'Show Drop Down List', 115, 0, 0, 0, 1, 1, 'Opens the list of the cell', 0, 0, 0, NULL, NULL),
  (0, 'MainLocation', 'Change Main Location Of Purchase', 76, 1, 0, 1, 1, 1, 'Changes the main location of a purchase', 0, 0, 0, NULL, NULL);

-- How the customer master's fields are shown when a modification is displayed
-- (ModificationDisplay: text, Yes/No list, look-up of the area's name).
INSERT IGNORE INTO MasterSettings (FormID, FieldID, FieldCaption, DefaultCaption, FieldName, FieldType, IsVisible, IsMandatory,
  PossibleValues, AsbMasterClass, AsbInputField, AsbInputType, AsbOutputField, CanModify, Locked, FieldOrder) VALUES
  (1, 1, 'Customer Name', 'Customer Name', 'Customername', 1, 1, 1, NULL, NULL, NULL, NULL, NULL, 1, 0, 1),
  (1, 2, 'Area', 'Area', 'Areacode', 11, 1, 0, NULL, '4', 'Areacode', 1, 'Description', 1, 0, 2),
  (1, 3, 'Active', 'Active', 'isActive', 2, 1, 0, 'Yes-1;No-0', NULL, NULL, NULL, NULL, 1, 0, 3);
