-- DShopaid: the history tables, views and stored procedures that the shop program's services call
-- (024 CalcUtil cancel/modify, Util PNet files and sync export, 025 stock and month-end), MariaDB
-- dialect, loaded after dshopaid.sql. Parameters are named as the callers name them (without
-- "@"); a column that shares a parameter's name is written with its table's alias. Date
-- parameters are text read by dsf_Date (the callers send "MM/dd/yy" text or dates). A cancelled
-- row has Transactionvalidity = 1. Columns the code reads that dshopaid.sql lacks are added here
-- (ADD COLUMN IF NOT EXISTS), before the views that take them.

USE DShopaid;

-- History copies (h_<table>) of the live tables that the cancel paths and day-end move or mark.
CREATE TABLE IF NOT EXISTS `h_SalesCreditDebitInfo` LIKE `SalesCreditDebitInfo`;
CREATE TABLE IF NOT EXISTS `h_VATOutputBreakup` LIKE `VATOutputBreakup`;
CREATE TABLE IF NOT EXISTS `h_TaxInputBreakup` LIKE `TaxInputBreakup`;
CREATE TABLE IF NOT EXISTS `H_CPendingPayments` LIKE `CPendingPayments`;
CREATE TABLE IF NOT EXISTS `H_SPendingPayments` LIKE `SPendingPayments`;

-- A modified bill's earlier copies (CalcUtil.ModifyBill copies the bill's rows here, numbered by
-- ModificationCount, before the bill is saved anew).
CREATE TABLE IF NOT EXISTS `MVATOutputBreakup` LIKE `VATOutputBreakup`;
ALTER TABLE MVATOutputBreakup ADD COLUMN IF NOT EXISTS ModificationCount INT;
CREATE TABLE IF NOT EXISTS `MBillFreeDetails` LIKE `BillFreeDetails`;
ALTER TABLE MBillFreeDetails ADD COLUMN IF NOT EXISTS ModificationCount INT;

-- The master forms' import/export definitions (Util.ExportDataToExcel / ImportDataFromExcel): a
-- form names its table, each setting a field with its caption and type (1 text, 2 number or
-- yes/no, 9 date). ExportDataToExcel leaves out the fields of ModuleId 999999.
ALTER TABLE MasterSettings ADD COLUMN IF NOT EXISTS ModuleId INT;
-- OptionGroup.GetAllOptionGroups / OptionParameterXMLIsland read the groups' module and the
-- options shown to management.
ALTER TABLE Optiongroup ADD COLUMN IF NOT EXISTS ModuleId INT DEFAULT 0;
ALTER TABLE Optionparameter ADD COLUMN IF NOT EXISTS IsManagement TINYINT(1) DEFAULT 0;
-- ProductTrans.UpdateStockValue counts the months a product's stock touched zero; the invoice
-- cancel reads how much of a purchase return was adjusted (the views below take these columns).
ALTER TABLE ProductTrans ADD COLUMN IF NOT EXISTS ZeroTouchCount INT;
ALTER TABLE IndentInformation ADD COLUMN IF NOT EXISTS AdjustedAmount DOUBLE;
ALTER TABLE h_IndentInformation ADD COLUMN IF NOT EXISTS AdjustedAmount DOUBLE;
ALTER TABLE PurchaseTrans ADD COLUMN IF NOT EXISTS AdjustedAmount DOUBLE;
ALTER TABLE h_PurchaseTrans ADD COLUMN IF NOT EXISTS AdjustedAmount DOUBLE;
-- CalcUtilFA.ReceiptCancel / CalcUtil.PaymentCancel read how a receipt or payment was taken (advance cheque, temporary receipt) and
-- notes a bounced cheque's amount.
ALTER TABLE CPaymentInformation ADD COLUMN IF NOT EXISTS AdvPaymentMode INT DEFAULT 0;
ALTER TABLE CPaymentInformation ADD COLUMN IF NOT EXISTS ChequeBounce TINYINT(1) DEFAULT 0;
ALTER TABLE CPaymentInformation ADD COLUMN IF NOT EXISTS OrgBill_Receipt_Amt DOUBLE;
ALTER TABLE CPaymentAdjustment ADD COLUMN IF NOT EXISTS TempReceiptMode INT;
ALTER TABLE SPaymentInformation ADD COLUMN IF NOT EXISTS AdvPaymentMode INT DEFAULT 0;
-- DayEnd.IsDayEndProcessed reads whether a day's day-end ran to its end.
ALTER TABLE DayEnd ADD COLUMN IF NOT EXISTS Processed TINYINT(1);
INSERT IGNORE INTO MasterForms (FormID, FormName, TableName, IsExport, ModuleId, IsMaster, FormCaption, CheckPermission4MenuId) VALUES
  (7, 'Manufacturer', 'Manufacturers', 0, 0, 1, 'Manufacturer', 0);
