-- DShopaid: the stored procedures 025 (Fennoren.DShopaid.Data4Sql) and 023's Util1 call by name,
-- MariaDB dialect, each in its plainest working form. A procedure may be made before the
-- tables it reads: the files load in name order, which puts this one before dshopaid.sql.
-- Parameters are named as the callers name them (without "@"); a column that shares a
-- parameter's name is always written with its table's alias, since MariaDB reads a bare name as
-- the parameter. "Today" is the server's date; a cancelled row has Transactionvalidity = 1.

CREATE DATABASE IF NOT EXISTS DShopaid;
USE DShopaid;

DELIMITER //

-- Batch.ReduceFreeStock: a bill takes FreeStock units of product PCode's free stock (free stock
-- kept per product, not per batch). Takes them batch by batch (lowest BatchCode first) if the
-- product's batches hold that much, notes each take in BillFreeDetails for the bill (so
-- dsp_AddBatchFreeStock can give it back) and lowers the month-end rows from the bill's month
-- up to, not including, MonthOfStatistics (a back-dated bill). Returns 1, or 0 and changes
-- nothing when the free stock is short. BillStatistics is the first of BillDate's month, which
-- the caller sends as "MM/01/yy" text; it is worked out from BillDate here.
CREATE OR REPLACE PROCEDURE dsp_ReduceBatchFreeStock(IN MonthOfStatistics DATETIME, IN BillNumber VARCHAR(255),
  IN BillDate DATETIME, IN BillStatistics VARCHAR(30), IN PCode INT, IN FreeStock DOUBLE)
BEGIN
  DECLARE Left_ DOUBLE DEFAULT FreeStock;
  DECLARE Code INT;
  DECLARE Have, Took DOUBLE;
  DECLARE Done INT DEFAULT 0;
  DECLARE Cur CURSOR FOR SELECT b.BatchCode, b.FreeStock FROM Batches b
    WHERE b.ProductCode = PCode AND b.FreeStock > 0 ORDER BY b.BatchCode FOR UPDATE;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET Done = 1;
  IF (SELECT IFNULL(SUM(b.FreeStock), 0) FROM Batches b WHERE b.ProductCode = PCode AND b.FreeStock > 0) < FreeStock THEN
    SELECT 0;
  ELSE
    OPEN Cur;
    Take: LOOP
      FETCH Cur INTO Code, Have;
      IF Done = 1 OR Left_ <= 0 THEN LEAVE Take; END IF;
      SET Took = LEAST(Have, Left_);
      UPDATE Batches b SET b.FreeStock = b.FreeStock - Took WHERE b.BatchCode = Code;
      UPDATE MonthEndBatches m SET m.FreeStock = m.FreeStock - Took
        WHERE m.BatchCode = Code AND m.MonthofStatistics >= DATE_FORMAT(BillDate, '%Y-%m-01')
          AND m.MonthofStatistics < MonthOfStatistics;
      INSERT INTO BillFreeDetails (BNumber, BillDate, ProductCode, BatchCode, FreeStock)
        VALUES (BillNumber, DATE(BillDate), PCode, Code, Took);
      SET Left_ = Left_ - Took;
    END LOOP;
    CLOSE Cur;
    SELECT 1;
  END IF;
END //

