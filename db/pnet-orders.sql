-- PharmaNet orders, enquiry and master uploads (006, 011, 014-020, 022 and 013's GetAutoSuggestData)
-- on the central database, MariaDB dialect. Loaded after db/pnet.sql, which holds the tables and the
-- procedures 010 calls; this file adds the suggestion lists the pages call by name.
-- GetAutoSuggestData calls each list with @Keyword (the text typed, its quotes doubled by the caller),
-- @PageNo (1, 2, ... as the "more" item asks; absent for the older one-argument calls) and, for a
-- supplier's products, @SupplierCode. A list gives the names that begin with the keyword, ten a page.

USE `PharmaNet`;

DELIMITER //

-- Universal products (015 product enquiry, 006 equivalence).
CREATE OR REPLACE PROCEDURE `ssp_AList4UniversalProducts`(IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT u.ProductName, u.ProductCode, IFNULL(u.UnitDescription, '') AS UnitDescription
    FROM UniversalProducts u
   WHERE u.ProductName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%') AND IFNULL(u.IsInActive, 0) = 0
   ORDER BY u.ProductName, u.ProductCode
   LIMIT 10 OFFSET vSkip;
END //

-- Drugs by name, and the strengths the products have them in (equivalence by drug).
CREATE OR REPLACE PROCEDURE `ssp_AList4Drugs`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT g.DrugName, g.DrugCode
    FROM Drugs g
   WHERE g.DrugName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY g.DrugName, g.DrugCode
   LIMIT 10;
END //

CREATE OR REPLACE PROCEDURE `ssp_AList4DrugStrength`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT DISTINCT l.DrugStrength
    FROM DrugProductLink l
   WHERE l.DrugStrength <> '' AND l.DrugStrength LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY l.DrugStrength
   LIMIT 10;
END //

-- Manufacturers, suppliers (wholesale members) and distributors (registered wholesalers) by name.
CREATE OR REPLACE PROCEDURE `ssp_AList4Manufacturers_Namewise`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT m.ManuFacturerName AS MfrName, m.ManufacturerCode AS MfrCode
    FROM PNetManufacturers m
   WHERE m.ManuFacturerName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY m.ManuFacturerName, m.ManufacturerCode
   LIMIT 10;
END //

CREATE OR REPLACE PROCEDURE `ssp_AList4Suppliers_Namewise`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT m.UserName AS SupName, m.UserCode AS SupCode
    FROM PNetMembers m
   WHERE m.CustomerType = '2' AND m.UserName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY m.UserName, m.UserCode
   LIMIT 10;
END //

CREATE OR REPLACE PROCEDURE `PnSp_AList4Distributors`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT g.SubscriberName, g.UniversalCustomerCode
    FROM PNetRegister g
   WHERE g.CustomerType = 2 AND g.UniversalCustomerCode IS NOT NULL
     AND g.SubscriberName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY g.SubscriberName, g.UniversalCustomerCode
   LIMIT 10;
END //

-- Suppliers with their place (020 preferred-supplier priority).
CREATE OR REPLACE PROCEDURE `ssp_AList4Suppliers`(IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT m.UserName AS SupplierName, m.UserCode AS SupplierCode,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State
    FROM PNetMembers m
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   WHERE m.CustomerType = '2' AND m.UserName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY m.UserName, m.UserCode
   LIMIT 10 OFFSET vSkip;
END //

-- Products of one supplier: its offered products (022 wish list) and its product list with the MRP
-- (011 order from non-members).
CREATE OR REPLACE PROCEDURE `ssp_AList4PNetWProductsInSupCodeWise`(IN `Keyword` VARCHAR(255), IN `PageNo` INT, IN `SupplierCode` VARCHAR(50))
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT w.ProductName, w.Productcode AS ProductCode
    FROM PNetWProducts w
   WHERE w.SupplierCode = SupplierCode AND w.ProductName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY w.ProductName, w.Productcode
   LIMIT 10 OFFSET vSkip;
END //

CREATE OR REPLACE PROCEDURE `ssp_AList4PNetOrdProd4SupCodeWise`(IN `Keyword` VARCHAR(255), IN `PageNo` INT, IN `SupplierCode` VARCHAR(50))
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT p.ProductName, p.ProductCode, p.MRP
    FROM PNetProducts p
   WHERE p.UserCode = SupplierCode AND IFNULL(p.IsInActive, 0) = 0
     AND p.ProductName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY p.ProductName, p.ProductCode
   LIMIT 10 OFFSET vSkip;
END //

-- Products of the uploaded stock-and-sales statements (013 product-wise statement).
CREATE OR REPLACE PROCEDURE `ssp_AlList4ProductList4SS`(IN `Keyword` VARCHAR(255))
BEGIN
  SELECT s.ProductName, s.ProductCode
    FROM PNetManufacturerwiseStockAndSale s
   WHERE s.ProductName LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   GROUP BY s.ProductCode, s.ProductName
   ORDER BY s.ProductName, s.ProductCode
   LIMIT 10;
END //

-- Executives approved by a wholesaler (WCode), by name or by executive id, for all its divisions or
-- for one division (DCode; NULL for all in the message list).
CREATE OR REPLACE PROCEDURE `PnSp_DistributorwiseExecutive`(IN `WCode` VARCHAR(50), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT r.Name, r.ExecutiveID, IFNULL(a.DivisionName, '') AS DivisionName, IFNULL(r.UserID, '') AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
     AND r.Name LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY r.Name, r.ExecutiveID, a.DivisionName
   LIMIT 10 OFFSET vSkip;
END //

CREATE OR REPLACE PROCEDURE `PnSp_DistributorwiseExecutiveById`(IN `WCode` VARCHAR(50), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT r.Name, r.ExecutiveID, IFNULL(a.DivisionName, '') AS DivisionName, IFNULL(r.UserID, '') AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
     AND CAST(r.ExecutiveID AS CHAR) LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY r.ExecutiveID, a.DivisionName
   LIMIT 10 OFFSET vSkip;
END //

CREATE OR REPLACE PROCEDURE `PnSp_DistributorwiseExecutive4Messages`(IN `WCode` VARCHAR(50), IN `DCode` VARCHAR(50), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT r.Name, r.ExecutiveID, IFNULL(a.DivisionName, '') AS DivisionName, IFNULL(r.UserID, '') AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1 AND (DCode IS NULL OR a.DivisionCode = DCode)
     AND r.Name LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY r.Name, r.ExecutiveID, a.DivisionName
   LIMIT 10 OFFSET vSkip;
END //

CREATE OR REPLACE PROCEDURE `PnSp_DivisionwiseExecutive`(IN `DCode` VARCHAR(50), IN `WCode` VARCHAR(50), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT r.Name, r.ExecutiveID, IFNULL(a.DivisionName, '') AS DivisionName, IFNULL(r.UserID, '') AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.DivisionCode = DCode AND a.IsApproved = 1
     AND r.Name LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY r.Name, r.ExecutiveID
   LIMIT 10 OFFSET vSkip;
END //

CREATE OR REPLACE PROCEDURE `PnSp_DivisionwiseExecutiveById`(IN `DCode` VARCHAR(50), IN `WCode` VARCHAR(50), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  DECLARE vSkip INT DEFAULT (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SELECT r.Name, r.ExecutiveID, IFNULL(a.DivisionName, '') AS DivisionName, IFNULL(r.UserID, '') AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.DivisionCode = DCode AND a.IsApproved = 1
     AND CAST(r.ExecutiveID AS CHAR) LIKE CONCAT(REPLACE(Keyword, '''''', ''''), '%')
   ORDER BY r.ExecutiveID
   LIMIT 10 OFFSET vSkip;
END //

DELIMITER ;