INSERT IGNORE INTO MasterSettings (FormID, FieldID, FieldCaption, DefaultCaption, FieldName, FieldType, IsVisible, IsMandatory, FieldOrder, MaxLength, ModuleId)
  SELECT m.FormID, f.id, f.caption, f.caption, f.name, f.type, 1, f.mand, f.id, f.len, 0 FROM (
    SELECT 1 id, 'Manufacturer Code' caption, 'Manufacturercode' name, 1 type, 1 mand, 10 len UNION ALL
    SELECT 2, 'Manufacturer Name', 'Manufacturername', 1, 1, 50 UNION ALL
    SELECT 3, 'Short Name', 'Abbreviation', 1, 0, 10 UNION ALL
    SELECT 4, 'Address 1', 'Address1', 1, 0, 50 UNION ALL
    SELECT 5, 'Address 2', 'Address2', 1, 0, 50 UNION ALL
    SELECT 6, 'Address 3', 'Address3', 1, 0, 50 UNION ALL
    SELECT 7, 'Pincode', 'Pincode', 1, 0, 10 UNION ALL
    SELECT 8, 'State', 'State', 1, 0, 30 UNION ALL
    SELECT 9, 'Phone', 'Phone', 1, 0, 30 UNION ALL
    SELECT 10, 'E-Mail', 'Email', 1, 0, 50 UNION ALL
    SELECT 11, 'Active', 'isActive', 2, 0, 1 UNION ALL
    SELECT 12, 'Creation Date', 'CreationDate', 9, 0, 10 UNION ALL
    SELECT 13, 'Modified Date', 'ModifiedDate', 9, 0, 10) f
  JOIN MasterForms m ON m.FormName = 'Manufacturer';

-- dvw_<table>: the live rows and their history rows as one.
CREATE OR REPLACE VIEW dvw_Batches AS SELECT * FROM Batches UNION ALL SELECT * FROM h_Batches;
CREATE OR REPLACE VIEW dvw_ProductSaleInformation AS
  SELECT * FROM ProductSaleInformation UNION ALL SELECT * FROM h_ProductSaleInformation;
CREATE OR REPLACE VIEW dvw_SaleInformation AS SELECT * FROM SaleInformation UNION ALL SELECT * FROM h_SaleInformation;
CREATE OR REPLACE VIEW dvw_PurchaseTrans AS SELECT * FROM PurchaseTrans UNION ALL SELECT * FROM h_PurchaseTrans;
CREATE OR REPLACE VIEW dvw_BillPayments AS SELECT * FROM BillPayments UNION ALL SELECT * FROM h_BillPayments;
CREATE OR REPLACE VIEW dvw_PurchaseCreditDebitInfo AS
  SELECT * FROM PurchaseCreditDebitInfo UNION ALL SELECT * FROM h_PurchaseCreditDebitInfo;
CREATE OR REPLACE VIEW dvw_SalesCreditDebitInfo AS
  SELECT * FROM SalesCreditDebitInfo UNION ALL SELECT * FROM h_SalesCreditDebitInfo;
CREATE OR REPLACE VIEW dvw_VATOutputBreakup AS SELECT * FROM VATOutputBreakup UNION ALL SELECT * FROM h_VATOutputBreakup;

DELIMITER //

-- The date a caller sends: a DATETIME, ISO text, or SQL Server's month-first text ("MM/dd/yy",
-- "MM/dd/yyyy", as the program formats dates for its queries). Procedures take date parameters as
-- text and read them with this.
CREATE OR REPLACE FUNCTION dsf_Date(s VARCHAR(40)) RETURNS DATETIME DETERMINISTIC
RETURN CASE
  WHEN s IS NULL OR TRIM(s) = '' THEN NULL
  WHEN s REGEXP '^[0-9]{4}-' THEN CAST(s AS DATETIME)
  WHEN SUBSTRING_INDEX(TRIM(s), ' ', 1) REGEXP '^[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}$' THEN STR_TO_DATE(SUBSTRING_INDEX(TRIM(s), ' ', 1), '%m/%d/%Y')
  WHEN SUBSTRING_INDEX(TRIM(s), ' ', 1) REGEXP '^[0-9]{1,2}/[0-9]{1,2}/[0-9]{2}$' THEN STR_TO_DATE(SUBSTRING_INDEX(TRIM(s), ' ', 1), '%m/%d/%y')
  ELSE CAST(s AS DATETIME) END //

