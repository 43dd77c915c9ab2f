-- Central pharmacy-network database of Fennoren.PNet (010) and the PharmaNet web site, for MariaDB.
-- Load with the mariadb client:  mariadb < db/pnet.sql
-- Tables: one per row class of 010 (table name as the class sets it, columns and types as its
-- members read them), plus the few the procedures read. Procedures: the 46 that 010 calls by name.
-- Tables are created only when missing, so loading the file again keeps the data; procedures
-- are replaced.

CREATE DATABASE IF NOT EXISTS `PharmaNet`;
USE `PharmaNet`;

-- GenericPNetState (GenericPNetState.vb)
CREATE TABLE IF NOT EXISTS `PNetState` (
  `StateCode` VARCHAR(50) NOT NULL,
  `StateName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsInActive` TINYINT(1),
  PRIMARY KEY (`StateCode`)
);

-- GenericPNetDistrict (GenericPNetCity-District.vb)
CREATE TABLE IF NOT EXISTS `PNetDistrict` (
  `DistrictCode` INT NOT NULL,
  `DistrictName` VARCHAR(255),
  `StateCode` VARCHAR(50),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsInActive` TINYINT(1),
  PRIMARY KEY (`DistrictCode`)
);

-- GenericPNetCity (GenericPNetCity-District.vb)
CREATE TABLE IF NOT EXISTS `PNetCity` (
  `CityCode` INT NOT NULL,
  `CityName` VARCHAR(255),
  `DistrictCode` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsInActive` TINYINT(1),
  PRIMARY KEY (`CityCode`)
);

-- GenericPNetArea (GenericPNetArea.vb)
CREATE TABLE IF NOT EXISTS `PNetArea` (
  `AreaCode` INT NOT NULL,
  `AreaName` VARCHAR(255),
  `CityCode` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsInActive` TINYINT(1),
  PRIMARY KEY (`AreaCode`)
);

-- GenericPNetRegister (GenericPNetRegister.vb)
CREATE TABLE IF NOT EXISTS `PNetRegister` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `UserName` VARCHAR(255),
  `Password` VARCHAR(255),
  `ApplicationDate` DATETIME,
  `SubscriberName` VARCHAR(255),
  `ChiefExecutiveName` VARCHAR(255),
  `MobileNo` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Area` INT,
  `City` INT,
  `District` INT,
  `Pincode` INT,
  `State` VARCHAR(255),
  `StdCode` VARCHAR(50),
  `PhoneNo` VARCHAR(255),
  `EmailId` VARCHAR(255),
  `WebAddress` VARCHAR(255),
  `Software` INT,
  `LicenceNo` VARCHAR(255),
  `CustomerType` INT,
  `OtherType` VARCHAR(255),
  `ITIncharge` VARCHAR(255),
  `ITMobileNo` VARCHAR(255),
  `PlanType` INT,
  `PlanPeriod` INT,
  `PlanStartDate` DATETIME,
  `PlanEndDate` DATETIME,
  `Remarks` VARCHAR(255),
  `UniversalCustomerCode` VARCHAR(50),
  `SoftwareVersion` INT,
  `Package` INT,
  `NoOfSystems` INT,
  `InternetConnection` INT,
  `OperatingSystem` INT,
  `Antivirus` INT,
  `OtherAntivirus` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `ApprovedDate` DATETIME,
  `IsActive` TINYINT(1),
  PRIMARY KEY (`Id`)
);

-- GenericPNetRegisterTemp (GenericPNetRegisterTemp.vb)
CREATE TABLE IF NOT EXISTS `PNetRegisterTemp` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `UserName` VARCHAR(255),
  `Password` VARCHAR(255),
  `ApplicationDate` DATETIME,
  `SubscriberName` VARCHAR(255),
  `ChiefExecutiveName` VARCHAR(255),
  `MobileNo` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Area` INT,
  `City` INT,
  `District` INT,
  `Pincode` INT,
  `State` VARCHAR(255),
  `StdCode` VARCHAR(50),
  `PhoneNo` VARCHAR(255),
  `EmailId` VARCHAR(255),
  `WebAddress` VARCHAR(255),
  `Software` INT,
  `LicenceNo` VARCHAR(255),
  `CustomerType` INT,
  `OtherType` VARCHAR(255),
  `ITIncharge` VARCHAR(255),
  `ITMobileNo` VARCHAR(255),
  `PlanType` INT,
  `PlanPeriod` INT,
  `PlanStartDate` DATETIME,
  `PlanEndDate` DATETIME,
  `Remarks` VARCHAR(255),
  `UniversalCustomerCode` VARCHAR(50),
  `SoftwareVersion` INT,
  `Package` INT,
  `NoOfSystems` INT,
  `InternetConnection` INT,
  `OperatingSystem` INT,
  `Antivirus` INT,
  `OtherAntivirus` VARCHAR(255),
  PRIMARY KEY (`Id`)
);

-- GenericPNetMember (GenericPNetMember.vb)
CREATE TABLE IF NOT EXISTS `PNetMembers` (
  `UserCode` VARCHAR(50) NOT NULL,
  `LicenseNumber` VARCHAR(255),
  `UserName` VARCHAR(255),
  `CreationDate` DATETIME,
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `AreaCode` INT,
  `CityCode` INT,
  `DistrictCode` INT,
  `StateCode` VARCHAR(50),
  `ContactPerson` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `Web` VARCHAR(255),
  `CustomerType` VARCHAR(255),
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `LastOrderNumber` INT,
  PRIMARY KEY (`UserCode`)
);

-- GenericPNetAdminUser (GenericPNetAdminUser.vb)
CREATE TABLE IF NOT EXISTS `PNetAdminUsers` (
  `UserName` VARCHAR(255) NOT NULL,
  `Password` VARCHAR(255),
  `AuthorityLevel` INT,
  PRIMARY KEY (`UserName`)
);

-- GenericPNetManufacturer (GenericPNetManufacturer.vb)
CREATE TABLE IF NOT EXISTS `PNetManufacturers` (
  `ManufacturerCode` VARCHAR(50) NOT NULL,
  `ManuFacturerName` VARCHAR(255),
  `Address` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `ContactPerson` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `DeletedDate` DATETIME,
  `RestoredDate` DATETIME,
  `RecordStatus` SMALLINT,
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `MfrShortName` VARCHAR(255),
  PRIMARY KEY (`ManufacturerCode`)
);

-- GenericPNetDivision (GenericPNetDivision.vb)
CREATE TABLE IF NOT EXISTS `PNetDivisions` (
  `DivisionCode` VARCHAR(50),
  `DivisionName` VARCHAR(255),
  `ManufacturerCode` VARCHAR(50),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsInActive` TINYINT(1)
);