-- Batch.AddFreeStock: a cancelled or modified bill gives back the free stock it took (as noted
-- in BillFreeDetails by dsp_ReduceBatchFreeStock) to the same batches and their month-end rows;
-- with IsReserve = 1 the units go to the reserved free stock too. The notes are used up, so a
-- second call for the same bill gives nothing more. Returns 1 when something was given back.
CREATE OR REPLACE PROCEDURE dsp_AddBatchFreeStock(IN BNumber VARCHAR(255), IN BillDate DATETIME, IN IsReserve INT)
BEGIN
  DECLARE Found INT;
  SELECT COUNT(*) INTO Found FROM BillFreeDetails f WHERE f.BNumber = BNumber AND f.BillDate = DATE(BillDate);
  UPDATE Batches b JOIN (SELECT f.BatchCode, SUM(f.FreeStock) AS Qty FROM BillFreeDetails f
      WHERE f.BNumber = BNumber AND f.BillDate = DATE(BillDate) GROUP BY f.BatchCode) t ON t.BatchCode = b.BatchCode
    SET b.FreeStock = IFNULL(b.FreeStock, 0) + t.Qty,
        b.ReservedFreeStock = IFNULL(b.ReservedFreeStock, 0) + IF(IsReserve = 1, t.Qty, 0);
  UPDATE MonthEndBatches m JOIN (SELECT f.BatchCode, SUM(f.FreeStock) AS Qty FROM BillFreeDetails f
      WHERE f.BNumber = BNumber AND f.BillDate = DATE(BillDate) GROUP BY f.BatchCode) t ON t.BatchCode = m.BatchCode
    SET m.FreeStock = IFNULL(m.FreeStock, 0) + t.Qty
    WHERE m.MonthofStatistics >= DATE_FORMAT(BillDate, '%Y-%m-01');
  DELETE f FROM BillFreeDetails f WHERE f.BNumber = BNumber AND f.BillDate = DATE(BillDate);
  SELECT Found > 0;
END //

-- Batch.GetBatchXML: the batches of a product, read by position (division name and code,
-- product code, rate, MRP, sales tax, batch, purchase unit, purchase tax).
CREATE OR REPLACE PROCEDURE dsp_BatchDetails(IN PCode INT)
BEGIN
  SELECT d.DivisionName, p.DivisionCode, b.ProductCode, b.SalePrice AS Rate, b.MRP, b.SalesTaxCode,
         b.BatchDescription, b.PurchaseUnit, b.PurchaseTaxCode
  FROM Batches b JOIN Products p ON p.ProductCode = b.ProductCode
  LEFT JOIN Divisions d ON d.DivisionCode = p.DivisionCode
  WHERE b.ProductCode = PCode ORDER BY b.BatchCode;
END //

-- Batch.GetBatchXML: the valid free schemes of a product, read by position (free product,
-- order quantity, free quantity, discount value).
CREATE OR REPLACE PROCEDURE dsp_FreeSchemeDetails(IN PCode INT)
BEGIN
  SELECT f.Freeproductcode AS FreeProduct, f.Orderquantity AS Qty, f.Freequantity AS FreeQuantity,
         IFNULL(f.Discountvalue, 0) AS Discount
  FROM FreeSchemes f WHERE f.Productcode = PCode AND f.IsValid = 1 ORDER BY f.Orderquantity;
END //

-- Batch.GetStock4OrderedProducts: the stock in hand of each product an order names
-- (<Products><Product ProductCode="…"/>…</Products>): code, name and the stock of its batches.
CREATE OR REPLACE PROCEDURE dsp_GetStockStatus(IN ProductXML LONGTEXT)
BEGIN
  DECLARE N, I INT DEFAULT 0;
  CREATE OR REPLACE TEMPORARY TABLE tmp_OrderedProducts (Seq INT, ProductCode INT);
  SET N = ExtractValue(ProductXML, 'count(//Product)');
  WHILE I < N DO
    SET I = I + 1;
    INSERT INTO tmp_OrderedProducts VALUES (I, ExtractValue(ProductXML, CONCAT('//Product[', I, ']/@ProductCode')));
  END WHILE;
  SELECT o.ProductCode, p.ProductName,
         (SELECT IFNULL(SUM(b.Stock), 0) FROM Batches b WHERE b.ProductCode = o.ProductCode) AS StockStatus
  FROM tmp_OrderedProducts o JOIN Products p ON p.ProductCode = o.ProductCode ORDER BY o.Seq;
  DROP TEMPORARY TABLE tmp_OrderedProducts;
END //