-- The live and history invoice headers as one (their columns differ: the shared ones).
BEGIN NOT ATOMIC
  DECLARE cols TEXT;
  SELECT GROUP_CONCAT(CONCAT('`', l.COLUMN_NAME, '`') ORDER BY l.ORDINAL_POSITION) INTO cols
    FROM information_schema.COLUMNS l JOIN information_schema.COLUMNS h
      ON h.TABLE_SCHEMA = l.TABLE_SCHEMA AND h.TABLE_NAME = 'h_IndentInformation' AND h.COLUMN_NAME = l.COLUMN_NAME
    WHERE l.TABLE_SCHEMA = 'DShopaid' AND l.TABLE_NAME = 'IndentInformation';
  EXECUTE IMMEDIATE CONCAT('CREATE OR REPLACE VIEW dvw_IndentInformation AS SELECT ', cols,
    ' FROM IndentInformation UNION ALL SELECT ', cols, ' FROM h_IndentInformation');
END //

-- CalcUtil.CancelBill / CancelSalesReturnEntry / CancelRetailBill: the lines of a bill (live
-- rows, not yet cancelled) with what the stock give-back needs: id, batch, quantity and whether
-- the product may go below zero stock.
CREATE OR REPLACE PROCEDURE dsp_ProductDetails4BillCancellation(IN BillDate VARCHAR(40), IN BNumber VARCHAR(255))
BEGIN
  SELECT p.ID AS id, p.Batchcode AS BatchCode, p.Productcode AS ProductCode, pr.ProductName,
         p.Quantity, p.Freequantity AS FreeQuantity, p.SeriesTransID,
         IFNULL(pr.AllowNegativeStock, 0) AS AllowNegativeStock
    FROM ProductSaleInformation p LEFT JOIN Products pr ON pr.ProductCode = p.Productcode
   WHERE p.BNumber = BNumber AND DATE(p.Transactiondate) = DATE(dsf_Date(BillDate))
     AND IFNULL(p.Transactionvalidity, 0) = 0
   ORDER BY p.ID;
END //

-- The customer credit/debit notes a bill adjusted (ReferenceBill/ReferenceDate), still valid:
-- column 3 is the note's TransNo, column 5 its amount (debit notes counted negative).
CREATE OR REPLACE PROCEDURE dsp_CreditiDebitNote4Modification(IN ReferenceDate VARCHAR(40), IN ReferenceNumber VARCHAR(255))
BEGIN
  SELECT c.NoteNumber, c.SeriesTransId, c.SeriesName, c.TransNo, c.TransactionDate,
         CASE WHEN UPPER(IFNULL(c.Type, '')) IN ('D', 'DEBIT', '2') THEN -c.Amount ELSE c.Amount END AS Amount,
         c.CustomerCode, c.Type
    FROM CCreditDebitNote c
   WHERE c.ReferenceBill = ReferenceNumber AND DATE(c.ReferenceDate) = DATE(dsf_Date(ReferenceDate))
     AND IFNULL(c.TransactionValidity, 0) = 0
   ORDER BY c.TransNo;
END //

-- Retail bill cancel: the gift vouchers a bill was paid with (GiftVoucher.UsedBNumber/Date).
CREATE OR REPLACE PROCEDURE dsp_IsGVPayExist(IN BNumber VARCHAR(255), IN Billdate VARCHAR(40))
BEGIN
  SELECT g.* FROM GiftVoucher g WHERE g.UsedBNumber = BNumber AND DATE(g.UsedBillDate) = DATE(dsf_Date(Billdate));
END //