-- GenericUniversalProduct (GenericUniversalProduct.vb)
CREATE TABLE IF NOT EXISTS `UniversalProducts` (
  `ProductCode` INT NOT NULL,
  `ProductName` VARCHAR(255),
  `CategoryID` INT,
  `CreationDate` DATETIME,
  `ManufacturerCode` VARCHAR(50),
  `SupplierCode` VARCHAR(50),
  `AlternateSupplierCodes` VARCHAR(255),
  `AlternateProductCodes` VARCHAR(255),
  `UnitDescription` VARCHAR(255),
  `BulkDescription` VARCHAR(255),
  `PackageInformation` VARCHAR(255),
  `Remarks` VARCHAR(255),
  `MinimumStockLevel` DOUBLE,
  `MaximumStockLevel` DOUBLE,
  `MinMaxRatio` DOUBLE,
  `ProductType` INT,
  `ScheduleCode` INT,
  `TaxID` INT,
  `StandardMargin` DOUBLE,
  `ROPRatio` DOUBLE,
  `CostCentre` INT,
  `OrderUnit` INT,
  `CashDiscountEligibility` INT,
  `FreeScheme` INT,
  `TransactionID` INT,
  `AllowFractions` TINYINT(1),
  `OldCode` VARCHAR(50),
  `SubLocation` VARCHAR(255),
  `StockReceived` INT,
  `PurchaseUnit` DOUBLE,
  `PurchasePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `SalePrice` DOUBLE,
  `OfferType` VARCHAR(255),
  `FreeUnit` INT,
  `TotalAmount` DOUBLE,
  `TotalTax` DOUBLE,
  `BatchDescription` VARCHAR(255),
  `PurchaseTaxCode` INT,
  `SalesTaxCode` INT,
  `ExpiryDate` DATETIME,
  `ItemCost` DOUBLE,
  `TaxAmount` DOUBLE,
  `MRP` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `Margin` DOUBLE,
  `StockCheckDate` DATETIME,
  `OrderQuantity` DOUBLE,
  `MarkForOrder` TINYINT(1),
  `PackageID` INT,
  `Weight` DOUBLE,
  `UnitOfMeasure` INT,
  `BookProductCode` INT,
  `ReSaleTaxApplicable` INT,
  `CategoryCode` VARCHAR(50),
  `AutoMinMaxRatio` DOUBLE,
  `AllowDirectInward` INT,
  `StockType` SMALLINT,
  `SubCategory` VARCHAR(255),
  `StockAdjustmentDate` DATETIME,
  `LPName` VARCHAR(255),
  `UniversalProductCode` INT,
  `MatchedDate` DATETIME,
  `ProtectedProducts` TINYINT(1),
  `ProductFullName` VARCHAR(255),
  `BarCodeDescription` VARCHAR(255),
  `TempOrderNo` INT,
  `TempOrderDate` DATETIME,
  `SelectedSupplier` VARCHAR(255),
  `OrderAllID` INT,
  `SoldProductID` INT,
  `WantedBookID` INT,
  `CalculatedOrderQty` DOUBLE,
  `BatchandExpiryCompulsory` TINYINT(1),
  `BatchStockforWantedBook` DOUBLE,
  `AllID` INT,
  `CalculatedOrderValue` DOUBLE,
  `UnitBasedBilling` TINYINT(1),
  `DoNotCheckStock` TINYINT(1),
  `AcceptRate` TINYINT(1),
  `PriceLevel` INT,
  `ABCSaleQty` INT,
  `ABCSaleValue` INT,
  `SkipSupplier` VARCHAR(255),
  `flexcategorycode` TINYINT(1),
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `CommodityCode` VARCHAR(50),
  `IsInActive` TINYINT(1),
  `UnitDescOld` VARCHAR(255),
  `ToBeVerified` TINYINT(1),
  `ProductNameOld` VARCHAR(255),
  `DivisionCode` VARCHAR(50),
  `Strength` VARCHAR(255),
  `ToBeVerified2` TINYINT(1),
  `Drugs` VARCHAR(255),
  `DrugsWithStrength` VARCHAR(255),
  PRIMARY KEY (`ProductCode`)
);

-- GenericPNetProduct (GenericPNetProduct.vb)
CREATE TABLE IF NOT EXISTS `PNetProducts` (
  `UserCode` VARCHAR(50),
  `ProductCode` INT,
  `ProductName` VARCHAR(255),
  `CategoryID` INT,
  `CreationDate` DATETIME,
  `ManufacturerCode` VARCHAR(50),
  `ManufacturerName` VARCHAR(255),
  `SupplierCode` VARCHAR(50),
  `AlternateSupplierCodes` VARCHAR(255),
  `AlternateProductCodes` VARCHAR(255),
  `UnitDescription` VARCHAR(255),
  `BulkDescription` VARCHAR(255),
  `PackageInformation` VARCHAR(255),
  `Remarks` VARCHAR(255),
  `MinimumStockLevel` DOUBLE,
  `MaximumStockLevel` DOUBLE,
  `MinMaxRatio` DOUBLE,
  `ProductType` INT,
  `ScheduleCode` INT,
  `TaxID` INT,
  `StandardMargin` DOUBLE,
  `ROPRatio` DOUBLE,
  `CostCentre` INT,
  `OrderUnit` INT,
  `CashDiscountEligibility` INT,
  `FreeScheme` INT,
  `TransactionID` INT,
  `AllowFractions` TINYINT(1),
  `OldCode` VARCHAR(50),
  `SubLocation` VARCHAR(255),
  `StockReceived` INT,
  `PurchaseUnit` DOUBLE,
  `PurchasePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `SalePrice` DOUBLE,
  `OfferType` VARCHAR(255),
  `FreeUnit` INT,
  `TotalAmount` DOUBLE,
  `TotalTax` DOUBLE,
  `BatchDescription` VARCHAR(255),
  `PurchaseTaxCode` INT,
  `SalesTaxCode` INT,
  `ExpiryDate` DATETIME,
  `ItemCost` DOUBLE,
  `TaxAmount` DOUBLE,
  `MRP` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `Margin` DOUBLE,
  `StockCheckDate` DATETIME,
  `OrderQuantity` DOUBLE,
  `MarkForOrder` TINYINT(1),
  `PackageID` INT,
  `Weight` DOUBLE,
  `UnitOfMeasure` INT,
  `BookProductCode` INT,
  `ReSaleTaxApplicable` INT,
  `CategoryCode` VARCHAR(50),
  `AutoMinMaxRatio` DOUBLE,
  `AllowDirectInward` INT,
  `StockType` SMALLINT,
  `SubCategory` VARCHAR(255),
  `StockAdjustmentDate` DATETIME,
  `LPName` VARCHAR(255),
  `UniversalProductCode` INT,
  `MatchedDate` DATETIME,
  `ProtectedProducts` TINYINT(1),
  `ProductFullName` VARCHAR(255),
  `BarCodeDescription` VARCHAR(255),
  `TempOrderNo` INT,
  `TempOrderDate` DATETIME,
  `SelectedSupplier` VARCHAR(255),
  `OrderAllID` INT,
  `SoldProductID` INT,
  `WantedBookID` INT,
  `CalculatedOrderQty` DOUBLE,
  `BatchandExpiryCompulsory` TINYINT(1),
  `BatchStockforWantedBook` DOUBLE,
  `AllID` INT,
  `CalculatedOrderValue` DOUBLE,
  `UnitBasedBilling` TINYINT(1),
  `DoNotCheckStock` TINYINT(1),
  `AcceptRate` TINYINT(1),
  `PriceLevel` INT,
  `ABCSaleQty` INT,
  `ABCSaleValue` INT,
  `SkipSupplier` VARCHAR(255),
  `FlexCategoryCode` TINYINT(1),
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `CommodityCode` VARCHAR(50),
  `IsExport` TINYINT(1),
  `ExportDate` DATETIME,
  `IsInActive` TINYINT(1),
  `UserNumber` INT,
  `UserType` INT
);

