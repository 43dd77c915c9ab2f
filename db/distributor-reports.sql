-- The distributor reports and pop-up messages of the PharmaNet site (021 statement, summary,
-- yearly and chart pages, pop-up messages; 013 Index_StockNSales, News) on a distributor's database
-- (db/distributor.sql), MariaDB dialect. Loaded after db/stocknsale.sql, whose ProductTrans,
-- Products and Divisions (the shop's uploaded tables) the reports read:
--   ProductTrans: one row a product a month (MonthOfStatistics = the first of the month);
--   Products: the product's name, pack (PackageInformation), division and supplier.
-- Which divisions an executive is approved for is kept in the central database PharmaNet
-- (db/pnet.sql, ExecutiveDistributorLinkApproved) on the same server; the pop-up procedures read it there.
-- Tables already present are kept; procedures are replaced.

USE `PNetDistributor`;
SET SESSION innodb_strict_mode = OFF;

-- Saved grid and pivot layouts of the report pages (row class ReportSetting, read on this database).
CREATE TABLE IF NOT EXISTS `ReportSettings` LIKE `PharmaNet`.`ReportSettings`;
-- The pop-up notice of each division (DivisionCode NULL: every division) and its earlier texts
-- (row classes PopUpMessage and PopUpMes, used on this database by 021 DivisionPopUpMessage).
CREATE TABLE IF NOT EXISTS `PopUpMessage` LIKE `PharmaNet`.`PopUpMessage`;
CREATE TABLE IF NOT EXISTS `h_PopUpMessage` LIKE `PharmaNet`.`h_PopUpMessage`;
-- The shop's pending supplier bills, uploaded as they are (StockNSale UpdateSupplierPendings).
CREATE TABLE IF NOT EXISTS `SPendingPayments` LIKE `DShopaid`.`SPendingPayments`;

DELIMITER //

-- Statements of one division for an executive (021 ShowExecutiveReport, ShowExecutiveGrid) ------
-- DB names the database that holds the uploaded tables (the caller's own).

-- Product by product, the month holding Month: stock, receipts, sales and their values, the sale
-- of the month before, and the quantity on pending orders.
CREATE OR REPLACE PROCEDURE `PnSp_ExecutiveReportStatement`(IN `Month` DATE, IN `DivCode` VARCHAR(50), IN `DB` VARCHAR(128))
BEGIN
  DECLARE vDb VARCHAR(260) DEFAULT CONCAT('`', REPLACE(IFNULL(NULLIF(DB, ''), DATABASE()), '`', '``'), '`.');
  SET @vMonth = DATE_FORMAT(`Month`, '%Y-%m-01'), @vDiv = DivCode;
  SET @vSql = CONCAT(
    'SELECT p.ProductName, p.PackageInformation, IFNULL(t.OpeningStock, 0) AS OpeningStock,',
    ' IFNULL(t.PurchaseQuantity, 0) AS PurchaseQuantity, IFNULL(v.SaleQuantity, 0) AS PrevMonthSaleQty,',
    ' IFNULL(t.SaleQuantity, 0) AS SaleQuantity, IFNULL(t.AdjustmentQuantity, 0) AS Adjustment,',
    ' IFNULL(t.StockInHand, 0) AS StockInHand, IFNULL(t.SaleValue, 0) AS SaleValue,',
    ' IFNULL(t.StockValueAtCostPrice, 0) AS StockValueAtCostPrice, IFNULL(t.PendingPOQuantity, 0) AS OrderQuantity',
    ' FROM ', vDb, 'ProductTrans t JOIN ', vDb, 'Products p ON p.ProductCode = t.ProductCode',
    ' LEFT JOIN ', vDb, 'ProductTrans v ON v.ProductCode = t.ProductCode AND v.MonthOfStatistics = t.MonthOfStatistics - INTERVAL 1 MONTH',
    ' WHERE t.MonthOfStatistics = ? AND p.DivisionCode = ?',
    ' ORDER BY p.ProductName, p.ProductCode');
  PREPARE vStmt FROM @vSql;
  EXECUTE vStmt USING @vMonth, @vDiv;
  DEALLOCATE PREPARE vStmt;
END //

-- The division's totals for the same month: opening stock value, purchase value, and the sale
-- value of the month before (in this order).
CREATE OR REPLACE PROCEDURE `PnSp_ExecutiveReportStatementSummary`(IN `Month` DATE, IN `DivCode` VARCHAR(50))
BEGIN
  DECLARE vMonth DATE DEFAULT DATE_FORMAT(`Month`, '%Y-%m-01');
  SELECT IFNULL(SUM(t.OpeningStockValue), 0) AS OpeningStockValue,
         IFNULL(SUM(t.PurchaseValue), 0) AS PurchaseValue,
         IFNULL(SUM(v.SaleValue), 0) AS PrevMonthSaleValue
    FROM ProductTrans t
    JOIN Products p ON p.ProductCode = t.ProductCode
    LEFT JOIN ProductTrans v ON v.ProductCode = t.ProductCode AND v.MonthOfStatistics = t.MonthOfStatistics - INTERVAL 1 MONTH
   WHERE t.MonthOfStatistics = vMonth AND p.DivisionCode = DivCode;
END //

-- The bills of the division's suppliers (those its products are bought from) still to be paid:
-- date, number, amount, paid, balance, days outstanding, reference.
CREATE OR REPLACE PROCEDURE `Pnsp_SupplierPendingIssue`(IN `DivCode` VARCHAR(50))
BEGIN
  SELECT DATE_FORMAT(IFNULL(s.InvoiceDate, s.TransactionDate), '%d/%m/%Y') AS ClaimDate,
         IFNULL(s.InvoiceNo, s.TransNo) AS ClaimNo,
         IFNULL(s.AmountPayable, 0) AS ClaimAmt, IFNULL(s.AmountPaid, 0) AS AdjAmt,
         IFNULL(s.AmountPayable, 0) - IFNULL(s.AmountPaid, 0) AS Balance,
         DATEDIFF(CURDATE(), IFNULL(s.InvoiceDate, s.TransactionDate)) AS Days,
         s.TransNo AS Reference
    FROM SPendingPayments s
   WHERE s.SupplierCode IN (SELECT p.SupplierCode FROM Products p WHERE p.DivisionCode = DivCode)
     AND IFNULL(s.AmountPayable, 0) - IFNULL(s.AmountPaid, 0) > 0
   ORDER BY IFNULL(s.InvoiceDate, s.TransactionDate), s.TransactionNumber;
END //

-- Summary of the month holding SMonth, product by product (021 ShowExecutiveSummary(Pivot)).
CREATE OR REPLACE PROCEDURE `PnSp_ExecutiveReportSummary`(IN `SMonth` DATE, IN `DB` VARCHAR(128), IN `DCode` VARCHAR(50))
BEGIN
  DECLARE vDb VARCHAR(260) DEFAULT CONCAT('`', REPLACE(IFNULL(NULLIF(DB, ''), DATABASE()), '`', '``'), '`.');
  SET @vMonth = DATE_FORMAT(SMonth, '%Y-%m-01'), @vDiv = DCode;
  SET @vSql = CONCAT(
    'SELECT p.ProductName, p.PackageInformation, IFNULL(t.OpeningStock, 0) AS OpeningStock,',
    ' IFNULL(t.PurchaseQuantity, 0) AS PurchaseQuantity, IFNULL(t.SaleQuantity, 0) AS SaleQuantity,',
    ' IFNULL(t.StockInHand, 0) AS StockInHand, IFNULL(t.SaleValue, 0) AS SaleValue,',
    ' IFNULL(t.StockValueAtCostPrice, 0) AS StockValue',
    ' FROM ', vDb, 'ProductTrans t JOIN ', vDb, 'Products p ON p.ProductCode = t.ProductCode',
    ' WHERE t.MonthOfStatistics = ? AND p.DivisionCode = ?',
    ' ORDER BY p.ProductName, p.ProductCode');
  PREPARE vStmt FROM @vSql;
  EXECUTE vStmt USING @vMonth, @vDiv;
  DEALLOCATE PREPARE vStmt;
END //

-- Sales of the division's products in each month of the year that starts at Year (yyyy-mm),
-- for the yearly pivots (021 ShowYearly(Pivot)).
CREATE OR REPLACE PROCEDURE `PnSp_YearlyStatement`(IN `Year` DATE, IN `DB` VARCHAR(128), IN `DCode` VARCHAR(50))
BEGIN
  DECLARE vDb VARCHAR(260) DEFAULT CONCAT('`', REPLACE(IFNULL(NULLIF(DB, ''), DATABASE()), '`', '``'), '`.');
  SET @vFrom = DATE_FORMAT(`Year`, '%Y-%m-01'), @vDiv = DCode;
  SET @vSql = CONCAT(
    'SELECT p.ProductName, DATE_FORMAT(t.MonthOfStatistics, ''%Y-%m'') AS `Month`,',
    ' IFNULL(t.SaleQuantity, 0) AS SaleQuantity, IFNULL(t.SaleValue, 0) AS SaleValue',
    ' FROM ', vDb, 'ProductTrans t JOIN ', vDb, 'Products p ON p.ProductCode = t.ProductCode',
    ' WHERE t.MonthOfStatistics >= ? AND t.MonthOfStatistics < ? + INTERVAL 12 MONTH AND p.DivisionCode = ?',
    ' ORDER BY p.ProductName, t.MonthOfStatistics');
  PREPARE vStmt FROM @vSql;
  EXECUTE vStmt USING @vFrom, @vFrom, @vDiv;
  DEALLOCATE PREPARE vStmt;
END //

-- Charts (021 Chart, BarChart): the last twelve months with figures, oldest first, as
-- month, purchase, sale and closing quantities, then their values.

-- One product.
CREATE OR REPLACE PROCEDURE `PnSp_ProductChart`(IN `PCode` INT, IN `DB` VARCHAR(128))
BEGIN
  DECLARE vDb VARCHAR(260) DEFAULT CONCAT('`', REPLACE(IFNULL(NULLIF(DB, ''), DATABASE()), '`', '``'), '`.');
  SET @vCode = PCode;
  SET @vSql = CONCAT(
    'SELECT c.`Month`, c.PurchaseQty, c.SaleQty, c.Stock, c.PurchaseValue, c.SaleValue, c.StockValue FROM (',
    ' SELECT DATE_FORMAT(t.MonthOfStatistics, ''%b %Y'') AS `Month`, t.MonthOfStatistics,',
    ' IFNULL(t.PurchaseQuantity, 0) AS PurchaseQty, IFNULL(t.SaleQuantity, 0) AS SaleQty, IFNULL(t.StockInHand, 0) AS Stock,',
    ' IFNULL(t.PurchaseValue, 0) AS PurchaseValue, IFNULL(t.SaleValue, 0) AS SaleValue, IFNULL(t.StockValueAtCostPrice, 0) AS StockValue',
    ' FROM ', vDb, 'ProductTrans t WHERE t.ProductCode = ?',
    ' ORDER BY t.MonthOfStatistics DESC LIMIT 12) c ORDER BY c.MonthOfStatistics');
  PREPARE vStmt FROM @vSql;
  EXECUTE vStmt USING @vCode;
  DEALLOCATE PREPARE vStmt;
END //

-- All products of one division, month by month.
CREATE OR REPLACE PROCEDURE `PnSp_divisionChart`(IN `DCode` VARCHAR(50), IN `DB` VARCHAR(128))
BEGIN
  DECLARE vDb VARCHAR(260) DEFAULT CONCAT('`', REPLACE(IFNULL(NULLIF(DB, ''), DATABASE()), '`', '``'), '`.');
  SET @vDiv = DCode;
  SET @vSql = CONCAT(
    'SELECT c.`Month`, c.PurchaseQty, c.SaleQty, c.Stock, c.PurchaseValue, c.SaleValue, c.StockValue FROM (',
    ' SELECT DATE_FORMAT(t.MonthOfStatistics, ''%b %Y'') AS `Month`, t.MonthOfStatistics,',
    ' SUM(IFNULL(t.PurchaseQuantity, 0)) AS PurchaseQty, SUM(IFNULL(t.SaleQuantity, 0)) AS SaleQty, SUM(IFNULL(t.StockInHand, 0)) AS Stock,',
    ' SUM(IFNULL(t.PurchaseValue, 0)) AS PurchaseValue, SUM(IFNULL(t.SaleValue, 0)) AS SaleValue, SUM(IFNULL(t.StockValueAtCostPrice, 0)) AS StockValue',
    ' FROM ', vDb, 'ProductTrans t JOIN ', vDb, 'Products p ON p.ProductCode = t.ProductCode WHERE p.DivisionCode = ?',
    ' GROUP BY t.MonthOfStatistics ORDER BY t.MonthOfStatistics DESC LIMIT 12) c ORDER BY c.MonthOfStatistics');
  PREPARE vStmt FROM @vSql;
  EXECUTE vStmt USING @vDiv;
  DEALLOCATE PREPARE vStmt;
END //

-- Pop-up messages (021 DivisionPopUpMessage, h_DivisionPopUpMessage; 013 Index_StockNSales, News) --

-- The notice of each division, with the division's name, the latest changed first.
CREATE OR REPLACE PROCEDURE `Web_GetDivisionMessages`()
BEGIN
  SELECT m.Id, m.DivisionCode,
         CASE WHEN m.DivisionCode IS NULL THEN 'All Divisions' ELSE IFNULL(d.DivisionName, m.DivisionCode) END AS DivisionName,
         m.Subject, m.Message, m.IsActive, m.CreatedBy, m.CreatedDate, m.ModifiedBy, m.ModifiedDate
    FROM PopUpMessage m
    LEFT JOIN Divisions d ON d.DivisionCode = m.DivisionCode
   ORDER BY IFNULL(m.ModifiedDate, m.CreatedDate) DESC, m.Id DESC;
END //

-- The earlier texts of the notices, newest first (division 0: every division).
CREATE OR REPLACE PROCEDURE `web_GetPopupmessageHistory`()
BEGIN
  SELECT h.Id, h.DivisionCode,
         CASE WHEN IFNULL(h.DivisionCode, '0') = '0' THEN 'All Divisions' ELSE IFNULL(d.DivisionName, h.DivisionCode) END AS DivisionName, h.Subject,
         h.Message, h.CreatedBy, h.CreatedDate
    FROM h_PopUpMessage h
    LEFT JOIN Divisions d ON d.DivisionCode = h.DivisionCode
   ORDER BY h.CreatedDate DESC, h.Id DESC;
END //

-- The active notices an executive sees when it logs in: those for every division and those of the
-- divisions this distributor (option PnetDistCode) has approved it for.
CREATE OR REPLACE PROCEDURE `Pnsp_GetMessage`(IN `Excutiveid` VARCHAR(50))
BEGIN
  DECLARE vDist VARCHAR(255) DEFAULT (SELECT o.Parametervalue FROM Optionparameter o WHERE o.Parameterkey = 'PnetDistCode');
  SELECT m.Message, m.DivisionCode, m.Subject
    FROM PopUpMessage m
   WHERE m.IsActive = 1
     AND (m.DivisionCode IS NULL
          OR m.DivisionCode IN (SELECT a.DivisionCode FROM `PharmaNet`.ExecutiveDistributorLinkApproved a
                                 WHERE CONCAT(a.ExecutiveID) = Excutiveid AND a.DistributorCode = vDist
                                   AND a.IsApproved = 1))
   ORDER BY m.DivisionCode, m.Id;
END //

-- The news of the index page: the notices Pnsp_GetMessage gives an executive; the distributor's own
-- log-in (no executive of it by that id) sees every active notice.
CREATE OR REPLACE PROCEDURE `ssp_GetMessage`(IN `Excutiveid` VARCHAR(50))
BEGIN
  DECLARE vDist VARCHAR(255) DEFAULT (SELECT o.Parametervalue FROM Optionparameter o WHERE o.Parameterkey = 'PnetDistCode');
  DECLARE vIsExecutive INT DEFAULT (SELECT COUNT(*) FROM `PharmaNet`.ExecutiveDistributorLinkApproved a
                                     WHERE CONCAT(a.ExecutiveID) = Excutiveid AND a.DistributorCode = vDist);
  SELECT m.Message, m.DivisionCode, m.Subject
    FROM PopUpMessage m
   WHERE m.IsActive = 1
     AND (vIsExecutive = 0 OR m.DivisionCode IS NULL
          OR m.DivisionCode IN (SELECT a.DivisionCode FROM `PharmaNet`.ExecutiveDistributorLinkApproved a
                                 WHERE CONCAT(a.ExecutiveID) = Excutiveid AND a.DistributorCode = vDist
                                   AND a.IsApproved = 1))
   ORDER BY m.DivisionCode, m.Id;
END //

DELIMITER ;