-- Retail bill cancel: the gift card payments of a bill (BillPayments rows of mode GC): the card
-- product (ModeType), its number (ModeValue) and the amount taken from it.
CREATE OR REPLACE PROCEDURE dsp_GetGCBillPay(IN BNumber VARCHAR(255), IN Billdate VARCHAR(40))
BEGIN
  SELECT b.ModeType, b.ModeValue, b.Amount FROM BillPayments b
   WHERE b.BNumber = BNumber AND DATE(b.BillDate) = DATE(dsf_Date(Billdate))
     AND UPPER(b.PaymentMode) IN ('GC', 'GIFTCARD', 'GIFT CARD') AND IFNULL(b.TransactionValidity, 0) = 0;
END //

-- Retail bill cancel: the customer credit notes (CCN) a bill used (ProcessedCCN rows).
CREATE OR REPLACE PROCEDURE dsp_IsCCNExist(IN BNumber VARCHAR(255), IN Billdate VARCHAR(40))
BEGIN
  SELECT c.TransNo, c.CCNDate, IFNULL(c.StoreCode, 0) AS StoreCode, IFNULL(c.RegionCode, 0) AS RegionCode, c.CCNAmount
    FROM ProcessedCCN c
   WHERE c.BilledBnumber = BNumber AND DATE(c.BilledBillDate) = DATE(dsf_Date(Billdate));
END //

-- Invoice cancel: the least stock a batch held from MonthOfStatistics's month on (its month-end
-- rows and the live batch), which is what may be taken back without going below zero.
CREATE OR REPLACE PROCEDURE dsp_GetMinStock(IN BatchCode INT, IN MonthOfStatistics VARCHAR(40))
BEGIN
  SELECT IFNULL(MIN(x.Stock), 0) AS MinStock, IFNULL(MIN(x.FreeStock), 0) AS MinFreeStock, IFNULL(MIN(x.DisStock), 0) AS MinDisStock
    FROM (SELECT m.Stock, m.FreeStock, m.DisStock FROM MonthEndBatches m
           WHERE m.BatchCode = BatchCode AND m.MonthofStatistics >= DATE_FORMAT(dsf_Date(MonthOfStatistics), '%Y-%m-01')
          UNION ALL
          SELECT b.Stock, b.FreeStock, b.DisStock FROM Batches b WHERE b.BatchCode = BatchCode) x;
END //

-- A product's opening stock figures of a month are the closing ones of the month before
-- (OpStk = 1: stock in hand and its values).
CREATE OR REPLACE PROCEDURE dsp_UpdateOPeningStkvalue(IN Pcode INT, IN Monthofstatistics VARCHAR(40), IN OpStk INT)
BEGIN
  DECLARE m DATE DEFAULT DATE_FORMAT(dsf_Date(Monthofstatistics), '%Y-%m-01');
  UPDATE ProductTrans t
    LEFT JOIN ProductTrans p ON p.ProductCode = t.ProductCode AND p.MonthofStatistics = m - INTERVAL 1 MONTH
     SET t.OpeningStock = IFNULL(p.StockInHand, 0),
         t.OpeningStockValue = IFNULL(p.StockValueAtCostPrice, 0),
         t.OpeningStockVAT = IFNULL(p.StockVATAtCostPrice, 0),
         t.OpeningStockValueAtPurchase = IFNULL(p.StockValueAtPurchasePrice, 0),
         t.OpeningStockVATAtPurchase = IFNULL(p.StockVATAtPurchasePrice, 0),
         t.OpeningFreeStock = IFNULL(p.FreeStockInHand, 0)
   WHERE t.ProductCode = Pcode AND t.MonthofStatistics = m AND IFNULL(OpStk, 1) = 1;
  SELECT ROW_COUNT() AS Updated;
END //

-- Invoice cancel of a purchase return (Tid 3): the return's amount no longer lessens the
-- invoices it was adjusted against (their debit notes; nMode 1, or 101 when the sequence is built
-- anew).
CREATE OR REPLACE PROCEDURE dsp_UpdateAdjAmountforPurRet(IN GRNNum INT, IN GRNDate VARCHAR(40), IN nMode INT, IN InvoiceSeries VARCHAR(255))
BEGIN
  DECLARE amt DOUBLE;
  SELECT IFNULL(SUM(ABS(i.Netamount)), 0) INTO amt FROM IndentInformation i
   WHERE i.Grnnumber = GRNNum AND DATE(i.Grndate) = DATE(dsf_Date(GRNDate)) AND IFNULL(i.InvoiceSeries, '') = IFNULL(InvoiceSeries, '');
  UPDATE IndentInformation r
     SET r.DebitNoteValue = GREATEST(IFNULL(r.DebitNoteValue, 0) - amt, 0)
   WHERE nMode IN (1, 101) AND EXISTS (SELECT 1 FROM PurchaseTrans pt
          WHERE pt.Grnnumber = GRNNum AND DATE(pt.Grndate) = DATE(dsf_Date(GRNDate))
            AND pt.ReferenceNumber = r.TransNo AND DATE(pt.ReferenceDate) = DATE(r.Grndate));
  SELECT ROW_COUNT() AS Updated;