-- GenericPNetWProduct (GenericPNetWProduct.vb)
CREATE TABLE IF NOT EXISTS `PNetWProducts` (
  `SupplierCode` VARCHAR(50),
  `Productcode` INT,
  `ProductName` VARCHAR(255),
  `UniversalProductCode` INT,
  `OrderQuantity` DOUBLE,
  `FreeQuantity` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `DiscountAmount` DOUBLE,
  `OfferText` VARCHAR(255),
  `Remarks` VARCHAR(255)
);

-- GenericPNetPreferedSupplier (GenericPNetPreferedSupplier.vb)
CREATE TABLE IF NOT EXISTS `PNetPreferedSuppliers` (
  `CustomerCode` VARCHAR(50),
  `SupplierCode` VARCHAR(50),
  `OrderPriority` INT
);

-- GenericPNetWishListProduct (GenericPNetWishListProduct.vb)
CREATE TABLE IF NOT EXISTS `PNetWishListProducts` (
  `CustomerCode` VARCHAR(50),
  `SupplierCode` VARCHAR(50),
  `ProductCode` INT,
  `ProductName` VARCHAR(255),
  `LastPurchasedDate` DATETIME,
  `LastPurchasedQuantity` DOUBLE
);

-- GenericPNetOrderHeader (GenericPNetOrderHeader.vb)
CREATE TABLE IF NOT EXISTS `PNetOrderHeader` (
  `SupplierCode` VARCHAR(50),
  `OrderNumber` INT,
  `OrderDate` DATETIME,
  `RetailerCode` VARCHAR(50),
  `NoOfItems` INT,
  `TotalValue` DOUBLE
);

-- GenericPNetOrderDetail (GenericPNetOrderDetail.vb)
CREATE TABLE IF NOT EXISTS `PNetOrderDetail` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `SupplierCode` VARCHAR(50),
  `OrderNumber` INT,
  `OrderDate` DATETIME,
  `ProductName` VARCHAR(255),
  `ProductCode` INT,
  `ProductMRP` DOUBLE,
  `Quantity` DOUBLE,
  `PriceToRetailer` DOUBLE,
  `ApproxValue` DOUBLE,
  PRIMARY KEY (`ID`)
);

-- GenericPNetNonMembersOrderHeader (GenericPNetNonMembersOrderHeader.vb)
CREATE TABLE IF NOT EXISTS `PNetNonMembersOrderHeader` (
  `SupplierCode` VARCHAR(50),
  `OrderNumber` INT,
  `OrderDate` DATETIME,
  `RetailerName` VARCHAR(255),
  `Address` VARCHAR(255),
  `City` VARCHAR(255),
  `ContactNumber` VARCHAR(255),
  `ContactPerson` VARCHAR(255),
  `EmailID` VARCHAR(255),
  `NoOfItems` INT,
  `TotalValue` DOUBLE
);

-- GenericPNetMfr4SS (GenericPNetMfr4SS.vb)
CREATE TABLE IF NOT EXISTS `PNetMfr4SS` (
  `ManufacturerCode` VARCHAR(50) NOT NULL,
  `ManufacturerName` VARCHAR(255),
  PRIMARY KEY (`ManufacturerCode`)
);

-- GenericPNetManufacturerwiseStockAndSale (GenericPNetManufacturerwiseStockAndSale.vb)
CREATE TABLE IF NOT EXISTS `PNetManufacturerwiseStockAndSale` (
  `ManufacturerCode` VARCHAR(50),
  `ProductCode` INT,
  `ProductName` VARCHAR(255),
  `OpeningStock` DOUBLE,
  `Receipt` DOUBLE,
  `PrevSale` DOUBLE,
  `Sales` DOUBLE,
  `SalesFree` DOUBLE,
  `Adjustment` DOUBLE,
  `ClosingStock` DOUBLE,
  `StockFree` DOUBLE,
  `StockValue` DOUBLE,
  `StockValueWithoutTax` DOUBLE,
  `SaleValue` DOUBLE,
  `SaleValueWithoutTax` DOUBLE,
  `PendingOrder` DOUBLE,
  `MonthOfStatistics` DATETIME
);

-- GenericExecutiveRegister (GenericExecutiveRegister.vb)
CREATE TABLE IF NOT EXISTS `ExecutiveRegister` (
  `ExecutiveID` INT NOT NULL,
  `Name` VARCHAR(255),
  `CompanyName` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `City` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `EmailID` VARCHAR(255),
  `PhoneNumber` VARCHAR(255),
  `Division` VARCHAR(255),
  `Designation` VARCHAR(255),
  `UserID` VARCHAR(50),
  `Password` VARCHAR(255),
  `RegisteredOn` DATETIME,
  `IsActive` TINYINT UNSIGNED,
  PRIMARY KEY (`ExecutiveID`)
);