-- SaleInformation.GetBillHeader: a salesman's bills between two dates, of one customer when
-- FromCusCode is given; cancelled bills left out.
CREATE OR REPLACE PROCEDURE dsp_BillCopies(IN FromDate DATETIME, IN ToDate DATETIME, IN FromCusCode VARCHAR(255), IN FromSManCode INT)
BEGIN
  SELECT s.BNumber AS `Bill Number`, s.BillDate AS `Bill Date`, s.Billamount AS `Bill Amount`,
         s.Customername AS `Customer Name`, s.Discountpercentage AS DiscountPercentage,
         s.Username AS `User Name`, s.Deliverytype AS `Delivery Type`
  FROM SaleInformation s
  WHERE s.BillDate >= DATE(FromDate) AND s.BillDate < DATE(ToDate) + INTERVAL 1 DAY
    AND s.Salesmancode = FromSManCode AND (FromCusCode IS NULL OR s.Customercode = FromCusCode)
    AND IFNULL(s.Transactionvalidity, 0) = 0
  ORDER BY s.BillDate, s.BNumber;
END //

-- SaleInformation.GetBillDetail: the lines of one bill (its number as dsp_BillCopies gives it,
-- and its date).
CREATE OR REPLACE PROCEDURE dsp_BillCopiesDetail(IN BillNumber VARCHAR(255), IN `Date` DATETIME)
BEGIN
  SELECT i.Productcode AS ProductCode, p.ProductName, i.Quantity, i.Batchdescription, i.Discountamount,
         i.Transactionamount AS TransactionAmount, i.Freequantity AS FreeQuantity, i.MRP, i.Rate
  FROM ProductSaleInformation i LEFT JOIN Products p ON p.ProductCode = i.Productcode
  WHERE i.BNumber = BillNumber AND DATE(i.Transactiondate) = DATE(`Date`) AND IFNULL(i.Transactionvalidity, 0) = 0
  ORDER BY i.ID;
END //

-- SalesOrderHeader.GetCustomer: today's orders of a salesman's customers.
CREATE OR REPLACE PROCEDURE dsp_Customerdetail(IN salesmancode INT)
BEGIN
  SELECT h.CustomerCode AS Customercode, IFNULL(c.Customername, h.CustomerName) AS Customername, h.OrderNumber,
         h.OrderDate, h.DeliveryDate, h.TotalItems, h.TotalOrderValue, h.Status
  FROM SalesOrderHeader h LEFT JOIN Customers c ON c.Customercode = h.CustomerCode
  WHERE h.SalesRepCode = salesmancode AND DATE(h.OrderDate) = CURDATE()
  ORDER BY h.OrderDate, h.OrderNumber;
END //

-- SalesOrderHeader.GetLastOrderCustomers: the same for the salesman's last day with orders
-- before today.
CREATE OR REPLACE PROCEDURE dsp_Prevdaycustomer(IN salesmancode INT)
BEGIN
  SELECT h.CustomerCode AS Customercode, IFNULL(c.Customername, h.CustomerName) AS Customername, h.OrderNumber,
         h.OrderDate, h.DeliveryDate, h.TotalItems, h.TotalOrderValue, h.Status
  FROM SalesOrderHeader h LEFT JOIN Customers c ON c.Customercode = h.CustomerCode
  WHERE h.SalesRepCode = salesmancode
    AND DATE(h.OrderDate) = (SELECT MAX(DATE(x.OrderDate)) FROM SalesOrderHeader x
                             WHERE x.SalesRepCode = salesmancode AND x.OrderDate < CURDATE())
  ORDER BY h.OrderDate, h.OrderNumber;
END //

-- SalesOrderHeader.GetOrderHeader: a customer's orders of today.
CREATE OR REPLACE PROCEDURE dsp_Order_Header(IN Customercode INT)
BEGIN
  SELECT h.CustomerCode AS Customercode, IFNULL(c.Customername, h.CustomerName) AS Customername, h.OrderNumber,
         h.OrderDate, h.DeliveryDate, h.TotalItems, h.TotalOrderValue, h.Status
  FROM SalesOrderHeader h LEFT JOIN Customers c ON c.Customercode = h.CustomerCode
  WHERE h.CustomerCode = Customercode AND DATE(h.OrderDate) = CURDATE()
  ORDER BY h.OrderDate, h.OrderNumber;