END //

-- Util.CreatePNetFile: the bill's header for the pharmacy-network file: the receiving shop's
-- network code (CustomerUniversalCode) and its package type (PType 0: files of 90 lines).
CREATE OR REPLACE PROCEDURE dsp_PNetSaleInformation(IN BNumber VARCHAR(255), IN BillDate VARCHAR(40))
BEGIN
  SELECT c.CustomerUniversalCode, s.BNumber, s.BillDate, s.DueDate, s.Billamount, s.GrossAmount, s.TaxAmount,
         IFNULL(s.OtherCredit, 0) AS OtherCredit, IFNULL(s.OtherDebit, 0) AS OtherDebit,
         IFNULL(s.Discountpercentage, 0) AS Discountpercentage, IFNULL(s.Discountamount, 0) AS DiscountAmount,
         s.Totalitems, s.Totalquantity, IFNULL(s.TotalFreeQty, 0) AS TotalFreeQty, IFNULL(s.ROD, 0) AS ROD,
         IFNULL(c.PackageType, 0) AS PType
    FROM SaleInformation s LEFT JOIN Customers c ON c.Customercode = s.Customercode
   WHERE s.BNumber = BNumber AND DATE(s.BillDate) = DATE(dsf_Date(BillDate)) AND IFNULL(s.Transactionvalidity, 0) = 0;
END //

-- Util.CreatePNetFile: the bill's lines with the product's codes, names and units; a line that
-- settles a delivery challan names it (AdjustedDCNumber/Date); free lines last (FreeTag).
CREATE OR REPLACE PROCEDURE dsp_PNetProductSaleInfo(IN BNumber VARCHAR(255), IN BillDate VARCHAR(40), IN SName VARCHAR(255), IN SysName VARCHAR(255))
BEGIN
  SELECT p.ID AS TransOrder,
         CASE WHEN p.AdjustmentMode = 'DC' THEN p.ReferenceDate END AS AdjustedDCDate,
         CASE WHEN p.AdjustmentMode = 'DC' THEN p.ReferenceNumber END AS AdjustedDCNumber,
         pr.AlternateProductCode, pr.UniversalProductCode, p.Productcode AS ProductCode, pr.ProductName,
         pr.DivisionCode, p.Batchdescription,
         CASE WHEN IFNULL(p.FreeTag, 0) <> 0 OR IFNULL(p.Schemecode, 0) <> 0 THEN 1 ELSE 0 END AS OfferType,
         p.Quantity, IFNULL(p.Transactionamount, 0) + IFNULL(p.Taxamount, 0) AS NetAmount, IFNULL(p.Taxamount, 0) AS Taxamount,
         p.Expirydate AS ExpiryDate, p.Saleunit, IFNULL(p.Rate, 0) AS Rate,
         IFNULL(p.CST, 0) AS Sales_CST, IFNULL(p.Taxamount, 0) AS Sales_LST,
         IFNULL(p.Surchargebeforetax, 0) + IFNULL(p.Surchargeaftertax, 0) AS Sales_SC, IFNULL(p.TaxonMRP, 0) AS SalesTaxOnMRP,
         IFNULL(p.MRP, 0) AS MRP, IFNULL(p.Transactionamount, 0) AS GrossAmount, IFNULL(p.CST, 0) AS CST,
         IFNULL(p.TaxonMRP, 0) AS TaxonMRP, IFNULL(p.Freequantity, 0) AS Freequantity,
         IFNULL(p.DiscountPercentage, 0) AS DiscountPercentage, IFNULL(p.Discountamount, 0) AS Discountamount,
         IFNULL(p.Surchargebeforetax, 0) AS Surchargebeforetax, IFNULL(p.Surchargeaftertax, 0) AS Surchargeaftertax,
         IFNULL(p.ExciseDuty, 0) AS ExciseDuty, IFNULL(p.Itemcost, 0) AS Itemcost, IFNULL(p.RetailerPrice, 0) AS RetailerPrice,
         IFNULL(p.Cashdiscount, 0) AS Cashdiscount, p.ManufacturingDate, pr.UnitDescription, pr.BulkDescription,
         p.FreeProductCode, IFNULL(p.MarginPercentage, 0) AS MarginPercentage,
         IFNULL(CAST(p.ConversionFactor AS DOUBLE), 0) AS ConversionFactor, IFNULL(p.FreeTag, 0) AS FreeTag
    FROM ProductSaleInformation p LEFT JOIN Products pr ON pr.ProductCode = p.Productcode
   WHERE p.BNumber = BNumber AND DATE(p.Transactiondate) = DATE(dsf_Date(BillDate)) AND IFNULL(p.Transactionvalidity, 0) = 0
   ORDER BY p.ID;