-- GenericExecutiveDistributorLink (GenericExecutiveDistributorLink.vb)
CREATE TABLE IF NOT EXISTS `ExecutiveDistributorLink` (
  `ExecutiveID` INT,
  `DistributorCode` VARCHAR(50),
  `RequestedOn` DATETIME,
  `IsApproved` TINYINT(1),
  `ApprovedOn` DATETIME,
  `DivisionCode` VARCHAR(50),
  `DivisionName` VARCHAR(255)
);

-- GenericExecutiveDistributorLinkApproved (GenericExecutiveDistributorLinkApproved.vb)
CREATE TABLE IF NOT EXISTS `ExecutiveDistributorLinkApproved` (
  `ExecutiveID` INT,
  `DistributorCode` VARCHAR(50),
  `RequestedOn` DATETIME,
  `IsApproved` TINYINT(1),
  `ApprovedOn` DATETIME,
  `DivisionCode` VARCHAR(50),
  `DivisionName` VARCHAR(255),
  `ModifiedOn` DATETIME
);

-- GenericExecutiveLog (GenericExecutiveLog.vb)
CREATE TABLE IF NOT EXISTS `ExecutiveLog` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `DistributorCode` VARCHAR(50),
  `ExecutiveID` INT,
  `LogDate` DATETIME,
  `LogTime` DATETIME,
  `IPAddress` VARCHAR(255),
  PRIMARY KEY (`ID`)
);

-- GenericPopUpMessage (GenericPopUpMessage.vb)
CREATE TABLE IF NOT EXISTS `PopUpMessage` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `DivisionCode` VARCHAR(50),
  `Subject` VARCHAR(255),
  `Message` TEXT,
  `IsActive` TINYINT(1),
  `CreatedBy` VARCHAR(255),
  `ModifiedBy` VARCHAR(255),
  `CreatedDate` DATETIME,
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`Id`)
);

-- GenericPopUpMes (GenericPopUpMes.vb)
CREATE TABLE IF NOT EXISTS `h_PopUpMessage` (
  `Id` INT NOT NULL AUTO_INCREMENT,
  `DivisionCode` VARCHAR(50),
  `Subject` VARCHAR(255),
  `Message` TEXT,
  `CreatedDate` DATETIME,
  `CreatedBy` VARCHAR(255),
  PRIMARY KEY (`Id`)
);

-- GenericPNetAdvtis (GenericPNetAdvtis.vb)
CREATE TABLE IF NOT EXISTS `PNetAdvtis` (
  `Category` VARCHAR(255),
  `ImageUrl` VARCHAR(255),
  `AlternateText` VARCHAR(255),
  `NavigateUrl` VARCHAR(255),
  `Impressions` INT,
  `FromDate` DATETIME,
  `ToDate` DATETIME
);

-- GenericReportSetting (GenericReportSetting.vb)
CREATE TABLE IF NOT EXISTS `ReportSettings` (
  `ReportName` VARCHAR(255),
  `Settings` TEXT,
  `UserName` VARCHAR(255)
);

-- ---------------------------------------------------------------------------------------------
-- Tables the procedures below read besides the 28 row tables
-- ---------------------------------------------------------------------------------------------

-- Divisions: PNetDivision.GetDivision reads "select Divisioncode,DivisionName from Divisions".
CREATE TABLE IF NOT EXISTS `Divisions` (
  `DivisionCode` VARCHAR(50) NOT NULL,
  `DivisionName` VARCHAR(255),
  PRIMARY KEY (`DivisionCode`)
);

-- Drugs of each universal product (013 DrugsAndStrength reads DrugCode, DrugStrength from it and
-- writes UniversalProducts.Drugs / DrugsWithStrength), and the drug names they refer to.
CREATE TABLE IF NOT EXISTS `DrugProductLink` (
  `ProductCode` INT NOT NULL,
  `DrugCode` INT NOT NULL,
  `DrugStrength` VARCHAR(100),
  PRIMARY KEY (`ProductCode`, `DrugCode`)
);

CREATE TABLE IF NOT EXISTS `Drugs` (
  `DrugCode` INT NOT NULL,
  `DrugName` VARCHAR(255),
  PRIMARY KEY (`DrugCode`)
);

-- ---------------------------------------------------------------------------------------------
-- Procedures called by name from 010 (Fennoren.PNet.Data4Sql). Parameter names and order are
-- those the callers give; inside the bodies every column is qualified, because a parameter
-- hides a column of the same name.
-- Member types (PNetMembers.CustomerType, PNetRegister.CustomerType): 1 = retail, 2 = wholesale.
-- ---------------------------------------------------------------------------------------------

DELIMITER //

-- Executives ----------------------------------------------------------------------------------

-- Executives waiting for the wholesaler's approval (ExecutiveDistributorLink.GetExecutives).
CREATE OR REPLACE PROCEDURE `PnSp_AList4Executives`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, r.CompanyName, r.Division, r.Designation, r.UserID,
         r.EmailID, r.PhoneNumber, r.City, l.RequestedOn
    FROM ExecutiveDistributorLink l
    JOIN ExecutiveRegister r ON r.ExecutiveID = l.ExecutiveID
   WHERE l.DistributorCode = WCode AND IFNULL(l.IsApproved, 0) = 0
   ORDER BY l.RequestedOn, r.ExecutiveID;
END //

-- Executives the wholesaler has approved (ExecutiveDistributorLink.GetApprovedExecutives).
CREATE OR REPLACE PROCEDURE `PnSp_AList4ApprovedExecutives`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, r.CompanyName, r.Division, r.Designation, r.UserID,
         r.EmailID, r.PhoneNumber, r.City, l.RequestedOn, l.ApprovedOn
    FROM ExecutiveDistributorLink l
    JOIN ExecutiveRegister r ON r.ExecutiveID = l.ExecutiveID
   WHERE l.DistributorCode = WCode AND l.IsApproved = 1
   ORDER BY r.Name, r.ExecutiveID;
END //

-- Wholesalers an executive has asked for and that have not approved yet
-- (ExecutiveDistributorLink.GetPendingDistributors).
CREATE OR REPLACE PROCEDURE `PnSp_AList4PendingDistributors`(IN `Eid` INT)
BEGIN
  SELECT l.DistributorCode, g.SubscriberName AS DistributorName, l.RequestedOn
    FROM ExecutiveDistributorLink l
    LEFT JOIN PNetRegister g ON g.UniversalCustomerCode = l.DistributorCode
   WHERE l.ExecutiveID = Eid AND IFNULL(l.IsApproved, 0) = 0
   ORDER BY l.RequestedOn, l.DistributorCode;