END //

-- SalesOrderHeader.GetLastOrderHeader: a customer's orders of their last day with orders before
-- today.
CREATE OR REPLACE PROCEDURE dsp_Prevday(IN Customercode INT)
BEGIN
  SELECT h.CustomerCode AS Customercode, IFNULL(c.Customername, h.CustomerName) AS Customername, h.OrderNumber,
         h.OrderDate, h.DeliveryDate, h.TotalItems, h.TotalOrderValue, h.Status
  FROM SalesOrderHeader h LEFT JOIN Customers c ON c.Customercode = h.CustomerCode
  WHERE h.CustomerCode = Customercode
    AND DATE(h.OrderDate) = (SELECT MAX(DATE(x.OrderDate)) FROM SalesOrderHeader x
                             WHERE x.CustomerCode = Customercode AND x.OrderDate < CURDATE())
  ORDER BY h.OrderDate, h.OrderNumber;
END //

-- SalesOrderDetail.GetOrderDetail: the products of one order.
CREATE OR REPLACE PROCEDURE dsp_Order_Detail(IN OrderNumber VARCHAR(255), IN OrderDate DATETIME)
BEGIN
  SELECT d.ProductCode, p.ProductName, d.Qty, d.FreeQty, d.DiscAmt, d.DiscPer
  FROM SalesOrderDetail d LEFT JOIN Products p ON p.ProductCode = d.ProductCode
  WHERE d.OrderNumber = OrderNumber AND DATE(d.OrderDate) = DATE(OrderDate)
  ORDER BY d.Id;
END //

-- PrintSetting.GetSettingNames: the print settings of a module.
CREATE OR REPLACE PROCEDURE dsp_GetPrintSettings(IN ModuleName VARCHAR(255))
BEGIN
  SELECT DISTINCT s.SettingNo, s.SettingName FROM PrintSettings s WHERE s.ModuleName = ModuleName ORDER BY s.SettingNo;
END //

-- Tax.GetTaxXML: every tax code.
CREATE OR REPLACE PROCEDURE dsp_TaxDetails()
BEGIN
  SELECT t.TaxCode, t.Description, t.CentralSalesTax, t.LocalSalesTax, t.Surcharge, t.Taxonmrp, t.InActive,
         t.Mrpinclusive, t.CreationDate, t.ModifiedDate, t.CreatedbyUser, t.ModifiedbyUser, t.Taxmode, t.OldCode
  FROM Tax t ORDER BY t.TaxCode;
END //

-- Customer.GetCustomerXML: a customer's address and phone, then the number of their pending
-- (Status 0) orders.
CREATE OR REPLACE PROCEDURE ssp_CustomerDetails(IN CusCode INT)
BEGIN
  SELECT c.Customercode AS CustomerCode, c.Address1, c.Address2, c.Address3, c.Phone
  FROM Customers c WHERE c.Customercode = CusCode;
  SELECT COUNT(*) AS NOPending FROM SalesOrderHeader h WHERE h.CustomerCode = CusCode AND IFNULL(h.Status, 0) = 0;
END //

-- Util1.GetTaxInDataset: the tax codes in use, the inactive ones, and the excise duties.
CREATE OR REPLACE PROCEDURE dsp_GetDSTax()
BEGIN
  SELECT * FROM Tax t WHERE IFNULL(t.InActive, 0) = 0 ORDER BY t.Taxcode;
END //

CREATE OR REPLACE PROCEDURE dsp_GetDSInvalidTax()
BEGIN
  SELECT * FROM Tax t WHERE t.InActive = 1 ORDER BY t.Taxcode;
END //

CREATE OR REPLACE PROCEDURE dsp_GetDSEDTax()
BEGIN
  SELECT * FROM ExciseDuty e ORDER BY e.ExciseDutyCode;
END //

DELIMITER ;