END //

-- The print format a series prints a document with on a machine (PrinterMaster), else the
-- series' format on any machine.
CREATE OR REPLACE PROCEDURE dsp_FindSettingName(IN SName VARCHAR(255), IN SysName VARCHAR(255), IN Docid INT)
BEGIN
  SELECT m.FormatName, m.SeriesName, m.SystemName, m.DocumentId FROM PrinterMaster m
   WHERE m.SeriesName = SName AND m.DocumentId = Docid AND (m.SystemName = SysName OR IFNULL(m.SystemName, '') = '')
   ORDER BY CASE WHEN m.SystemName = SysName THEN 0 ELSE 1 END
   LIMIT 1;
END //

-- ImportExportUtil.WriteMasterXml (central office): the masters created or changed since
-- LastUpdatedTime, 25 result sets in the order the export names them (Products, Manufacturers,
-- FreeSchemes, ..., UnitDescription); a set's columns carry the names its import reads.
CREATE OR REPLACE PROCEDURE dsp_SyncMasterExport(IN LastUpdatedTime VARCHAR(40))
BEGIN
  DECLARE t DATETIME DEFAULT IFNULL(dsf_Date(LastUpdatedTime), '1900-01-01');
  -- 0 Products
  SELECT x.*, x.CreationDate AS CreatedDate FROM Products x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 1 Manufacturers
  SELECT m.Manufacturercode AS ManufacturerCode, m.Manufacturername AS ManufacturerName, m.Abbreviation AS MFRShortName,
         m.Address1 AS HoAddress1, m.Address2 AS hoAddress2, m.Address3 AS hoaddress3, m.Pincode AS hopincode,
         m.Citycode AS CityCode, m.State AS state, m.Email AS email, m.Contactperson1, m.Contactperson2,
         m.isActive AS Isactive, m.CreationDate AS CreatedDate, m.ModifiedDate
    FROM Manufacturers m WHERE GREATEST(IFNULL(m.CreationDate, '1900-01-01'), IFNULL(m.ModifiedDate, '1900-01-01')) >= t;
  -- 2 FreeSchemes
  SELECT x.* FROM FreeSchemes x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 3 Suppliers
  SELECT x.* FROM Suppliers x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 4 Tax
  SELECT x.* FROM Tax x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 5 SchemeHeader
  SELECT x.* FROM SchemeHeader x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 6 SchemeDetail
  SELECT d.* FROM SchemeDetail d WHERE d.SchemeCode IN (SELECT h.SchemeCode FROM SchemeHeader h
    WHERE GREATEST(IFNULL(h.CreationDate, '1900-01-01'), IFNULL(h.ModifiedDate, '1900-01-01')) >= t);
  -- 7 Bank
  SELECT x.* FROM Bank x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 8 CategoryMaster
  SELECT x.* FROM CategoryMaster x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 9 Location
  SELECT x.* FROM Location x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 10 CBank
  SELECT x.* FROM CBank x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 11 ProductOrderAttributeLink
  SELECT l.* FROM ProductOrderAttributeLink l WHERE l.ProductCode IN (SELECT p.ProductCode FROM Products p
    WHERE GREATEST(IFNULL(p.CreationDate, '1900-01-01'), IFNULL(p.ModifiedDate, '1900-01-01')) >= t);
  -- 12 ProductOrderAttributeMaster
  SELECT x.* FROM ProductOrderAttributeMaster x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 13 ProductOrderAttributeValue
  SELECT x.* FROM ProductOrderAttributeValue x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 14 Stores
  SELECT x.* FROM Stores x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 15 SubCategory
  SELECT x.* FROM SubCategory x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 16 SubClass
  SELECT x.* FROM SubClass x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 17 Color
  SELECT x.* FROM Color x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 18 Gender
  SELECT x.* FROM Gender x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 19 Size
  SELECT x.* FROM Size x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 20 DeliveryTypes
  SELECT x.* FROM DeliveryTypes x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 21 VehicleType
  SELECT x.* FROM VehicleType x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 22 Barcodes
  SELECT b.* FROM Barcode b WHERE GREATEST(IFNULL(b.CreatedDate, '1900-01-01'), IFNULL(b.ModifiedDate, '1900-01-01')) >= t;
  -- 23 Divisions
  SELECT x.* FROM Divisions x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
  -- 24 UnitDescription
  SELECT x.* FROM UnitDescription x WHERE GREATEST(IFNULL(x.CreationDate, '1900-01-01'), IFNULL(x.ModifiedDate, '1900-01-01')) >= t;