END //

-- Registered wholesalers (PNetRegister.GetWholeSalers).
CREATE OR REPLACE PROCEDURE `PnSp_AList4WholeSalers`()
BEGIN
  SELECT g.UniversalCustomerCode AS DistributorCode, g.SubscriberName AS DistributorName,
         c.CityName AS City, g.PhoneNo, g.EmailId
    FROM PNetRegister g
    LEFT JOIN PNetCity c ON c.CityCode = g.City
   WHERE g.CustomerType = 2
   ORDER BY g.SubscriberName;
END //

-- Log-ins of the executives of one wholesaler, newest first (ExecutiveLog.GetExecutiveLog).
CREATE OR REPLACE PROCEDURE `PnSp_GetExecutiveLog`(IN `Dcode` VARCHAR(50))
BEGIN
  SELECT g.ID, g.ExecutiveID, r.Name, r.UserID, g.LogDate, g.LogTime, g.IPAddress
    FROM ExecutiveLog g
    LEFT JOIN ExecutiveRegister r ON r.ExecutiveID = g.ExecutiveID
   WHERE g.DistributorCode = Dcode
   ORDER BY g.LogTime DESC, g.ID DESC;
END //

-- The wholesaler turns an executive down: the request and any approved divisions go.
CREATE OR REPLACE PROCEDURE `pnSp_RejectExecutive`(IN `ExecutiveID` INT, IN `WCode` VARCHAR(50))
BEGIN
  DELETE FROM ExecutiveDistributorLinkApproved
   WHERE ExecutiveDistributorLinkApproved.ExecutiveID = ExecutiveID
     AND ExecutiveDistributorLinkApproved.DistributorCode = WCode;
  DELETE FROM ExecutiveDistributorLink
   WHERE ExecutiveDistributorLink.ExecutiveID = ExecutiveID
     AND ExecutiveDistributorLink.DistributorCode = WCode;
END //

-- The wholesaler accepts the executives waiting for it: each pending request is approved, copied
-- to ExecutiveDistributorLinkApproved, and its executive made active. The wholesaler is found by
-- its code; the name is not needed for that.
CREATE OR REPLACE PROCEDURE `pnSp_AcceptExecutive`(IN `DCode` VARCHAR(50), IN `DName` VARCHAR(255))
BEGIN
  INSERT INTO ExecutiveDistributorLinkApproved
         (ExecutiveID, DistributorCode, RequestedOn, IsApproved, ApprovedOn, DivisionCode, DivisionName, ModifiedOn)
  SELECT l.ExecutiveID, l.DistributorCode, l.RequestedOn, 1, NOW(), l.DivisionCode, l.DivisionName, NOW()
    FROM ExecutiveDistributorLink l
   WHERE l.DistributorCode = DCode AND IFNULL(l.IsApproved, 0) = 0;
  UPDATE ExecutiveRegister r
    JOIN ExecutiveDistributorLink l ON l.ExecutiveID = r.ExecutiveID
     SET r.IsActive = 1
   WHERE l.DistributorCode = DCode AND IFNULL(l.IsApproved, 0) = 0;
  UPDATE ExecutiveDistributorLink l
     SET l.IsApproved = 1, l.ApprovedOn = NOW()
   WHERE l.DistributorCode = DCode AND IFNULL(l.IsApproved, 0) = 0;
END //

-- Wholesalers an executive is linked to (ExecutiveRegister.GetDistributor).
CREATE OR REPLACE PROCEDURE `ssp_ExecutiveReport`(IN `Eid` INT)
BEGIN
  SELECT l.DistributorCode, g.SubscriberName AS DistributorName, l.DivisionCode, l.DivisionName,
         l.RequestedOn, l.IsApproved, l.ApprovedOn
    FROM ExecutiveDistributorLink l
    LEFT JOIN PNetRegister g ON g.UniversalCustomerCode = l.DistributorCode
   WHERE l.ExecutiveID = Eid
   ORDER BY g.SubscriberName, l.DistributorCode;
END //

-- The same for one wholesaler (ExecutiveDistributorLink.GetDistributor4VMS).
CREATE OR REPLACE PROCEDURE `ssp_ExecutiveReport4VMS`(IN `EID` INT, IN `DCode` VARCHAR(50))
BEGIN
  SELECT l.DistributorCode, g.SubscriberName AS DistributorName, l.DivisionCode, l.DivisionName,
         l.RequestedOn, l.IsApproved, l.ApprovedOn
    FROM ExecutiveDistributorLink l
    LEFT JOIN PNetRegister g ON g.UniversalCustomerCode = l.DistributorCode
   WHERE l.ExecutiveID = EID AND l.DistributorCode = DCode;
END //

-- Members (PNetMember.GetMembers) ---------------------------------------------------------------

CREATE OR REPLACE PROCEDURE `ssp_GetAllMembers4PNet`()
BEGIN
  SELECT m.UserCode, m.UserName, m.LicenseNumber, m.Address1, m.Address2, m.Address3,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State,
         m.ContactPerson, m.Phone, m.Email, m.CustomerType
    FROM PNetMembers m
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetRetailMembers4PNet`()
BEGIN
  SELECT m.UserCode, m.UserName, m.LicenseNumber, m.Address1, m.Address2, m.Address3,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State,
         m.ContactPerson, m.Phone, m.Email, m.CustomerType
    FROM PNetMembers m
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   WHERE m.CustomerType = '1'
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetWholesaleMembers4PNet`()
BEGIN
  SELECT m.UserCode, m.UserName, m.LicenseNumber, m.Address1, m.Address2, m.Address3,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State,
         m.ContactPerson, m.Phone, m.Email, m.CustomerType
    FROM PNetMembers m
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   WHERE m.CustomerType = '2'
   ORDER BY m.UserName;
END //

-- Wholesalers a retailer may pick as preferred suppliers.
CREATE OR REPLACE PROCEDURE `ssp_GetPrefSup4PNet`()
BEGIN
  SELECT m.UserCode AS SupplierCode, m.UserName AS SupplierName,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State
    FROM PNetMembers m
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   WHERE m.CustomerType = '2'
   ORDER BY m.UserName;
END //

-- Preferred suppliers (PNetPreferedSupplier) ---------------------------------------------------

CREATE OR REPLACE PROCEDURE `ssp_DelPNetPreferedSuppliers`(IN `CustomerCode` VARCHAR(50))
BEGIN
  DELETE FROM PNetPreferedSuppliers WHERE PNetPreferedSuppliers.CustomerCode = CustomerCode;
END //

-- Removes one supplier from the list; the suppliers after it move up one place.
CREATE OR REPLACE PROCEDURE `ssp_DeletePreferedSuppliers`(IN `CustomerCode` VARCHAR(50), IN `SupplierCode` VARCHAR(50))
BEGIN
  DECLARE vPriority INT DEFAULT NULL;
  SELECT MIN(p.OrderPriority) INTO vPriority FROM PNetPreferedSuppliers p
   WHERE p.CustomerCode = CustomerCode AND p.SupplierCode = SupplierCode;
  DELETE FROM PNetPreferedSuppliers
   WHERE PNetPreferedSuppliers.CustomerCode = CustomerCode
     AND PNetPreferedSuppliers.SupplierCode = SupplierCode;
  IF vPriority IS NOT NULL THEN
    UPDATE PNetPreferedSuppliers p SET p.OrderPriority = p.OrderPriority - 1
     WHERE p.CustomerCode = CustomerCode AND p.OrderPriority > vPriority;
  END IF;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPreferedSuppliers4AList`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT p.SupplierCode, IFNULL(m.UserName, '') AS SupplierName, p.OrderPriority
    FROM PNetPreferedSuppliers p
    LEFT JOIN PNetMembers m ON m.UserCode = p.SupplierCode
   WHERE p.CustomerCode = CustomerCode
   ORDER BY p.OrderPriority, SupplierName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPrefSup4PNetPrefer`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT IFNULL(m.UserName, '') AS SupplierName, p.SupplierCode,
         c.CityName AS City, d.DistrictName AS District, s.StateName AS State, p.OrderPriority
    FROM PNetPreferedSuppliers p
    LEFT JOIN PNetMembers m ON m.UserCode = p.SupplierCode
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetDistrict d ON d.DistrictCode = m.DistrictCode
    LEFT JOIN PNetState s ON s.StateCode = m.StateCode
   WHERE p.CustomerCode = CustomerCode
   ORDER BY p.OrderPriority, SupplierName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetCount4PrefSupplier`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT COUNT(*) AS SupplierCount FROM PNetPreferedSuppliers p WHERE p.CustomerCode = CustomerCode;
END //

-- Supplier lists of the wholesaler-offer page (PNetWProduct.GetSuppliers4WP) and of the priority
-- page (PNetPreferedSupplier.GetPrefSup4CustomerWise): UserName / UserCode, as those pages bind.
CREATE OR REPLACE PROCEDURE `ssp_GetAllSuppliers4WProduct`()
BEGIN
  SELECT m.UserCode, m.UserName FROM PNetMembers m WHERE m.CustomerType = '2' ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPrefSup4WProduct`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT p.SupplierCode AS UserCode, IFNULL(m.UserName, p.SupplierCode) AS UserName, p.OrderPriority
    FROM PNetPreferedSuppliers p
    LEFT JOIN PNetMembers m ON m.UserCode = p.SupplierCode
   WHERE p.CustomerCode = CustomerCode
   ORDER BY p.OrderPriority, UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetDistrictWiseSuppliers4WProduct`(IN `DistrictCode` INT)
BEGIN
  SELECT m.UserCode, m.UserName FROM PNetMembers m
   WHERE m.CustomerType = '2' AND m.DistrictCode = DistrictCode
   ORDER BY m.UserName;
END //

-- Suppliers of a universal product (UniversalProduct) ------------------------------------------
-- A supplier has the product when one of its PNetProducts rows points at it; its price is that
-- row's MRP and sale price, its offer the wholesaler's offer text (PNetWProducts) or else the
-- product's own offer.

CREATE OR REPLACE PROCEDURE `ssp_GetAllSuppliers`(IN `upCode` INT, IN `StateCode` VARCHAR(50))
BEGIN
  SELECT m.UserCode AS SupplierCode, m.UserName AS SupplierName, m.Address1 AS Address,
         c.CityName AS City, m.Phone, p.MRP, p.SalePrice AS RetailerPrice,
         COALESCE(w.OfferText, p.OfferType) AS Offer
    FROM PNetProducts p
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE p.UniversalProductCode = upCode AND (StateCode IS NULL OR m.StateCode = StateCode)
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPreferedSuppliers`(IN `upCode` INT, IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT m.UserCode AS SupplierCode, m.UserName AS SupplierName, m.Address1 AS Address,
         c.CityName AS City, m.Phone, p.MRP, p.SalePrice AS RetailerPrice,
         COALESCE(w.OfferText, p.OfferType) AS Offer, s.OrderPriority
    FROM PNetPreferedSuppliers s
    JOIN PNetProducts p ON p.UserCode = s.SupplierCode
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE s.CustomerCode = CustomerCode AND p.UniversalProductCode = upCode
   ORDER BY s.OrderPriority, m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetDistrictWiseSuppliers`(IN `upCode` INT, IN `districtCode` INT)
BEGIN
  SELECT m.UserCode AS SupplierCode, m.UserName AS SupplierName, m.Address1 AS Address,
         c.CityName AS City, m.Phone, p.MRP, p.SalePrice AS RetailerPrice,
         COALESCE(w.OfferText, p.OfferType) AS Offer
    FROM PNetProducts p
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE p.UniversalProductCode = upCode AND m.DistrictCode = districtCode
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetSuppliers4UProduct`(IN `upCode` INT, IN `cityCode` INT)
BEGIN
  SELECT m.UserCode AS SupplierCode, m.UserName AS SupplierName, m.Address1 AS Address,
         c.CityName AS City, m.Phone, p.MRP, p.SalePrice AS RetailerPrice,
         COALESCE(w.OfferText, p.OfferType) AS Offer
    FROM PNetProducts p
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetCity c ON c.CityCode = m.CityCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE p.UniversalProductCode = upCode AND m.CityCode = cityCode
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetSupplier4Order`(IN `UniversalProductCode` INT)
BEGIN
  SELECT m.UserName AS SupplierName, m.UserCode AS SupplierCode,
         COALESCE(w.OfferText, p.OfferType) AS Offer, p.MRP, p.SalePrice AS RetailerPrice
    FROM PNetProducts p
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE p.UniversalProductCode = UniversalProductCode
   ORDER BY m.UserName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPrefSupplier4Order`(IN `UniversalProductCode` INT, IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT m.UserName AS SupplierName, m.UserCode AS SupplierCode,
         COALESCE(w.OfferText, p.OfferType) AS Offer, p.MRP, p.SalePrice AS RetailerPrice, s.OrderPriority
    FROM PNetPreferedSuppliers s
    JOIN PNetProducts p ON p.UserCode = s.SupplierCode
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE s.CustomerCode = CustomerCode AND p.UniversalProductCode = UniversalProductCode
   ORDER BY s.OrderPriority, m.UserName;
END //

-- The retailer's first preferred supplier that has the product.
CREATE OR REPLACE PROCEDURE `ssp_GetPriorityPrefSupplier4Order`(IN `UniversalProductCode` INT, IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT m.UserName AS SupplierName, m.UserCode AS SupplierCode,
         COALESCE(w.OfferText, p.OfferType) AS Offer, p.MRP, p.SalePrice AS RetailerPrice
    FROM PNetPreferedSuppliers s
    JOIN PNetProducts p ON p.UserCode = s.SupplierCode
    JOIN PNetMembers m ON m.UserCode = p.UserCode
    LEFT JOIN PNetWProducts w ON w.SupplierCode = p.UserCode AND w.UniversalProductCode = p.UniversalProductCode
   WHERE s.CustomerCode = CustomerCode AND p.UniversalProductCode = UniversalProductCode
   ORDER BY s.OrderPriority, m.UserName
   LIMIT 1;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetDivision4OrderPOFile`(IN `UniversalProductCode` INT)
BEGIN
  SELECT v.DivisionCode, v.DivisionName
    FROM UniversalProducts u
    JOIN PNetDivisions v ON v.DivisionCode = u.DivisionCode
   WHERE u.ProductCode = UniversalProductCode
   LIMIT 1;
END //

-- Drugs and equivalent products ---------------------------------------------------------------
-- UniversalProducts.Drugs holds the product's drug codes, each zero-padded to five digits, in
-- DrugCode order; DrugsWithStrength their strengths in the same order (013 DrugsAndStrength).
-- Type 1 asks for the same strengths as well; any other Type for the same drugs at any strength.

CREATE OR REPLACE PROCEDURE `ssp_GetDrugs4UProduct`(IN `upCode` INT)
BEGIN
  SELECT l.DrugCode, IFNULL(g.DrugName, '') AS DrugName, IFNULL(l.DrugStrength, '') AS DrugStrength
    FROM DrugProductLink l
    LEFT JOIN Drugs g ON g.DrugCode = l.DrugCode
   WHERE l.ProductCode = upCode
   ORDER BY l.DrugCode;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetEquivalentProducts`(IN `PCode` INT, IN `Type` INT)
BEGIN
  SELECT e.ProductCode, e.ProductName, f.ManuFacturerName AS Manufacturer, e.UnitDescription,
         e.MRP, e.DrugsWithStrength AS Strength
    FROM UniversalProducts u
    JOIN UniversalProducts e ON e.Drugs = u.Drugs AND e.ProductCode <> u.ProductCode
    LEFT JOIN PNetManufacturers f ON f.ManufacturerCode = e.ManufacturerCode
   WHERE u.ProductCode = PCode AND u.Drugs <> ''
     AND (`Type` <> 1 OR e.DrugsWithStrength = u.DrugsWithStrength)
   ORDER BY e.ProductName, e.ProductCode;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetEquivalentProducts4Drugs`(IN `DCode` VARCHAR(255), IN `DStrength` VARCHAR(255), IN `Type` INT)
BEGIN
  SELECT e.ProductCode, e.ProductName, f.ManuFacturerName AS Manufacturer, e.UnitDescription,
         e.MRP, e.DrugsWithStrength AS Strength
    FROM UniversalProducts e
    LEFT JOIN PNetManufacturers f ON f.ManufacturerCode = e.ManufacturerCode
   WHERE DCode <> '' AND e.Drugs = DCode
     AND (`Type` <> 1 OR e.DrugsWithStrength = DStrength)
   ORDER BY e.ProductName, e.ProductCode;
END //

-- Products made of the given number of drugs.
CREATE OR REPLACE PROCEDURE `ssp_GetEquivalenceProducts`(IN `Count` INT)
BEGIN
  SELECT e.ProductCode, e.ProductName, f.ManuFacturerName AS Manufacturer, e.Drugs, e.DrugsWithStrength
    FROM UniversalProducts e
    LEFT JOIN PNetManufacturers f ON f.ManufacturerCode = e.ManufacturerCode
   WHERE CHAR_LENGTH(e.Drugs) = `Count` * 5
   ORDER BY e.Drugs, e.ProductName;
END //

-- Wish lists (PNetWishListProduct) -------------------------------------------------------------

CREATE OR REPLACE PROCEDURE `ssp_GetPNetWLProducts`(IN `SupplierCode` VARCHAR(50), IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT w.ProductCode, w.ProductName, w.LastPurchasedDate, w.LastPurchasedQuantity,
         p.MRP, p.SalePrice AS RetailerPrice
    FROM PNetWishListProducts w
    LEFT JOIN PNetProducts p ON p.UserCode = w.SupplierCode AND p.ProductCode = w.ProductCode
   WHERE w.SupplierCode = SupplierCode AND w.CustomerCode = CustomerCode
   ORDER BY w.ProductName;
END //

-- Suppliers the retailer has wish lists for, with the number of products in each.
CREATE OR REPLACE PROCEDURE `ssp_GetPreparedSuppliers4WLProduct`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT w.SupplierCode, IFNULL(m.UserName, w.SupplierCode) AS SupplierName, COUNT(*) AS `No of Items`
    FROM PNetWishListProducts w
    LEFT JOIN PNetMembers m ON m.UserCode = w.SupplierCode
   WHERE w.CustomerCode = CustomerCode
   GROUP BY w.SupplierCode, m.UserName
   ORDER BY SupplierName;
END //

-- Retailers whose wish lists the supplier has received.
CREATE OR REPLACE PROCEDURE `ssp_GetReceivedCustomers4WLProduct`(IN `SupplierCode` VARCHAR(50))
BEGIN
  SELECT w.CustomerCode, IFNULL(m.UserName, w.CustomerCode) AS CustomerName, COUNT(*) AS `No of Items`
    FROM PNetWishListProducts w
    LEFT JOIN PNetMembers m ON m.UserCode = w.CustomerCode
   WHERE w.SupplierCode = SupplierCode
   GROUP BY w.CustomerCode, m.UserName
   ORDER BY CustomerName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetPreProdSupName4WLProduct`(IN `SupplierCode` VARCHAR(50), IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT w.ProductCode, w.ProductName, w.LastPurchasedDate, w.LastPurchasedQuantity,
         w.SupplierCode, IFNULL(m.UserName, w.SupplierCode) AS SupplierName
    FROM PNetWishListProducts w
    LEFT JOIN PNetMembers m ON m.UserCode = w.SupplierCode
   WHERE w.SupplierCode = SupplierCode AND w.CustomerCode = CustomerCode
   ORDER BY w.ProductName;
END //

-- The retailer's wish list for one supplier, priced from the supplier's products.
CREATE OR REPLACE PROCEDURE `ssp_GetProductList4Order`(IN `SupplierCode` VARCHAR(50), IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT w.ProductName, w.ProductCode, p.MRP, p.SalePrice AS RetailerPrice
    FROM PNetWishListProducts w
    LEFT JOIN PNetProducts p ON p.UserCode = w.SupplierCode AND p.ProductCode = w.ProductCode
   WHERE w.SupplierCode = SupplierCode AND w.CustomerCode = CustomerCode
   ORDER BY w.ProductName;
END //

-- Order copies (PNetOrderHeader, PNetOrderDetail, PNetNonMembersOrderHeader) ---------------------
-- Dates are whole days: toDate takes in every order of that day.

CREATE OR REPLACE PROCEDURE `ssp_GetCustName4OrderCopies`(IN `SupplierCode` VARCHAR(50))
BEGIN
  SELECT DISTINCT h.RetailerCode AS CustomerCode, IFNULL(m.UserName, h.RetailerCode) AS CustomerName
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.RetailerCode
   WHERE h.SupplierCode = SupplierCode
   ORDER BY CustomerName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetSupName4OrderCopies`(IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT DISTINCT h.SupplierCode AS SupplierCode, IFNULL(m.UserName, h.SupplierCode) AS SupplierName
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.SupplierCode
   WHERE h.RetailerCode = CustomerCode
   ORDER BY SupplierName;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetAllCustomer4OrdHead`(IN `SupplierCode` VARCHAR(50), IN `fromDate` DATETIME, IN `toDate` DATETIME)
BEGIN
  SELECT IFNULL(m.UserName, h.RetailerCode) AS CustomerName, h.RetailerCode AS CustomerCode,
         h.OrderNumber, h.OrderDate, h.NoOfItems AS NoOfItem, h.TotalValue
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.RetailerCode
   WHERE h.SupplierCode = SupplierCode
     AND h.OrderDate >= DATE(fromDate) AND h.OrderDate < DATE(toDate) + INTERVAL 1 DAY
   ORDER BY h.OrderDate, h.OrderNumber;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetSelectedCustomer4OrdHead`(IN `SupplierCode` VARCHAR(50), IN `fromDate` DATETIME, IN `toDate` DATETIME, IN `CustomerCode` VARCHAR(50))
BEGIN
  SELECT IFNULL(m.UserName, h.RetailerCode) AS CustomerName, h.RetailerCode AS CustomerCode,
         h.OrderNumber, h.OrderDate, h.NoOfItems AS NoOfItem, h.TotalValue
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.RetailerCode
   WHERE h.SupplierCode = SupplierCode AND h.RetailerCode = CustomerCode
     AND h.OrderDate >= DATE(fromDate) AND h.OrderDate < DATE(toDate) + INTERVAL 1 DAY
   ORDER BY h.OrderDate, h.OrderNumber;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetAllSupplier4OrdHead`(IN `CustomerCode` VARCHAR(50), IN `fromDate` DATETIME, IN `toDate` DATETIME)
BEGIN
  SELECT IFNULL(m.UserName, h.SupplierCode) AS SupplierName, h.SupplierCode AS SupplierCode,
         h.OrderNumber, h.OrderDate, h.NoOfItems AS NoOfItem, h.TotalValue
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.SupplierCode
   WHERE h.RetailerCode = CustomerCode
     AND h.OrderDate >= DATE(fromDate) AND h.OrderDate < DATE(toDate) + INTERVAL 1 DAY
   ORDER BY h.OrderDate, h.OrderNumber;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetSelectedSupplier4OrdHead`(IN `CustomerCode` VARCHAR(50), IN `fromDate` DATETIME, IN `toDate` DATETIME, IN `SupplierCode` VARCHAR(50))
BEGIN
  SELECT IFNULL(m.UserName, h.SupplierCode) AS SupplierName, h.SupplierCode AS SupplierCode,
         h.OrderNumber, h.OrderDate, h.NoOfItems AS NoOfItem, h.TotalValue
    FROM PNetOrderHeader h
    LEFT JOIN PNetMembers m ON m.UserCode = h.SupplierCode
   WHERE h.RetailerCode = CustomerCode AND h.SupplierCode = SupplierCode
     AND h.OrderDate >= DATE(fromDate) AND h.OrderDate < DATE(toDate) + INTERVAL 1 DAY
   ORDER BY h.OrderDate, h.OrderNumber;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetCustomer4NonMembersOrdHead`(IN `SupplierCode` VARCHAR(50), IN `fromDate` DATETIME, IN `toDate` DATETIME)
BEGIN
  SELECT h.RetailerName AS CustomerName, h.OrderNumber, h.OrderDate, h.NoOfItems AS NoOfItem, h.TotalValue
    FROM PNetNonMembersOrderHeader h
   WHERE h.SupplierCode = SupplierCode
     AND h.OrderDate >= DATE(fromDate) AND h.OrderDate < DATE(toDate) + INTERVAL 1 DAY
   ORDER BY h.OrderDate, h.OrderNumber;
END //

CREATE OR REPLACE PROCEDURE `ssp_GetProduct4OrdDetail`(IN `SupplierCode` VARCHAR(50), IN `OrderNumber` INT)
BEGIN
  SELECT d.ProductName, d.ProductCode, d.Quantity, d.ProductMRP AS MRP,
         d.PriceToRetailer AS RetailerPrice, d.ApproxValue
    FROM PNetOrderDetail d
   WHERE d.SupplierCode = SupplierCode AND d.OrderNumber = OrderNumber
   ORDER BY d.ID;
END //

DELIMITER ;