END //

-- CalcUtilFA.ReceiptCancel: the bills a receipt settled (CPaymentAdjustment), each with what the
-- cancel needs to give the bill back to the customer's pendings: the bill (BillNo, its number BNo,
-- date, series), what the receipt took (AdjAmount, Discount, Ex/Sh) and the bill's own figures.
CREATE OR REPLACE PROCEDURE dsp_ReceiptDetailList(IN ReceiptNo VARCHAR(255), IN ReceiptDate VARCHAR(40))
BEGIN
  SELECT a.TransNo AS ReceiptNo, a.Bill_Receipt_No AS BillNo, IFNULL(a.RefNo, b.TransactionNumber) AS BNo,
         IFNULL(a.Bill_Receipt_Date, a.BillDate) AS BillDate, IFNULL(a.Bill_Actual_Amount, 0) AS BillAmount,
         IFNULL(a.AdjustedAmount, 0) AS AdjAmount, IFNULL(a.DiscountAmount, 0) AS Discount,
         IFNULL(a.DiscountAmount, 0) AS DiscountAmount, IFNULL(a.Excess_Shortage_Amount, 0) AS `Ex/Sh`,
         a.RefTransId AS TransId, a.RefSeriesName AS SeriesName, b.DueDate,
         IFNULL(b.GrossAmount, 0) AS GrossAmount, IFNULL(b.TaxAmount, 0) AS TaxAmount,
         IFNULL(b.Bill_Receipt_DiscAmount, 0) AS BillDiscAmount, IFNULL(b.Bill_Receipt_DiscPercent, 0) AS BillDiscPercent,
         IFNULL(a.SalesManCode, 0) AS BillSalesRep, IFNULL(a.CollectionSalesManCode, 0) AS CollSalesRep, a.DivisionCode,
         (SELECT IFNULL(SUM(x.DiscountAmount), 0) FROM CPaymentAdjustment x
           WHERE x.Bill_Receipt_No = a.Bill_Receipt_No AND x.Bill_Receipt_Date <=> a.Bill_Receipt_Date AND NOT (x.TransNo = a.TransNo AND x.ReceiptDate = a.ReceiptDate)) AS TotalDiscountGiven,
         IFNULL(b.GoodsValue, 0) AS GoodsValue, IFNULL(a.BilledCustomerCode, a.CustomerCode) AS BilledCustomerCode,
         0 AS ScheduleProductTag
    FROM CPaymentAdjustment a
    LEFT JOIN CPaymentInformation b ON b.TransNo = a.Bill_Receipt_No AND DATE(b.Bill_Voucher_DateTime) = DATE(a.Bill_Receipt_Date)
   WHERE a.TransNo = ReceiptNo AND DATE(a.ReceiptDate) = DATE(dsf_Date(ReceiptDate))
   ORDER BY a.ReceiptSno;
END //

-- The customer's pending bills (CPendingPayments) that a receipt settled part of, still pending:
-- the bill and its date, which the caller finds rows by with DataTable.Select("TransNo='..' and
-- TransactionDate='MM/dd/yy'"); Mono's DataTable compares no date column with such text, so the
-- date comes as that text.
CREATE OR REPLACE PROCEDURE dsp_Receipt_Pendings(IN ReceiptNo VARCHAR(255), IN ReceiptDate VARCHAR(40))
BEGIN
  SELECT p.TransNo, DATE_FORMAT(p.TransactionDate, '%m/%d/%y') AS TransactionDate, p.TransactionNumber, p.SeriesTransId,
         p.SeriesName, p.AmountPayable, p.AmountPaid, p.CustomerCode FROM CPendingPayments p
   WHERE EXISTS (SELECT 1 FROM CPaymentAdjustment a WHERE a.TransNo = ReceiptNo AND DATE(a.ReceiptDate) = DATE(dsf_Date(ReceiptDate))
                   AND a.Bill_Receipt_No = p.TransNo AND DATE(a.Bill_Receipt_Date) = DATE(p.TransactionDate));
END //

-- CalcUtil.PaymentCancel: the supplier invoices a payment settled (SPaymentAdjustment) with the
-- invoice (GRNNo, its number GRN, date, series) and what the payment took.
CREATE OR REPLACE PROCEDURE dsp_PaymentDetailList(IN PaymentNo VARCHAR(255), IN PaymentDate VARCHAR(40))
BEGIN
  SELECT a.TransNo AS PaymentNo, a.Invoice_Voucher_No AS GRNNo, IFNULL(a.RefNo, p.TransactionNumber) AS GRN,
         IFNULL(a.Invoice_Voucher_Date, p.TransactionDate) AS GRNDate, IFNULL(a.Invoice_Actual_Amount, 0) AS InvoiceAmt,
         IFNULL(a.AdjustedAmount, 0) AS AdjAmount, IFNULL(a.DiscountAmount, 0) AS Discount,
         IFNULL(a.Excess_Shortage_Amount, 0) AS `Ex/Sh`, a.RefTransId AS TransId, a.RefSeriesName AS SeriesName,
         a.InvoiceNo, a.InvoiceDate, IFNULL(p.GrossAmount, 0) AS GrossAmount, IFNULL(p.TaxAmount, 0) AS TaxAmount,
         IFNULL(p.DiscountAmount, 0) AS InvDiscAmount, IFNULL(p.DiscountPercent, 0) AS InvDiscPercent
    FROM SPaymentAdjustment a
    LEFT JOIN SPendingPayments p ON p.TransNo = a.Invoice_Voucher_No AND DATE(p.TransactionDate) = DATE(a.Invoice_Voucher_Date)
   WHERE a.TransNo = PaymentNo AND DATE(a.VoucherDate) = DATE(dsf_Date(PaymentDate))
   ORDER BY a.VoucherSno;
END //

-- The supplier's pending invoices (SPendingPayments) a payment settled part of (the date as
-- "MM/dd/yy" text, as for dsp_Receipt_Pendings).
CREATE OR REPLACE PROCEDURE dsp_Payment_Pendings(IN PaymentNo VARCHAR(255), IN PaymentDate VARCHAR(40))
BEGIN
  SELECT p.TransNo, DATE_FORMAT(p.TransactionDate, '%m/%d/%y') AS TransactionDate, p.TransactionNumber, p.SeriesTransId,
         p.SeriesName, p.AmountPayable, p.AmountPaid, p.SupplierCode FROM SPendingPayments p
   WHERE EXISTS (SELECT 1 FROM SPaymentAdjustment a WHERE a.TransNo = PaymentNo AND DATE(a.VoucherDate) = DATE(dsf_Date(PaymentDate))
                   AND a.Invoice_Voucher_No = p.TransNo AND DATE(a.Invoice_Voucher_Date) = DATE(p.TransactionDate));
END //

-- Util1.InsertTable (the copy of rows from one table to another, as a bill modification does):
-- the columns both tables have, in the source's order, as one comma list.
CREATE OR REPLACE PROCEDURE dsp_GetTblColNames(IN SourceTbl VARCHAR(255), IN DestTbl VARCHAR(255))
BEGIN
  SELECT GROUP_CONCAT(CONCAT('[', s.COLUMN_NAME, ']') ORDER BY s.ORDINAL_POSITION) AS ColumnNames
    FROM information_schema.COLUMNS s JOIN information_schema.COLUMNS d
      ON d.TABLE_SCHEMA = s.TABLE_SCHEMA AND d.TABLE_NAME = DestTbl AND d.COLUMN_NAME = s.COLUMN_NAME
   WHERE s.TABLE_SCHEMA = DATABASE() AND s.TABLE_NAME = SourceTbl
  HAVING COUNT(*) > 0;
END //

DELIMITER ;
