-- DShopaid: the tables of the row classes of 025 (Fennoren.DShopaid.Data4Sql), MariaDB dialect.
-- Each table has the columns the class's Generic* base (023) names, typed as its members; the
-- primary key is the column set the code looks a row up by (New <Class>("Col=...")), where
-- there is one. A few tables take columns their own SQL names (marked). h_<table> holds the
-- history rows that the classes read when asked to search history.

-- Left out: the tables of the row classes no code reads or sets a column of (their Generic*
-- base has no field):
--   AdmissionDischargeDetail BGTransferDetail BGTransferHeader BillTrackingMaster
--   Billtenderdetail CILoyaltyDetail CashPickup CustomerContactDetail DashboardProperties
--   FACostCategoryTrans FACostCentreTrans FALinkedCostCategory FALinkedCostCategoryTrans
--   FALinkedCostCentre FALinkedCostCentreTrans InsuranceProductDetail L_SchemeCategory
--   L_SchemeCategoryDetail LockDivisions MarginMatrix PaymentSlipInfo SchemeCategory
--   SchemeCategoryDetail SlabMasterCommission TierMaster TierProductLink UserinoutStatus
--   WaiterTableLink
-- The code names tables in varying case: run MariaDB with lower_case_table_names=1.

CREATE DATABASE IF NOT EXISTS DShopaid;
USE DShopaid;
-- Wide tables (Customers, Products, ...) pass InnoDB's worst-case row size check only with the
-- strict check off; DYNAMIC rows move long values off-page when they are stored.
SET SESSION innodb_strict_mode = OFF;

-- AdvanceChequeInfo4Customer
CREATE TABLE IF NOT EXISTS `AdvanceChequeInfo4Customer` (
  `Id` INT,
  `CustomerCode` INT,
  `SalesmanCode` INT,
  `CustomerBankCode` INT,
  `AreaCode` INT,
  `ReceivedDate` DATETIME,
  `DueDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ChequeDate` DATETIME,
  `ChequeAmount` DOUBLE,
  `Station` TINYINT UNSIGNED,
  `PaymentMode` TINYINT UNSIGNED,
  `LastModifiedDate` DATETIME,
  `LastModifiedUser` VARCHAR(255),
  `TransactionValidity` TINYINT(1),
  `Status` TINYINT UNSIGNED,
  `CreatedDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ShiftNumber` INT,
  `ShiftDate` DATETIME
);

-- AdvanceChequeInfo4Supplier
CREATE TABLE IF NOT EXISTS `AdvanceChequeInfo4Supplier` (
  `Id` INT,
  `SupplierCode` VARCHAR(255),
  `OurBankCode` INT,
  `ChequeNo` VARCHAR(255),
  `ChequeDate` DATETIME,
  `ChequeAmount` DOUBLE,
  `IssuedDate` DATETIME,
  `PaymentMode` TINYINT UNSIGNED,
  `LastModifiedDate` DATETIME,
  `LastModifiedUser` VARCHAR(255),
  `TransactionValidity` TINYINT(1),
  `Status` TINYINT UNSIGNED,
  `CreatedDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ShiftNumber` INT,
  `ShiftDate` DATETIME
);

-- AdvanceInfo
CREATE TABLE IF NOT EXISTS `AdvanceInfo` (
  `TransNumber` VARCHAR(255),
  `TransDate` DATETIME,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `CustomerCode` INT,
  `TransAmount` DOUBLE,
  `AdvancePaid` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `ReferenceSeries` VARCHAR(255),
  `TransactionValidity` INT,
  `ShiftNumber` INT,
  `ShiftDate` DATETIME
);

-- AgeGroup
CREATE TABLE IF NOT EXISTS `AgeGroup` (
  `AgeGroupCode` INT NOT NULL,
  `AgeGroupDescription` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`AgeGroupCode`)
);

-- AIOCDInfo
CREATE TABLE IF NOT EXISTS `AIOCDInfo` (
  `AIOCDCode` VARCHAR(255),
  `DistributorName` VARCHAR(255),
  `DivisionList` VARCHAR(255),
  `CityCode` INT,
  `StateCode` INT,
  `LastModificationDate` DATETIME
);

-- ChequeBookMaster
CREATE TABLE IF NOT EXISTS `ChequeBookMaster` (
  `ChequeBookId` INT,
  `BankCode` INT,
  `IssuedDate` DATETIME,
  `ChequeStartNo` INT,
  `ChequeEndNo` INT,
  `LastIssueNo` INT,
  `LastIssueDate` DATETIME,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- ChequeWriting
CREATE TABLE IF NOT EXISTS `ChequeWriting` (
  `Id` INT,
  `BankCode` INT,
  `ChequeBookID` INT,
  `ChequeNo` INT,
  `ChequeDate` DATETIME,
  `ChequeAmount` DOUBLE,
  `ChequeType` INT,
  `PartyType` INT,
  `PartyCode` VARCHAR(255),
  `PartyName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `TransDate` DATETIME,
  `SeriesTransId` INT,
  `Status` TINYINT UNSIGNED,
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ChequeMode` INT,
  `Remarks` TEXT,
  `PrintCount` INT
);

-- ChequePrintTemplate
CREATE TABLE IF NOT EXISTS `ChequePrintTemplate` (
  `TemplateId` INT,
  `TempName` VARCHAR(255),
  `BankId` INT,
  `Payee1X` DOUBLE,
  `Payee1Y` DOUBLE,
  `Payee1W` DOUBLE,
  `Payee1H` DOUBLE,
  `Payee2X` DOUBLE,
  `Payee2Y` DOUBLE,
  `Payee2W` DOUBLE,
  `Payee2H` DOUBLE,
  `AmtWord1X` DOUBLE,
  `AmtWord1Y` DOUBLE,
  `AmtWord1W` DOUBLE,
  `AmtWord1H` DOUBLE,
  `AmtWord2X` DOUBLE,
  `AmtWord2Y` DOUBLE,
  `AmtWord2W` DOUBLE,
  `AmtWord2H` DOUBLE,
  `AmtX` DOUBLE,
  `AmtY` DOUBLE,
  `AmtW` DOUBLE,
  `AmtH` DOUBLE,
  `AcPayOnlyX` DOUBLE,
  `AcPayOnlyY` DOUBLE,
  `PayableAtParX` DOUBLE,
  `PayableAtParY` DOUBLE,
  `NotAboveX` DOUBLE,
  `NotAboveY` DOUBLE,
  `AuthSignX` DOUBLE,
  `AuthSignY` DOUBLE,
  `StrikeX` DOUBLE,
  `StrikeY` DOUBLE,
  `StrikeW` DOUBLE,
  `StrikeH` DOUBLE,
  `BottomX` DOUBLE,
  `BottomY` DOUBLE,
  `Orientation` VARCHAR(255),
  `FontName` VARCHAR(255),
  `FontSize` DOUBLE,
  `FontStyle` VARCHAR(255),
  `ImgPath` VARCHAR(255),
  `PaperH` DOUBLE,
  `PaperW` DOUBLE,
  `Desc0X` DOUBLE,
  `Desc0Y` DOUBLE,
  `Desc0W` DOUBLE,
  `Desc0H` DOUBLE,
  `Desc1X` DOUBLE,
  `Desc1Y` DOUBLE,
  `Desc1W` DOUBLE,
  `Desc1H` DOUBLE,
  `Desc2X` DOUBLE,
  `Desc2Y` DOUBLE,
  `Desc2W` DOUBLE,
  `Desc2H` DOUBLE,
  `Desc3X` DOUBLE,
  `Desc3Y` DOUBLE,
  `Desc3W` DOUBLE,
  `Desc3H` DOUBLE,
  `Desc4X` DOUBLE,
  `Desc4Y` DOUBLE,
  `Desc4W` DOUBLE,
  `Desc4H` DOUBLE,
  `Desc5X` DOUBLE,
  `Desc5Y` DOUBLE,
  `Desc5W` DOUBLE,
  `Desc5H` DOUBLE,
  `Desc6X` DOUBLE,
  `Desc6Y` DOUBLE,
  `Desc6W` DOUBLE,
  `Desc6H` DOUBLE,
  `Desc7X` DOUBLE,
  `Desc7Y` DOUBLE,
  `Desc7W` DOUBLE,
  `Desc7H` DOUBLE,
  `BBottomX` DOUBLE,
  `BBottomY` DOUBLE,
  `BTopX` DOUBLE,
  `BTopY` DOUBLE,
  `DateX` DOUBLE,
  `DateY` DOUBLE,
  `DateW` DOUBLE,
  `DateH` VARCHAR(255)
);

-- ChangedOptionDetail
CREATE TABLE IF NOT EXISTS `ChangedOptionDetails` (
  `OptionGroupId` INT,
  `ParameterId` INT,
  `UserName` VARCHAR(255),
  `ChangedDate` DATETIME,
  `ChangedDateTime` DATETIME,
  `ChangedOptionType` TINYINT(1)
);

-- City
CREATE TABLE IF NOT EXISTS `City` (
  `CityCode` INT NOT NULL,
  `CityName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  `StateCode` INT,
  PRIMARY KEY (`CityCode`)
);

-- ChatInformation
CREATE TABLE IF NOT EXISTS `ChatInformation` (
  `ChatDate` DATETIME,
  `FromUser` VARCHAR(255),
  `Message` TEXT,
  `ToUser` VARCHAR(255),
  `MessageReceived` TINYINT(1)
);

-- Area
CREATE TABLE IF NOT EXISTS `Area` (
  `Areacode` INT NOT NULL,
  `Description` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  `StateCode` INT,
  `CityCode` INT,
  `LastBillAckNumber` INT,
  `LastBillAckPageNo` INT,
  PRIMARY KEY (`Areacode`)
);

-- AreaManager
CREATE TABLE IF NOT EXISTS `AreaManager` (
  `AManagerCode` INT,
  `AManagerName` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `RManagerCode` INT,
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `CityCode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `PhoneNo` VARCHAR(255),
  `CellNo` VARCHAR(255),
  `Emailid` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `Modifiedbyuser` VARCHAR(255),
  `Isactive` TINYINT(1)
);

-- AreaSalesmanLink
CREATE TABLE IF NOT EXISTS `AreaSalesmanLink` (
  `AreaCode` INT,
  `SalesmanCode` INT
);

-- AuditLog
CREATE TABLE IF NOT EXISTS `AuditLog` (
  `UserName` VARCHAR(255),
  `ModuleId` INT,
  `LoginDate` DATETIME,
  `LogoutDate` DATETIME,
  `SystemName` VARCHAR(255),
  `ClosedStatus` INT
);

-- AutoOrderInfo
CREATE TABLE IF NOT EXISTS `AutoOrderInformation` (
  `Serialnumber` INT,
  `Suppliercode` VARCHAR(255),
  `Suppliername` VARCHAR(255),
  `Productcodes` VARCHAR(255),
  `Numberofitemsordered` INT,
  `Orderquantity` VARCHAR(255),
  `Ordervalue` DOUBLE,
  `Orderprocessed` TINYINT(1)
);

-- AutoUpd
CREATE TABLE IF NOT EXISTS `AutoUpd` (
  `SystemName` VARCHAR(255),
  `ApplicationPath` VARCHAR(255),
  `LastLoginUser` VARCHAR(255),
  `LastLoginDate` DATETIME,
  `LastLoginVersion` INT,
  `CurrentVersion` INT,
  `AutoUpdDate` DATETIME,
  `ApplicationDate` DATETIME
);

-- BackDatedLog
CREATE TABLE IF NOT EXISTS `BackDatedLog` (
  `Seriestransid` INT,
  `Transno` VARCHAR(255),
  `Transdate` DATETIME,
  `Backdatetag` INT,
  `Transactionvalidity` SMALLINT,
  `Modificationcount` SMALLINT,
  `Exporttag` TINYINT(1),
  `Serverdate` DATETIME,
  `Servertime` DATETIME,
  `Username` VARCHAR(255),
  `Systemname` VARCHAR(255)
);

-- BackupDetails
CREATE TABLE IF NOT EXISTS `BackupDetails` (
  `SystemName` VARCHAR(255),
  `BackupPath` VARCHAR(255),
  `Bkupstatus` TINYINT(1)
);

-- BackupLog
CREATE TABLE IF NOT EXISTS `BackupLog` (
  `BkId` INT,
  `BkDate` DATETIME,
  `BkSystem` VARCHAR(255),
  `BkPath` VARCHAR(255),
  `LastBkTime` DATETIME,
  `Diffcnt` INT,
  `BkUser` VARCHAR(255),
  `Id` INT
);

-- BackupScheduler
CREATE TABLE IF NOT EXISTS `BackupScheduler` (
  `SystemName` VARCHAR(255),
  `BackupPath` VARCHAR(255),
  `Bkupstatus` TINYINT(1),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `LastModifiedTime` DATETIME,
  `BackupMode` TINYINT UNSIGNED,
  `UpdTag` TINYINT(1),
  `FullBackupFrequency` INT,
  `CheckfornextdayOperation` TINYINT(1),
  `BackupType` INT,
  `BackupStartingDate` DATETIME,
  `BackupEndingDate` DATETIME,
  `Id` INT,
  `LastBackupTime` DATETIME,
  `FullBackupTime` DATETIME,
  `BackupInprogress` INT,
  `DifferentialFrequency` INT
);

-- Bank
CREATE TABLE IF NOT EXISTS `Bank` (
  `Bankcode` INT NOT NULL,
  `Bankname` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `Accountnumber` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `MobileNumber` VARCHAR(255),
  `OldCode` VARCHAR(255),
  `ChequeTemplateId` INT,
  `EligibleforCashPickup` TINYINT(1),
  PRIMARY KEY (`Bankcode`)
);

-- BankChallanPrintInfo
CREATE TABLE IF NOT EXISTS `BankChallanPrintInfo` (
  `Id` INT,
  `ChequePresentedDate` DATETIME
);

-- Barcode
CREATE TABLE IF NOT EXISTS `Barcode` (
  `ID` INT,
  `Barcode` VARCHAR(255) NOT NULL,
  `Productcode` INT,
  `CreatedDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255),
  PRIMARY KEY (`Barcode`)
);

-- BarcodePrintSetting
CREATE TABLE IF NOT EXISTS `BarcodePrintSettings` (
  `SettingName` VARCHAR(255),
  `PaperType` INT,
  `PaperHeight` DOUBLE,
  `PaperWidth` DOUBLE,
  `PaperTopmargin` DOUBLE,
  `PaperLeftmargin` DOUBLE,
  `PaperRightmargin` DOUBLE,
  `LabelHeight` DOUBLE,
  `LabelWidth` DOUBLE,
  `LabelHorizontalspace` DOUBLE,
  `LabelVerticalspace` DOUBLE,
  `Controls` VARCHAR(255),
  `ControlProperties` VARCHAR(255),
  `ControlValues` VARCHAR(255)
);

-- Batch
CREATE TABLE IF NOT EXISTS `Batches` (
  `BatchCode` INT NOT NULL,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `RackCode` INT,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `BatchId` INT,
  `StockistPrice` DOUBLE,
  `BatchLockType` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `FreeStockValueatCost` DOUBLE,
  `FreeStockTaxatCost` DOUBLE,
  `FreeStockValueatPurchaseprice` DOUBLE,
  `FreeStockValueatSaleprice` DOUBLE,
  `FreeStockTaxatPurchaseprice` DOUBLE,
  `FreeStockTaxatSalePrice` DOUBLE,
  `ReservedStock` DOUBLE,
  `ReservedFreeStock` DOUBLE,
  `ReservedDisStock` DOUBLE,
  `StockExist` INT,
  `StockCorrection` INT,
  `CountedStock` DOUBLE,
  `StockDiscrepancy` DOUBLE,
  `LooseQtyasNewBatch` TINYINT(1),
  `WebBatchCode` INT,
  `OriginalRate` DOUBLE,
  `PriceRevisionCode` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `ItemCostIncludesTax` TINYINT(1),
  PRIMARY KEY (`BatchCode`)
);

-- BGBatch
CREATE TABLE IF NOT EXISTS `BGBatches` (
  `BatchCode` INT NOT NULL,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `RackCode` INT,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `BatchId` INT,
  `StockistPrice` DOUBLE,
  `BatchLockType` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `FreeStockValueatCost` DOUBLE,
  `FreeStockTaxatCost` DOUBLE,
  `FreeStockValueatPurchaseprice` DOUBLE,
  `FreeStockValueatSaleprice` DOUBLE,
  `FreeStockTaxatPurchaseprice` DOUBLE,
  `FreeStockTaxatSalePrice` DOUBLE,
  `ReservedStock` DOUBLE,
  `ReservedFreeStock` DOUBLE,
  `ReservedDisStock` DOUBLE,
  `StockExist` INT,
  `StockCorrection` INT,
  `CountedStock` DOUBLE,
  `StockDiscrepancy` DOUBLE,
  `LooseQtyasNewBatch` TINYINT(1),
  `WebBatchCode` INT,
  `OriginalRate` DOUBLE,
  `PriceRevisionCode` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `ItemCostIncludesTax` TINYINT(1),
  PRIMARY KEY (`BatchCode`)
);

-- BillBasedOrderDetail
CREATE TABLE IF NOT EXISTS `BillBasedOrderDetail` (
  `CustomerCode` INT,
  `ProductCode` INT,
  `PendingOrderQty` DOUBLE,
  `LastBilledDate` DATETIME,
  `LastBilledUser` VARCHAR(255),
  `BillCount` INT
);

-- BillbasedOrderProduct
CREATE TABLE IF NOT EXISTS `BillbasedOrderProducts` (
  `BNumber` VARCHAR(255),
  `BillDate` DATETIME,
  `ProductCode` INT,
  `Quantity` DOUBLE
);

-- BillLog
CREATE TABLE IF NOT EXISTS `BillLog` (
  `BillNumber` VARCHAR(255),
  `Billdate` DATETIME
);

-- BillPayment
CREATE TABLE IF NOT EXISTS `Billpayments` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `BillNumber` INT,
  `BillDate` DATETIME NOT NULL,
  `BNumber` VARCHAR(255) NOT NULL,
  `PaymentMode` VARCHAR(255) NOT NULL,
  `ModeType` VARCHAR(255),
  `ModeValue` VARCHAR(255),
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `ReturnAdjusted` TINYINT(1),
  `Coupon_SlipNo` BIGINT,
  `Card_ChequeNo` BIGINT,
  `ServicePerc` DOUBLE,
  `ServiceAmount` DOUBLE,
  `ChequeDate` DATETIME,
  `IsPaymentInDetail` TINYINT(1),
  `Station` TINYINT UNSIGNED,
  `CollectingBank` INT,
  `BillTime` DATETIME,
  `CurrencyDenomination` VARCHAR(255),
  PRIMARY KEY (`BillDate`, `BNumber`, `PaymentMode`)
);

-- BillTracking
CREATE TABLE IF NOT EXISTS `billtracking` (
  `TransDate` DATETIME,
  `TransNo` VARCHAR(255),
  `Salesrep` INT,
  `BillStatus` INT,
  `Ispicklist` INT,
  `LocationId` INT,
  `TransTime` DATETIME,
  `BillDate` DATETIME
);

-- BillwisePromotion
CREATE TABLE IF NOT EXISTS `BillwisePromotion` (
  `SchemeCode` INT,
  `SchemeType` VARCHAR(255),
  `CategoryorMfr` VARCHAR(255),
  `Value` DOUBLE,
  `ProductCode` VARCHAR(255),
  `Quantity` INT,
  `PercentageOff` VARCHAR(255),
  `ValueOff` DOUBLE,
  `SchemeValidity` INT,
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `SchemeMessage` TEXT,
  `BundleProducts` VARCHAR(255),
  `CreatedUser` VARCHAR(255),
  `CreatedDate` DATETIME,
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `Filename` VARCHAR(255),
  `isactive` TINYINT(1)
);

-- BrandMaster
CREATE TABLE IF NOT EXISTS `BrandMaster` (
  `BrandCode` VARCHAR(255) NOT NULL,
  `BrandName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `IsActive` TINYINT(1),
  `MasterId` INT,
  `OldCode` VARCHAR(255),
  `MarkUp` DOUBLE,
  `MarkDown` DOUBLE,
  `MarkUpRate1` DOUBLE,
  `MarkDownRate1` DOUBLE,
  `MarkUpRate2` DOUBLE,
  `MarkDownRate2` DOUBLE,
  PRIMARY KEY (`BrandCode`)
);

-- BundledProducts
CREATE TABLE IF NOT EXISTS `BundledProducts` (
  `ProductCode` INT,
  `BundledProductCode` INT,
  `BundledQuantity` DOUBLE,
  `Cost` DOUBLE,
  `IsStockReductionCompulsory` TINYINT(1),
  `IsQuantityChangeable` TINYINT(1),
  `IsAutomaticBatchSelection` TINYINT(1),
  `BundleType` INT
);

-- BundleOffer
CREATE TABLE IF NOT EXISTS `BundleOffer` (
  `SchemeCode` INT,
  `ProductCode` INT,
  `Quantity` INT,
  `PercentageOff` VARCHAR(255),
  `ValueOff` DOUBLE,
  `SchemeValidity` TINYINT(1),
  `CreateDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `Filename` VARCHAR(255),
  `isactive` TINYINT(1)
);

-- BundleProductDetail
CREATE TABLE IF NOT EXISTS `BundleProductDetail` (
  `BundleHeaderCode` INT,
  `BundleProductCode` INT,
  `BundleProductName` VARCHAR(255),
  `Quantity` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `Id` INT
);

-- BundleProductHeader
CREATE TABLE IF NOT EXISTS `BundleProductHeader` (
  `BundleHeaderCode` INT,
  `BundleHeaderName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- Bundles
CREATE TABLE IF NOT EXISTS `Bundles` (
  `ProductCode` INT,
  `BundledDate` DATETIME,
  `BundleType` INT,
  `BaseBundledProductCode` INT,
  `ConversionQuantity` DOUBLE,
  `IsConversionQuantityEditable` TINYINT(1),
  `LinkedBOM` INT,
  `IsActive` TINYINT(1),
  `CreatedDate` DATETIME,
  `CreatedBy` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ValidDays` INT,
  `NoOfTimes` INT,
  `TotalValue` DOUBLE,
  `IsSittings` INT
);

-- CallEntryDetail
CREATE TABLE IF NOT EXISTS `CallEntryDetails` (
  `VisitNo` INT,
  `VisitDate` DATETIME,
  `ExecutiveName` VARCHAR(255),
  `TimeIn` DATETIME,
  `TimeOut` DATETIME,
  `VisitType` INT,
  `PurposeOfVisit` VARCHAR(255),
  `Solutiongiven` VARCHAR(255),
  `WorkStatus` INT,
  `FeedBack` VARCHAR(255),
  `PaymentDetails` VARCHAR(255),
  `CDIssued` TINYINT(1),
  `UserName` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `LastModifedUser` VARCHAR(255)
);

-- CancelledCCheque
CREATE TABLE IF NOT EXISTS `CancelledCCheques` (
  `ReceiptNumber` VARCHAR(255),
  `ReceiptDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `CustomerCode` INT,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `IssuingBankCode` VARCHAR(255),
  `IssuingBankPincode` VARCHAR(255),
  `IssuingBankStation` VARCHAR(255),
  `CollectingBank` VARCHAR(255),
  `ChequePresentedDate` DATETIME,
  `ChequecCollectedDate` DATETIME,
  `CollectionStatus` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `ChequeAmount` DOUBLE,
  `WithdrawnDate` DATETIME,
  `IssuingBankName` VARCHAR(255),
  `CollectionSmanCode` INT,
  `CollectingBankCode` INT,
  `AdvanceCheque` TINYINT UNSIGNED,
  `ReconcileNo` INT,
  `ReconcileDate` DATETIME,
  `ChequeProcessMethod` TINYINT UNSIGNED,
  `WithdrawnUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ReceiptUser` VARCHAR(255),
  `BankCharges` DOUBLE
);

-- CancelledOrModifiedTransactionDetail
CREATE TABLE IF NOT EXISTS `CancelledOrModifiedTransactionDetails` (
  `ServerDate` DATETIME,
  `OperatingDate` DATETIME,
  `SeriesTransId` INT,
  `TransactionDate` DATETIME NOT NULL,
  `TransNo` VARCHAR(255) NOT NULL,
  `BillStatus` INT NOT NULL,
  `SentStatus` INT NOT NULL,
  PRIMARY KEY (`BillStatus`, `SentStatus`, `TransactionDate`, `TransNo`)
);

-- CardType
CREATE TABLE IF NOT EXISTS `CardTypes` (
  `CardType` INT NOT NULL,
  `Description` TEXT,
  `CustomerCode` INT,
  `ServiceChargeAmount` DOUBLE,
  `ServiceChargePercentage` DOUBLE,
  `ChargingMethod` INT,
  `ChargeModifiable` INT,
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `IsActive` TINYINT(1),
  PRIMARY KEY (`CardType`)
);

-- CategoryMaster
CREATE TABLE IF NOT EXISTS `CategoryMaster` (
  `CategoryCode` VARCHAR(255) NOT NULL,
  `Description` TEXT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `IsActive` TINYINT(1),
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `ImportedDate` DATETIME,
  `OldCode` VARCHAR(255),
  `MasterId` INT,
  `CommissionPercentage` DOUBLE,
  `Classification` INT,
  `AllowBilling` TINYINT(1),
  `MaintainSingleQty` INT,
  PRIMARY KEY (`CategoryCode`)
);

-- CBank
CREATE TABLE IF NOT EXISTS `CBank` (
  `Bankcode` INT NOT NULL,
  `Bankname` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `MobileNumber` VARCHAR(255),
  `OldCode` VARCHAR(255),
  `BankBranch` VARCHAR(255),
  PRIMARY KEY (`Bankcode`)
);

-- CCheque
CREATE TABLE IF NOT EXISTS `CCheques` (
  `ReceiptNumber` VARCHAR(255),
  `ReceiptDate` DATETIME NOT NULL,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255) NOT NULL,
  `CustomerCode` INT,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `IssuingBankCode` VARCHAR(255),
  `IssuingBankPincode` VARCHAR(255),
  `IssuingBankStation` VARCHAR(255),
  `CollectingBank` VARCHAR(255),
  `ChequePresentedDate` DATETIME,
  `ChequecCollectedDate` DATETIME,
  `CollectionStatus` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `ChequeAmount` DOUBLE,
  `WithdrawnDate` DATETIME,
  `IssuingBankName` VARCHAR(255),
  `CollectionSmanCode` INT,
  `CollectingBankCode` INT,
  `AdvanceCheque` TINYINT UNSIGNED,
  `ReconcileNo` INT,
  `ReconcileDate` DATETIME,
  `ChequeProcessMethod` TINYINT UNSIGNED,
  `WithdrawnUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ReceiptUser` VARCHAR(255),
  `BankCharges` DOUBLE,
  PRIMARY KEY (`ReceiptDate`, `TransNo`)
);

-- CChequesforApproval
CREATE TABLE IF NOT EXISTS `CChequesforApproval` (
  `ReceiptNumber` VARCHAR(255),
  `ReceiptDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `CustomerCode` INT,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `IssuingBankCode` VARCHAR(255),
  `IssuingBankPincode` VARCHAR(255),
  `IssuingBankStation` VARCHAR(255),
  `CollectingBank` VARCHAR(255),
  `ChequePresentedDate` DATETIME,
  `ChequecCollectedDate` DATETIME,
  `CollectionStatus` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `ChequeAmount` DOUBLE,
  `WithdrawnDate` DATETIME,
  `IssuingBankName` VARCHAR(255),
  `CollectionSmanCode` INT,
  `CollectingBankCode` INT,
  `AdvanceCheque` TINYINT UNSIGNED,
  `ReconcileNo` INT,
  `ReconcileDate` DATETIME,
  `ChequeProcessMethod` TINYINT UNSIGNED,
  `WithdrawnUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ReceiptUser` VARCHAR(255),
  `BankCharges` DOUBLE
);

-- CCreditDebitNote
CREATE TABLE IF NOT EXISTS `CCreditDebitNote` (
  `NoteNumber` INT,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `TransactionDate` DATETIME,
  `TransactionTime` DATETIME,
  `Type` TINYINT UNSIGNED,
  `CustomerCode` INT,
  `Description` TEXT,
  `Amount` DOUBLE,
  `TransactionValidity` TINYINT UNSIGNED,
  `Status` TINYINT UNSIGNED,
  `TerminalNumber` TINYINT UNSIGNED,
  `UserName` VARCHAR(255),
  `ReferenceBill` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `CancelledDate` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255),
  `TransactionMode` TINYINT UNSIGNED,
  `AmountPaid` DOUBLE,
  `SalesManCode` INT,
  `DivisionCode` VARCHAR(255),
  `TransactionType` TINYINT UNSIGNED,
  `BilledCustomerCode` INT,
  `RefReceiptNo` VARCHAR(255),
  `RefReceiptDate` DATETIME,
  `BankCharges` DOUBLE,
  `AffectSales` TINYINT(1),
  `TaxCode` INT,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE
);

-- ClientInformation
CREATE TABLE IF NOT EXISTS `ClientInformation` (
  `ClientId` INT,
  `ClientPath` VARCHAR(255),
  `ServerIP` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `TerminalNo` INT,
  `UserName` VARCHAR(255),
  `LocationId` INT,
  `IsActive` TINYINT(1),
  `ConnectionId` INT,
  `ConnectionTime` DATETIME,
  `IsAutoBackUp` TINYINT(1),
  `KeyValue` VARCHAR(255)
);

-- CLP4Prod
CREATE TABLE IF NOT EXISTS `CLP4Prod` (
  `CLPCode` INT NOT NULL,
  `ProductCode` INT NOT NULL,
  `CLPPercent` DOUBLE,
  `Value` DOUBLE,
  `IsActive` TINYINT(1),
  `CreatedBy` VARCHAR(255),
  `CreatedOn` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifiedOn` DATETIME,
  PRIMARY KEY (`CLPCode`, `ProductCode`)
);

-- CLPCard
CREATE TABLE IF NOT EXISTS `CLPCard` (
  `CLPCode` INT NOT NULL,
  `CLPDesc` VARCHAR(255),
  `CLPTypeCode` INT,
  `CLPCardRate` DOUBLE,
  `CLPCardRate4Reissue` DOUBLE,
  `CLPValueToLoad` DOUBLE,
  `CLPValidity` INT,
  `CLPRedemptionValidity` INT,
  `CLPLevel` INT,
  `CLPMasterType` INT,
  `MaximumDiscountValue` DOUBLE,
  `Value4OnePoint` DOUBLE,
  `RedeemValue4OnePoint` DOUBLE,
  `ReferenceProductCode` INT,
  `CanRedeem` TINYINT(1),
  `IsActive` TINYINT(1),
  `CLPAccumulationTimeGap` INT,
  `CLPPrefix` VARCHAR(255),
  `CreatedBy` VARCHAR(255),
  `CreatedOn` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifiedOn` DATETIME,
  PRIMARY KEY (`CLPCode`)
);

-- CLPCardTran
CREATE TABLE IF NOT EXISTS `CLPCardTran` (
  `BatchDescription` VARCHAR(255) NOT NULL,
  `ProductCode` INT,
  `CLPCode` INT,
  `CLPCodeOriginal` INT,
  `Status` INT,
  `IsActive` TINYINT(1),
  `ValidFrom` DATETIME,
  `ValidUpTo` DATETIME,
  `RedeemUpTo` DATETIME,
  `RedeemOldPointsUpTo` DATETIME,
  `MRPValue` DOUBLE,
  `PaidValue` DOUBLE,
  `ValueAvailable` DOUBLE,
  `OldValueAvailable` DOUBLE,
  `TotalValueAccumulated` DOUBLE,
  `TotalValueRedeemed` DOUBLE,
  `TotalValueExpired` DOUBLE,
  `CLPModifiedBy` VARCHAR(255),
  `CLPModifiedDate` DATETIME,
  `BillSeries` VARCHAR(255),
  `BillNumber` VARCHAR(255),
  `BillDate` DATETIME,
  `BillStoreCode` INT,
  `BillTerminalNo` INT,
  `BillUserName` VARCHAR(255),
  `BillCustomerCode` INT,
  `BillCustomerName` VARCHAR(255),
  `GRNSeries` VARCHAR(255),
  `GRNNumber` VARCHAR(255),
  `GRNDate` DATETIME,
  `GRNStoreCode` INT,
  `GRNUserName` VARCHAR(255),
  `LastAccumulatedBillSeries` VARCHAR(255),
  `LastAccumulatedBillNumber` VARCHAR(255),
  `LastAccumulatedBillDate` DATETIME,
  `LastAccumulatedBillStoreCode` INT,
  `LastAccumulatedBillTerminalNo` INT,
  `LastAccumulatedBillUserName` VARCHAR(255),
  `LastRedeemedBillSeries` VARCHAR(255),
  `LastRedeemedBillNumber` VARCHAR(255),
  `LastRedeemedBillDate` DATETIME,
  `LastRedeemedBillStoreCode` INT,
  `LastRedeemedBillTerminalNo` INT,
  `LastRedeemedBillUserName` VARCHAR(255),
  `LastRedeemedBillCustomerCode` INT,
  `LastRedeemedBillCustomerName` VARCHAR(255),
  `LastRenewedBillSeries` VARCHAR(255),
  `LastRenewedBillNumber` VARCHAR(255),
  `LastRenewedBillDate` DATETIME,
  `LastRenewedBillStoreCode` INT,
  `LastRenewedBillUserName` VARCHAR(255),
  `LastRenewedBillCustomerCode` INT,
  `LastRenewedBillCustomerName` VARCHAR(255),
  `ReissuedBillSeries` VARCHAR(255),
  `ReissuedBillNumber` VARCHAR(255),
  `ReissuedBillDate` DATETIME,
  `ReissuedBillStoreCode` INT,
  `ReissuedBillUserName` VARCHAR(255),
  `ReissuedBillCustomerCode` INT,
  `ReissuedBillCustomerName` VARCHAR(255),
  `ReissuedBillBatchDescription` TEXT,
  PRIMARY KEY (`BatchDescription`)
);

-- CLPCardType
CREATE TABLE IF NOT EXISTS `CLPCardTypes` (
  `CLPTypeCode` INT NOT NULL,
  `CLPTypeDesc` VARCHAR(255),
  `LoyaltyType` INT,
  `PointsAccumulationType` INT,
  `IsActive` TINYINT(1),
  `CreatedOn` DATETIME,
  `CreatedBy` VARCHAR(255),
  `ModifiedOn` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `DefaultDiscountPercentage` DOUBLE,
  PRIMARY KEY (`CLPTypeCode`)
);

-- CodeGenerationLogic
CREATE TABLE IF NOT EXISTS `CodeGenerationLogic` (
  `ModuleName` VARCHAR(255),
  `FieldName` VARCHAR(255),
  `Logic` VARCHAR(255)
);

-- Colour
CREATE TABLE IF NOT EXISTS `Color` (
  `ColorCode` INT NOT NULL,
  `ColorName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`ColorCode`)
);

-- Company
CREATE TABLE IF NOT EXISTS `Company` (
  `Companycode` INT NOT NULL,
  `Abbreviation` VARCHAR(255),
  `Companyname` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Contactperson` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `CompanyURL` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  `Customer` INT,
  PRIMARY KEY (`Companycode`)
);

-- Country
CREATE TABLE IF NOT EXISTS `Country` (
  `CountryCode` INT,
  `CountryName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255)
);

-- Coupon
CREATE TABLE IF NOT EXISTS `Coupon` (
  `CouponType` INT NOT NULL,
  `CouponDecription` VARCHAR(255),
  `Abbrevation` VARCHAR(255),
  `CompanyCommissionPer` DOUBLE,
  `Isactive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  PRIMARY KEY (`CouponType`)
);

-- CPaymentAdjustment
CREATE TABLE IF NOT EXISTS `CPaymentAdjustment` (
  `Receipt_Adjustment_No` INT,
  `ReceiptSno` INT,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `ReceiptDate` DATETIME,
  `AdjustmentTime` DATETIME,
  `RefNo` INT,
  `RefTransId` TINYINT UNSIGNED,
  `RefSeriesName` VARCHAR(255),
  `Bill_Receipt_No` VARCHAR(255),
  `Bill_Receipt_Date` DATETIME,
  `Bill_Actual_Amount` DOUBLE,
  `AdjustedAmount` DOUBLE,
  `DiscountPercent` DOUBLE,
  `DiscountAmount` DOUBLE,
  `Excess_Shortage_Amount` DOUBLE,
  `OtherCredits` DOUBLE,
  `BillDate` DATETIME,
  `CustomerCode` INT,
  `AreaCode` INT,
  `SalesManCode` INT,
  `CollectionSalesManCode` INT,
  `TransportBill` TINYINT UNSIGNED,
  `DivisionCode` VARCHAR(255),
  `BilledCustomerCode` INT
);

-- CPaymentAdjustmentforApproval
CREATE TABLE IF NOT EXISTS `CPaymentAdjustmentforApproval` (
  `Org_Rcpt_Amt` DOUBLE,
  `Receipt_Adjustment_No` INT NOT NULL,
  `ReceiptSno` INT,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `ReceiptDate` DATETIME NOT NULL,
  `AdjustmentTime` DATETIME,
  `RefNo` INT,
  `RefTransId` TINYINT UNSIGNED,
  `RefSeriesName` VARCHAR(255),
  `Bill_Receipt_No` VARCHAR(255) NOT NULL,
  `Bill_Receipt_Date` DATETIME NOT NULL,
  `Bill_Actual_Amount` DOUBLE,
  `AdjustedAmount` DOUBLE,
  `DiscountPercent` DOUBLE,
  `DiscountAmount` DOUBLE,
  `Excess_Shortage_Amount` DOUBLE,
  `OtherCredits` DOUBLE,
  `BillDate` DATETIME,
  `CustomerCode` INT,
  `AreaCode` INT,
  `SalesManCode` INT,
  `CollectionSalesManCode` INT,
  `TransportBill` TINYINT UNSIGNED,
  `DivisionCode` VARCHAR(255),
  `BilledCustomerCode` INT,
  PRIMARY KEY (`Bill_Receipt_Date`, `Bill_Receipt_No`, `Receipt_Adjustment_No`, `ReceiptDate`)
);

-- CPaymentInformation
CREATE TABLE IF NOT EXISTS `CPaymentInformation` (
  `TransactionNumber` INT,
  `Bill_Voucher_DateTime` DATETIME NOT NULL,
  `SeriesTransID` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255) NOT NULL,
  `ReceiptUserCode` VARCHAR(255),
  `ReceiptTerminalNumber` INT,
  `TempReceiptNumber` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `Bill_Receipt_DiscPercent` DOUBLE,
  `Bill_Receipt_DiscAmount` DOUBLE,
  `ExcessShortageAmount` DOUBLE,
  `Bill_Receipt_Amt` DOUBLE,
  `PaymentMode` INT,
  `TransactionValidity` INT,
  `Cheque_Card_Number` VARCHAR(255),
  `Cheque_CardExpiry_Date` DATETIME,
  `CardDetails` VARCHAR(255),
  `CustomerCode` INT,
  `SalesManCode` INT,
  `AreaCode` INT,
  `OtherCredits` DOUBLE,
  `CancelledDateTime` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255),
  `CollectionSalesManCode` INT,
  `Bill_Voucher_Time` DATETIME,
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `Remarks` TEXT,
  `CardType` TINYINT UNSIGNED,
  `DivisionCode` VARCHAR(255),
  `BilledCustomerCode` INT,
  `ShiftNumber` INT,
  `ShiftDate` DATETIME,
  `GoodsValue` DOUBLE,
  `DueDate` DATETIME,
  `IsCCNRefund` INT,
  `LocationId` INT,
  `TempReceiptDateTime` DATETIME,
  PRIMARY KEY (`Bill_Voucher_DateTime`, `TransNo`)
);

-- CPaymentInformationforApproval
CREATE TABLE IF NOT EXISTS `CPaymentInformationforApproval` (
  `OrgBill_Receipt_Amt` DOUBLE,
  `SyncStatus` INT,
  `TransactionNumber` INT,
  `Bill_Voucher_DateTime` DATETIME,
  `SeriesTransID` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `ReceiptUserCode` VARCHAR(255),
  `ReceiptTerminalNumber` INT,
  `TempReceiptNumber` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `Bill_Receipt_DiscPercent` DOUBLE,
  `Bill_Receipt_DiscAmount` DOUBLE,
  `ExcessShortageAmount` DOUBLE,
  `Bill_Receipt_Amt` DOUBLE,
  `PaymentMode` INT,
  `TransactionValidity` INT,
  `Cheque_Card_Number` VARCHAR(255),
  `Cheque_CardExpiry_Date` DATETIME,
  `CardDetails` VARCHAR(255),
  `CustomerCode` INT,
  `SalesManCode` INT,
  `AreaCode` INT,
  `OtherCredits` DOUBLE,
  `CancelledDateTime` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255),
  `CollectionSalesManCode` INT,
  `Bill_Voucher_Time` DATETIME,
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `Remarks` TEXT,
  `CardType` TINYINT UNSIGNED,
  `DivisionCode` VARCHAR(255),
  `BilledCustomerCode` INT,
  `ShiftNumber` INT,
  `ShiftDate` DATETIME,
  `GoodsValue` DOUBLE,
  `DueDate` DATETIME,
  `IsCCNRefund` INT,
  `LocationId` INT,
  `TempReceiptDateTime` DATETIME
);

-- CPendingCheque
CREATE TABLE IF NOT EXISTS `CPendingCheques` (
  `ReceiptNumber` INT,
  `ReceiptDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `CustomerCode` INT,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `IssuingBankcode` VARCHAR(255),
  `IssuingBankPinCode` VARCHAR(255),
  `IssuingBankStation` VARCHAR(255),
  `CollectingBank` VARCHAR(255),
  `ChequePresentedDate` DATETIME,
  `ChequeAmount` DOUBLE,
  `CollectingBankCode` VARCHAR(255),
  `IssuingBank` VARCHAR(255),
  `CollectionSManCode` INT
);

-- Customer
CREATE TABLE IF NOT EXISTS `Customers` (
  `Customercode` INT NOT NULL,
  `Oldcode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `Customertype` INT,
  `Companycode` INT,
  `Allowcredit` TINYINT(1),
  `Creditissued` DOUBLE,
  `Creditlimit` DOUBLE,
  `Discountpercent` DOUBLE,
  `Doctorcode` INT,
  `Doordelivery` INT,
  `Creditaccount` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Cardtype` VARCHAR(255),
  `Areacode` INT,
  `Officephone` VARCHAR(255),
  `Title` VARCHAR(255),
  `Alternatecode` VARCHAR(255),
  `Categorycode` INT,
  `RateCategory` INT,
  `Ratetype` INT,
  `Citycode` INT,
  `Referencecode` VARCHAR(255),
  `Creationdate` DATETIME,
  `Accounttype` INT,
  `Lastadmissiondate` DATETIME,
  `Lastadmissiontime` DATETIME,
  `Billtype` INT,
  `LastBillNumber` VARCHAR(255),
  `LastBillDate` DATETIME,
  `LastBillAmount` DOUBLE,
  `Modeofpayment` INT,
  `BankCode` INT,
  `Bankaccountnumber` VARCHAR(255),
  `Creditcardvaliditydate` DATETIME,
  `Salesmancode` INT,
  `CollectionSalesman` INT,
  `Creditdays` INT,
  `Dateofbirth` DATETIME,
  `Sex` VARCHAR(255),
  `Tinnumber` VARCHAR(255),
  `Transactionid` INT,
  `Roombedno` VARCHAR(255),
  `Customerloyalty` INT,
  `Dlnumber` VARCHAR(255),
  `Remarks` TEXT,
  `ContactPerson` VARCHAR(255),
  `CPPhone` VARCHAR(255),
  `isActive` TINYINT(1),
  `CustomerUniversalCode` VARCHAR(255),
  `ReturnAdjustmentMode` INT,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ValidSeries` VARCHAR(255),
  `MaxNoOfBillsAllowed` TINYINT UNSIGNED,
  `DeductPerInExpDamage` DOUBLE,
  `MaxValueInSingleBill` DOUBLE,
  `MaxValueInSingleDC` DOUBLE,
  `MaxNoOfDCAllowed` DOUBLE,
  `DeliverySalesman` VARCHAR(255),
  `ExpiryDamageRateMode` TINYINT UNSIGNED,
  `ExpiryDamageLessPercentage` DOUBLE,
  `DLExpiryDate` DATETIME,
  `ProductLevelFreeSchemes` TINYINT(1),
  `AdvanceChequeForPurchases` TINYINT(1),
  `CustomerMode` INT,
  `CSTType` INT,
  `Dlnumber1` VARCHAR(255),
  `CSTNumber` VARCHAR(255),
  `OrderCommission` DOUBLE,
  `DeliveryCommission` DOUBLE,
  `DelayedCommission` DOUBLE,
  `PaymentCommission` DOUBLE,
  `Tngstnumber` VARCHAR(255),
  `Vatdealertype` INT,
  `PackageType` TINYINT UNSIGNED,
  `CheckCreditDaysToStopBill` TINYINT(1),
  `IsQuotationAvailable` TINYINT(1),
  `AllowBilling` TINYINT(1),
  `LastReceiptNo` VARCHAR(255),
  `LastReceiptDate` DATETIME,
  `LastReceiptAmount` DOUBLE,
  `LicenseIssueDate` DATETIME,
  `BillTrackAckDueDays` INT,
  `WebPassword` VARCHAR(255),
  `BillMessage` TEXT,
  `BillDeliveryMode` INT,
  `TransportCode` INT,
  `IsSalesRep` TINYINT(1),
  `NoOfTimesBillPrint` INT,
  `SalesReturnDiscountPercentage` DOUBLE,
  `NoOfClaimsAllowedPerMonth` INT,
  `PriorDueDays` INT,
  `ExhaustingDate` DATETIME,
  `IsCompany` TINYINT(1),
  `ReverseOverdueBillDiscount` TINYINT(1),
  `ChequePostDateLimit` INT,
  `BankDetails` VARCHAR(255),
  `DiscountForExciseDuty` TINYINT(1),
  `AddPercentageInBill` TINYINT(1),
  `DefaultAddPercentage` DOUBLE,
  `BankPincode` VARCHAR(255),
  `BankStation` INT,
  `DefaultProductDiscount` DOUBLE,
  `ExpiryAdjustmentMode` INT,
  `ExpiryCreditnoteMode` INT,
  `AnniversaryDate` DATETIME,
  `AllowSMS` TINYINT(1),
  `IsReminderRequired` TINYINT(1),
  `AllowSalesReturn` TINYINT(1),
  `PrintOutstandingInBill` TINYINT(1),
  `WebOrderEnabled` TINYINT(1),
  `IsInsuranceCompany` TINYINT(1),
  `InsuranceCompanyCode` INT,
  `IsSalesExport` TINYINT(1),
  `BeatCode` INT,
  `Age` INT,
  `LastAdmissionNumber` VARCHAR(255),
  `LastDischargeDatetime` DATETIME,
  `CountryCode` INT,
  `Contactperson2` VARCHAR(255),
  `PoreferenceNo` VARCHAR(255),
  `NoOfMonthExpiryAllowed` INT,
  PRIMARY KEY (`Customercode`)
);

-- CustomerAckDetail
CREATE TABLE IF NOT EXISTS `CustomerAckDetail` (
  `CustomerCode` INT,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME,
  `AckTime` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverAllDiscount` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `OverallDiscValue` DOUBLE,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `TerminalNumber` INT,
  `Remarks` TEXT,
  `PurchasePrice` DOUBLE,
  `SalesTaxCode` INT,
  `SupplierCode` VARCHAR(255),
  `FSF` DOUBLE,
  `ItemCost` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `StockAffected` TINYINT(1),
  `ExpiryBatchCode` INT,
  `IssuedQty` DOUBLE,
  `Id` INT
);

-- CustomerAckHeader
CREATE TABLE IF NOT EXISTS `CustomerAckheader` (
  `CustomerCode` INT,
  `TransNo` VARCHAR(255),
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME,
  `AckTime` DATETIME,
  `Quantity` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `DiscAmt` DOUBLE,
  `OverallDisc` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TerminalNumber` INT,
  `CancellationDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `PrintCount` INT,
  `SalesManCode` INT,
  `Remarks` TEXT,
  `ROD` FLOAT
);

-- CustomerAdjDetail
CREATE TABLE IF NOT EXISTS `CustomerAdjDetail` (
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AdjustmentNumber` INT,
  `AdjustmentDate` DATETIME,
  `AdjustmentTime` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `AcceptedQuantity` DOUBLE,
  `AcceptedFreeQty` DOUBLE,
  `RejectedQuantity` DOUBLE,
  `RejectedFreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverAllDiscount` DOUBLE,
  `OverallDiscValue` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `CustomerCode` INT,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` VARCHAR(255),
  `TerminalNumber` INT,
  `ExpiryBatchCode` INT,
  `Id` INT,
  `SalesManCode` INT,
  `Remarks` TEXT,
  `SalesTaxCode` INT,
  `PurchasePrice` DOUBLE
);

-- CustomerAdjHeader
CREATE TABLE IF NOT EXISTS `CustomerAdjHeader` (
  `CustomerCode` INT,
  `TransNo` VARCHAR(255) NOT NULL,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `AdjustmentNumber` INT,
  `AdjustmentDate` DATETIME NOT NULL,
  `AdjustmentTime` DATETIME,
  `AdjustmentMode` TINYINT UNSIGNED,
  `TotalQuantity` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `AcceptedQuantity` DOUBLE,
  `RejectedQuantity` DOUBLE,
  `DiscAmt` DOUBLE,
  `OverallDisc` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `CreditNoteMode` TINYINT UNSIGNED,
  `TerminalNumber` INT,
  `CancellationDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CreditNoteNumber` VARCHAR(255),
  `CreditNoteDate` DATETIME,
  `PrintCount` INT,
  `ReferenceBillNo` VARCHAR(255),
  `ReferenceBIllDate` DATETIME,
  `Remarks` TEXT,
  `ROD` FLOAT,
  PRIMARY KEY (`AdjustmentDate`, `TransNo`)
);

-- CustomerCategory
CREATE TABLE IF NOT EXISTS `CustomerCategory` (
  `CategoryCode` INT,
  `CategoryName` VARCHAR(255),
  `Abbrevation` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255)
);

-- CustomerInsurancePlanlink
CREATE TABLE IF NOT EXISTS `CustomerInsurancePlanlink` (
  `CustomerCode` INT NOT NULL,
  `Plancode` INT NOT NULL,
  `PolicyNo` VARCHAR(255) NOT NULL,
  `PolicyStartDate` DATETIME,
  `PolicyEndDate` DATETIME,
  `IsActive` TINYINT(1),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`CustomerCode`, `Plancode`, `PolicyNo`)
);

-- CustomerMarginBasedScheme
CREATE TABLE IF NOT EXISTS `CustomerMarginBasedSchemes` (
  `CustomerCode` INT,
  `FromValue` DOUBLE,
  `ToValue` DOUBLE,
  `Discount` DOUBLE,
  `DivisionCode` VARCHAR(255)
);

-- CustomerOrder
CREATE TABLE IF NOT EXISTS `CustomerOrder` (
  `Validity` TINYINT(1),
  `Customercode` INT,
  `Productcode` INT,
  `Quantity` DOUBLE,
  `Numberofdays` INT,
  `Expecteddaterangefrom` INT,
  `Expecteddaterangeto` INT,
  `Actualpurchaseqty` DOUBLE,
  `Dateofpurchase` DATETIME
);

-- CustomerPendingProduct
CREATE TABLE IF NOT EXISTS `CustomerPendingProducts` (
  `CustomerCode` INT,
  `AckNumber` VARCHAR(255),
  `AckDate` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverAllDiscount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `OverallDiscValue` DOUBLE,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `UserName` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `Remarks` TEXT,
  `SalesTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `FSF` DOUBLE,
  `ItemCost` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `StockAffected` TINYINT(1),
  `ExpiryBatchCode` INT
);

-- CustomerPointRedemption
CREATE TABLE IF NOT EXISTS `CustomerPointRedemption` (
  `CustomerCode` INT,
  `Customername` VARCHAR(255),
  `PointsAvailable` DOUBLE,
  `PointsRedeemed` DOUBLE,
  `ValuePerPoint` DOUBLE,
  `ValueRedeemed` DOUBLE,
  `AdjustmentType` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `ReferenceDateTime` VARCHAR(255),
  `Modifieduser` VARCHAR(255)
);

-- CustomerPreferredStylist
CREATE TABLE IF NOT EXISTS `CustomerPreferredStylists` (
  `CustomerCode` INT,
  `SalesmanCode` INT,
  `IsPreferred` TINYINT(1)
);

-- CustomerProduct
CREATE TABLE IF NOT EXISTS `CustomerProducts` (
  `Customercode` INT,
  `Productcode` INT,
  `Dosage` VARCHAR(255),
  `DosagePerDay` DOUBLE,
  `LastPurchaseDate` DATETIME,
  `ExhastingDate` DATETIME,
  `LastPurchaseQty` DOUBLE,
  `Inactive` TINYINT(1)
);

-- DailyStockHeader
CREATE TABLE IF NOT EXISTS `DailyStockHeader` (
  `TransDate` DATETIME,
  `NoOfItems` INT,
  `UserName` VARCHAR(255),
  `IsUpdated` TINYINT(1),
  `UploadedTime` DATETIME
);

-- DashBoardTransaction
CREATE TABLE IF NOT EXISTS `DashBoardTransactions` (
  `RoleID` INT,  -- named by SQL
  `DB_GroupId` INT,  -- named by SQL
  `DB_Id` INT,  -- named by SQL
  `DB_Name` VARCHAR(255),  -- named by SQL
  `DBType` INT,  -- named by SQL
  `Order_ID` INT,  -- named by SQL
  `ChartType` INT,  -- named by SQL
  `ChartPosition` VARCHAR(255),  -- named by SQL
  `Chart3D` TINYINT(1),  -- named by SQL
  `Chart_Title` VARCHAR(255),  -- named by SQL
  `Chart_Top` INT,  -- named by SQL
  `Chart_left` INT,  -- named by SQL
  `Chart_Height` INT,  -- named by SQL
  `Chart_Width` INT,  -- named by SQL
  `Chart_Image` VARCHAR(255),  -- named by SQL
  `BackColor` VARCHAR(255),  -- named by SQL
  `Color` VARCHAR(255),  -- named by SQL
  `Font` VARCHAR(255),  -- named by SQL
  `TitleColor` VARCHAR(255),  -- named by SQL
  `TitleFont` VARCHAR(255),  -- named by SQL
  `ShowValue` TINYINT(1),  -- named by SQL
  `XAxisFields` VARCHAR(255),  -- named by SQL
  `YAxisFields` VARCHAR(255),  -- named by SQL
  `UserXAxisSetting` VARCHAR(255),  -- named by SQL
  `UserYAxisSetting` VARCHAR(255),  -- named by SQL
  `DateFormat` VARCHAR(255),  -- named by SQL
  `DayMode` VARCHAR(255),  -- named by SQL
  `DayModeValue` VARCHAR(255),  -- named by SQL
  `SelectMode` VARCHAR(255),  -- named by SQL
  `ReportFormat` VARCHAR(255),  -- named by SQL
  `ToSearch` VARCHAR(255),  -- named by SQL
  `DB_ParameterValue` VARCHAR(255),  -- named by SQL
  `CreationDate` DATETIME,  -- named by SQL
  `CreatedbyUser` VARCHAR(255),  -- named by SQL
  `ModifiedDate` DATETIME,  -- named by SQL
  `ModifiedbyUser` VARCHAR(255)  -- named by SQL
);

-- L_pendingsalesorderdetail
CREATE TABLE IF NOT EXISTS `L_pendingsalesorderdetails` (
  `OrderNo` VARCHAR(255),
  `OrderDate` DATETIME,
  `ProductCode` INT,
  `OrderQty` DOUBLE,
  `PendingOrderQty` DOUBLE,
  `ProcessedOrderQty` DOUBLE,
  `OrgCode` INT
);

-- L_Product
CREATE TABLE IF NOT EXISTS `L_Products` (
  `ProductCode` INT,
  `ProductName` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `ManufacturerCode` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `AlternateSupplierCodes` VARCHAR(255),
  `AlternateProductCode` VARCHAR(255),
  `UniversalProductCode` INT,
  `BookProductCode` INT,
  `OldCode` VARCHAR(255),
  `ProtectedProducts` TINYINT(1),
  `ProductFullName` VARCHAR(255),
  `UnitOfMeasure` INT,
  `UnitDescription` TEXT,
  `BulkDescription` TEXT,
  `BarCodeDescription` TEXT,
  `PackageInformation` VARCHAR(255),
  `PackageId` INT,
  `Weight` DOUBLE,
  `AllowFractions` TINYINT(1),
  `MinimumStockLevel` DOUBLE,
  `MaximumStockLevel` DOUBLE,
  `ReorderLevel` DOUBLE,
  `MinMaxRatio` DOUBLE,
  `AutoMinMaxRatio` DOUBLE,
  `ScheduleCode` INT,
  `RopRatio` DOUBLE,
  `MRP` DOUBLE,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `AllowDirectInward` TINYINT(1),
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `SalesTaxCode` INT,
  `StockReceived` DOUBLE,
  `TotalStock` DOUBLE,
  `StockType` SMALLINT,
  `StockCheckDate` DATETIME,
  `StockAdjustmentDate` DATETIME,
  `Remarks` TEXT,
  `CostCentre` INT,
  `ProductType` INT,
  `TaxAmount` DOUBLE,
  `TaxId` INT,
  `ResaleTaxApplicable` TINYINT(1),
  `CstOtherTax` VARCHAR(255),
  `TotalTax` DOUBLE,
  `ItemCost` DOUBLE,
  `ExpiryDate` DATETIME,
  `BatchDescription` TEXT,
  `FreeScheme` TINYINT(1),
  `CashDiscountEligibility` TINYINT(1),
  `DiscountPerAllowInBill` DOUBLE,
  `Discount` DOUBLE,
  `TotalAmount` DOUBLE,
  `StandardMargin` DOUBLE,
  `Margin` DOUBLE,
  `MarginId` INT,
  `ExpectedMargin` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `TempOrderNo` INT,
  `TempOrderDate` DATETIME,
  `OrderUnit` DOUBLE,
  `OrderQuantity` DOUBLE,
  `MarkForOrder` TINYINT(1),
  `OrderAllId` INT,
  `CalculateOrderQty` DOUBLE,
  `SubLocation` VARCHAR(255),
  `CategoryCode` VARCHAR(255),
  `SubCategory` VARCHAR(255),
  `FlexCategoryCode` INT,
  `ABCSaleQty` DOUBLE,
  `ABCSaleValue` DOUBLE,
  `ConvertionFactor` INT,
  `ConvertionUnitDesc` VARCHAR(255),
  `TransactionId` INT,
  `SoldProductId` INT,
  `WantedBookId` INT,
  `AllId` INT,
  `BatchAndExpiryCompulsory` TINYINT(1),
  `BatchStockForWantedBook` TINYINT(1),
  `UnitBasedBilling` TINYINT(1),
  `DoNotCheckStock` TINYINT(1),
  `AcceptRate` TINYINT(1),
  `PriceLevel` TINYINT(1),
  `LastQuotePrice` DOUBLE,
  `PriceChange` DOUBLE,
  `CommodityCode` VARCHAR(255),
  `InstitutePrice` DOUBLE,
  `CtrlOrDCtrlProduct` TINYINT(1),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `LPName` VARCHAR(255),
  `GodownNumber` INT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT UNSIGNED,
  `AllowExpiryClaim` TINYINT(1),
  `BrandCode` INT,
  `FreeSchemeBasedon` TINYINT UNSIGNED,
  `DoNotCheckCostInBill` TINYINT(1),
  `ProductGroupCode` INT,
  `ProductStrengthCode` INT,
  `PackingCode` INT,
  `ComputedMinStock` DOUBLE,
  `ComputedMaxStock` DOUBLE,
  `ProductRemark` INT,
  `ProductDrugCode` INT,
  `IsMatrixProduct` TINYINT(1),
  `AttributeCount1` INT,
  `AttributeCount2` INT,
  `AttributeCount3` INT,
  `AttributeCount4` INT,
  `AttributeCount5` INT,
  `DefaultDiscountPercentage` DOUBLE,
  `DonotPrintBarcode` TINYINT(1),
  `ProductLevelDiscount` TINYINT(1),
  `Markup` DOUBLE,
  `MarkDown` DOUBLE,
  `ReworkSalePrice` TINYINT(1),
  `MultipleInput` TINYINT(1),
  `LpPackageInformation` VARCHAR(255),
  `AllowNegativeStock` TINYINT(1),
  `OrderDate` DATETIME,
  `OrderTime` DATETIME,
  `RateGroupCode` INT,
  `ConversionCaseLot` INT,
  `ShippingLot` VARCHAR(255),
  `AllowExpiryReplacement` TINYINT(1),
  `NoOfMonthExpiryAllowed` INT,
  `ProductDiscountEligibility` TINYINT(1),
  `ScheduleTypeCode` INT,
  `AIOCDProductCode` VARCHAR(255),
  `FreeQuantity` DOUBLE,
  `DiscountType` INT,
  `DiscountValue` DOUBLE,
  `HasProductOrderAttribute` TINYINT(1),
  `FirstPODate` DATETIME,
  `SaleprcieAndMrpCalcPercent` DOUBLE,
  `IsGiftVoucherProducts` TINYINT(1),
  `AcceptRange4SerialNumber` TINYINT(1),
  `GiftVoucherDenomination` INT,
  `Subclasscode` BIGINT,
  `BarCodeFromWeighingMachine` TINYINT(1),
  `CheckCostInReturn` INT,
  `FrequentSaleProduct` TINYINT(1),
  `OrgCode` INT
);

-- L_salesOrderDetail
CREATE TABLE IF NOT EXISTS `L_salesOrderDetail` (
  `OrderNumber` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `ProductCode` INT,
  `Qty` DOUBLE,
  `BatchCode` INT,
  `Rate` DOUBLE,
  `SaleTaxCode` VARCHAR(255),
  `Status` INT,
  `BatchDescription` TEXT,
  `TaxAmount` DOUBLE,
  `TransactionAmount` DOUBLE,
  `MRP` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `OrderDate` DATETIME,
  `AttributeId` INT,
  `AttributeValue` INT,
  `AttributeValues` VARCHAR(255),
  `Id` INT,
  `PrintCount` INT,
  `OrgCode` INT
);

-- L_SalesOrderHeader
CREATE TABLE IF NOT EXISTS `L_SalesOrderHeader` (
  `OrderNumber` VARCHAR(255),
  `CustomerCode` INT,
  `SalesRepCode` INT,
  `OrderDate` DATETIME,
  `DeliveryDate` DATETIME,
  `UserName` VARCHAR(255),
  `Status` INT,
  `TotalOrderValue` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `OrderMode` INT,
  `ReferenceNo` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TransactionValidity` TINYINT(1),
  `IsProcessed` TINYINT(1),
  `PrintCount` INT,
  `LastBillNumber` VARCHAR(255),
  `LastBillDate` DATETIME,
  `IsDownloaded` TINYINT(1),
  `DownloadedBy` VARCHAR(255),
  `DownloadedOn` DATETIME,
  `Remarks` TEXT,
  `CustomerName` VARCHAR(255),
  `Address` VARCHAR(255),
  `City` VARCHAR(255),
  `Phone` VARCHAR(255),
  `PinCode` VARCHAR(255),
  `DeliveryTime` DATETIME,
  `PaymentMode` INT,
  `AdvanceAmount` DOUBLE,
  `DiscountAmount` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `DeliveryType` INT,
  `TableName` VARCHAR(255),
  `TableSeries` VARCHAR(255),
  `NoOfGuest` INT,
  `ModifyCount` INT,
  `HallCode` INT,
  `OrderTime` DATETIME,
  `OrgCode` INT,
  `CancelledUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `LastAccessDate` DATETIME,
  `ServerReferenceNo` VARCHAR(255),
  `ServerReferenceDate` DATETIME,
  `MachineName` VARCHAR(255),
  `OrderGivenBy` VARCHAR(255)
);

-- BatchAttribute
CREATE TABLE IF NOT EXISTS `BatchAttribute` (
  `AttributeID` INT,
  `AttributeName` VARCHAR(255),
  `CreatedDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255)
);

-- BatchAttributeValue
CREATE TABLE IF NOT EXISTS `BatchAttributeValue` (
  `ID` INT,
  `AttributeID` INT,
  `AttributeValue` VARCHAR(255),
  `IsActive` TINYINT(1),
  `AttributeOrder` INT,
  `CreatedDate` DATETIME,
  `CreatedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255),
  `CraetedDate` DATETIME,
  `abbreviation` VARCHAR(255)
);

-- BatchReleasedInformation
CREATE TABLE IF NOT EXISTS `BatchReleasedInformation` (
  `ProductCode` INT,
  `BatchCode` INT,
  `ReleasedDate` DATETIME,
  `ReleasedUser` VARCHAR(255),
  `Status` VARCHAR(255),
  `ModuleStatus` VARCHAR(255)
);

-- BeatMaster
CREATE TABLE IF NOT EXISTS `BeatMaster` (
  `BeatCode` INT,
  `BeatName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- DayEnd
CREATE TABLE IF NOT EXISTS `DayEnd` (
  `DayendDate` DATETIME,
  `DayEndTime` DATETIME,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `SystemName` VARCHAR(255)
);

-- Deliveryaddress
CREATE TABLE IF NOT EXISTS `DeliveryAddress` (
  `Customercode` INT,
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `Pincode` VARCHAR(255),
  `StateCode` INT,
  `Countrycode` INT,
  `Contactperson` VARCHAR(255),
  `Phoneno` BIGINT,
  `AddressCount` INT,
  `Id` INT,
  `Creationdate` DATETIME,
  `CreateByuser` VARCHAR(255),
  `Modifieddate` DATETIME,
  `Modifiedbyuser` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `IsActive` INT
);

-- DeliveryType
CREATE TABLE IF NOT EXISTS `DeliveryTypes` (
  `DeliveryCode` INT NOT NULL,
  `DeliveryName` VARCHAR(255),
  `RateCategory` INT,
  `RateType` INT,
  `isActive` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `TableService` TINYINT(1),
  `SalesRepCompulsory` INT,
  `CustomerCompulsory` INT,
  `OtherCharges` TINYINT(1),
  `OtherChargeCode` INT,
  `ChargeType` INT,
  `ChargeValue` DOUBLE,
  `SettlementType` INT,
  `IstrackingNeeded` TINYINT(1),
  `DefaultDiscountPercentage` DOUBLE,
  `MaximumDiscountPercentage` DOUBLE,
  `Billcount` INT,
  `DefaultSeries` VARCHAR(255),
  `ValidSeries` VARCHAR(255),
  `DivisionwiseBillPrinting` TINYINT(1),
  PRIMARY KEY (`DeliveryCode`)
);

-- Designation
CREATE TABLE IF NOT EXISTS `Designation` (
  `DesignationCode` INT,
  `DesignationName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- DiscountMaster
CREATE TABLE IF NOT EXISTS `DiscountMaster` (
  `DiscountCode` INT,
  `DiscountName` VARCHAR(255),
  `DiscountType` INT,
  `DiscountValue` DOUBLE,
  `DiscountFromDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `IsActive` TINYINT(1),
  `DiscountToDate` DATETIME
);

-- Division
CREATE TABLE IF NOT EXISTS `Divisions` (
  `DivisionCode` VARCHAR(255) NOT NULL,
  `DivisionName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Manufacturercode` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Contactperson1` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `Localaddress` VARCHAR(255),
  `CP1Address1` VARCHAR(255),
  `CP1Address2` VARCHAR(255),
  `CP1Address3` VARCHAR(255),
  `CP1Citycode` INT,
  `CP1State` VARCHAR(255),
  `CP1Pincode` VARCHAR(255),
  `CP1Designation` VARCHAR(255),
  `CP1Phone` VARCHAR(255),
  `CP1MobileNo` VARCHAR(255),
  `CP1Fax` VARCHAR(255),
  `CP1Email` VARCHAR(255),
  `Contactperson2` VARCHAR(255),
  `CFAgency1` VARCHAR(255),
  `CFAgency2` VARCHAR(255),
  `Mfrshortname` VARCHAR(255),
  `CP2Address1` VARCHAR(255),
  `CP2Address2` VARCHAR(255),
  `CP2Address3` VARCHAR(255),
  `CP2citycode` INT,
  `CP2State` VARCHAR(255),
  `CP2Pincode` VARCHAR(255),
  `CP2Designation` VARCHAR(255),
  `CP2Phone` VARCHAR(255),
  `CP2MobileNo` VARCHAR(255),
  `CP2Fax` VARCHAR(255),
  `CP2Email` VARCHAR(255),
  `CFA1Address1` VARCHAR(255),
  `CFA1Address2` VARCHAR(255),
  `CFA1Address3` VARCHAR(255),
  `CFA1citycode` INT,
  `CFA1state` VARCHAR(255),
  `CFA1Pincode` VARCHAR(255),
  `CFA1Phone` VARCHAR(255),
  `CFA1MobileNo` VARCHAR(255),
  `CFA1Fax` VARCHAR(255),
  `CFA1Email` VARCHAR(255),
  `CFA2Address1` VARCHAR(255),
  `CFA2Address2` VARCHAR(255),
  `CFA2Address3` VARCHAR(255),
  `CFA2Citycode` INT,
  `CFA2State` VARCHAR(255),
  `CFA2Pincode` VARCHAR(255),
  `CFA2Phone` VARCHAR(255),
  `CFA2MobileNo` VARCHAR(255),
  `CFA2Fax` VARCHAR(255),
  `CFA2Email` VARCHAR(255),
  `StockToSaleRatio` DOUBLE,
  `GodownNumber` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `Importeddate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `isActive` TINYINT(1),
  `DirectStockist` TINYINT(1),
  `LocationId` INT,
  `RackCode` INT,
  `ExpiryDays` INT,
  `NonMovingDays1` INT,
  `NonMovingDays2` INT,
  `ROPRatio` DOUBLE,
  `BeforeExpiryDamageDays` INT,
  `AfterExpiryDamageDays` INT,
  `OldCode` VARCHAR(255),
  `Password` VARCHAR(255),
  `PrintFormat` VARCHAR(255),
  `ExpiryDaysofStockSale` INT,
  `DivisionGroupCode` INT,
  `MasterId` INT,
  `DivisionSalesRep` INT,
  `SalesRepContactNo` VARCHAR(255),
  `AllowExpiryClaim` TINYINT(1),
  `OperatingDate` DATETIME,
  `ShowBillMessage` TINYINT(1),
  `BillMessage` TEXT,
  `PrinterName` VARCHAR(255),
  `PrintOption` TINYINT UNSIGNED,
  PRIMARY KEY (`DivisionCode`)
);

-- DivisionCustomerLink
CREATE TABLE IF NOT EXISTS `DivisionCustomerLink` (
  `CustomerCode` INT,
  `DivisionCode` VARCHAR(255),
  `MaxNoOfBillsAllowed` TINYINT UNSIGNED,
  `MaxValueInSingleBill` DOUBLE,
  `Creditlimit` DOUBLE,
  `Creditdays` INT,
  `Discountpercent` DOUBLE,
  `AllowBilling` TINYINT(1),
  `SalesRepCode` INT
);

-- DivisionGroup
CREATE TABLE IF NOT EXISTS `DivisionGroup` (
  `DivisionGroupCode` INT,
  `DivisionGroupName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- DivisionLocationLink
CREATE TABLE IF NOT EXISTS `DivisionLocationLink` (
  `DivisionCode` VARCHAR(255),
  `LocationId` INT,
  `RackCode` INT,
  `IsActive` TINYINT(1)
);

-- DivisionSupplierLink
CREATE TABLE IF NOT EXISTS `DivisionSupplierLink` (
  `DivisionCode` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `Priority` INT,
  `ModifiedUser` VARCHAR(255),
  `ModifiedDate` DATETIME
);

-- DivisionTrans
CREATE TABLE IF NOT EXISTS `DivisionTrans` (
  `DivisionCode` VARCHAR(255) NOT NULL,
  `Manufacturercode` VARCHAR(255),
  `MonthOfStatistics` DATETIME NOT NULL,
  `Salevaluetoday` DOUBLE,
  `Salevaluepreviousday` DOUBLE,
  `Salevaluepreviousmonth` DOUBLE,
  `SalesTaxcollectedtoday` DOUBLE,
  `SalesTaxcollecteduptopreviousday` DOUBLE,
  `SalesTaxcollecteduptopreviousmonth` DOUBLE,
  `Costofsale` DOUBLE,
  `Purchasevaluetoday` DOUBLE,
  `Purchasevaluepreviousday` DOUBLE,
  `Purchasevaluepreviousmonth` DOUBLE,
  `PurchaseTaxcollectedtoday` DOUBLE,
  `PurchaseTaxcollecteduptopreviousday` DOUBLE,
  `PurchaseTaxcollecteduptopreviousmonth` DOUBLE,
  PRIMARY KEY (`DivisionCode`, `MonthOfStatistics`)
);

-- DivisionWiseSalesRepCommission
CREATE TABLE IF NOT EXISTS `DivisionWiseSalesRepCommission` (
  `Divisioncode` VARCHAR(255),
  `Salesmancode` INT,
  `Ordercommission` DOUBLE,
  `Deliverycommission` DOUBLE,
  `Delayedcommission` DOUBLE,
  `Paymentcommission` DOUBLE,
  `DivisionGroupCode` INT
);

-- Doctor
CREATE TABLE IF NOT EXISTS `Doctor` (
  `DoctorCode` INT NOT NULL,
  `DoctorName` VARCHAR(255),
  `CAddress1` VARCHAR(255),
  `CAddress2` VARCHAR(255),
  `CAddress3` VARCHAR(255),
  `CPincode` VARCHAR(255),
  `Ccity` INT,
  `Cstate` INT,
  `CLandlineNumber` VARCHAR(255),
  `CMobileNumber` VARCHAR(255),
  `CEmail` VARCHAR(255),
  `RAddress1` VARCHAR(255),
  `RAddress2` VARCHAR(255),
  `RAddress3` VARCHAR(255),
  `RPincode` VARCHAR(255),
  `Rcity` INT,
  `Rstate` INT,
  `RLandlineNumber` VARCHAR(255),
  `RMobileNumber` VARCHAR(255),
  `REmail` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `Commision` DOUBLE,
  `LicenseNo` VARCHAR(255),
  PRIMARY KEY (`DoctorCode`)
);

-- DoDetail
CREATE TABLE IF NOT EXISTS `DODetail` (
  `DODate` DATETIME,
  `DOTime` DATETIME,
  `DoNo` INT,
  `TransNo` VARCHAR(255),
  `DoSeries` VARCHAR(255),
  `ProductCode` INT,
  `OrgPoQty` DOUBLE,
  `DoQty` DOUBLE,
  `id` INT,
  `DoGroupid` INT,
  `UserName` VARCHAR(255),
  `Transactionvalidity` INT,
  `PendingDoQty` DOUBLE
);

-- DoHeader
CREATE TABLE IF NOT EXISTS `Doheader` (
  `DODate` DATETIME,
  `DOTime` DATETIME,
  `DONo` INT,
  `DoSeries` VARCHAR(255),
  `Suppliercode` VARCHAR(255),
  `Customercode` INT,
  `PONumber` VARCHAR(255),
  `PoDate` DATETIME,
  `PoGroupID` INT,
  `OrgDoNumber` VARCHAR(255),
  `OrgDoDate` DATETIME,
  `DoGroupid` INT,
  `Username` VARCHAR(255),
  `Systemname` VARCHAR(255),
  `PrintCount` INT,
  `TransNo` VARCHAR(255),
  `TransactionValidity` INT,
  `LastModifiedOn` DATETIME,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedMachineName` VARCHAR(255),
  `ModifiedCount` INT,
  `Remarks` TEXT
);

-- Drug
CREATE TABLE IF NOT EXISTS `Drug` (
  `DrugCode` INT,
  `DrugName` VARCHAR(255),
  `Pregnancy` VARCHAR(255),
  `Lactation` VARCHAR(255),
  `Lab` VARCHAR(255),
  `Food` VARCHAR(255),
  `Class1` VARCHAR(255),
  `Class2` VARCHAR(255),
  `Class3` VARCHAR(255),
  `Class4` VARCHAR(255),
  `Category` VARCHAR(255),
  `Action` VARCHAR(255),
  `IndicationsAndDosage` VARCHAR(255),
  `SafetyAlert` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- DrugManufacturer
CREATE TABLE IF NOT EXISTS `DrugManufacturers` (
  `ManufacturerCode` INT,
  `ManufacturerName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- STrans
CREATE TABLE IF NOT EXISTS `STrans` (
  `Column1` VARCHAR(255),
  `Column2` VARCHAR(255),
  `Column3` VARCHAR(255),
  `Column4` VARCHAR(255)
);

-- Strength
CREATE TABLE IF NOT EXISTS `Strength` (
  `Strength` VARCHAR(255),
  `IsActive` TINYINT(1),
  `StrengthCode` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255)
);

-- StylistSkillSetServiceLink
CREATE TABLE IF NOT EXISTS `StylistSkillSetServiceLink` (
  `ID` INT,
  `SalesmanCode` INT,
  `ServiceCode` VARCHAR(255),
  `CreatedDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedBy` VARCHAR(255),
  `ModifiedBy` VARCHAR(255)
);

-- SubCategory
CREATE TABLE IF NOT EXISTS `SubCategory` (
  `SubCategoryCode` VARCHAR(255) NOT NULL,
  `Description` TEXT,
  `ParentId` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `IsActive` TINYINT(1),
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `ImportedDate` DATETIME,
  `OldCode` VARCHAR(255),
  PRIMARY KEY (`SubCategoryCode`)
);

-- SubClass
CREATE TABLE IF NOT EXISTS `SubClass` (
  `SubClassCode` VARCHAR(255) NOT NULL,
  `Description` TEXT,
  `Department` VARCHAR(255),
  `ClassId` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `ImportedDate` DATETIME,
  `OldCode` VARCHAR(255),
  `MasterId` INT,
  PRIMARY KEY (`SubClassCode`)
);

-- Supplier
CREATE TABLE IF NOT EXISTS `Suppliers` (
  `Suppliercode` VARCHAR(255) NOT NULL,
  `Suppliername` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Creationdate` DATETIME,
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Tngstnumber` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `Tradediscount` FLOAT,
  `Creditdays` SMALLINT,
  `Paymentofweek` SMALLINT,
  `Suppliertype` INT,
  `Discountoption` TINYINT(1),
  `OverallDiscountOption` TINYINT(1),
  `Paymentmode` VARCHAR(255),
  `Productdiscount` FLOAT,
  `Accounttype` INT,
  `Leadtime` SMALLINT,
  `Orderschedule` VARCHAR(255),
  `Deliveryschedule` VARCHAR(255),
  `Cstnumber` VARCHAR(255),
  `Dlnumber` VARCHAR(255),
  `Contactperson1` VARCHAR(255),
  `CP1Address1` VARCHAR(255),
  `CP1Address2` VARCHAR(255),
  `CP1Address3` VARCHAR(255),
  `CP1Citycode` INT,
  `CP1State` VARCHAR(255),
  `CP1Pincode` VARCHAR(255),
  `CP1Designation` VARCHAR(255),
  `CP1Phone` VARCHAR(255),
  `CP1MobileNo` VARCHAR(255),
  `CP1Fax` VARCHAR(255),
  `CP1Email` VARCHAR(255),
  `Contactperson2` VARCHAR(255),
  `CP2Address1` VARCHAR(255),
  `CP2Address2` VARCHAR(255),
  `CP2Address3` VARCHAR(255),
  `CP2Citycode` INT,
  `CP2State` VARCHAR(255),
  `CP2Pincode` VARCHAR(255),
  `CP2Designation` VARCHAR(255),
  `CP2Phone` VARCHAR(255),
  `CP2MobileNo` VARCHAR(255),
  `CP2Fax` VARCHAR(255),
  `CP2Email` VARCHAR(255),
  `Placeorder` TINYINT(1),
  `Producttype` SMALLINT,
  `Type` VARCHAR(255),
  `Creditterms` VARCHAR(255),
  `Remarks` TEXT,
  `Tinnumber` VARCHAR(255),
  `Vatdealertype` INT,
  `Universalsuppliercode` VARCHAR(255),
  `Reworkpurchaseprice` TINYINT(1),
  `Purchasereturnmode` INT,
  `Purchasereturnpercentage` INT,
  `Calculatetaxforfree` TINYINT(1),
  `Suppliertoleranceinpercentage` DOUBLE,
  `OrdCitycode` INT,
  `Inceptiondate` DATETIME,
  `Transportationmode` VARCHAR(255),
  `Suppliercategorycode` VARCHAR(255),
  `Mobilenumber` VARCHAR(255),
  `StockToSaleRatio` DOUBLE,
  `ExpOrDamageSettlement` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `Importeddate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `GrnHeaderInfo` VARCHAR(255),
  `GrnHeaderColWidth` VARCHAR(255),
  `GrnHeaderLockedCol` VARCHAR(255),
  `isActive` TINYINT(1),
  `ReturnAdjustmentMode` INT,
  `ProdDiscAffectsCost` TINYINT(1),
  `OverallDiscAffectsCost` TINYINT(1),
  `MarginBasedOn` TINYINT(1),
  `FreeAffectCost` TINYINT(1),
  `ExpiryDamageRateMode` TINYINT UNSIGNED,
  `ExpiryDamageLessPercentage` DOUBLE,
  `OldCode` VARCHAR(255),
  `PurchaseLocation` TINYINT UNSIGNED,
  `PrintFormat` VARCHAR(255),
  `SupplierOrderLevel` INT,
  `SupplierOrderRatio` VARCHAR(255),
  `FreeAffectMargin` TINYINT(1),
  `DlNumber1` VARCHAR(255),
  `IssueSeriesName` VARCHAR(255),
  `LastIssueNo` INT,
  `MrpToleranceAmt` DOUBLE,
  `MrpNegativeToleranceAmt` DOUBLE,
  `MasterId` INT,
  `PurchasePriceInclExiseDuty` TINYINT(1),
  `OverallDiscountAffectsMargin` TINYINT(1),
  `CSTAffectCost` TINYINT(1),
  `CSTAffectMargin` TINYINT(1),
  `CSTComputation` TINYINT UNSIGNED,
  `ProductDiscountAffectsMargin` TINYINT(1),
  `ContactPerson1PhoneNo` VARCHAR(255),
  `ContactPerson2PhoneNo` VARCHAR(255),
  `SupplierReturnRemainderFromDate` INT,
  `SupplierReturnRemainderToDate` INT,
  `AccountsPaymentMode` INT,
  `POLoadingOrder` INT,
  `Areacode` INT,
  `AutoMatch` TINYINT(1),
  `MarkUp` DOUBLE,
  `MarkDown` DOUBLE,
  `MarkUpRate1` DOUBLE,
  `MarkDownRate1` DOUBLE,
  `MarkUpRate2` DOUBLE,
  `MarkDownRate2` DOUBLE,
  `AdditionalCostAffectItemCost` TINYINT UNSIGNED,
  `printDo` INT,
  `CCMailId` VARCHAR(255),
  PRIMARY KEY (`Suppliercode`)
);

-- SupplierAckDetail
CREATE TABLE IF NOT EXISTS `SupplierAckDetail` (
  `SupplierCode` VARCHAR(255),
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME,
  `AckTime` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverallDiscount` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `Mrp` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `OverallDiscValue` DOUBLE,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `TerminalNumber` INT,
  `Remarks` TEXT,
  `AckMode` INT,
  `PurchasePrice` DOUBLE,
  `SalesTaxCode` INT,
  `GenBatchCode` INT,
  `FSF` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `ItemCost` DOUBLE,
  `ClaimFromDate` DATETIME,
  `ClaimTodate` DATETIME,
  `ID` INT,
  `RejectedGenBatchCode` INT,
  `PendingQty` DOUBLE
);

-- ModifierActionTypeMaster
CREATE TABLE IF NOT EXISTS `ModifierActionTypeMaster` (
  `ActionCode` INT NOT NULL,
  `ActionName` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  `Abbreviation` VARCHAR(255),
  PRIMARY KEY (`ActionCode`)
);

-- MIndentInformation
CREATE TABLE IF NOT EXISTS `MIndentInformation` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Transactiontime` DATETIME,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `InvoiceSeries` VARCHAR(255),
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `ModifyNumber` INT,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `PaymentMode` TINYINT(1),
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `DivisionCode` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `TotalFreeQty` DOUBLE,
  `OverAllMargin` DOUBLE,
  `PoBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `POTransNo` VARCHAR(255),
  `CancelRemark` VARCHAR(255),
  `TotMarginPercentage` DOUBLE,
  `TotMarginValue` DOUBLE,
  `IsBeforeDiscount` TINYINT(1),
  `IsBeforeOverAllDiscount` TINYINT(1),
  `ProductionCentreCode` INT,
  `OtherAdditionalCost` DOUBLE
);

-- Menu4Module
CREATE TABLE IF NOT EXISTS `Menu4Modules` (
  `ModuleId` INT,
  `MenuInformation` VARCHAR(255),
  `Options4Modules` VARCHAR(255),
  `MasterSettings` VARCHAR(255),
  `StatisticsSettings` VARCHAR(255),
  `SeriesSettings` VARCHAR(255),
  `PrintManager` VARCHAR(255),
  `PackageId` INT,
  `AutolistSettings` VARCHAR(255),
  `Column1` VARCHAR(255),
  `Column2` VARCHAR(255),
  `Column3` VARCHAR(255),
  `Column4` VARCHAR(255),
  `Column5` VARCHAR(255),
  `Column6` VARCHAR(255),
  `Column7` VARCHAR(255)
);

-- Menu4Package
CREATE TABLE IF NOT EXISTS `Menu4Package` (
  `ModuleId` INT,
  `ModuleName` VARCHAR(255),
  `PackageId` INT
);

-- Menu4Version
CREATE TABLE IF NOT EXISTS `Menu4Version` (
  `PackageId` INT,
  `ModuleId` INT,
  `VersionNumber` VARCHAR(255),
  `MenuInformation` VARCHAR(255),
  `Options4Modules` VARCHAR(255),
  `MasterSettings` VARCHAR(255),
  `StatisticsSettings` VARCHAR(255),
  `SeriesSettings` VARCHAR(255),
  `PrintManager` VARCHAR(255),
  `AutoListSettings` VARCHAR(255),
  `Column1` VARCHAR(255),
  `Column2` VARCHAR(255),
  `Column3` VARCHAR(255),
  `Column4` VARCHAR(255),
  `Column5` VARCHAR(255),
  `Column6` VARCHAR(255),
  `Column7` VARCHAR(255)
);

-- MenuMaster
CREATE TABLE IF NOT EXISTS `MenuMaster` (
  `MenuCode` INT,
  `MenuDescription` TEXT,
  `FromTime` DATETIME,
  `ToTime` DATETIME,
  `Isactive` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255)
);

-- MenuPermission4Roles
CREATE TABLE IF NOT EXISTS `MenuPermission4Roles` (
  `MenuID` INT,
  `Caption` VARCHAR(255),
  `ParentID` INT,
  `HasChild` TINYINT(1),
  `Shortcut` VARCHAR(255),
  `Icon` LONGBLOB,
  `MenuGroupID` INT,
  `MenuLevel` TINYINT UNSIGNED,
  `ModuleId` INT,
  `Menutype` VARCHAR(255)
);

-- Dtrans
CREATE TABLE IF NOT EXISTS `Dtrans` (
  `Column1` VARCHAR(255),  -- named by SQL
  `Column2` TEXT,  -- named by SQL
  `Column3` TEXT,  -- named by SQL
  `Column4` TEXT,  -- named by SQL
  `Column5` TEXT  -- named by SQL
);

-- DummyQuotationDetail
CREATE TABLE IF NOT EXISTS `DummyQuotationDetail` (
  `Id` INT,
  `QuotationNumber` VARCHAR(255),
  `QuotationDate` DATETIME,
  `DivisionCode` VARCHAR(255),
  `ProductCode` INT,
  `Qty` DOUBLE,
  `BatchCode` INT,
  `Rate` DOUBLE,
  `SalesTaxCode` TINYINT UNSIGNED,
  `BatchDesc` VARCHAR(255),
  `TaxAmount` DOUBLE,
  `TransactionAmount` DOUBLE,
  `MRP` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DisPer` DOUBLE,
  `Remarks` TEXT,
  `CountryCode` INT,
  `Manufacturercode` VARCHAR(255),
  `RefLineNo` VARCHAR(255)
);

-- DummyQuotationHeader
CREATE TABLE IF NOT EXISTS `DummyQuotationHeader` (
  `QuotationNumber` VARCHAR(255),
  `QuotationDate` DATETIME,
  `QuotationDateTime` DATETIME,
  `CustomerCode` INT,
  `SalesRepCode` INT,
  `ValidityFrom` DATETIME,
  `ValidityTo` DATETIME,
  `UserName` VARCHAR(255),
  `Status` INT,
  `TotalQuotationValue` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TransactionValidity` TINYINT(1),
  `PrintCount` INT,
  `CancelledUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `ContactPerson` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceName` VARCHAR(255),
  `DeliveryInDays` VARCHAR(255),
  `SignedBy` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `Remarks` TEXT,
  `CustomerCategorycode` INT,
  `PaymentMode` VARCHAR(255)
);

-- DutyRoster
CREATE TABLE IF NOT EXISTS `DutyRoster` (
  `ID` INT,
  `DutyDate` DATETIME,
  `SalesmanCode` INT,
  `ShiftType` INT,
  `ShiftCode` INT,
  `FromTime` DATETIME,
  `ToTime` DATETIME,
  `UpdatedOn` DATETIME,
  `UpdatedBy` VARCHAR(255),
  `Remarks` TEXT,
  `ActualInTime` DATETIME,
  `ActualOutTime` DATETIME,
  `CreatedOn` DATETIME,
  `CreatedBy` VARCHAR(255)
);

-- DynamicReportAbstract
CREATE TABLE IF NOT EXISTS `DynamicReportAbstract` (
  `ReportId` INT,
  `FixedColumn` VARCHAR(255),
  `FromClass` VARCHAR(255),
  `JoinTable` VARCHAR(255),
  `ConditionClass` VARCHAR(255),
  `InputParam` VARCHAR(255),
  `PrintSettings` VARCHAR(255),
  `ColumnSettings` VARCHAR(255)
);

-- EventDetails
CREATE TABLE IF NOT EXISTS `EventDetails` (
  `EventID` INT,
  `Type` INT,
  `EventDate` DATETIME,
  `EventTime` DATETIME,
  `Description` TEXT,
  `ProductCode` INT,
  `CustomerCode` INT,
  `SupplierCode` VARCHAR(255),
  `BillNumber` VARCHAR(255),
  `UserName` VARCHAR(255),
  `ProductName` VARCHAR(255),
  `CustomerName` VARCHAR(255),
  `SupplierName` VARCHAR(255),
  `GRNNo` INT
);

-- EventLog
CREATE TABLE IF NOT EXISTS `EventLog` (
  `EventID` INT,
  `EventType` VARCHAR(255),
  `EventDate` DATETIME,
  `EventTime` DATETIME,
  `Master` INT,
  `MasterCode` VARCHAR(255),
  `MasterName` VARCHAR(255),
  `TransID` INT,
  `TransNo` VARCHAR(255),
  `TransDate` DATETIME,
  `UserName` VARCHAR(255),
  `Description` TEXT,
  `SystemName` VARCHAR(255),
  `Status` VARCHAR(255)
);

-- ExcelImportTemplate
CREATE TABLE IF NOT EXISTS `ExcelImportTemplate` (
  `ColID` INT,
  `ColName` VARCHAR(255),
  `ColType` VARCHAR(255),
  `DefaultValue` VARCHAR(255),
  `IsCompulsory` TINYINT(1),
  `RefColName` VARCHAR(255)
);

-- ExciseDuty
CREATE TABLE IF NOT EXISTS `ExciseDuty` (
  `ExciseDutyCode` INT,
  `ExciseDutyDescription` TEXT,
  `ExciseDutyAbbreviation` VARCHAR(255),
  `Abatement` DOUBLE,
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `Remarks` TEXT,
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255)
);

-- ExpiryBatch
CREATE TABLE IF NOT EXISTS `ExpiryBatches` (
  `BatchCode` INT,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `GenBatchCode` INT,
  `AdjustmentType` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `ReferenceType` VARCHAR(255)
);

-- ExpiryReplacementItem
CREATE TABLE IF NOT EXISTS `ExpiryReplacementItems` (
  `ClaimNumber` VARCHAR(255) NOT NULL,
  `ClaimDate` DATETIME NOT NULL,
  `ProductCode` INT NOT NULL,
  `Qty` DOUBLE,
  `FreeQty` DOUBLE,
  `Id` INT,
  `CustomerCode` VARCHAR(255),
  PRIMARY KEY (`ClaimDate`, `ClaimNumber`, `ProductCode`)
);

-- ExportImportLog
CREATE TABLE IF NOT EXISTS `ExportImportLog` (
  `TransactionFileName` VARCHAR(255),
  `TransactionDate` DATETIME,
  `TransactionMode` INT,
  `FileId` INT,
  `Status` INT,
  `Remarks` TEXT
);

-- Extend_CCLimit
CREATE TABLE IF NOT EXISTS `Extend_CCLimit` (
  `CustomerCode` INT,
  `SalesmanCode` INT,
  `TransactionDate` DATETIME,
  `CreditDays` INT,
  `NoofBill` INT,
  `Outstanding` DOUBLE,
  `Extend_Mode` INT,
  `Day_Mode` INT,
  `Extend_Value` DOUBLE,
  `UserName` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `ProcessedBillCnt` DOUBLE,
  `CreditLimit` DOUBLE,
  `Extend_Date` DATETIME,
  `TransactionTime` DATETIME,
  `LastBNumber` VARCHAR(255),
  `LastBillTime` DATETIME
);

-- FAChequeDetail
CREATE TABLE IF NOT EXISTS `FAChequeDetail` (
  `LinkId` INT,
  `LedgerId` VARCHAR(255),
  `SubId` INT,
  `VoucherId` INT,
  `CollectingBank` VARCHAR(255),
  `VoucherDate` DATETIME,
  `VoucherTime` DATETIME,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `ChequePresentedDate` DATETIME,
  `ChequeCCollectedDate` DATETIME,
  `CollectionStatus` VARCHAR(255),
  `TransactionValidity` INT,
  `ChequeAmount` DOUBLE,
  `WithdrawDate` DATETIME,
  `CollectingBankCode` INT,
  `PartyName` VARCHAR(255),
  `IssuingBankName` VARCHAR(255),
  `IssuingBankCode` INT,
  `IssuingBankPincode` VARCHAR(255),
  `OriginalVoucherId` INT,
  `IssuingBankStation` INT,
  `VoucherNumber` VARCHAR(255),
  `ReconcileNo` INT,
  `ReconcileDate` DATETIME,
  `ChequeProcessMethod` TINYINT UNSIGNED
);

-- FACostAllocationTrans
CREATE TABLE IF NOT EXISTS `FACostAllocationTrans` (
  `CostAllocationId` INT  -- named by SQL
);

-- FACostCategory
CREATE TABLE IF NOT EXISTS `FACostCategory` (
  `CostCategoryId` INT  -- named by SQL
);

-- FACostCentre
CREATE TABLE IF NOT EXISTS `FACostCentre` (
  `CostCentreId` INT  -- named by SQL
);

-- FALinkedLedger
CREATE TABLE IF NOT EXISTS `FALinkedLedgers` (
  `ID` DECIMAL(19,4),
  `LinkID` TINYINT UNSIGNED,
  `LedgerId` VARCHAR(255),
  `SubID` TINYINT UNSIGNED,
  `LedgerName` VARCHAR(255),
  `GroupId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `OpeningBalance` DOUBLE,
  `JanCr` DOUBLE,
  `JanDb` DOUBLE,
  `FebCr` DOUBLE,
  `FebDb` DOUBLE,
  `MarCr` DOUBLE,
  `MarDb` DOUBLE,
  `AprCr` DOUBLE,
  `AprDb` DOUBLE,
  `MayCr` DOUBLE,
  `MayDb` DOUBLE,
  `JunCr` DOUBLE,
  `JunDb` DOUBLE,
  `JulCr` DOUBLE,
  `JulDb` DOUBLE,
  `AugCr` DOUBLE,
  `AugDb` DOUBLE,
  `SepCr` DOUBLE,
  `SepDb` DOUBLE,
  `OctCr` DOUBLE,
  `OctDb` DOUBLE,
  `NovCr` DOUBLE,
  `NovDb` DOUBLE,
  `DecCr` DOUBLE,
  `DecDb` DOUBLE,
  `YearlyCr` DOUBLE,
  `YearlyDb` DOUBLE,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ClosingBalance` DOUBLE,
  `FinancialStartDate` DATETIME,
  `FinancialEndDate` DATETIME
);

-- FALinkedLedgerMaster
CREATE TABLE IF NOT EXISTS `FALinkedLedgersMaster` (
  `ID` INT,
  `LinkID` TINYINT UNSIGNED,
  `LedgerId` VARCHAR(255),
  `SubID` TINYINT UNSIGNED,
  `LedgerName` VARCHAR(255),
  `GroupId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME
);

-- FAVoucher
CREATE TABLE IF NOT EXISTS `FAVouchers` (
  `VoucherID` INT,
  `VoucherName` VARCHAR(255),
  `ParentID` INT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `DeletedByUser` VARCHAR(255),
  `DeletedDate` DATETIME
);

-- FAVoucherHeader
CREATE TABLE IF NOT EXISTS `FAVoucherHeader` (
  `VoucherDate` DATETIME,
  `VoucherID` INT,
  `VoucherNumber` VARCHAR(255),
  `TransactionNumber` INT,
  `VoucherTime` DATETIME,
  `VoucherAmount` DOUBLE,
  `CreatedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedTime` DATETIME,
  `ModifiedUser` VARCHAR(255),
  `Narration` VARCHAR(255),
  `DeletedDate` DATETIME,
  `DeletedTime` DATETIME,
  `DeletedUser` VARCHAR(255),
  `TransactionValidity` INT
);

-- FAVoucherMaster
CREATE TABLE IF NOT EXISTS `FAVoucherMaster` (
  `VoucherID` INT,
  `VoucherName` VARCHAR(255),
  `ParentID` INT,
  `Prefix` VARCHAR(255),
  `Sufix` VARCHAR(255),
  `AutoNumbering` TINYINT(1),
  `IncrementBy` INT,
  `ReNumbering` TINYINT(1),
  `PreDefined` TINYINT(1),
  `LastNumber` INT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `DeletedByUser` VARCHAR(255),
  `DeletedDate` DATETIME,
  `FinancialStartDate` DATETIME,
  `FinancialEndDate` DATETIME
);

-- FAVoucherTrans
CREATE TABLE IF NOT EXISTS `FAVoucherTrans` (
  `VoucherDate` DATETIME,
  `VoucherID` INT,
  `VoucherNumber` VARCHAR(255),
  `TransactionNumber` INT,
  `Sno` INT,
  `VoucherTime` DATETIME,
  `LedgerID` VARCHAR(255),
  `LedgerLinkID` TINYINT UNSIGNED,
  `SubID` TINYINT UNSIGNED,
  `Amount` DOUBLE,
  `IsLinked` TINYINT UNSIGNED
);

-- FileType
CREATE TABLE IF NOT EXISTS `FileTypes` (
  `FileType` INT,
  `FileName` VARCHAR(255),
  `SourceApplication` VARCHAR(255),
  `SourcePathKey` VARCHAR(255),
  `SourceFolder` VARCHAR(255),
  `DestinationApplication` VARCHAR(255),
  `DestinationPathKey` VARCHAR(255),
  `DestinationFolder` VARCHAR(255),
  `FTPFolderName` VARCHAR(255)
);

-- FreeScheme
CREATE TABLE IF NOT EXISTS `FreeSchemes` (
  `Schemecode` INT NOT NULL,
  `Description` TEXT,
  `Productcode` INT,
  `Orderquantity` DOUBLE,
  `Freequantity` DOUBLE,
  `Freeproductcode` INT,
  `Discounttype` INT,
  `Discountvalue` DOUBLE,
  `DiscountQuantityAllocated` DOUBLE,
  `DiscountStockIssued` DOUBLE,
  `Valueissued` DOUBLE,
  `FreeQuantityAllocated` DOUBLE,
  `Quantityissued` DOUBLE,
  `AvailableFreeQty` DOUBLE,
  `AvailableDiscountQty` DOUBLE,
  `Fromdate` DATETIME,
  `Todate` DATETIME,
  `IsValid` TINYINT UNSIGNED,
  `Creationdate` DATETIME,
  `Modifieddate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `Modifiedbyuser` VARCHAR(255),
  `Importeddate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `BatchDescription` TEXT,
  `BatchCode` INT,
  `FSF` DOUBLE,
  `isDeleted` TINYINT UNSIGNED,
  `FreeType` INT,
  PRIMARY KEY (`Schemecode`)
);

-- GarmentType
CREATE TABLE IF NOT EXISTS `GarmentType` (
  `GarmentTypeCode` INT NOT NULL,
  `GarmentTypeDescription` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`GarmentTypeCode`)
);

-- Gender
CREATE TABLE IF NOT EXISTS `Gender` (
  `GenderCode` INT NOT NULL,
  `GenderName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`GenderCode`)
);

-- CPendingPayment
CREATE TABLE IF NOT EXISTS `cpendingpayments` (
  `TransactionNumber` INT,
  `TransactionDate` DATETIME,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `DueDate` DATETIME,
  `AmountPayable` DOUBLE,
  `AmountPaid` DOUBLE,
  `AmountPaidDate` DATETIME,
  `AmountPaidReceiptNo` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `DiscountPercent` DOUBLE,
  `DiscountAmount` DOUBLE,
  `CustomerCode` INT,
  `AreaCode` INT,
  `SalesManCode` INT,
  `CollectionSalesManCode` INT,
  `TransactionDateTime` DATETIME,
  `ChequeWithdrawn` TINYINT UNSIGNED,
  `Divisioncode` VARCHAR(255),
  `BilledCustomerCode` INT,
  `DiscountReversed` TINYINT UNSIGNED,
  `ReceiptDiscountAmount` DOUBLE,
  `GoodsValue` DOUBLE,
  `ExportTag` INT
);

-- CPendingChequesforApproval
CREATE TABLE IF NOT EXISTS `CPendingChequesforApproval` (
  `ReceiptNumber` INT,
  `ReceiptDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `CustomerCode` INT,
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `IssuingBankcode` VARCHAR(255),
  `IssuingBankPinCode` VARCHAR(255),
  `IssuingBankStation` VARCHAR(255),
  `CollectingBank` VARCHAR(255),
  `ChequePresentedDate` DATETIME,
  `ChequeAmount` DOUBLE,
  `CollectingBankCode` VARCHAR(255),
  `IssuingBank` VARCHAR(255),
  `CollectionSManCode` INT
);

-- CreditCardLog
CREATE TABLE IF NOT EXISTS `CreditCardLog` (
  `ID` INT,
  `LogDate` DATETIME,
  `XMLData` TEXT,
  `ProviderName` VARCHAR(255),
  `ResponseData` VARCHAR(255),
  `StoreCode` INT,
  `CustomerCode` INT,
  `IsBillRaised` TINYINT(1),
  `BillDate` DATETIME,
  `BillTime` DATETIME,
  `BillSeries` VARCHAR(255),
  `BillNumber` INT,
  `TerminalNumber` INT,
  `PaymentAmount` DOUBLE,
  `CardType` VARCHAR(255),
  `CardBankName` VARCHAR(255)
);

-- CreditDebitMaster
CREATE TABLE IF NOT EXISTS `CreditDebitMaster` (
  `CreditDebitId` INT NOT NULL AUTO_INCREMENT,
  `Narration` VARCHAR(255),
  `AccountType` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `Mode` VARCHAR(255),
  `ModifyinTransaction` TINYINT(1),
  `AffectSales` TINYINT(1),
  `DefaultTaxCodeforSales` INT,
  `AffectPurchase` TINYINT(1),
  `DefaultTaxCodeforPurchase` INT,
  `ChargeType` INT,
  `ChargeValue` DOUBLE,
  `ValueComputation` INT,
  `AffectItemCost` TINYINT(1),
  `CostCalculation` INT,
  PRIMARY KEY (`CreditDebitId`)
);

-- CreditDebitNote
CREATE TABLE IF NOT EXISTS `CreditDebitNote` (
  `Notenumber` INT,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `TransactionDate` DATETIME,
  `Type` INT,
  `CustomerCode` INT,
  `SupplierCode` VARCHAR(255),
  `Description` TEXT,
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `CancelledDate` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255)
);

-- CurrencyDenomination
CREATE TABLE IF NOT EXISTS `CurrencyDenomination` (
  `CurrencyId` INT,
  `Amount` DOUBLE
);

-- Currency
CREATE TABLE IF NOT EXISTS `Currency` (
  `CurrencyCode` VARCHAR(255) NOT NULL,
  `Description` TEXT,
  `ShortDescription` TEXT,
  `ExchangeRate` DOUBLE,
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `CurrencyDenomination` VARCHAR(255),
  PRIMARY KEY (`CurrencyCode`)
);

-- DailyStatistics
CREATE TABLE IF NOT EXISTS `DailyStatistics` (
  `TransactionDate` DATETIME,
  `BillCount` INT,
  `BillValue` DOUBLE,
  `CashBillCount` INT,
  `CashBillValue` DOUBLE,
  `CreditBillCount` INT,
  `CreditBillValue` DOUBLE,
  `CardBillCount` INT,
  `CardBillValue` DOUBLE,
  `CouponBillCount` INT,
  `CouponBillValue` DOUBLE,
  `CCNCount` INT,
  `CCNValue` DOUBLE,
  `SalesReturnCount` INT,
  `SalesReturnValue` DOUBLE,
  `SalesReturnInAccCount` INT,
  `SalesReturnInAccValue` DOUBLE,
  `SalesReturnInBillCount` INT,
  `SalesReturnInBillValue` DOUBLE,
  `CustomerDCCount` INT,
  `CustomerDCValue` DOUBLE,
  `CancelledBillCount` INT,
  `CancelledBillValue` DOUBLE,
  `CancelledSalesReturnCount` INT,
  `CancelledSalesReturnValue` DOUBLE,
  `CancelledCustomerDCCount` INT,
  `CancelledCustomerDCValue` DOUBLE,
  `PendingCCNCount` INT,
  `PendingCCNValue` DOUBLE,
  `PurchaseCount` INT,
  `PurchaseValue` DOUBLE,
  `CashPurchaseCount` INT,
  `CashPurchaseValue` DOUBLE,
  `CreditPurchaseCount` INT,
  `CreditPurchaseValue` DOUBLE,
  `PurchaseReturnCount` INT,
  `PurchaseReturnValue` DOUBLE,
  `PurchaseReturnInAccCount` INT,
  `PurchaseReturnInAccValue` DOUBLE,
  `PurchaseReturnBillcount` INT,
  `PurchaseReturnBillValue` DOUBLE,
  `SupplierDcCount` INT,
  `SupplierDcValue` DOUBLE,
  `CancelledPurchaseCount` INT,
  `CancelledPurchaseValue` DOUBLE,
  `CancelledPurchaseReturnCount` INT,
  `CancelledPurchaseReturnValue` DOUBLE,
  `CancelledSupplierDCCount` INT,
  `CancelledSupplierDCValue` DOUBLE,
  `CCreditNoteCount` INT,
  `CCreditNoteValue` DOUBLE,
  `CDebitNoteCount` INT,
  `CDebitNoteValue` DOUBLE,
  `CExcess` DOUBLE,
  `CShortage` DOUBLE,
  `ReceiptDiscount` DOUBLE,
  `ReceiptCount` INT,
  `ReceiptValue` DOUBLE,
  `CashReceiptCount` INT,
  `CashReceiptValue` DOUBLE,
  `ChequeReceiptCount` INT,
  `ChequeReceiptValue` DOUBLE,
  `CRefundCount` INT,
  `CRefundValue` DOUBLE,
  `CChequeDepositedCount` INT,
  `CChequeDepositedValue` DOUBLE,
  `CBouncedChequesCount` INT,
  `CBouncedChequesValue` DOUBLE,
  `CAdvanceChequeCount` INT,
  `CAdvanceChequeValue` DOUBLE,
  `CPostdatedChequeCount` INT,
  `CPostdatedChequeValue` DOUBLE,
  `SCreditNoteCount` INT,
  `SCreditNoteValue` DOUBLE,
  `SDebitNoteCount` INT,
  `SDebitNoteValue` DOUBLE,
  `SExcess` DOUBLE,
  `SShortage` DOUBLE,
  `PaymentDiscount` DOUBLE,
  `PaymentCount` INT,
  `PaymentValue` DOUBLE,
  `CashPaymentCount` INT,
  `CashPaymentValue` DOUBLE,
  `ChequePaymentCount` INT,
  `ChequePaymentValue` DOUBLE,
  `SBouncedChequesCount` INT,
  `SBouncedChequesValue` DOUBLE,
  `SAdvancedChequeCount` INT,
  `SAdvancedChequeValue` DOUBLE,
  `SPostdatedChequeCount` INT,
  `SPostdatedChequeValue` DOUBLE,
  `Stock` DOUBLE,
  `Temporarystock` DOUBLE,
  `TempStockValueatItemCost` DOUBLE,
  `FreeStock` DOUBLE,
  `StockValueAtGross_ItemCost` DOUBLE,
  `StockValueAtVat_itemCost` DOUBLE,
  `StockValueAtNet_ItemCost` DOUBLE,
  `StockValueAtGross_PPrice` DOUBLE,
  `StockValueAtVat_PPrice` DOUBLE,
  `StockValueAtNet_PPrice` DOUBLE,
  `FreeStockValueAtGross_ItemCost` DOUBLE,
  `FreeStockValueAtVat_itemCost` DOUBLE,
  `FreeStockValueAtNet_ItemCost` DOUBLE,
  `FreeStockValueAtGross_PPrice` DOUBLE,
  `FreeStockValueAtVat_PPrice` DOUBLE,
  `FreeStockValueAtNet_PPrice` DOUBLE,
  `TotalTarget` DOUBLE,
  `CashTarget` DOUBLE,
  `CClosingBalance` DOUBLE,
  `SClosingBalance` DOUBLE
);

-- DailyStockDetail
CREATE TABLE IF NOT EXISTS `DailyStockDetail` (
  `TransDate` DATETIME,
  `ID` INT,
  `ProductCode` INT,
  `Stock` DOUBLE
);

-- CustomerRateCategory
CREATE TABLE IF NOT EXISTS `CustomerRateCategory` (
  `RateCode` INT,
  `Customercode` INT,
  `CategoryType` TINYINT UNSIGNED,
  `Code` VARCHAR(255),
  `TransactionMode` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `Percentage` DOUBLE,
  `SalesTaxcode` INT
);

-- GiftCard
CREATE TABLE IF NOT EXISTS `GiftCards` (
  `GCCode` INT,
  `GCName` VARCHAR(255),
  `GCTypeCode` INT,
  `DefaultGCValue` DOUBLE,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ReferenceProductCode` INT,
  `isActive` TINYINT(1)
);

-- GiftCardTrans
CREATE TABLE IF NOT EXISTS `GiftCardTrans` (
  `ProductCode` INT NOT NULL,
  `BatchDescription` VARCHAR(255) NOT NULL,
  `Status` INT,
  `GiftCardValue` DOUBLE,
  `TotalValueLoaded` DOUBLE,
  `TotalValueUsed` DOUBLE,
  `GRNDate` DATETIME,
  `GRNSeries` VARCHAR(255),
  `GRNNumber` INT,
  `GRNUserName` VARCHAR(255),
  `LastValueLoaded` DOUBLE,
  `LastLoadedBillDate` DATETIME,
  `LastLoadedBillSeries` VARCHAR(255),
  `LastLoadedBillNumber` INT,
  `LastLoadedBillStoreCode` INT,
  `LastLoadedBillUserName` VARCHAR(255),
  `LastLoadedBillCustomerName` VARCHAR(255),
  `LastValueUsed` DOUBLE,
  `LastUsedBillDate` DATETIME,
  `LastUsedBillSeries` VARCHAR(255),
  `LastUsedBillNumber` INT,
  `LastUsedBillStoreCode` INT,
  `LastUsedBillUserName` VARCHAR(255),
  `LastUsedBillCustomerName` VARCHAR(255),
  PRIMARY KEY (`BatchDescription`, `ProductCode`)
);

-- GiftCardType
CREATE TABLE IF NOT EXISTS `GiftCardTypes` (
  `GCTypeCode` INT NOT NULL,
  `GCTypeName` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`GCTypeCode`)
);

-- GiftVoucher
CREATE TABLE IF NOT EXISTS `GiftVoucher` (
  `ProductCode` INT NOT NULL,
  `BatchDescription` VARCHAR(255) NOT NULL,
  `Status` INT,
  `GRNDate` DATETIME,
  `GRNSeries` VARCHAR(255),
  `GRNNumber` INT,
  `GRNTransNo` VARCHAR(255),
  `GRNUserName` VARCHAR(255),
  `SoldBillDate` DATETIME,
  `SoldBillSeries` VARCHAR(255),
  `SoldBillNumber` INT,
  `SoldBNumber` VARCHAR(255),
  `SoldUserName` VARCHAR(255),
  `UsedBillDate` DATETIME,
  `UsedBillSeries` VARCHAR(255),
  `UsedBillNumber` INT,
  `UsedBNumber` VARCHAR(255),
  `UsedUserName` VARCHAR(255),
  PRIMARY KEY (`BatchDescription`, `ProductCode`)
);

-- GiftVoucherDenomination
CREATE TABLE IF NOT EXISTS `GiftVoucherDenomination` (
  `GVDenominationCode` INT NOT NULL,
  `GVDenominationName` VARCHAR(255),
  `GVTypeCode` INT,
  `GVValue` DOUBLE,
  `ReferenceProductCode` INT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `MasterId` INT,
  `isActive` TINYINT(1),
  PRIMARY KEY (`GVDenominationCode`)
);

-- GiftVoucherType
CREATE TABLE IF NOT EXISTS `GiftVoucherType` (
  `GVTypeCode` INT NOT NULL,
  `GVTypeName` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `MasterId` INT,
  `isActive` TINYINT(1),
  PRIMARY KEY (`GVTypeCode`)
);

-- GraphSettings4Module
CREATE TABLE IF NOT EXISTS `GraphSettings4Modules` (
  `MenuId` INT,
  `ChartType` INT,
  `LegendVisibility` TINYINT(1),
  `ColorPalette` INT,
  `Showin3D` TINYINT(1),
  `TitleDocking` INT,
  `LegendDocking` INT,
  `ToolBarDocking` INT,
  `LastModifedDate` DATETIME,
  `LastModifiedUser` VARCHAR(255)
);

-- Group, UserGroup
CREATE TABLE IF NOT EXISTS `Groups` (
  `GroupID` INT,
  `Groupname` VARCHAR(255),
  `Grouppermissions` VARCHAR(255),
  `Modules` VARCHAR(255),
  `Disablegroup` TINYINT(1),
  `Facpermissions` VARCHAR(255)
);

-- H_BillPayment, BillPayment (history)
CREATE TABLE IF NOT EXISTS `H_BillPayments` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BNumber` VARCHAR(255),
  `PaymentMode` VARCHAR(255),
  `ModeType` VARCHAR(255),
  `ModeValue` VARCHAR(255),
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `ReturnAdjusted` TINYINT(1),
  `Coupon_SlipNo` BIGINT,
  `Card_ChequeNo` BIGINT,
  `ServicePerc` DOUBLE,
  `ServiceAmount` DOUBLE,
  `ChequeDate` DATETIME,
  `IsPaymentInDetail` TINYINT(1),
  `Station` TINYINT UNSIGNED,
  `CollectingBank` INT,
  `BillTime` DATETIME,
  `CurrencyDenomination` VARCHAR(255)  -- named by SQL
);

-- H_IndentInformation, IndentInformation (history)
CREATE TABLE IF NOT EXISTS `H_IndentInformation` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Transactiontime` DATETIME,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `Locationid` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `PaymentMode` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `TransNo` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `OverAllMargin` DOUBLE,
  `CreditNoteValue` DOUBLE,
  `DebitNoteValue` DOUBLE,
  `StoreCode` INT,
  `PrintCount` INT,
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `POTransNo` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `CancelRemark` VARCHAR(255),
  `TotMarginPercentage` DOUBLE,
  `TotMarginValue` DOUBLE,
  `IsBeforeDiscount` TINYINT(1),
  `IsBeforeOverAllDiscount` TINYINT(1),
  `ProductionCentreCode` INT,
  `OtherAdditionalCost` DOUBLE,
  `Producttype` INT,  -- named by SQL
  `Itemsreceived` INT,  -- named by SQL
  `Returntag` TINYINT(1),  -- named by SQL
  `Invoicetype` INT,  -- named by SQL
  `Taxpayable` DOUBLE,  -- named by SQL
  `Secondarylocation` INT  -- named by SQL
);

-- H_ProductSaleInformation, ProductSaleInformation (history)
CREATE TABLE IF NOT EXISTS `h_Productsaleinformation` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Productcode` INT,
  `Producttype` INT,
  `Schedulecode` INT,
  `Productalternatecodes` VARCHAR(255),
  `BillNumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `ID` BIGINT,
  `Transactiondate` DATETIME,
  `Quantity` DOUBLE,
  `Batchcode` INT,
  `Batchdescription` TEXT,
  `Expirydate` DATETIME,
  `Schemecode` INT,
  `Freequantity` DOUBLE,
  `FreeProductCode` INT,
  `FreeBatchCode` INT,
  `Taxid` INT,
  `Discountamount` DOUBLE,
  `Taxamount` DOUBLE,
  `Transactionamount` DOUBLE,
  `Itemcost` DOUBLE,
  `Transactionvalidity` INT,
  `Transactiontime` DATETIME,
  `Adjustmenttype` INT,
  `Remarks` TEXT,
  `MRP` DOUBLE,
  `MRPTotal` DOUBLE,
  `Discounteligible` INT,
  `Rate` DOUBLE,
  `Locationid` INT,
  `Purchaseunit` DOUBLE,
  `Saleunit` DOUBLE,
  `Dosageinfo` VARCHAR(255),
  `Wastage` DOUBLE,
  `Repackqty` DOUBLE,
  `Cashdiscount` FLOAT,
  `Salestaxcode` INT,
  `PurchaseTaxCode` INT,
  `CST` FLOAT,
  `Username` VARCHAR(255),
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Rstamt` DOUBLE,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `PriceLevel` INT,
  `Billpromotioncode` INT,
  `Otherdiscount` DOUBLE,
  `Lastadjustmentdate` DATETIME,
  `IsTaxInclusive` TINYINT(1),
  `IsTaxBeforeDiscount` TINYINT(1),
  `ConversionFactor` VARCHAR(255),
  `StockNotAffected` TINYINT(1),
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `IsStatisticsUpdated` TINYINT(1),
  `BulkRate` DOUBLE,
  `BulkQuantity` DOUBLE,
  `PurchasePrice` DOUBLE,
  `RetailerPrice` DOUBLE,
  `UnitRate` DOUBLE,
  `ManufacturingDate` DATETIME,
  `FreeProductGroupID` INT,
  `FreeTag` INT,
  `FreeVatAmount` DOUBLE,
  `SalePrice` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `MarginPercentage` DOUBLE,
  `ExciseDuty` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `LooseQuantity` DOUBLE,
  `DiscountStock` DOUBLE,
  `AdjustmentId` TINYINT UNSIGNED,
  `ReworkedSalePrice` DOUBLE,
  `IsDiscountAmount` TINYINT(1),
  `PickListNumber` INT,
  `RackCode` INT,
  `PickListDate` DATETIME,
  `FreeStockCheck` TINYINT(1),
  `DiscountStockCheck` TINYINT(1),
  `CostofSales` DOUBLE,
  `CSTCode` INT,
  `GroupPLNumber` INT,
  `TempID` INT,
  `IsBatchLocked` TINYINT(1),
  `BatchLockReleasedDate` DATETIME,
  `BatchLockReleasedUser` VARCHAR(255),
  `FreeGroupID4Printing` INT,
  `FreeRow` TINYINT(1),
  `ReturnQuantity` DOUBLE,
  `ReturnFreeQuantity` DOUBLE,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `SalesManCode` INT,
  `Customertype` INT,
  `ReworkedMRP` DOUBLE,
  `OrderQty` DOUBLE,
  `CESSAmount` DOUBLE,
  `ReasonId` INT,
  `Lockbatch` TINYINT(1),
  `DontConsiderInOrder` TINYINT(1),
  `Classification` INT,
  `IsBilledItem` TINYINT(1),
  `BundledTo` INT,
  `LinkedBillItem` INT,
  `StylistCode` INT,
  `DeliveryQuantity` DOUBLE,
  `BatchExciseDuty` DOUBLE,
  `ModifierID` INT,
  `ActionCode` INT,
  `ModifierName` VARCHAR(255),
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `ExciseDutyCode` INT,
  `Abatement` DOUBLE,
  `Multi_SalesRep` VARCHAR(255),
  `Length` DOUBLE,
  `Breadth` DOUBLE,
  `NoOfPieces` DOUBLE
);

-- H_PurchaseTrans, PurchaseTrans (history)
CREATE TABLE IF NOT EXISTS `H_PurchaseTrans` (
  `ID` INT,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Batchcode` INT,
  `Productcode` INT,
  `Stockreceived` DOUBLE,
  `Purchaseunit` DOUBLE,
  `Purchaseprice` DOUBLE,
  `Saleunit` DOUBLE,
  `Saleprice` DOUBLE,
  `Totalamount` DOUBLE,
  `Totaltax` DOUBLE,
  `TotalNet` DOUBLE,
  `Batchdescription` TEXT,
  `TaxStatus` VARCHAR(255),
  `Purchasetaxcode` INT,
  `Salestaxcode` INT,
  `Schedulecode` INT,
  `Taxid` INT,
  `Expirydate` DATETIME,
  `Itemcost` DOUBLE,
  `Taxamount` DOUBLE,
  `MRP` DOUBLE,
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `DiscountAmount` DOUBLE,
  `DueQty` DOUBLE,
  `ExiseDuty` DOUBLE,
  `Lastreceiveddate` DATETIME,
  `LastGRNNo` INT,
  `Locationid` INT,
  `Invstatus` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `Cstamount` FLOAT,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `Averagediscount` DOUBLE,
  `POId` INT,
  `ConvFactor` INT,
  `FreeQty` DOUBLE,
  `RetailPrice` DOUBLE,
  `ConsumerOffer` VARCHAR(255),
  `SubLocation` VARCHAR(255),
  `FSF` DOUBLE,
  `MfrDate` DATETIME,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `StockAdjust` TINYINT(1),
  `StockNotAffected` TINYINT(1),
  `StatisticUpdated` TINYINT(1),
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `FreeProductGroupId` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TransactionTime` DATETIME,
  `TransactionValidity` TINYINT(1),
  `TransNo` VARCHAR(255),
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `BulkQty` DOUBLE,
  `LooseQty` DOUBLE,
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeVat` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `UserName` VARCHAR(255),
  `IsStatisticsUpdated` TINYINT(1),
  `MRPTotal` DOUBLE,
  `RetailMargin` DOUBLE,
  `RackCode` INT,
  `FreeSchemeCode` INT,
  `ProductDiscPercent` DOUBLE,
  `ReferenceType` VARCHAR(255),
  `OrderQuantity` DOUBLE,
  `SplitLevel` TINYINT UNSIGNED,
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FreeStockInSchemes` DOUBLE,
  `DiscountStockInSchemes` DOUBLE,
  `CESSAmount` DOUBLE,
  `TradeDiscPercent` DOUBLE,
  `GiftVoucherRange` VARCHAR(255),
  `ExpectedOutputQuantity` DOUBLE,
  `PendingQuantity` DOUBLE,
  `WastageQuantity` DOUBLE,
  `BarcodePrinted` TINYINT UNSIGNED,
  `OriginalPurchaseUnit` DOUBLE,
  `OriginalSaleUnit` DOUBLE,
  `UniqueRefNumber` VARCHAR(255),
  `UniqueRefDate` DATETIME,
  `AdjustedTempStock` DOUBLE,
  `GiftCardRange` VARCHAR(255),
  `BatchSerialGroupId` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `NewProductGroupId` INT
);

-- H_SaleInformation, SaleInformation (history)
CREATE TABLE IF NOT EXISTS `h_SaleInformation` (
  `SeriesTransID` INT,
  `TerminalNumber` INT,
  `BillDate` DATETIME,
  `BillNumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `Billtime` DATETIME,
  `Discountamount` DOUBLE,
  `Discountpercentage` DOUBLE,
  `Billamount` DOUBLE,
  `Salesmancode` INT,
  `Username` VARCHAR(255),
  `Customercode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Doctorcode` INT,
  `Doctorname` VARCHAR(255),
  `Additionalinformation` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Creditcardinformation` VARCHAR(255),
  `Transactionvalidity` INT,
  `Cancelleddate` DATETIME,
  `Address` VARCHAR(255),
  `Amounttendered` DOUBLE,
  `OrderID` INT,
  `Cardtype` INT,
  `Couponvalue` DOUBLE,
  `Margin` DOUBLE,
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Namemodified` INT,
  `Rstpercentage` DOUBLE,
  `Rstamount` DOUBLE,
  `Deliverytype` INT,
  `Patientname` VARCHAR(255),
  `Deliveryperson` VARCHAR(255),
  `Returnbillnumber` VARCHAR(255),
  `Returnbilldate` DATETIME,
  `Chargecode1` VARCHAR(255),
  `Chargeamount1` DOUBLE,
  `Chargepercentage1` DOUBLE,
  `Chargecode2` VARCHAR(255),
  `Chargeamount2` DOUBLE,
  `Chargepercentage2` DOUBLE,
  `Servicechargepercentage` DOUBLE,
  `Servicechargeamount` DOUBLE,
  `Lastsaledate` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `ROD` FLOAT,
  `Splitcashamt` DOUBLE,
  `Splitcardamt` DOUBLE,
  `Splitcouponamt` DOUBLE,
  `Splitcreditamt` DOUBLE,
  `AdjustedReturnValue` DOUBLE,
  `Totalsavings` DOUBLE,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `DueDate` DATETIME,
  `OrderNumber` VARCHAR(255),
  `OrderDate` DATETIME,
  `BankCode` INT,
  `OtherCredit` DOUBLE,
  `OtherDebit` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `FirstSalesAmount` DOUBLE,
  `FirstSalesTax` DOUBLE,
  `SecondSalesAmount` DOUBLE,
  `SecondSalesTax` DOUBLE,
  `DivisionCode` VARCHAR(255),
  `DCProcessedTag` TINYINT(1),
  `ProductDiscountAmount` DOUBLE,
  `IsPickListGen` TINYINT(1),
  `CreditNoteAmount` DOUBLE,
  `DebitNoteAmount` DOUBLE,
  `StoreCode` INT,
  `CSTType` INT,
  `PrintCount` INT,
  `DeliverySalesRep` INT,
  `IsBatchLocked` TINYINT(1),
  `Remarks` TEXT,
  `CheckFreeStockInBill` TINYINT(1),
  `CheckBatchFreeStock` TINYINT(1),
  `AreaCode` INT,
  `ExciseDutyPercentage` INT,
  `AckConfirmationdate` DATETIME,
  `AckConfirmationUser` VARCHAR(255),
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `IssuedDate` DATETIME,
  `IssuedUser` VARCHAR(255),
  `ShiftNumber` INT,
  `SplitChequeAmt` DOUBLE,
  `BillMode` TINYINT UNSIGNED,
  `CancelRemark` VARCHAR(255),
  `IsSplitPayment` TINYINT(1),
  `SalesRepCustomerCode` INT,
  `ShiftDate` DATETIME,
  `CustomerPoint` DOUBLE,
  `BillAckNumber` INT,
  `TableSeries` VARCHAR(255),
  `CustomerPhone` VARCHAR(255),
  `Advance` DOUBLE,
  `NoOfGuest` INT,
  `HallCode` INT,
  `PayStatus` INT,
  `Cashier` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `SplitGVAmount` DOUBLE,
  `SplitCCNAmount` DOUBLE,
  `ProductionCentreCode` INT,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `IsCCN` TINYINT(1),
  `IsPartiallyDelivered` TINYINT(1),
  `SplitPointsAmount` DOUBLE,
  `SplitGCAmount` DOUBLE,
  `SettlementDate` DATETIME,
  `SettlementShiftNumber` INT,
  `SettlementShiftDate` DATETIME,
  `CompanyCode` INT,
  `IsTaxBeforeDiscount` TINYINT(1),
  `DiscountId` INT,
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `InsuranceCompanyCode` INT,
  `SwipeInfo` VARCHAR(255),
  `AlternateCode` VARCHAR(255),
  `POGroupID` BIGINT
);

-- HallMaster
CREATE TABLE IF NOT EXISTS `HallMaster` (
  `HallCode` INT,
  `HallName` VARCHAR(255),
  `DeliveryType` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- HouseKeepingLogFile
CREATE TABLE IF NOT EXISTS `HouseKeepingLogFile` (
  `Id` INT,
  `DateOfAccess` DATETIME,
  `Caption` VARCHAR(255),
  `UserName` VARCHAR(255)
);

-- ImportInformation
CREATE TABLE IF NOT EXISTS `ImportInformation` (
  `Id` INT,
  `UserName` VARCHAR(255),
  `DateofImport` DATETIME,
  `TimeofImport` DATETIME,
  `Master` VARCHAR(255),
  `NoOfRowsInserted` INT,
  `NoOfRowsModified` INT,
  `SystemName` VARCHAR(255)
);

-- IncentiveSetting
CREATE TABLE IF NOT EXISTS `IncentiveSettings` (
  `FromValue` DOUBLE,
  `ToValue` DOUBLE,
  `IncentiveValue` DOUBLE,
  `IncentivePercentage` DOUBLE
);

-- IndentInfo, IndentInformation
CREATE TABLE IF NOT EXISTS `IndentInformation` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT NOT NULL,
  `Grndate` DATETIME NOT NULL,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Producttype` INT,
  `Itemsreceived` INT,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Returntag` TINYINT(1),
  `Transactiontime` DATETIME,
  `Invoicetype` INT,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Paymentmode` INT,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `Taxpayable` DOUBLE,
  `Secondarylocation` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `ProductDiscount` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `InvoiceSeries` VARCHAR(255) NOT NULL,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED NOT NULL,
  `TransactionValidity` TINYINT(1) NOT NULL,
  `TransNo` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `OverAllMargin` DOUBLE,
  `CreditNoteValue` DOUBLE,
  `DebitNoteValue` DOUBLE,
  `StoreCode` INT,
  `PrintCount` INT,
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `POTransNo` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `CancelRemark` VARCHAR(255),
  `TotMarginPercentage` DOUBLE,
  `TotMarginValue` DOUBLE,
  `IsBeforeDiscount` TINYINT(1),
  `IsBeforeOverAllDiscount` TINYINT(1),
  `ProductionCentreCode` INT,
  `OtherAdditionalCost` DOUBLE,
  PRIMARY KEY (`Grndate`, `Grnnumber`, `InvoiceSeries`, `SeriesTransID`, `TransactionValidity`)
);

-- IndentInfo4HdrMod
CREATE TABLE IF NOT EXISTS `IndentInfo4HdrMod` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Transactiontime` DATETIME,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `InvoiceSeries` VARCHAR(255),
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `ModifyNumber` INT,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `PaymentMode` TINYINT(1),
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `DivisionCode` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `TotalFreeQty` DOUBLE,
  `OverAllMargin` DOUBLE,
  `PoBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `POTransNo` VARCHAR(255)
);

-- IndentProductGroup
CREATE TABLE IF NOT EXISTS `IndentProductGroup` (
  `IndentProductCode` INT,
  `IndentProductName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1)
);

-- InputParameter4LinkedReport
CREATE TABLE IF NOT EXISTS `InputParameter4LinkedReports` (
  `Reportid` INT,
  `LinkReportid` INT,
  `Printname` VARCHAR(255),
  `Parameterid` INT,
  `Parametervalue` INT,
  `Defaultvalue` INT,
  `Printid` INT
);

-- InputParameter4SMS
CREATE TABLE IF NOT EXISTS `InputParameter4SMS` (
  `ParameterCode` INT,
  `ParameterDescription` TEXT,
  `ParameterName` VARCHAR(255),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `ProcedureParameter` VARCHAR(255),
  `Datatype` INT
);

-- InsuranceCompany
CREATE TABLE IF NOT EXISTS `InsuranceCompany` (
  `InsuranceCompanycode` INT NOT NULL,
  `InsuranceAbbreviation` VARCHAR(255),
  `InsuranceCompanyname` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Contactperson` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `InsuranceCompanyURL` VARCHAR(255),
  `OldCode` VARCHAR(255),
  `Customer` INT,
  `DefaultPayablePercentage` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `RedemptionBasedOn` INT,
  `InsLicenseNo` VARCHAR(255),
  `ProcessedThroughTPA` TINYINT(1),
  `TPACode` INT,
  PRIMARY KEY (`InsuranceCompanycode`)
);

-- InsuranceCoverageGroup
CREATE TABLE IF NOT EXISTS `InsuranceCoverageGroup` (
  `CoverageGroupCode` INT NOT NULL,
  `CoverageGroupName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`CoverageGroupCode`)
);

-- InsuranceDiagnosis
CREATE TABLE IF NOT EXISTS `InsuranceDiagnosis` (
  `DiagnosisCode` VARCHAR(255) NOT NULL,
  `TreatmentCode` INT,
  `ShortDescription` TEXT,
  `LongDescription` TEXT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`DiagnosisCode`)
);

-- InsuranceNetwork
CREATE TABLE IF NOT EXISTS `InsuranceNetwork` (
  `NetworkCode` INT NOT NULL,
  `NetworkID` VARCHAR(255),
  `NetworkName` VARCHAR(255),
  `InsuranceCompanyCode` INT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`NetworkCode`)
);

-- InsurancePlan
CREATE TABLE IF NOT EXISTS `InsurancePlan` (
  `PlanCode` INT NOT NULL,
  `PlanName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `NetworkCode` INT,
  `CoverageGroupCode` INT,
  `ApprovalNeeded` INT,
  `AuthorizationMonth` INT,
  `AuthorizationValueLimit` DOUBLE,
  `InsPlanDiscount` DOUBLE,
  `IsActive` TINYINT(1),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`PlanCode`)
);

-- InsurancePlanTreatmentLink
CREATE TABLE IF NOT EXISTS `InsurancePlanTreatmentLink` (
  `PlanCode` INT NOT NULL,
  `TreatmentCode` INT NOT NULL,
  `CoPaymentPercentage` DOUBLE,
  `CoPaymentLimit` DOUBLE,
  `IsActive` TINYINT(1),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`PlanCode`, `TreatmentCode`)
);

-- InsuranceTPA
CREATE TABLE IF NOT EXISTS `InsuranceTPA` (
  `TPAcode` INT NOT NULL,
  `TPAName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `LicenseNo` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`TPAcode`)
);

-- InsuranceTreatment
CREATE TABLE IF NOT EXISTS `InsuranceTreatment` (
  `TreatmentCode` INT NOT NULL,
  `TreatmentName` VARCHAR(255) NOT NULL,
  `Abbreviation` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`TreatmentCode`, `TreatmentName`)
);

-- InternalTransferHeader
CREATE TABLE IF NOT EXISTS `InternalTransferHeader` (
  `CustomerCode` INT,
  `CustomerName` VARCHAR(255),
  `BNumber` VARCHAR(255),
  `BillDate` DATETIME,
  `BillTime` DATETIME,
  `TotalItems` INT,
  `TotalQty` DOUBLE,
  `BillNumber` INT,
  `FromLocation` INT,
  `ToLocation` INT,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `Remarks` TEXT,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` INT,
  `PendingItems` INT,
  `PendingQty` DOUBLE,
  `IsProcessed` INT,
  `SalesDcQty` DOUBLE,
  `SalesDcItem` INT,
  `TransactionMode` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `SalesmanCode` INT
);

-- KitchenMaster
CREATE TABLE IF NOT EXISTS `KitchenMaster` (
  `Kitchencode` INT NOT NULL,
  `Kitchenname` VARCHAR(255),
  `Abbrevation` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  `PrinterName` VARCHAR(255),
  `PrintOption` INT,
  PRIMARY KEY (`Kitchencode`)
);

-- KitchenProductLink
CREATE TABLE IF NOT EXISTS `KitchenProductLink` (
  `Kitchencode` INT,
  `ProductCode` INT
);

-- KotModificationDetail
CREATE TABLE IF NOT EXISTS `KotModificationDetails` (
  `Id` INT,
  `KOTChangeStatus` INT,
  `Transactiontime` DATETIME,
  `KOTNumber` VARCHAR(255),
  `KOTDate` DATETIME,
  `Remarks` TEXT,
  `UserName` VARCHAR(255),
  `SystemName` VARCHAR(255)
);

-- LiveToHistory
CREATE TABLE IF NOT EXISTS `LiveToHistory` (
  `Id` INT,
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `UserName` VARCHAR(255)
);

-- Location
CREATE TABLE IF NOT EXISTS `Location` (
  `Locationid` INT NOT NULL AUTO_INCREMENT,
  `Description` TEXT,
  `Abbreviation` VARCHAR(255),
  `Billing` VARCHAR(255),
  `InwardEntry` VARCHAR(255),
  `Issue` VARCHAR(255),
  `Receipt` VARCHAR(255),
  `TransferOut` VARCHAR(255),
  `TransferIn` VARCHAR(255),
  `Lastreceiptnumber` VARCHAR(255),
  `Lastissuenumber` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `LastPLNumber` INT,
  `InHouseExpiry` VARCHAR(255),
  PRIMARY KEY (`Locationid`)
);

-- LocationwiseStockLevel
CREATE TABLE IF NOT EXISTS `LocationwiseStockLevel` (
  `LocationID` INT,
  `Productcode` INT,
  `Minimumstocklevel` INT
);

-- LoginProcess
CREATE TABLE IF NOT EXISTS `LoginProcess` (
  `ProcessId` INT,
  `UserName` VARCHAR(255),
  `SystemName` VARCHAR(255)
);

-- L_Area
CREATE TABLE IF NOT EXISTS `L_Area` (
  `Areacode` INT,
  `Description` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  `StateCode` INT,
  `CityCode` INT,
  `LastBillAckNumber` INT,
  `LastBillAckPageNo` INT,
  `OrgCode` INT
);

-- L_Batch
CREATE TABLE IF NOT EXISTS `L_Batches` (
  `BatchCode` INT,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `RackCode` INT,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `BatchId` INT,
  `StockistPrice` DOUBLE,
  `BatchLockType` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `FreeStockValueatCost` DOUBLE,
  `FreeStockTaxatCost` DOUBLE,
  `FreeStockValueatPurchaseprice` DOUBLE,
  `FreeStockValueatSaleprice` DOUBLE,
  `FreeStockTaxatPurchaseprice` DOUBLE,
  `FreeStockTaxatSalePrice` DOUBLE,
  `ReservedStock` DOUBLE,
  `ReservedFreeStock` DOUBLE,
  `ReservedDisStock` DOUBLE,
  `StockExist` INT,
  `OrgCode` INT
);

-- L_City
CREATE TABLE IF NOT EXISTS `L_City` (
  `CityCode` INT,
  `CityName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  `StateCode` INT,
  `OrgCode` INT
);

-- L_Division
CREATE TABLE IF NOT EXISTS `L_Divisions` (
  `DivisionCode` VARCHAR(255),
  `DivisionName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Manufacturercode` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Contactperson1` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `Localaddress` VARCHAR(255),
  `CP1Address1` VARCHAR(255),
  `CP1Address2` VARCHAR(255),
  `CP1Address3` VARCHAR(255),
  `CP1Citycode` INT,
  `CP1State` VARCHAR(255),
  `CP1Pincode` VARCHAR(255),
  `CP1Designation` VARCHAR(255),
  `CP1Phone` VARCHAR(255),
  `CP1MobileNo` VARCHAR(255),
  `CP1Fax` VARCHAR(255),
  `CP1Email` VARCHAR(255),
  `Contactperson2` VARCHAR(255),
  `CFAgency1` VARCHAR(255),
  `CFAgency2` VARCHAR(255),
  `Mfrshortname` VARCHAR(255),
  `CP2Address1` VARCHAR(255),
  `CP2Address2` VARCHAR(255),
  `CP2Address3` VARCHAR(255),
  `CP2citycode` INT,
  `CP2State` VARCHAR(255),
  `CP2Pincode` VARCHAR(255),
  `CP2Designation` VARCHAR(255),
  `CP2Phone` VARCHAR(255),
  `CP2MobileNo` VARCHAR(255),
  `CP2Fax` VARCHAR(255),
  `CP2Email` VARCHAR(255),
  `CFA1Address1` VARCHAR(255),
  `CFA1Address2` VARCHAR(255),
  `CFA1Address3` VARCHAR(255),
  `CFA1citycode` INT,
  `CFA1state` VARCHAR(255),
  `CFA1Pincode` VARCHAR(255),
  `CFA1Phone` VARCHAR(255),
  `CFA1MobileNo` VARCHAR(255),
  `CFA1Fax` VARCHAR(255),
  `CFA1Email` VARCHAR(255),
  `CFA2Address1` VARCHAR(255),
  `CFA2Address2` VARCHAR(255),
  `CFA2Address3` VARCHAR(255),
  `CFA2Citycode` INT,
  `CFA2State` VARCHAR(255),
  `CFA2Pincode` VARCHAR(255),
  `CFA2Phone` VARCHAR(255),
  `CFA2MobileNo` VARCHAR(255),
  `CFA2Fax` VARCHAR(255),
  `CFA2Email` VARCHAR(255),
  `StockToSaleRatio` DOUBLE,
  `GodownNumber` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `Importeddate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `isActive` TINYINT(1),
  `DirectStockist` TINYINT(1),
  `LocationId` INT,
  `RackCode` INT,
  `ExpiryDays` INT,
  `NonMovingDays1` INT,
  `NonMovingDays2` INT,
  `ROPRatio` DOUBLE,
  `BeforeExpiryDamageDays` INT,
  `AfterExpiryDamageDays` INT,
  `OldCode` VARCHAR(255),
  `Password` VARCHAR(255),
  `PrintFormat` VARCHAR(255),
  `ExpiryDaysofStockSale` INT,
  `DivisionGroupCode` INT,
  `MasterId` INT,
  `DivisionSalesRep` INT,
  `SalesRepContactNo` VARCHAR(255),
  `AllowExpiryClaim` TINYINT(1),
  `OperatingDate` DATETIME,
  `ShowBillMessage` TINYINT(1),
  `BillMessage` TEXT,
  `OrgCode` INT
);

-- L_Freescheme
CREATE TABLE IF NOT EXISTS `L_Freeschemes` (
  `Schemecode` INT,
  `Description` TEXT,
  `Productcode` INT,
  `Orderquantity` DOUBLE,
  `Freequantity` DOUBLE,
  `Freeproductcode` INT,
  `Discounttype` INT,
  `Discountvalue` DOUBLE,
  `DiscountQuantityAllocated` DOUBLE,
  `DiscountStockIssued` DOUBLE,
  `Valueissued` DOUBLE,
  `FreeQuantityAllocated` DOUBLE,
  `Quantityissued` DOUBLE,
  `AvailableFreeQty` DOUBLE,
  `AvailableDiscountQty` DOUBLE,
  `Fromdate` DATETIME,
  `Todate` DATETIME,
  `IsValid` TINYINT UNSIGNED,
  `Creationdate` DATETIME,
  `Modifieddate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `Modifiedbyuser` VARCHAR(255),
  `Importeddate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `BatchDescription` TEXT,
  `BatchCode` INT,
  `FSF` DOUBLE,
  `isDeleted` TINYINT UNSIGNED,
  `OrgCode` INT
);

-- L_Numberseries4Terminal
CREATE TABLE IF NOT EXISTS `L_Numberseries4Terminal` (
  `TerminalNo` INT,
  `SeriesName` VARCHAR(255),
  `LastBillNo` INT,
  `OrgCode` INT
);

-- MailDetail
CREATE TABLE IF NOT EXISTS `MailDetails` (
  `ReportId` INT,
  `MailDate` DATETIME,
  `MailTime` DATETIME,
  `FromId` VARCHAR(255),
  `ToId` VARCHAR(255),
  `MailStatus` TINYINT(1),
  `AttachFile` VARCHAR(255),
  `FileFormat` TINYINT UNSIGNED,
  `Subject` VARCHAR(255)
);

-- MailScheduledInformation
CREATE TABLE IF NOT EXISTS `MailScheduledInformation` (
  `ReportId` INT,
  `ScheduleId` INT,
  `MailId` VARCHAR(255),
  `ScheduleTask` TINYINT UNSIGNED,
  `MailDay` INT,
  `MailTime` DATETIME,
  `ReportFormat` TINYINT UNSIGNED,
  `Message` TEXT,
  `Subject` VARCHAR(255),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME
);

-- ManualReceiptBookDetail
CREATE TABLE IF NOT EXISTS `ManualReceiptBookDetail` (
  `BookID` INT,
  `ManualNo` VARCHAR(255),
  `ReceiptNo` VARCHAR(255),
  `ReceiptDate` DATETIME,
  `Status` TINYINT UNSIGNED,
  `Remarks` TEXT,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME
);

-- ManualReceiptBookHeader
CREATE TABLE IF NOT EXISTS `ManualReceiptBookHeader` (
  `BookID` INT,
  `Book` VARCHAR(255),
  `SalesRepCode` INT,
  `Series` VARCHAR(255),
  `StartingNo` INT,
  `EndingNo` INT,
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `Status` TINYINT UNSIGNED,
  `TransactionValidity` TINYINT UNSIGNED,
  `DeletedByUser` VARCHAR(255),
  `DeletedDate` DATETIME
);

-- Manufacturer
CREATE TABLE IF NOT EXISTS `Manufacturers` (
  `Manufacturercode` VARCHAR(255) NOT NULL,
  `Manufacturername` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Contactperson1` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Email` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `Contactperson2` VARCHAR(255),
  `CstNo` VARCHAR(255),
  `TinNo` VARCHAR(255),
  `OldCode` VARCHAR(255),
  `PrintFormat` VARCHAR(255),
  `Tngstnumber` VARCHAR(255),
  `Contactperson1Address1` VARCHAR(255),
  `Contactperson1Address2` VARCHAR(255),
  `Contactperson1Address3` VARCHAR(255),
  `Contactperson1Citycode` INT,
  `Contactperson1State` INT,
  `Contactperson1Pincode` VARCHAR(255),
  `Contactperson2Address1` VARCHAR(255),
  `Contactperson2Address2` VARCHAR(255),
  `Contactperson2Address3` VARCHAR(255),
  `Contactperson2Citycode` INT,
  `Contactperson2State` INT,
  `Contactperson2Pincode` VARCHAR(255),
  `CFAgency1` VARCHAR(255),
  `CFAgency1Address1` VARCHAR(255),
  `CFAgency1Address2` VARCHAR(255),
  `CFAgency1Address3` VARCHAR(255),
  `CFAgency1Citycode` INT,
  `CFAgency1State` INT,
  `CFAgency1Pincode` VARCHAR(255),
  `CFAgency2` VARCHAR(255),
  `CFAgency2Address1` VARCHAR(255),
  `CFAgency2Address2` VARCHAR(255),
  `CFAgency2Address3` VARCHAR(255),
  `CFAgency2Citycode` INT,
  `CFAgency2State` INT,
  `CFAgency2Pincode` VARCHAR(255),
  `MasterId` INT,
  PRIMARY KEY (`Manufacturercode`)
);

-- ManufacturerSupplierLink
CREATE TABLE IF NOT EXISTS `ManufacturerSupplierLink` (
  `ManufacturerCode` VARCHAR(255) NOT NULL,
  `SupplierCode` VARCHAR(255) NOT NULL,
  `Priority` INT,
  `ModifiedUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`ManufacturerCode`, `SupplierCode`)
);

-- ManufacturerTrans
CREATE TABLE IF NOT EXISTS `ManufacturerTrans` (
  `Manufacturercode` VARCHAR(255),
  `Salevaluetoday` DOUBLE,
  `Salevaluepreviousday` DOUBLE,
  `Salevaluepreviousmonth` DOUBLE,
  `Taxcollectedtoday` DOUBLE,
  `Taxcollecteduptopreviousday` DOUBLE,
  `Taxcollecteduptopreviousmonth` DOUBLE,
  `Costofsale` DOUBLE
);

-- MarqueeHeader
CREATE TABLE IF NOT EXISTS `MarqueeHeader` (
  `Id` INT,
  `MarqueeName` VARCHAR(255),
  `SPName` VARCHAR(255),
  `SPParameter` VARCHAR(255),
  `ParamMode` VARCHAR(255)
);

-- MasterForm
CREATE TABLE IF NOT EXISTS `MasterForms` (
  `FormID` INT NOT NULL AUTO_INCREMENT,
  `FormName` VARCHAR(255),
  `TableName` VARCHAR(255),
  `IsExport` TINYINT(1),
  `ModuleId` INT,
  `ParamCollection` VARCHAR(255),
  `CriteriaCollection` VARCHAR(255),
  `IsMaster` TINYINT(1),
  `FormCaption` VARCHAR(255),
  `CheckPermission4MenuId` INT,
  PRIMARY KEY (`FormID`)
);

-- MasterImage
CREATE TABLE IF NOT EXISTS `MasterImages` (
  `MasterId` INT,
  `MasterCode` VARCHAR(255),
  `PhotoImage` LONGBLOB
);

-- MasterImageSetting
CREATE TABLE IF NOT EXISTS `MasterImageSettings` (
  `MasterID` INT,
  `PositionX` DOUBLE,
  `PositionY` DOUBLE,
  `RotateAngle` INT,
  `Orientation` INT,
  `Font` VARCHAR(255),
  `Color` VARCHAR(255)
);

-- MasterSetting
CREATE TABLE IF NOT EXISTS `MasterSettings` (
  `FormID` INT NOT NULL,
  `FieldID` INT NOT NULL,
  `FieldCaption` VARCHAR(255),
  `DefaultCaption` VARCHAR(255),
  `FieldName` VARCHAR(255),
  `FieldType` INT,
  `IsVisible` TINYINT(1),
  `IsMandatory` TINYINT(1),
  `DefaultValue` VARCHAR(255),
  `PossibleValues` VARCHAR(255),
  `ToolTip` VARCHAR(255),
  `AsbMasterClass` VARCHAR(255),
  `AsbInputField` VARCHAR(255),
  `AsbInputType` INT,
  `AsbOutputField` VARCHAR(255),
  `CanModify` TINYINT(1),
  `Locked` TINYINT(1),
  `FieldOrder` INT,
  `MaxLength` INT,
  `MinLength` INT,
  `ParameterValue` VARCHAR(255),
  PRIMARY KEY (`FieldID`, `FormID`)
);

-- MasterStatistic
CREATE TABLE IF NOT EXISTS `MasterStatistics` (
  `FormID` INT,
  `FieldID` INT,
  `FieldCaption` VARCHAR(255),
  `FieldName` VARCHAR(255),
  `FieldType` INT
);

-- MBillPayments
CREATE TABLE IF NOT EXISTS `MBillPayments` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BNumber` VARCHAR(255),
  `PaymentMode` VARCHAR(255),
  `ModeType` VARCHAR(255),
  `ModeValue` VARCHAR(255),
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `ReturnAdjusted` TINYINT(1),
  `ModificationCount` INT,
  `SaveTag` INT,
  `Coupon_SlipNo` BIGINT,
  `Card_ChequeNo` BIGINT,
  `ServicePerc` DOUBLE,
  `ServiceAmount` DOUBLE,
  `ChequeDate` DATETIME,
  `IsPaymentInDetail` TINYINT(1),
  `Station` TINYINT UNSIGNED,
  `CollectingBank` INT,
  `BillTime` DATETIME
);

-- MCustomerAckDetail
CREATE TABLE IF NOT EXISTS `MCustomerAckDetail` (
  `CustomerCode` INT,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME,
  `AckTime` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverAllDiscount` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `OverallDiscValue` DOUBLE,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `TerminalNumber` INT,
  `Remarks` TEXT,
  `PurchasePrice` DOUBLE,
  `SalesTaxCode` INT,
  `Rid` INT,
  `SaveTag` INT,
  `UserName` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `FSF` DOUBLE,
  `ItemCost` DOUBLE,
  `PurchaseUnit` DOUBLE
);

-- MCustomerAckHeader
CREATE TABLE IF NOT EXISTS `MCustomerAckheader` (
  `CustomerCode` INT,
  `TransNo` VARCHAR(255),
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME,
  `AckTime` DATETIME,
  `Quantity` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `DiscAmt` DOUBLE,
  `OverallDisc` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TerminalNumber` INT,
  `CancellationDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `PrintCount` INT,
  `SalesManCode` INT,
  `RId` INT,
  `SaveTag` INT,
  `Remarks` TEXT,
  `ROD` FLOAT
);

-- ModuleTabSetting
CREATE TABLE IF NOT EXISTS `ModuleTabSetting` (
  `ModuleId` INT,
  `TabName` VARCHAR(255),
  `TabIndex` INT,
  `UserName` VARCHAR(255)
);

-- MonthEndBatch
CREATE TABLE IF NOT EXISTS `MonthEndBatches` (
  `MonthofStatistics` DATETIME NOT NULL,
  `BatchCode` INT NOT NULL,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `RackCode` INT,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `BatchId` INT,
  `StockistPrice` DOUBLE,
  `BatchLockType` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `FreeStockValueatCost` DOUBLE,
  `FreeStockTaxatCost` DOUBLE,
  `FreeStockValueatPurchaseprice` DOUBLE,
  `FreeStockValueatSaleprice` DOUBLE,
  `FreeStockTaxatPurchaseprice` DOUBLE,
  `FreeStockTaxatSalePrice` DOUBLE,
  `ReservedStock` DOUBLE,
  `ReservedFreeStock` DOUBLE,
  `ReservedDisStock` DOUBLE,
  `StockExist` INT,
  `StockCorrection` INT,
  `CountedStock` DOUBLE,
  `StockDiscrepancy` DOUBLE,
  `LooseQtyasNewBatch` TINYINT(1),
  `WebBatchCode` INT,
  `OriginalRate` DOUBLE,
  `PriceRevisionCode` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `ItemCostIncludesTax` TINYINT(1),
  PRIMARY KEY (`BatchCode`, `MonthofStatistics`)
);

-- MonthEndBGBatch
CREATE TABLE IF NOT EXISTS `MonthEndBGBatches` (
  `MonthofStatistics` DATETIME NOT NULL,
  `BatchCode` INT NOT NULL,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `RackCode` INT,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `BatchId` INT,
  `StockistPrice` DOUBLE,
  `BatchLockType` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `FreeStockValueatCost` DOUBLE,
  `FreeStockTaxatCost` DOUBLE,
  `FreeStockValueatPurchaseprice` DOUBLE,
  `FreeStockValueatSaleprice` DOUBLE,
  `FreeStockTaxatPurchaseprice` DOUBLE,
  `FreeStockTaxatSalePrice` DOUBLE,
  `ReservedStock` DOUBLE,
  `ReservedFreeStock` DOUBLE,
  `ReservedDisStock` DOUBLE,
  `StockExist` INT,
  `StockCorrection` INT,
  `CountedStock` DOUBLE,
  `StockDiscrepancy` DOUBLE,
  `LooseQtyasNewBatch` TINYINT(1),
  `WebBatchCode` INT,
  `OriginalRate` DOUBLE,
  `PriceRevisionCode` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `ItemCostIncludesTax` TINYINT(1),
  PRIMARY KEY (`BatchCode`, `MonthofStatistics`)
);

-- MonthEndExpiryBatch
CREATE TABLE IF NOT EXISTS `MonthEndExpiryBatches` (
  `MonthOfStatistics` DATETIME NOT NULL,
  `BatchCode` INT,
  `ProductCode` INT NOT NULL,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `GenBatchCode` INT NOT NULL,
  `AdjustmentType` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `ReferenceType` VARCHAR(255),
  PRIMARY KEY (`GenBatchCode`, `MonthOfStatistics`, `ProductCode`)
);

-- MPendingSupplierDCDetail
CREATE TABLE IF NOT EXISTS `MPendingSupplierDCDetail` (
  `ID` INT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `SupplierCode` VARCHAR(255),
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `PurchaseUnit` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseTaxcode` INT,
  `SaleUnit` INT,
  `SalePrice` DOUBLE,
  `SaleTaxcode` INT,
  `MRP` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ProdDis` DOUBLE,
  `FreeQty` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` INT,
  `DiscountAmt` DOUBLE,
  `TransactionValidity` TINYINT(1),
  `UserName` VARCHAR(255),
  `IsStatisticsUpdated` TINYINT(1),
  `TotalAmount` DOUBLE,
  `TotalTax` DOUBLE,
  `ModifyNumber` INT,
  `PurchasedUOMCode` INT,
  `PurchasedUOMQty` DOUBLE,
  `PriceUOMValue` DOUBLE
);

-- MPendingSupplierDCHeader
CREATE TABLE IF NOT EXISTS `MPendingSupplierDCHeader` (
  `ID` INT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `RefNumber` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `TotalItems` INT,
  `TotalQuantity` DOUBLE,
  `GrossAmt` DOUBLE,
  `TaxAmt` DOUBLE,
  `NetAmt` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `UserName` VARCHAR(255),
  `TerminalNo` INT,
  `TransactionValidity` TINYINT(1),
  `ModifyNumber` INT,
  `DCMode` INT,
  `POGroupId` INT
);

-- MPoDetail
CREATE TABLE IF NOT EXISTS `MPoDetail` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `ProductCode` INT,
  `AutoPoQty` DOUBLE,
  `OrderedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `BulkQty` INT,
  `LooseQty` DOUBLE,
  `bulkwithFraction` DOUBLE,
  `Rate` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `Purchasetax` INT,
  `Gross` DOUBLE,
  `Tax` DOUBLE,
  `Net` DOUBLE,
  `Id` INT,
  `POTime` DATETIME,
  `MRP` DOUBLE,
  `POId` INT,
  `Savetag` INT,
  `sysname` VARCHAR(255),
  `MiD` INT,
  `AutoPoMode` INT,
  `ActualQty` DOUBLE,
  `ActualFreeQty` DOUBLE,
  `BCode` INT,
  `BDesc` VARCHAR(255),
  `ExpDate` DATETIME,
  `SPrice` DOUBLE,
  `SUnit` INT,
  `STax` INT,
  `OldSupplierCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255)
);

-- MPoHeader
CREATE TABLE IF NOT EXISTS `MPoHeader` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `TotalItems` INT,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Remarks` TEXT,
  `UserName` VARCHAR(255),
  `IsAutoPo` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `POTime` DATETIME,
  `PrintCount` INT,
  `NoOfSplits` INT,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeofTransport` VARCHAR(255),
  `Savetag` INT,
  `id` INT,
  `PoMode` INT,
  `ActualTotalQty` DOUBLE,
  `DivisionCode` VARCHAR(255)
);

-- MPoSplitDetail
CREATE TABLE IF NOT EXISTS `MPoSplitDetail` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `ProductCode` INT,
  `Levels` INT,
  `ratio` DOUBLE,
  `POid` INT,
  `Qty` DOUBLE,
  `Savetag` INT,
  `sysname` VARCHAR(255),
  `id` INT,
  `SplitQty` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255)
);

-- MPoSplitHeader
CREATE TABLE IF NOT EXISTS `MPoSplitHeader` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `levels` INT,
  `ratio` DOUBLE,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeOfTransport` VARCHAR(255),
  `Savetag` INT,
  `sysname` VARCHAR(255),
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255)
);

-- MProductSaleInformation
CREATE TABLE IF NOT EXISTS `mProductsaleinformation` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Productcode` INT,
  `Producttype` INT,
  `Schedulecode` INT,
  `Productalternatecodes` VARCHAR(255),
  `Billnumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Transactiondate` DATETIME,
  `Quantity` DOUBLE,
  `Batchcode` INT,
  `Batchdescription` TEXT,
  `Expirydate` DATETIME,
  `Schemecode` INT,
  `Freequantity` DOUBLE,
  `FreeProductCode` INT,
  `FreeBatchCode` INT,
  `Taxid` INT,
  `Discountamount` DOUBLE,
  `Taxamount` DOUBLE,
  `Transactionamount` DOUBLE,
  `Itemcost` DOUBLE,
  `Transactionvalidity` INT,
  `Transactiontime` DATETIME,
  `Adjustmenttype` INT,
  `Remarks` TEXT,
  `MRP` DOUBLE,
  `MRPTotal` DOUBLE,
  `Discounteligible` INT,
  `Rate` DOUBLE,
  `Locationid` INT,
  `Purchaseunit` DOUBLE,
  `Saleunit` DOUBLE,
  `Dosageinfo` VARCHAR(255),
  `Wastage` DOUBLE,
  `Repackqty` DOUBLE,
  `Cashdiscount` FLOAT,
  `Salestaxcode` INT,
  `PurchaseTaxCode` INT,
  `CST` FLOAT,
  `Username` VARCHAR(255),
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Rstamt` DOUBLE,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `PriceLevel` INT,
  `Billpromotioncode` INT,
  `Otherdiscount` DOUBLE,
  `Lastadjustmentdate` DATETIME,
  `IsTaxInclusive` TINYINT(1),
  `IsTaxBeforeDiscount` TINYINT(1),
  `ConversionFactor` VARCHAR(255),
  `StockNotAffected` TINYINT(1),
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `IsStatisticsUpdated` TINYINT(1),
  `BulkRate` DOUBLE,
  `BulkQuantity` DOUBLE,
  `PurchasePrice` DOUBLE,
  `RetailerPrice` DOUBLE,
  `UnitRate` DOUBLE,
  `ManufacturingDate` DATETIME,
  `FreeProductGroupID` INT,
  `FreeTag` INT,
  `FreeVatAmount` DOUBLE,
  `SalePrice` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `MarginPercentage` DOUBLE,
  `ExciseDuty` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `SaveTag` INT,
  `ModificationCount` INT,
  `LooseQuantity` DOUBLE,
  `DiscountStock` DOUBLE,
  `AdjustmentId` TINYINT UNSIGNED,
  `ReworkedSalePrice` DOUBLE,
  `IsDiscountAmount` TINYINT(1),
  `FreeStockCheck` TINYINT(1),
  `DiscountStockCheck` TINYINT(1),
  `CostofSales` DOUBLE,
  `CSTCode` INT,
  `TempID` INT,
  `IsBatchLocked` TINYINT(1),
  `BatchLockReleasedDate` DATETIME,
  `BatchLockReleasedUser` VARCHAR(255),
  `FreeGroupID4Printing` INT,
  `FreeRow` TINYINT(1),
  `ReturnQuantity` DOUBLE,
  `ReturnFreeQuantity` DOUBLE,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `SalesManCode` INT,
  `Customertype` INT,
  `ReworkedMRP` DOUBLE,
  `OrderQty` DOUBLE,
  `PickListNumber` INT,
  `RackCode` INT,
  `PickListDate` DATETIME,
  `GroupPLNumber` INT,
  `CESSAmount` DOUBLE,
  `ReasonId` INT,
  `Lockbatch` TINYINT(1),
  `DontConsiderInOrder` TINYINT(1),
  `Classification` INT,
  `IsBilledItem` TINYINT(1),
  `BundledTo` INT,
  `LinkedBillItem` INT,
  `StylistCode` INT,
  `DeliveryQuantity` DOUBLE,
  `BatchExciseDuty` DOUBLE,
  `ModifierID` INT,
  `ActionCode` INT,
  `ModifierName` VARCHAR(255),
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `ExciseDutyCode` INT,
  `Abatement` DOUBLE,
  `Multi_SalesRep` VARCHAR(255),
  `Length` DOUBLE,
  `Breadth` DOUBLE,
  `NoOfPieces` DOUBLE,
  PRIMARY KEY (`ID`)
);

-- MPurchaseCreditDebitInfo
CREATE TABLE IF NOT EXISTS `MPurchaseCreditDebitInfo` (
  `ID` INT,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `CreditDebitId` INT,
  `Amount` DOUBLE,
  `TransDateTime` DATETIME,
  `InvStatus` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifyCount` INT,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `InvoiceSeries` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255)
);

-- MPurchaseTrans
CREATE TABLE IF NOT EXISTS `MPurchaseTrans` (
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Batchcode` INT,
  `Productcode` INT,
  `Stockreceived` DOUBLE,
  `Purchaseunit` DOUBLE,
  `Purchaseprice` DOUBLE,
  `Saleunit` DOUBLE,
  `Saleprice` DOUBLE,
  `Totalamount` DOUBLE,
  `Totaltax` DOUBLE,
  `Batchdescription` TEXT,
  `Purchasetaxcode` INT,
  `Salestaxcode` INT,
  `Schedulecode` INT,
  `Taxid` INT,
  `Expirydate` DATETIME,
  `Itemcost` DOUBLE,
  `Taxamount` DOUBLE,
  `MRP` DOUBLE,
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `DueQty` DOUBLE,
  `DiscountAmount` DOUBLE,
  `ExiseDuty` DOUBLE,
  `Lastreceiveddate` DATETIME,
  `LastGRNNo` INT,
  `Locationid` INT,
  `Invstatus` VARCHAR(255),
  `Cstamount` FLOAT,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `ModifyNumber` INT,
  `Averagediscount` DOUBLE,
  `POId` INT,
  `ConvFactor` DOUBLE,
  `FreeQty` DOUBLE,
  `RetailPrice` DOUBLE,
  `ConsumerOffer` VARCHAR(255),
  `SubLocation` VARCHAR(255),
  `FSF` DOUBLE,
  `MfrDate` DATETIME,
  `ReturnType` TINYINT UNSIGNED,
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `SchemeGroupId` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `SeriesTransID` TINYINT UNSIGNED,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `BulkQty` DOUBLE,
  `LooseQty` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `UserName` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeProductGroupId` INT,
  `FreeVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Id` INT,
  `RackCode` INT,
  `FreeSchemeCode` INT,
  `ProductDiscPercent` DOUBLE,
  `OrderQuantity` DOUBLE,
  `SplitLevel` TINYINT UNSIGNED,
  `POBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FreeStockInSchemes` DOUBLE,
  `DiscountStockInSchemes` DOUBLE,
  `CESSAount` DOUBLE,
  `TradeDiscPercent` DOUBLE,
  `Referencetype` VARCHAR(255),
  `GiftVoucherRange` VARCHAR(255),
  `ExpectedOutputQuantity` DOUBLE,
  `PendingQuantity` DOUBLE,
  `WastageQuantity` DOUBLE,
  `BarcodePrinted` TINYINT UNSIGNED,
  `OriginalPurchaseUnit` DOUBLE,
  `OriginalSaleUnit` DOUBLE,
  `UniqueRefNumber` VARCHAR(255),
  `UniqueRefDate` DATETIME,
  `AdjustedTempStock` DOUBLE,
  `GiftCardRange` VARCHAR(255),
  `BatchSerialGroupId` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `NewProductGroupId` INT
);

-- MSaleInformation
CREATE TABLE IF NOT EXISTS `MSaleInformation` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Billdate` DATETIME,
  `Billnumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `Billtime` DATETIME,
  `Discountamount` DOUBLE,
  `Discountpercentage` DOUBLE,
  `Billamount` DOUBLE,
  `Salesmancode` INT,
  `Username` VARCHAR(255),
  `Customercode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Doctorcode` INT,
  `Doctorname` VARCHAR(255),
  `Additionalinformation` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Creditcardinformation` VARCHAR(255),
  `Transactionvalidity` INT,
  `Cancelleddate` DATETIME,
  `Address` VARCHAR(255),
  `Amounttendered` DOUBLE,
  `OrderID` INT,
  `Cardtype` INT,
  `Couponvalue` DOUBLE,
  `Margin` DOUBLE,
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Namemodified` INT,
  `Rstpercentage` DOUBLE,
  `Rstamount` DOUBLE,
  `Deliverytype` INT,
  `Patientname` VARCHAR(255),
  `Deliveryperson` VARCHAR(255),
  `Returnbillnumber` VARCHAR(255),
  `Returnbilldate` DATETIME,
  `Chargecode1` VARCHAR(255),
  `Chargeamount1` DOUBLE,
  `Chargepercentage1` DOUBLE,
  `Chargecode2` VARCHAR(255),
  `Chargeamount2` DOUBLE,
  `Chargepercentage2` DOUBLE,
  `Servicechargepercentage` DOUBLE,
  `Servicechargeamount` DOUBLE,
  `Lastsaledate` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `ROD` FLOAT,
  `Splitcashamt` DOUBLE,
  `Splitcardamt` DOUBLE,
  `Splitcouponamt` DOUBLE,
  `Splitcreditamt` DOUBLE,
  `Totalsavings` DOUBLE,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `AdjustedReturnValue` DOUBLE,
  `DueDate` DATETIME,
  `OrderNumber` VARCHAR(255),
  `OrderDate` DATETIME,
  `BankCode` INT,
  `OtherCredit` DOUBLE,
  `OtherDebit` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `FirstSalesAmount` DOUBLE,
  `FirstSalesTax` DOUBLE,
  `SecondSalesAmount` DOUBLE,
  `SecondSalesTax` DOUBLE,
  `DivisionCode` VARCHAR(255),
  `SaveTag` INT,
  `ModificationCount` INT,
  `ProductDiscountAmount` DOUBLE,
  `CreditNoteAmount` DOUBLE,
  `DebitNoteAmount` DOUBLE,
  `CSTType` INT,
  `IsBatchLocked` TINYINT(1),
  `Remarks` TEXT,
  `CheckFreeStockInBill` TINYINT(1),
  `CheckBatchFreeStock` TINYINT(1),
  `AreaCode` INT,
  `ExciseDutyPercentage` INT,
  `AckConfirmationdate` DATETIME,
  `AckConfirmationUser` VARCHAR(255),
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `IssuedDate` DATETIME,
  `IssuedUser` VARCHAR(255),
  `ShiftNumber` INT,
  `SplitChequeAmt` DOUBLE,
  `BillMode` TINYINT UNSIGNED,
  `CancelRemark` VARCHAR(255),
  `IsSplitPayment` TINYINT(1),
  `IsPickListGen` TINYINT(1),
  `SalesRepCustomerCode` INT,
  `ShiftDate` DATETIME,
  `CustomerPoint` DOUBLE,
  `BillAckNumber` INT,
  `TableSeries` VARCHAR(255),
  `CustomerPhone` VARCHAR(255),
  `Advance` DOUBLE,
  `NoOfGuest` INT,
  `HallCode` INT,
  `PayStatus` INT,
  `Cashier` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `SplitGVAmount` DOUBLE,
  `SplitCCNAmount` DOUBLE,
  `ProductionCentreCode` INT,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `IsCCN` TINYINT(1),
  `IsPartiallyDelivered` TINYINT(1),
  `SplitPointsAmount` DOUBLE,
  `SplitGCAmount` DOUBLE,
  `SettlementDate` DATETIME,
  `SettlementShiftNumber` INT,
  `SettlementShiftDate` DATETIME,
  `CompanyCode` INT,
  `PrintCount` INT,
  `IsTaxBeforeDiscount` TINYINT(1),
  `DiscountId` INT,
  `CenVat` DOUBLE,
  `Educess` DOUBLE,
  `Sheducess` DOUBLE,
  `InsuranceCompanyCode` INT,
  `SwipeInfo` VARCHAR(255),
  `AlternateCode` VARCHAR(255),
  `POGroupID` BIGINT
);

-- MSalesCreditDebitInfo
CREATE TABLE IF NOT EXISTS `MSalesCreditDebitInfo` (
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BillSeries` VARCHAR(255),
  `BNumber` VARCHAR(255),
  `CreditDebitId` INT,
  `TransactionType` VARCHAR(255),
  `Amount` DOUBLE,
  `BillTime` DATETIME,
  `TransactionValidity` TINYINT(1),
  `SeriesTransID` TINYINT UNSIGNED,
  `ModificationCount` INT
);

-- MTransitCreditDebitInfo
CREATE TABLE IF NOT EXISTS `MTransitCreditDebitInfo` (
  `ID` INT,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `CreditDebitId` INT,
  `Amount` DOUBLE,
  `TransDateTime` DATETIME,
  `InvStatus` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifyCount` INT,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `InvoiceSeries` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255)
);

-- MTransitDetail
CREATE TABLE IF NOT EXISTS `MTransitDetail` (
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Batchcode` INT,
  `Productcode` INT,
  `Stockreceived` DOUBLE,
  `Purchaseunit` DOUBLE,
  `Purchaseprice` DOUBLE,
  `Saleunit` DOUBLE,
  `Saleprice` DOUBLE,
  `Totalamount` DOUBLE,
  `Totaltax` DOUBLE,
  `Batchdescription` TEXT,
  `Purchasetaxcode` INT,
  `Salestaxcode` INT,
  `Schedulecode` INT,
  `Taxid` INT,
  `Expirydate` DATETIME,
  `Itemcost` DOUBLE,
  `Taxamount` DOUBLE,
  `MRP` DOUBLE,
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `DueQty` DOUBLE,
  `DiscountAmount` DOUBLE,
  `ExiseDuty` DOUBLE,
  `Lastreceiveddate` DATETIME,
  `LastGRNNo` INT,
  `Locationid` INT,
  `Invstatus` VARCHAR(255),
  `Cstamount` FLOAT,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `ModifyNumber` INT,
  `Averagediscount` DOUBLE,
  `POId` INT,
  `ConvFactor` DOUBLE,
  `FreeQty` DOUBLE,
  `RetailPrice` DOUBLE,
  `ConsumerOffer` VARCHAR(255),
  `SubLocation` VARCHAR(255),
  `FSF` DOUBLE,
  `MfrDate` DATETIME,
  `ReturnType` TINYINT UNSIGNED,
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `SchemeGroupId` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `SeriesTransID` TINYINT UNSIGNED,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `BulkQty` DOUBLE,
  `LooseQty` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `UserName` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeProductGroupId` INT,
  `FreeVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Id` INT,
  `RackCode` INT,
  `FreeSchemeCode` INT,
  `ProductDiscPercent` DOUBLE,
  `OrderQuantity` DOUBLE,
  `SplitLevel` TINYINT UNSIGNED,
  `POBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255)
);

-- MTransitHeader
CREATE TABLE IF NOT EXISTS `MTransitHeader` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Transactiontime` DATETIME,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `InvoiceSeries` VARCHAR(255),
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `ModifyNumber` INT,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `PaymentMode` TINYINT(1),
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `DivisionCode` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `TotalFreeQty` DOUBLE,
  `OverAllMargin` DOUBLE,
  `PoBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `POTransNo` VARCHAR(255)
);

-- NamePrefix
CREATE TABLE IF NOT EXISTS `NamePrefix` (
  `PrefixCode` INT,
  `PrefixName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- NumberSeries
CREATE TABLE IF NOT EXISTS `NumberSeries` (
  `SeriesID` INT,
  `TransID` INT NOT NULL AUTO_INCREMENT,
  `SeriesName` VARCHAR(255),
  `SeriesDescription` TEXT,
  `IsActive` TINYINT(1),
  `DefaultDiscountPercentage` DOUBLE,
  `MaximumDiscountPercentage` DOUBLE,
  PRIMARY KEY (`TransID`)
);

-- NumberSeries4Terminal
CREATE TABLE IF NOT EXISTS `NumberSeries4Terminal` (
  `TerminalNo` INT NOT NULL,
  `SeriesName` VARCHAR(255) NOT NULL,
  `LastBillNo` INT,
  PRIMARY KEY (`SeriesName`, `TerminalNo`)
);

-- NumberSeriesMaster
CREATE TABLE IF NOT EXISTS `NumberSeriesMaster` (
  `SeriesID` INT,
  `TransID` INT,
  `TransDescription` TEXT,
  `SeriesName` VARCHAR(255),
  `Description` TEXT,
  `isActive` TINYINT(1)
);

-- Outlet
CREATE TABLE IF NOT EXISTS `Outlet` (
  `OutletCode` VARCHAR(255),
  `OutletName` VARCHAR(255),
  `OutletEmailID` VARCHAR(255),
  `OutletLicenseNumber` VARCHAR(255),
  `Dateoflastsent` DATETIME,
  `Dateoflastreceived` DATETIME,
  `Byteslastsent` INT,
  `Byteslastreceived` INT,
  `Bytessentsofar` INT,
  `Bytesreceivedsofar` INT,
  `Dateonwhichabovestatuswerecleared` DATETIME
);

-- Packing
CREATE TABLE IF NOT EXISTS `Packing` (
  `PackingCode` INT NOT NULL,
  `PackingName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` INT,
  PRIMARY KEY (`PackingCode`)
);

-- PasswordHistory
CREATE TABLE IF NOT EXISTS `PasswordHistory` (
  `UserName` VARCHAR(255),
  `OldPassword` VARCHAR(255),
  `NewPassword` VARCHAR(255),
  `UpdatedDate` DATETIME
);

-- PCBatch
CREATE TABLE IF NOT EXISTS `PCBatches` (
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `MRP` DOUBLE,
  `PurchaseTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `SalesTaxCode` INT,
  `LocationID` INT,
  `SubLocation` VARCHAR(255),
  `Stock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `GRNSeries` VARCHAR(255),
  `GRNNumber` INT,
  `GRNDate` DATETIME,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` VARCHAR(255),
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `IsActive` TINYINT(1),
  `LastReceiveDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstReceivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `CreatedDate` DATETIME,
  `ModifiedDate` DATETIME,
  `FreeStock` DOUBLE,
  `DiscountStock` DOUBLE,
  `BatchID` INT,
  `GrossValueAtCost` DOUBLE,
  `TaxValueAtCost` DOUBLE,
  `NetValueAtCost` DOUBLE,
  `GrossValueAtSale` DOUBLE,
  `TaxValueAtSale` DOUBLE,
  `NetValueAtSale` DOUBLE,
  `CSTvalueAtCost` DOUBLE,
  `MarginPercentageOnCost` DOUBLE,
  `MarginPercentageOnSale` DOUBLE,
  `LastGRNNumber` INT,
  `LastGRNSeries` VARCHAR(255),
  `TransferInDate` DATETIME,
  `TransferInSeries` VARCHAR(255),
  `TransferInNumber` INT,
  `LastAccessedDate` DATETIME,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `AlphaBatchID` VARCHAR(255),
  `RefTransferOutDate` DATETIME,
  `RefTransferOutSeries` VARCHAR(255),
  `RefTransferOutNumber` INT,
  `ManufacturedDate` DATETIME,
  `ProductionCentreCode` INT,
  `IssueDate` DATETIME,
  `IssueSeries` VARCHAR(255),
  `IssueNumber` INT,
  `ReceiptFromProductionCentreCode` INT,
  `ReceiptDate` DATETIME,
  `ReceiptSeries` VARCHAR(255),
  `ReceiptNumber` INT
);

-- PendingCCN
CREATE TABLE IF NOT EXISTS `PendingCCN` (
  `Id` BIGINT,
  `CCNDate` DATETIME NOT NULL,
  `CCNTime` DATETIME,
  `CCNSeries` VARCHAR(255),
  `CCNNumber` BIGINT,
  `TransNo` VARCHAR(255) NOT NULL,
  `UserName` VARCHAR(255),
  `ValidityDate` DATETIME,
  `CCNAmount` DOUBLE,
  `AdjustedAmount` DOUBLE,
  `CustomerCode` INT,
  `StoreCode` INT NOT NULL,
  `RegionCode` INT NOT NULL,
  `SentStatus` INT,
  PRIMARY KEY (`CCNDate`, `RegionCode`, `StoreCode`, `TransNo`)
);

-- PendingDoorDelivery
CREATE TABLE IF NOT EXISTS `PendingDoorDelivery` (
  `Billdate` DATETIME NOT NULL,
  `BNumber` VARCHAR(255) NOT NULL,
  `CustomerCode` INT,
  `CustomerName` VARCHAR(255),
  `BilledUser` VARCHAR(255),
  `BilledSalesManCode` INT,
  `BillAmount` DOUBLE,
  `PaidAtStore` TINYINT(1),
  `PaidAmount` DOUBLE,
  `BillTime` DATETIME,
  `VehicleCode` INT,
  `StartingKM` DOUBLE,
  `DeliverySalesManCode` INT,
  `DeliveryTakenDate` DATETIME,
  `DeliveryTakenTime` DATETIME,
  `DeliveryUser` VARCHAR(255),
  `ChangeAmount` DOUBLE,
  `Remarks` TEXT,
  PRIMARY KEY (`Billdate`, `BNumber`)
);

-- Option4Role
CREATE TABLE IF NOT EXISTS `Option4Role` (
  `GroupID` INT NOT NULL,
  `OptionGroupID` INT NOT NULL,
  `ParameterID` INT NOT NULL,
  `ParameterValue` VARCHAR(255),
  PRIMARY KEY (`GroupID`, `OptionGroupID`, `ParameterID`)
);

-- Option4System
CREATE TABLE IF NOT EXISTS `Option4System` (
  `SystemName` VARCHAR(255) NOT NULL,
  `OptionGroupID` INT NOT NULL,
  `ParameterID` INT NOT NULL,
  `ParameterValue` VARCHAR(255),
  PRIMARY KEY (`OptionGroupID`, `ParameterID`, `SystemName`)
);

-- OptionGroup
CREATE TABLE IF NOT EXISTS `OptionGroup` (
  `OptionGroupID` INT,
  `OptionGroupDescription` VARCHAR(255) NOT NULL,
  PRIMARY KEY (`OptionGroupDescription`)
);

-- OptionParameter
CREATE TABLE IF NOT EXISTS `Optionparameter` (
  `Optiongroupid` INT,
  `Parameterid` INT,
  `Parameterdescription` TEXT,
  `Parameterkey` VARCHAR(255) NOT NULL,
  `Parentid` INT,
  `Parametertype` INT,
  `Parametertext` VARCHAR(255),
  `Defaultvalue` VARCHAR(255),
  `Parametervalue` VARCHAR(255),
  `IsRoleSpecific` TINYINT(1),
  `Lastmodifieddate` DATETIME,
  `Lastmodifieduser` VARCHAR(255),
  `OptionOverRule` TINYINT(1),
  `ModuleId` INT,
  `DefaultRoleSpecific` TINYINT(1),
  `OptionChange` TINYINT(1),
  `ClientSpecific` INT,
  PRIMARY KEY (`Parameterkey`)
);

-- OutboxMessage
CREATE TABLE IF NOT EXISTS `OutboxMessage` (
  `ID` INT,
  `MobileNo` VARCHAR(255),
  `Message` TEXT,
  `Status` VARCHAR(255),
  `Tries` TINYINT UNSIGNED,
  `RealStatus` VARCHAR(255),
  `SentDate` DATETIME,
  `SentTime` DATETIME,
  `DateStamp` DATETIME
);

-- FAGroup
CREATE TABLE IF NOT EXISTS `FAGroups` (
  `GroupId` INT,
  `GroupName` VARCHAR(255),
  `ParentId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `PreDefined` INT,
  `JanCr` DOUBLE,
  `JanDb` DOUBLE,
  `FebCr` DOUBLE,
  `FebDb` DOUBLE,
  `MarCr` DOUBLE,
  `MarDb` DOUBLE,
  `AprCr` DOUBLE,
  `AprDb` DOUBLE,
  `MayCr` DOUBLE,
  `MayDb` DOUBLE,
  `JunCr` DOUBLE,
  `JunDb` DOUBLE,
  `JulCr` DOUBLE,
  `JulDB` DOUBLE,
  `AugCr` DOUBLE,
  `AugDb` DOUBLE,
  `SepCr` DOUBLE,
  `SepDb` DOUBLE,
  `OctCr` DOUBLE,
  `OctDb` DOUBLE,
  `NovCr` DOUBLE,
  `NovDb` DOUBLE,
  `DecCr` DOUBLE,
  `DecDb` DOUBLE,
  `YearlyCr` DOUBLE,
  `YearlyDb` DOUBLE,
  `Levels` INT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `VouchersDebit` VARCHAR(255),
  `VouchersCredit` VARCHAR(255),
  `BankCode` INT,
  `FinancialStartDate` DATETIME,
  `FinancialEndDate` DATETIME
);

-- FAGroupMaster
CREATE TABLE IF NOT EXISTS `FAGroupsMaster` (
  `GroupId` INT,
  `GroupName` VARCHAR(255),
  `ParentId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `PreDefined` INT,
  `Levels` INT,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `VouchersDebit` VARCHAR(255),
  `VouchersCredit` VARCHAR(255),
  `BankCode` INT
);

-- FaLedger
CREATE TABLE IF NOT EXISTS `FALedgers` (
  `ID` INT,
  `LinkID` TINYINT UNSIGNED,
  `LedgerId` VARCHAR(255),
  `SubID` TINYINT UNSIGNED,
  `LedgerName` VARCHAR(255),
  `GroupId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `OpeningBalance` DOUBLE,
  `JanCr` DOUBLE,
  `JanDb` DOUBLE,
  `FebCr` DOUBLE,
  `FebDb` DOUBLE,
  `MarCr` DOUBLE,
  `MarDb` DOUBLE,
  `AprCr` DOUBLE,
  `AprDb` DOUBLE,
  `MayCr` DOUBLE,
  `MayDb` DOUBLE,
  `JunCr` DOUBLE,
  `JunDb` DOUBLE,
  `JulCr` DOUBLE,
  `JulDb` DOUBLE,
  `AugCr` DOUBLE,
  `AugDb` DOUBLE,
  `SepCr` DOUBLE,
  `SepDb` DOUBLE,
  `OctCr` DOUBLE,
  `OctDb` DOUBLE,
  `NovCr` DOUBLE,
  `NovDb` DOUBLE,
  `DecCr` DOUBLE,
  `DecDb` DOUBLE,
  `YearlyCr` DOUBLE,
  `YearlyDb` DOUBLE,
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ClosingBalance` DOUBLE,
  `FinancialStartDate` DATETIME,
  `FinancialEndDate` DATETIME
);

-- FALedgerMaster
CREATE TABLE IF NOT EXISTS `FALedgersMaster` (
  `ID` INT,
  `LinkID` TINYINT UNSIGNED,
  `LedgerId` VARCHAR(255),
  `SubID` TINYINT UNSIGNED,
  `LedgerName` VARCHAR(255),
  `GroupId` INT,
  `Hierarchy` VARCHAR(255),
  `TPB` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedByUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME
);

-- PendingIndentDetails
CREATE TABLE IF NOT EXISTS `PendingIndentDetails` (
  `Id` INT,
  `IndentSeries` VARCHAR(255),
  `IndentNumber` INT,
  `IndentDate` DATETIME,
  `IndentTime` DATETIME,
  `ProductCode` INT,
  `IndentQuantity` DOUBLE,
  `OrderQuantity` DOUBLE,
  `SentQuantity` DOUBLE,
  `MRP` DOUBLE,
  `PurchasePrice` DOUBLE,
  `PurchaseTaxCode` INT,
  `PurchaseUnit` INT,
  `SalePrice` DOUBLE,
  `SalesTaxCode` INT,
  `SaleUnit` INT,
  `ItemCost` DOUBLE,
  `TaxAmount` DOUBLE,
  `GrossAmount` DOUBLE,
  `StoreCode` INT,
  `WarehouseCode` INT,
  `IsProcessed` TINYINT(1),
  `TobesentQuantity` DOUBLE,
  `BatchDescription` TEXT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `BatchId` VARCHAR(255),
  `AlphaBatchId` VARCHAR(255),
  `SeriesTransId` TINYINT UNSIGNED
);

-- PendingIndentHeader
CREATE TABLE IF NOT EXISTS `PendingIndentHeader` (
  `IndentSeries` VARCHAR(255),
  `IndentNumber` INT,
  `IndentDate` DATETIME,
  `IndentTime` DATETIME,
  `TerminalNumber` INT,
  `NetGross` DOUBLE,
  `NetTax` DOUBLE,
  `NetQuantity` DOUBLE,
  `UserCode` INT,
  `LocationID` INT,
  `TransactionValidity` INT,
  `StoreCode` INT,
  `WarehouseCode` INT,
  `TransNo` VARCHAR(255),
  `TransID` INT,
  `UserName` VARCHAR(255),
  `CancelledOn` DATETIME,
  `CancelledBy` VARCHAR(255),
  `IsExported` TINYINT(1),
  `ListBy` INT,
  `MinMaxMode` INT,
  `PendingPO` INT,
  `IndentProductGroupCode` INT,
  `SeriesTransId` TINYINT UNSIGNED
);

-- PendingPODetail
CREATE TABLE IF NOT EXISTS `pendingpoDetail` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `ProductCode` INT,
  `AutoPoQty` DOUBLE,
  `OrderedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `BulkQty` INT,
  `LooseQty` DOUBLE,
  `bulkwithFraction` DOUBLE,
  `Rate` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `Purchasetax` INT,
  `Gross` DOUBLE,
  `Tax` DOUBLE,
  `Net` DOUBLE,
  `Id` INT,
  `POTime` DATETIME,
  `MRP` DOUBLE,
  `POId` INT,
  `AutoPoMode` INT,
  `ActualQty` DOUBLE,
  `ActualFreeQty` DOUBLE,
  `PendingPoQty` DOUBLE,
  `IsROF` TINYINT(1),
  `PoGroupId` INT,
  `RefPOQty` DOUBLE,
  `RefROFNos` VARCHAR(255),
  `PoReferenceNo` VARCHAR(255),
  `TempPoReferenceNo` VARCHAR(255),
  `PoReferenceDate` DATETIME,
  `TempPoReferenceDate` DATETIME,
  `ProductOrderId` INT
);

-- PendingPOHeader
CREATE TABLE IF NOT EXISTS `pendingpoheader` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `TotalItems` INT,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Remarks` TEXT,
  `UserName` VARCHAR(255),
  `IsAutoPo` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `POTime` DATETIME,
  `PrintCount` INT,
  `NoOfSplits` INT,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeofTransport` VARCHAR(255),
  `PoMode` INT,
  `ActualTotalQty` DOUBLE,
  `ParentPO` VARCHAR(255),
  `ParentPODate` DATETIME,
  `ActualNoofSplits` INT,
  `PoReferenceNo` VARCHAR(255),
  `TempPoReferenceNo` VARCHAR(255),
  `PoGroupID` INT,
  `CustomerCode` INT,
  `CustomerName` VARCHAR(255),
  `CustomerDeliveryAddress` VARCHAR(255),
  `PoReferenceDate` DATETIME,
  `TempPoreferenceDate` DATETIME,
  `SuppliedType` INT,
  `IsTempNo` TINYINT(1),
  `RefGroupNo` VARCHAR(255)
);

-- PendingPoSplitDetail
CREATE TABLE IF NOT EXISTS `PendingPoSplitDetail` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `ProductCOde` INT,
  `Levels` INT,
  `ratio` DOUBLE,
  `POid` INT,
  `Qty` DOUBLE,
  `FreeQty` DOUBLE
);

-- PendingPoSplitHeader
CREATE TABLE IF NOT EXISTS `PendingPoSplitHeader` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `levels` INT,
  `ratio` DOUBLE,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeOfTransport` VARCHAR(255),
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `TransactionValidity` TINYINT(1)
);

-- PendingProduction
CREATE TABLE IF NOT EXISTS `PendingProductions` (
  `ID` INT,
  `IssueDate` DATETIME,
  `IssueSeries` VARCHAR(255),
  `IssueNumber` INT,
  `ProductionCenterCode` INT,
  `OutputProduct` INT,
  `RecipeCode` INT,
  `ExpectedOutputQuantity` DOUBLE,
  `AlreadyProducedQuantity` DOUBLE,
  `WastageQuantity` DOUBLE,
  `LastReceiptDate` DATETIME,
  `LastReceiptSeries` VARCHAR(255),
  `LastReceiptNumber` INT
);

-- PendingSalesOrderDetails
CREATE TABLE IF NOT EXISTS `PendingSalesOrderDetails` (
  `OrderNo` VARCHAR(255) NOT NULL,
  `OrderDate` DATETIME NOT NULL,
  `ProductCode` INT NOT NULL,
  `OrderQty` DOUBLE,
  `PendingOrderQty` DOUBLE,
  `ProcessedOrderQty` DOUBLE,
  PRIMARY KEY (`OrderDate`, `OrderNo`, `ProductCode`)
);

-- PendingSupplierDCDetail
CREATE TABLE IF NOT EXISTS `PendingSupplierDCDetail` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `SupplierCode` VARCHAR(255),
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `PurchaseUnit` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseTaxcode` INT,
  `SaleUnit` INT,
  `SalePrice` DOUBLE,
  `SaleTaxcode` INT,
  `MRP` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ProdDis` DOUBLE,
  `FreeQty` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` INT,
  `DiscountAmt` DOUBLE,
  `TransactionValidity` TINYINT(1),
  `UserName` VARCHAR(255),
  `IsStatisticsUpdated` TINYINT(1),
  `TotalAmount` DOUBLE,
  `TotalTax` DOUBLE,
  `Expirydate` DATETIME,
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `FreeProductGroupId` INT,
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Margin` DOUBLE,
  `TransNo` VARCHAR(255),
  `ExiseDuty` DOUBLE,
  `PurchasedUOMCode` INT,
  `PurchasedUOMQty` DOUBLE,
  `PriceUOMValue` DOUBLE,
  PRIMARY KEY (`ID`)
);

-- PendingSupplierDCHeader
CREATE TABLE IF NOT EXISTS `PendingSupplierDCHeader` (
  `ID` INT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `RefNumber` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `TotalItems` INT,
  `TotalQuantity` DOUBLE,
  `GrossAmt` DOUBLE,
  `TaxAmt` DOUBLE,
  `NetAmt` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `UserName` VARCHAR(255),
  `TerminalNo` INT,
  `TransactionValidity` TINYINT(1),
  `TransNo` VARCHAR(255),
  `DCMode` INT,
  `POGroupId` INT
);

-- PendingTransactionsFromSync
CREATE TABLE IF NOT EXISTS `PendingTransactionsFromSync` (
  `TransactionDate` DATETIME,
  `TransNumber` INT,
  `Amount` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQuantity` DOUBLE,
  `ImportDate` DATETIME,
  `Imortuser` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `Series` VARCHAR(255)
);

-- PettycashMaster
CREATE TABLE IF NOT EXISTS `PettycashMaster` (
  `AccountId` INT,
  `AccountHead` VARCHAR(255),
  `AccountType` INT,
  `IsActive` TINYINT UNSIGNED,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `DeletedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `DeletedbyUser` VARCHAR(255)
);

-- PettyCashTrans
CREATE TABLE IF NOT EXISTS `PettyCashTrans` (
  `TransactionId` INT,
  `TransactionDate` DATETIME,
  `TransactionTime` DATETIME,
  `ShiftNo` INT,
  `ShiftDate` DATETIME,
  `AccountId` INT,
  `AccountType` INT,
  `Amount` DOUBLE,
  `Narration` VARCHAR(255),
  `TransType` INT,
  `UserName` VARCHAR(255)
);

-- PhysicalInventory
CREATE TABLE IF NOT EXISTS `PhysicalInventory` (
  `ReferenceNo` INT,
  `SearchID` TINYINT UNSIGNED,
  `SearchName` VARCHAR(255),
  `PIDate` DATETIME,
  `PITime` DATETIME,
  `PIUser` VARCHAR(255),
  `EnteredUser` VARCHAR(255),
  `EntryStartDate` DATETIME,
  `EntryStartTime` DATETIME,
  `EntryEndDate` DATETIME,
  `EntryEndTime` DATETIME,
  `ConfirmedUser` VARCHAR(255),
  `ConfirmedDate` DATETIME,
  `ConfirmedTime` DATETIME,
  `CountBy` TINYINT UNSIGNED,
  `LocationID` INT
);

-- PickListProductLocation
CREATE TABLE IF NOT EXISTS `PickListProductLocation` (
  `MasterMode` INT,
  `Code` INT,
  `LocationId` INT,
  `RackCode` INT,
  `AutoOrder` INT
);

-- pivotreportsetting
CREATE TABLE IF NOT EXISTS `PivotReportSettings` (
  `ReportId` INT,
  `RowArea` VARCHAR(255),
  `DataArea` VARCHAR(255),
  `ColumnArea` VARCHAR(255),
  `FilterArea` VARCHAR(255),
  `ContributionFields` VARCHAR(255),
  `IsDefault` TINYINT(1),
  `RangeField` VARCHAR(255),
  `SelectMode` VARCHAR(255),
  `DefaultValue` VARCHAR(255)
);

-- PivotReportsettingCustomized
CREATE TABLE IF NOT EXISTS `PivotReportSettingCustomized` (
  `Reportid` INT,
  `FormatName` VARCHAR(255),
  `RowArea` VARCHAR(255),
  `DataArea` VARCHAR(255),
  `ColumnArea` VARCHAR(255),
  `FilterArea` VARCHAR(255),
  `UserName` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ContributionFields` VARCHAR(255),
  `IsDefault` TINYINT(1),
  `RangeField` VARCHAR(255),
  `SelectMode` VARCHAR(255)
);

-- PlanDetails
CREATE TABLE IF NOT EXISTS `PlanDetails` (
  `ID` INT,
  `PlanCode` INT,
  `OutputProductCode` INT,
  `OutputQuantity` DOUBLE,
  `RecipeCode` INT
);

-- PlanHeader
CREATE TABLE IF NOT EXISTS `PlanHeader` (
  `PlanCode` INT,
  `PlanDescription` TEXT,
  `Remarks` TEXT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isactive` TINYINT(1)
);

-- POModifiedInformation
CREATE TABLE IF NOT EXISTS `POModifiedInformation` (
  `PONumber` INT,
  `POdate` DATETIME,
  `POcount` INT,
  `Lastmodifieddate` DATETIME,
  `Lastmodifiedtime` VARCHAR(255),
  `User` VARCHAR(255),
  `Reason` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255),
  `POType` TINYINT(1)
);

-- PriceLevelDetail
CREATE TABLE IF NOT EXISTS `PriceLevelDetail` (
  `ID` INT,
  `PriceLevelCode` INT,
  `ProductCode` INT,
  `LinkedMasterCode` INT,
  `ItemCost` DOUBLE,
  `MRP` DOUBLE,
  `MarginPercentage` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `Price` DOUBLE
);

-- PriceLevelHeader
CREATE TABLE IF NOT EXISTS `PriceLevelHeader` (
  `PriceLevelCode` INT,
  `PriceLevelAbbreviation` VARCHAR(255),
  `PriceLevelDescription` TEXT,
  `PriceLevelType` INT,
  `Validity` TINYINT(1),
  `ValidFrom` DATETIME,
  `ValidTo` DATETIME,
  `CreationDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `IsActive` TINYINT(1)
);

-- PriceRevisionDetail
CREATE TABLE IF NOT EXISTS `PriceRevisionDetail` (
  `Id` BIGINT,
  `PriceRevisionCode` INT NOT NULL,
  `Productcode` INT NOT NULL,
  `Rate` DOUBLE,
  `IsActive` TINYINT(1),
  `DiscountType` INT,
  `DiscountValue` DOUBLE,
  `CreatedBy` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`PriceRevisionCode`, `Productcode`)
);

-- PriceRevisionHeader
CREATE TABLE IF NOT EXISTS `PriceRevisionHeader` (
  `PriceRevisionCode` INT NOT NULL,
  `PriceRevisionName` VARCHAR(255),
  `ValidFrom` DATETIME,
  `ValidTo` DATETIME,
  `Validity` INT,
  `CreatedBy` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `CancelledBy` VARCHAR(255),
  `CancelledDate` DATETIME,
  `SearchMode` INT,
  `MasterCode` VARCHAR(255),
  `MasterName` VARCHAR(255),
  PRIMARY KEY (`PriceRevisionCode`)
);

-- PrinterMaster
CREATE TABLE IF NOT EXISTS `PrinterMaster` (
  `DocumentId` INT,
  `SeriesName` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `PrinterName` VARCHAR(255),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `IsPrintAllowed` TINYINT(1),
  `IsPreviewAllowed` TINYINT(1),
  `IsPromptAllowed` TINYINT(1),
  `PrintOption` TINYINT UNSIGNED,
  `CopiesPrinterName` VARCHAR(255),
  `CopiesPrintOption` TINYINT UNSIGNED,
  `PrintMode` TINYINT UNSIGNED,
  `FormatName` VARCHAR(255),
  `FormatType` TINYINT UNSIGNED
);

-- PrinterMaster4user
CREATE TABLE IF NOT EXISTS `PrinterMaster4users` (
  `DocumentId` INT,
  `SeriesName` VARCHAR(255),
  `UserName` VARCHAR(255),
  `PrinterName` VARCHAR(255),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `IsPrintAllowed` TINYINT(1),
  `IsPreviewAllowed` TINYINT(1),
  `IsPromptAllowed` TINYINT(1),
  `PrintOption` TINYINT UNSIGNED,
  `CopiesPrinterName` VARCHAR(255),
  `CopiesPrintOption` TINYINT UNSIGNED,
  `PrintMode` TINYINT UNSIGNED,
  `FormatName` VARCHAR(255),
  `FormatType` TINYINT UNSIGNED
);

-- PrintGroupSetting
CREATE TABLE IF NOT EXISTS `PrintGroupSettings` (
  `PrintGroupNo` INT,
  `PrintGroupName` VARCHAR(255),
  `PrintMode` INT,
  `DocumentId` INT,
  `SettingNo` INT,
  `OrderId` INT
);

-- PrintSetting
CREATE TABLE IF NOT EXISTS `PrintSettings` (
  `SettingNo` INT,
  `Part` TINYINT UNSIGNED,
  `ModuleName` VARCHAR(255),
  `SettingName` VARCHAR(255),
  `OrderInDetailSection` TINYINT UNSIGNED,
  `OrderBy` TINYINT UNSIGNED,
  `PaperHeight` DOUBLE,
  `PaperWidth` DOUBLE,
  `CPI` INT,
  `HeaderControls` VARCHAR(255),
  `HeaderProperties` VARCHAR(255),
  `HeaderValues` VARCHAR(255),
  `DetailControls` VARCHAR(255),
  `DetailProperties` VARCHAR(255),
  `DetailValues` VARCHAR(255),
  `FooterControls` VARCHAR(255),
  `FooterProperties` VARCHAR(255),
  `FooterValues` VARCHAR(255),
  `LinesInHeader` INT,
  `LinesInDetail` INT,
  `LinesInFooter` INT,
  `SkipLinesAtTop` INT,
  `SkipLinesAtBotton` INT,
  `ForwardFeed` INT,
  `ReverseFeed` INT,
  `HeaderMessage1` TEXT,
  `HeaderMessage2` TEXT,
  `HeaderMessage3` TEXT,
  `FooterMessage1` TEXT,
  `FooterMessage2` TEXT,
  `FooterMessage3` TEXT,
  `DetailMessage1` TEXT,
  `HeaderStyle` TINYINT UNSIGNED,
  `FooterStyle` TINYINT UNSIGNED,
  `DetailStyle` TINYINT UNSIGNED,
  `HeaderAlign` TINYINT UNSIGNED,
  `FooterAlign` TINYINT UNSIGNED,
  `DetailAlign` TINYINT UNSIGNED,
  `HeaderSectionRepeat` TINYINT(1),
  `HeaderMessageRepeat` TINYINT(1),
  `DetailMessageRepeat` TINYINT(1),
  `HeaderMessageCpi` TINYINT UNSIGNED,
  `DetailMessageCpi` TINYINT UNSIGNED,
  `FooterMessageCpi` TINYINT UNSIGNED,
  `PrintOrgName` TINYINT UNSIGNED,
  `OrgNameRepeat` TINYINT UNSIGNED,
  `OrgNameStyle` TINYINT UNSIGNED,
  `OrgNameAlign` TINYINT UNSIGNED,
  `OrgNameCpi` TINYINT UNSIGNED,
  `PrintAcknowledgement` TINYINT UNSIGNED,
  `AcknowledgementPosition` TINYINT UNSIGNED,
  `AcknowledgementRepeatType` TINYINT UNSIGNED,
  `AcknowledgementType` TINYINT UNSIGNED,
  `SectionMessage` TEXT,
  `SectionMessageStyle` TINYINT UNSIGNED,
  `SectionMessageAlign` TINYINT UNSIGNED,
  `LinesBeforeSectionMessage` TINYINT UNSIGNED,
  `LinesAfterSectionMessage` TINYINT UNSIGNED,
  `SectionMessageCpi` TINYINT UNSIGNED,
  `TopMargin` DOUBLE,
  `LeftMargin` DOUBLE,
  `BottomMargin` DOUBLE,
  `OrgAddressStyle` VARCHAR(255),
  `OrgAddressAlign` VARCHAR(255),
  `OrgAddressCpi` VARCHAR(255),
  `DocumentId` INT,
  `DoNotPrint` TINYINT UNSIGNED,
  `PrintAbstract` TINYINT UNSIGNED,
  `PaperFormat` TINYINT UNSIGNED,
  `IndicateCopy` TINYINT UNSIGNED,
  `CopyMessage` TEXT,
  `CopyMessageAlign` TINYINT UNSIGNED,
  `CopyMessageStyle` TINYINT UNSIGNED,
  `CopyMessageCpi` TINYINT UNSIGNED,
  `PrintTextFormat` TINYINT UNSIGNED,
  `PrintPrePurInfo` TINYINT UNSIGNED,
  `AutoCutter` TINYINT UNSIGNED,
  `AutoCutterSequence` VARCHAR(255),
  `CashDrawer` TINYINT UNSIGNED,
  `CashDrawerSequence` VARCHAR(255),
  `DiscountCaption` VARCHAR(255),
  `SubHeaderOrder` TINYINT UNSIGNED,
  `OrderBy2` TINYINT UNSIGNED,
  `OrderBy3` TINYINT UNSIGNED
);

-- WindowsPrintMaster
CREATE TABLE IF NOT EXISTS `WindowsPrintMaster` (
  `DocumentID` INT,
  `SeriesTransID` INT,
  `StoredProcedure` VARCHAR(255),
  `Sections` VARCHAR(255),
  `IsHavingFree` TINYINT UNSIGNED,
  `FreeCols` VARCHAR(255),
  `IsHavingDiscount` TINYINT UNSIGNED,
  `DiscountCols` VARCHAR(255),
  `QuantityCols` VARCHAR(255),
  `ProductNameCols` VARCHAR(255),
  `ResultTableNames` VARCHAR(255),
  `InputParameters` VARCHAR(255),
  `DefaultParameterValues` VARCHAR(255),
  `BeginningSortCols` VARCHAR(255),
  `TrailingSortCols` VARCHAR(255),
  `PrintCountTable` VARCHAR(255)
);

-- WindowsPrintSetting
CREATE TABLE IF NOT EXISTS `WindowsPrintSettings` (
  `SettingNo` INT,
  `SettingName` VARCHAR(255),
  `DocumentID` INT,
  `SectionOrders` VARCHAR(255),
  `SectionHeader` VARCHAR(255),
  `SectionPrintTag` VARCHAR(255),
  `IndicateCopy` TINYINT UNSIGNED,
  `CopyMessage` TEXT,
  `HeaderMessage1` TEXT,
  `HeaderMessage2` TEXT,
  `HeaderMessage3` TEXT,
  `FooterMessage1` TEXT,
  `FooterMessage2` TEXT,
  `FooterMessage3` TEXT,
  `DiscountCaption` VARCHAR(255),
  `FreeRowColsWithCaption` VARCHAR(255),
  `FreeRowColsWithBlank` VARCHAR(255),
  `IsDefault` TINYINT UNSIGNED
);

-- WPrintSetting
CREATE TABLE IF NOT EXISTS `WPrintSetting` (
  `Transid` INT,
  `FormatName` VARCHAR(255),
  `Licno` VARCHAR(255),
  `ProcedureName` VARCHAR(255),
  `DocumentId` INT,
  `PrintOrder` INT
);

-- WPrintSettingMessage
CREATE TABLE IF NOT EXISTS `WPrintSettingMessage` (
  `DocumentId` INT,
  `HeaderMessage1` TEXT,
  `HeaderMessage2` TEXT,
  `HeaderMessage3` TEXT,
  `FooterMessage1` TEXT,
  `FooterMessage2` TEXT,
  `FooterMessage3` TEXT,
  `DetailMessage1` TEXT,
  `HeaderStyle` VARCHAR(255),
  `FooterStyle` VARCHAR(255),
  `DetailStyle` VARCHAR(255),
  `HeaderAlign` TINYINT UNSIGNED,
  `FooterAlign` TINYINT UNSIGNED,
  `DetailAlign` TINYINT UNSIGNED,
  `HeaderSectionRepeat` TINYINT(1),
  `HeaderMessageRepeat` TINYINT(1),
  `DetailMessageRepeat` TINYINT(1),
  `HeaderMessageCpi` TINYINT UNSIGNED,
  `DetailMessageCpi` TINYINT UNSIGNED,
  `FooterMessageCpi` TINYINT UNSIGNED,
  `PrintOrgName` TINYINT UNSIGNED,
  `OrgNameRepeat` TINYINT UNSIGNED,
  `OrgNameStyle` TINYINT UNSIGNED,
  `OrgNameAlign` TINYINT UNSIGNED,
  `OrgNameCpi` TINYINT UNSIGNED,
  `OrgAddressStyle` VARCHAR(255),
  `OrgAddressAlign` VARCHAR(255),
  `OrgAddressCpi` VARCHAR(255),
  `CopyMessage` TEXT,
  `CopyMessageAlign` TINYINT UNSIGNED,
  `CopyMessageStyle` TINYINT UNSIGNED,
  `CopyMessageCpi` TINYINT UNSIGNED
);

-- WsConversionAbstract
CREATE TABLE IF NOT EXISTS `WsConversionAbstract` (
  `MonthYear` VARCHAR(255),
  `Sales` TINYINT(1),
  `Purchase` TINYINT(1),
  `CustomerAccount` TINYINT(1),
  `SupplierAccount` TINYINT(1),
  `ExpairyDamage` TINYINT(1)
);

-- WsConversionDetail
CREATE TABLE IF NOT EXISTS `WsConversionDetail` (
  `Filetype` VARCHAR(255),
  `ConversionDate` DATETIME,
  `UserName` VARCHAR(255)
);

-- WsConversionStageDetail
CREATE TABLE IF NOT EXISTS `WsConversionStageDetail` (
  `Stage` INT,
  `FileType` VARCHAR(255),
  `TransactionDate` DATETIME,
  `MissingFileName` VARCHAR(255),
  `Status` VARCHAR(255),
  `Id` INT
);

-- WsConversionStatus
CREATE TABLE IF NOT EXISTS `WsConversionStatus` (
  `TransMode` VARCHAR(255),
  `FileName` VARCHAR(255),
  `TotalRecords` INT,
  `Updated` INT,
  `NotUpdated` INT,
  `Transactiondate` DATETIME,
  `User` VARCHAR(255)
);

-- ProcessedCCN
CREATE TABLE IF NOT EXISTS `ProcessedCCN` (
  `CCNDate` DATETIME NOT NULL,
  `CCNTime` DATETIME,
  `CCNSeries` VARCHAR(255),
  `CCNNumber` BIGINT,
  `TransNo` VARCHAR(255) NOT NULL,
  `UserName` VARCHAR(255),
  `ValidityDate` DATETIME,
  `CCNAmount` DOUBLE,
  `BilledBillSeries` VARCHAR(255),
  `BilledBillDate` DATETIME,
  `BilledBillNumber` BIGINT,
  `BilledBnumber` VARCHAR(255),
  `Billedby` VARCHAR(255),
  `ReturnAmount` DOUBLE,
  `CustomerCode` INT,
  `IsCCNRefund` INT,
  `StoreCode` INT NOT NULL,
  `RegionCode` INT NOT NULL,
  `SentStatus` INT,
  PRIMARY KEY (`CCNDate`, `RegionCode`, `StoreCode`, `TransNo`)
);

-- ProcessedCustomerOrderInfo
CREATE TABLE IF NOT EXISTS `ProcessedCustomerOrderInfo` (
  `OrderNo` VARCHAR(255),
  `OrderDate` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `Quanity` DOUBLE,
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `UserName` VARCHAR(255),
  `TransactionValidity` INT
);

-- ProcessedDoorDelivery
CREATE TABLE IF NOT EXISTS `ProcessedDoorDelivery` (
  `Billdate` DATETIME NOT NULL,
  `BNumber` VARCHAR(255) NOT NULL,
  `CustomerCode` INT,
  `CustomerName` VARCHAR(255),
  `BilledSalesManCode` INT,
  `BillAmount` DOUBLE,
  `PaidAtStore` TINYINT(1),
  `ReceivedAmount` DOUBLE,
  `ChangeAmount` DOUBLE,
  `ConfirmedUser` VARCHAR(255),
  `ConfirmedDate` DATETIME,
  `ConfirmedTime` DATETIME,
  `Remarks` TEXT,
  `ReturnNo` VARCHAR(255),
  `ReturnAmount` DOUBLE,
  `VehicleCode` INT,
  `StartingKM` DOUBLE,
  `EndingKM` DOUBLE,
  `DeliverySalesManCode` INT,
  `DeliveryTakenDate` DATETIME,
  `DeliveryTakenTime` DATETIME,
  `DeliveryUser` VARCHAR(255),
  `BilledUser` VARCHAR(255),
  `PaidAmount` DOUBLE,
  `BillTime` DATETIME,
  PRIMARY KEY (`Billdate`, `BNumber`)
);

-- ProcessedPODetail
CREATE TABLE IF NOT EXISTS `ProcessedPODetail` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `ProductCode` INT,
  `AutoPoQty` DOUBLE,
  `OrderedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `BulkQty` INT,
  `LooseQty` DOUBLE,
  `bulkwithFraction` DOUBLE,
  `Rate` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `Purchasetax` INT,
  `Gross` DOUBLE,
  `Tax` DOUBLE,
  `Net` DOUBLE,
  `Id` INT,
  `POTime` DATETIME,
  `MRP` DOUBLE,
  `POId` INT,
  `AutoPoMode` INT,
  `ActualQty` DOUBLE,
  `ActualFreeQty` DOUBLE,
  `PendingPoQty` DOUBLE,
  `IsROF` TINYINT(1),
  `PoGroupId` INT,
  `RefPOQty` DOUBLE,
  `RefROFNos` VARCHAR(255),
  `PoReferenceNo` VARCHAR(255),
  `TempPoReferenceNo` VARCHAR(255),
  `PoReferenceDate` DATETIME,
  `TempPoReferenceDate` DATETIME,
  `ProductOrderId` INT
);

-- ProcessedPOHeader
CREATE TABLE IF NOT EXISTS `ProcessedPOHeader` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `TotalItems` INT,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Remarks` TEXT,
  `UserName` VARCHAR(255),
  `IsAutoPo` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `POTime` DATETIME,
  `PrintCount` INT,
  `NoOfSplits` INT,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeofTransport` VARCHAR(255),
  `PoMode` INT,
  `ActualTotalQty` DOUBLE,
  `ParentPO` VARCHAR(255),
  `ParentPODate` DATETIME,
  `ActualNoofSplits` INT,
  `PoReferenceNo` VARCHAR(255),
  `TempPoReferenceNo` VARCHAR(255),
  `PoGroupID` INT,
  `CustomerCode` INT,
  `CustomerName` VARCHAR(255),
  `CustomerDeliveryAddress` VARCHAR(255),
  `PoReferenceDate` DATETIME,
  `TempPoReferenceDate` DATETIME,
  `SuppliedType` INT,
  `IsTempNo` TINYINT(1),
  `RefGroupNo` VARCHAR(255)
);

-- ProcessedPOSplitDetail
CREATE TABLE IF NOT EXISTS `ProcessedPOSplitDetail` (
  `PoNumber` VARCHAR(255),
  `POdate` DATETIME,
  `Productcode` INT,
  `ratio` DOUBLE,
  `POid` INT,
  `Qty` DOUBLE,
  `levels` INT,
  `FreeQty` VARCHAR(255)
);

-- ProcessedPOSplitHeader
CREATE TABLE IF NOT EXISTS `ProcessedPOSplitHeader` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `NoofSplits` INT,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeofTransport` VARCHAR(255),
  `GRNNumber` VARCHAR(255),
  `GRNDate` DATETIME,
  `levels` INT,
  `ratio` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `ProcessedOn` DATETIME,
  `TransactionValidity` TINYINT(1)
);

-- ProcessedSupplierDCDetail
CREATE TABLE IF NOT EXISTS `ProcessedSupplierDCDetail` (
  `ID` INT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `SupplierCode` VARCHAR(255),
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `PurchaseUnit` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseTaxcode` INT,
  `SaleUnit` INT,
  `SalePrice` DOUBLE,
  `SaleTaxcode` INT,
  `MRP` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ProdDis` DOUBLE,
  `FreeQty` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` INT,
  `DiscountAmt` DOUBLE,
  `InvoiceSeriesName` VARCHAR(255),
  `InvoiceSeriesTransID` TINYINT UNSIGNED,
  `IsStatisticsUpdated` TINYINT(1),
  `TotalAmount` DOUBLE,
  `TotalTax` DOUBLE,
  `TransNo` VARCHAR(255),
  `RefNumber` VARCHAR(255),
  `RefDate` DATETIME,
  `ExiseDuty` DOUBLE
);

-- ProcessedSupplierDCHeader
CREATE TABLE IF NOT EXISTS `ProcessedSupplierDCHeader` (
  `ID` INT,
  `DCNumber` INT,
  `DCDate` DATETIME,
  `DCTime` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `RefNumber` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `TotalItems` INT,
  `TotalQuantity` DOUBLE,
  `GrossAmt` DOUBLE,
  `TaxAmt` DOUBLE,
  `NetAmt` DOUBLE,
  `SeriesName` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `UserName` VARCHAR(255),
  `TerminalNo` INT,
  `InvoiceSeriesName` VARCHAR(255),
  `InvoiceSeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255),
  `DCMode` INT,
  `POGroupId` INT
);

-- Processed_CCLimit
CREATE TABLE IF NOT EXISTS `Processed_CCLimit` (
  `Id` INT,
  `CustomerCode` INT,
  `SalesmanCode` INT,
  `TransactionDate` DATETIME,
  `CreditDays` INT,
  `NoofBill` INT,
  `Outstanding` DOUBLE,
  `Extend_Mode` INT,
  `Day_Mode` INT,
  `Extend_Value` DOUBLE,
  `UserName` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `ProcessedBillCnt` DOUBLE,
  `CreditLimit` DOUBLE,
  `Extend_Date` DATETIME,
  `TransactionTime` DATETIME,
  `LastBNumber` VARCHAR(255),
  `LastBillTime` DATETIME
);

-- Product
CREATE TABLE IF NOT EXISTS `Products` (
  `ProductCode` INT NOT NULL,
  `ProductName` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `ManufacturerCode` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `AlternateSupplierCodes` VARCHAR(255),
  `AlternateProductCode` VARCHAR(255),
  `UniversalProductCode` INT,
  `BookProductCode` INT,
  `OldCode` VARCHAR(255),
  `ProtectedProducts` TINYINT(1),
  `ProductFullName` VARCHAR(255),
  `UnitOfMeasure` INT,
  `UnitDescription` TEXT,
  `BulkDescription` TEXT,
  `BarCodeDescription` TEXT,
  `PackageInformation` VARCHAR(255),
  `PackageId` INT,
  `Weight` DOUBLE,
  `AllowFractions` TINYINT(1),
  `MinimumStockLevel` DOUBLE,
  `MaximumStockLevel` DOUBLE,
  `ReorderLevel` DOUBLE,
  `MinMaxRatio` DOUBLE,
  `AutoMinMaxRatio` DOUBLE,
  `ScheduleCode` INT,
  `RopRatio` DOUBLE,
  `MRP` DOUBLE,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `AllowDirectInward` TINYINT(1),
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `SalesTaxCode` INT,
  `StockReceived` DOUBLE,
  `TotalStock` DOUBLE,
  `StockType` SMALLINT,
  `StockCheckDate` DATETIME,
  `StockAdjustmentDate` DATETIME,
  `Remarks` TEXT,
  `CostCentre` INT,
  `ProductType` INT,
  `TaxAmount` DOUBLE,
  `TaxId` INT,
  `ResaleTaxApplicable` TINYINT(1),
  `CstOtherTax` VARCHAR(255),
  `TotalTax` DOUBLE,
  `ItemCost` DOUBLE,
  `ExpiryDate` DATETIME,
  `BatchDescription` TEXT,
  `FreeScheme` TINYINT(1),
  `CashDiscountEligibility` TINYINT(1),
  `DiscountPerAllowInBill` DOUBLE,
  `Discount` DOUBLE,
  `TotalAmount` DOUBLE,
  `StandardMargin` DOUBLE,
  `Margin` DOUBLE,
  `MarginId` INT,
  `ExpectedMargin` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `TempOrderNo` INT,
  `TempOrderDate` DATETIME,
  `OrderUnit` DOUBLE,
  `OrderQuantity` DOUBLE,
  `MarkForOrder` TINYINT(1),
  `OrderAllId` INT,
  `CalculateOrderQty` DOUBLE,
  `SubLocation` VARCHAR(255),
  `CategoryCode` VARCHAR(255),
  `SubCategory` VARCHAR(255),
  `FlexCategoryCode` INT,
  `ABCSaleQty` DOUBLE,
  `ABCSaleValue` DOUBLE,
  `ConvertionFactor` INT,
  `ConvertionUnitDesc` VARCHAR(255),
  `TransactionId` INT,
  `SoldProductId` INT,
  `WantedBookId` INT,
  `AllId` INT,
  `BatchAndExpiryCompulsory` TINYINT(1),
  `BatchStockForWantedBook` TINYINT(1),
  `UnitBasedBilling` TINYINT(1),
  `DoNotCheckStock` TINYINT(1),
  `AcceptRate` TINYINT(1),
  `PriceLevel` TINYINT(1),
  `LastQuotePrice` DOUBLE,
  `PriceChange` DOUBLE,
  `CommodityCode` VARCHAR(255),
  `InstitutePrice` DOUBLE,
  `CtrlOrDCtrlProduct` TINYINT(1),
  `ImportedDate` DATETIME,
  `IsImported` TINYINT(1),
  `FileName` VARCHAR(255),
  `LPName` VARCHAR(255),
  `GodownNumber` INT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT UNSIGNED,
  `AllowExpiryClaim` TINYINT(1),
  `BrandCode` INT,
  `FreeSchemeBasedon` TINYINT UNSIGNED,
  `DoNotCheckCostInBill` TINYINT(1),
  `ProductGroupCode` INT,
  `ProductStrengthCode` INT,
  `PackingCode` INT,
  `ComputedMinStock` DOUBLE,
  `ComputedMaxStock` DOUBLE,
  `ProductRemark` INT,
  `ProductDrugCode` INT,
  `IsMatrixProduct` INT,
  `AttributeCount1` INT,
  `AttributeCount2` INT,
  `AttributeCount3` INT,
  `AttributeCount4` INT,
  `AttributeCount5` INT,
  `DefaultDiscountPercentage` DOUBLE,
  `DonotPrintBarcode` TINYINT(1),
  `ProductLevelDiscount` TINYINT(1),
  `Markup` DOUBLE,
  `MarkDown` DOUBLE,
  `ReworkSalePrice` TINYINT(1),
  `MultipleInput` INT,
  `LpPackageInformation` VARCHAR(255),
  `AllowNegativeStock` TINYINT(1),
  `OrderDate` DATETIME,
  `OrderTime` DATETIME,
  `RateGroupCode` INT,
  `ConversionCaseLot` INT,
  `ShippingLot` VARCHAR(255),
  `AllowExpiryReplacement` TINYINT(1),
  `NoOfMonthExpiryAllowed` INT,
  `ProductDiscountEligibility` TINYINT(1),
  `ScheduleTypeCode` INT,
  `AIOCDProductCode` VARCHAR(255),
  `FreeQuantity` DOUBLE,
  `DiscountType` INT,
  `DiscountValue` DOUBLE,
  `HasProductOrderAttribute` TINYINT(1),
  `FirstPODate` DATETIME,
  `SaleprcieAndMrpCalcPercent` DOUBLE,
  `IsGiftVoucherProducts` TINYINT(1),
  `AcceptRange4SerialNumber` TINYINT(1),
  `GiftVoucherDenomination` INT,
  `Subclasscode` VARCHAR(255),
  `BarCodeFromWeighingMachine` TINYINT(1),
  `CheckCostInReturn` INT,
  `FrequentSaleProduct` TINYINT(1),
  `RateType` INT,
  `TouchscreenName` VARCHAR(255),
  `FreeType` INT,
  `LooseQtyasNewBatch` TINYINT(1),
  `AllowSlabBilling` TINYINT(1),
  `ProductTypeForProduction` INT,
  `RecipeCode` INT,
  `DefaultUnitType` INT,
  `PIstatus` INT,
  `LastPiConfirmedDate` DATETIME,
  `BarCodeDesign` VARCHAR(255),
  `AcceptRemarksInBill` TINYINT(1),
  `Classification` INT,
  `TimeSlot` INT,
  `IsBundle` TINYINT(1),
  `ColorCode` INT,
  `GenderCode` INT,
  `SizeCode` INT,
  `GiftCard` INT,
  `ToonLabel` INT,
  `GarmentType` INT,
  `AgeGroup` INT,
  `Season` INT,
  `DailyStockEntry` TINYINT(1),
  `ModifierApplicable` TINYINT(1),
  `ModifierType` INT,
  `AcceptZeroRate` INT,
  `ExciseDutyCode` INT,
  `IndentProductGroupCode` INT,
  `IsMultiBatch` TINYINT(1),
  `IsSingleBatch` TINYINT(1),
  `MarkUpRate1` DOUBLE,
  `MarkDownRate1` DOUBLE,
  `MarkUpRate2` DOUBLE,
  `MarkDownRate2` DOUBLE,
  `Yield` DOUBLE,
  `RefProductCode` INT,
  `Volume` DOUBLE,
  `MeasurementID` INT,
  `CountryCode` INT,
  `AcceptWMQty` INT,
  `SingleBatchBasedOnRate` INT,
  `TenderNo` VARCHAR(255),
  `Strength1` VARCHAR(255),
  `Strength2` VARCHAR(255),
  `Strength3` VARCHAR(255),
  `Strength4` VARCHAR(255),
  `Strength5` VARCHAR(255),
  `IngredientCode1` INT,
  `IngredientCode2` INT,
  `IngredientCode3` INT,
  `IngredientCode4` INT,
  `IngredientCode5` INT,
  `OrderType` INT,
  `StockUOM` INT,
  `PriceUOM` INT,
  `DefaultSaleUOM` INT,
  `DefaultPurchaseUOM` INT,
  `ReportingUOM` INT,
  `LastPurchasedUOM` INT,
  `TreatmentCodes` VARCHAR(255),
  `InsuranceType` INT,
  `CoverageGroupCodes` VARCHAR(255),
  `MultipleUOM` INT,
  PRIMARY KEY (`ProductCode`)
);

-- Product4Menu
CREATE TABLE IF NOT EXISTS `Product4Menus` (
  `ProductCode` INT,
  `MenuCode` INT,
  `Day` VARCHAR(255),
  `IsActive` TINYINT UNSIGNED,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255)
);

-- ProductAttributeValue
CREATE TABLE IF NOT EXISTS `ProductAttributeValue` (
  `ID` INT,
  `ProductCode` INT,
  `AttributeID` INT,
  `Attributevalue` VARCHAR(255)
);

-- Productdeletionlog
CREATE TABLE IF NOT EXISTS `Productdeletionlog` (
  `TransId` INT,
  `TransTime` DATETIME,
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `ProductDiscount` DOUBLE,
  `OverallDiscount` DOUBLE,
  `ProductDiscountPercentage` DOUBLE,
  `OverallDiscountPercentage` DOUBLE,
  `SalesrepCode` INT,
  `UserName` VARCHAR(255),
  `CustomerCode` INT,
  `HallCode` INT,
  `TableName` VARCHAR(255)
);

-- ProductDrug
CREATE TABLE IF NOT EXISTS `ProductDrug` (
  `ProductDrugCode` INT,
  `Description` TEXT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` INT
);

-- ProductEnquiry
CREATE TABLE IF NOT EXISTS `ProductEnquiry` (
  `Id` INT,
  `ProductName` VARCHAR(255),
  `Packing` VARCHAR(255),
  `Mrp` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `ManufacturerName` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `SupplierName` VARCHAR(255),
  `DoctorCode` VARCHAR(255),
  `DoctorName` VARCHAR(255),
  `CustomerCode` VARCHAR(255),
  `CustomerName` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Mobile` VARCHAR(255),
  `DeliveryDate` DATETIME,
  `DeliveryType` INT,
  `Remarks` TEXT,
  `Dateofentry` DATETIME,
  `Username` VARCHAR(255)
);

-- ProductGroup
CREATE TABLE IF NOT EXISTS `ProductGroup` (
  `ParentCode` INT,
  `EnterprisesCode` INT,
  `AverageShelfLife` INT,
  `MaximumShelfLife` INT,
  `MinRepOrdLvl` DOUBLE,
  `ProductMargin` DOUBLE,
  `OnDuty` TINYINT(1),
  `ApplySD` TINYINT(1),
  `ApplyCD` TINYINT(1),
  `ApplyED` TINYINT(1),
  `ApplyVAT` TINYINT(1),
  `ProductGroupCode` INT NOT NULL,
  `ProductGroupName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` INT,
  `GroupCode` INT,  -- named by SQL
  `ProductDiscount` TINYINT(1),  -- named by SQL
  `inheritlocationsetting` TINYINT(1),  -- named by SQL
  `InheritOrderAttribute` TINYINT(1),  -- named by SQL
  PRIMARY KEY (`ProductGroupCode`)
);

-- ProductionCentre
CREATE TABLE IF NOT EXISTS `ProductionCentres` (
  `ProductionCentreCode` INT,
  `ProductionCentreDescription` TEXT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1)
);

-- ProductLocationLink
CREATE TABLE IF NOT EXISTS `ProductLocationLink` (
  `ProductCode` INT NOT NULL,
  `LocationId` INT NOT NULL,
  `RackCode` INT,
  `IsActive` TINYINT(1),
  `Id` INT,
  `productGroupCode` INT,  -- named by SQL
  `locationcode` INT,  -- named by SQL
  `EnterprisesCode` INT,  -- named by SQL
  `SalesTaxRate` DOUBLE,  -- named by SQL
  `PurchaseTaxRate` DOUBLE,  -- named by SQL
  `SpecialDiscPer` DOUBLE,  -- named by SQL
  `SpecialDiscFlatSales` DOUBLE,  -- named by SQL
  `ProductDiscount` DOUBLE,  -- named by SQL
  `ProductBuyingPrice` DOUBLE,  -- named by SQL
  `MinimumOrdLevel` DOUBLE,  -- named by SQL
  PRIMARY KEY (`LocationId`, `ProductCode`)
);

-- ProductModifierDetail
CREATE TABLE IF NOT EXISTS `ProductModifierDetail` (
  `ModifierID` INT,
  `ActionCode` INT,
  `ProductCode` INT,
  `Rate` DOUBLE,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `IsDefault` TINYINT(1)
);

-- ProductModifierHeader
CREATE TABLE IF NOT EXISTS `ProductModifierHeader` (
  `ModifierId` INT NOT NULL AUTO_INCREMENT,
  `MainProductCode` INT,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  PRIMARY KEY (`ModifierId`)
);

-- ProductOrderAttributeLink
CREATE TABLE IF NOT EXISTS `ProductOrderAttributeLink` (
  `ID` INT,
  `ProductCode` INT,
  `ProductOrderAttributeID` INT,
  `ProductOrderAttributeValue` VARCHAR(255),
  `EnterprisesCode` INT,  -- named by SQL
  `OrderAttributeId` INT,  -- named by SQL
  `productGroupCode` INT,  -- named by SQL
  `ProductOrderAttribute` INT,  -- named by SQL
  `Defaultval` VARCHAR(255)  -- named by SQL
);

-- ProductOrderAttributeMaster
CREATE TABLE IF NOT EXISTS `ProductOrderAttributeMaster` (
  `OrderAttributeId` INT NOT NULL AUTO_INCREMENT,
  `OrderAttributeName` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `EnterprisesCode` INT,  -- named by SQL
  `AttributeCode` INT,  -- named by SQL
  `AttributeDesc` VARCHAR(255),  -- named by SQL
  `Remarks` TEXT,  -- named by SQL
  PRIMARY KEY (`OrderAttributeId`)
);

-- ProductOrderAttributeValue
CREATE TABLE IF NOT EXISTS `ProductOrderAttributeValue` (
  `AttributeValueId` INT,
  `AttributeValueName` VARCHAR(255),
  `OrderAttributeId` INT,
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255)
);

-- ProductRateGroup
CREATE TABLE IF NOT EXISTS `ProductRateGroup` (
  `RateGroupCode` INT NOT NULL,
  `Description` TEXT,
  `RateType` INT,
  `Rate1Percent` DOUBLE,
  `Rate2Percent` DOUBLE,
  `Rate3Percent` DOUBLE,
  `Rate4Percent` DOUBLE,
  `Rate5Percent` DOUBLE,
  `Rate6Percent` DOUBLE,
  `Rate7Percent` DOUBLE,
  `Rate8Percent` DOUBLE,
  `Rate9Percent` DOUBLE,
  `Rate10Percent` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `Isactive` TINYINT(1),
  PRIMARY KEY (`RateGroupCode`)
);

-- ProductSaleInformation
CREATE TABLE IF NOT EXISTS `Productsaleinformation` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Productcode` INT,
  `Producttype` INT,
  `Schedulecode` INT,
  `Productalternatecodes` VARCHAR(255),
  `BillNumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `ID` BIGINT NOT NULL AUTO_INCREMENT,
  `Transactiondate` DATETIME,
  `Quantity` DOUBLE,
  `Batchcode` INT,
  `Batchdescription` TEXT,
  `Expirydate` DATETIME,
  `Schemecode` INT,
  `Freequantity` DOUBLE,
  `FreeProductCode` INT,
  `FreeBatchCode` INT,
  `Taxid` INT,
  `Discountamount` DOUBLE,
  `Taxamount` DOUBLE,
  `Transactionamount` DOUBLE,
  `Itemcost` DOUBLE,
  `Transactionvalidity` INT,
  `Transactiontime` DATETIME,
  `Adjustmenttype` INT,
  `Remarks` TEXT,
  `MRP` DOUBLE,
  `MRPTotal` DOUBLE,
  `Discounteligible` INT,
  `Rate` DOUBLE,
  `Locationid` INT,
  `Purchaseunit` DOUBLE,
  `Saleunit` DOUBLE,
  `Dosageinfo` VARCHAR(255),
  `Wastage` DOUBLE,
  `Repackqty` DOUBLE,
  `Cashdiscount` FLOAT,
  `Salestaxcode` INT,
  `PurchaseTaxCode` INT,
  `CST` FLOAT,
  `Username` VARCHAR(255),
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Rstamt` DOUBLE,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `PriceLevel` INT,
  `Billpromotioncode` INT,
  `Otherdiscount` DOUBLE,
  `Lastadjustmentdate` DATETIME,
  `IsTaxInclusive` TINYINT(1),
  `IsTaxBeforeDiscount` TINYINT(1),
  `ConversionFactor` VARCHAR(255),
  `StockNotAffected` TINYINT(1),
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `IsStatisticsUpdated` TINYINT(1),
  `BulkRate` DOUBLE,
  `BulkQuantity` DOUBLE,
  `PurchasePrice` DOUBLE,
  `RetailerPrice` DOUBLE,
  `UnitRate` DOUBLE,
  `ManufacturingDate` DATETIME,
  `FreeProductGroupID` INT,
  `FreeTag` INT,
  `FreeVatAmount` DOUBLE,
  `SalePrice` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `MarginPercentage` DOUBLE,
  `ExciseDuty` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `LooseQuantity` DOUBLE,
  `DiscountStock` DOUBLE,
  `AdjustmentId` TINYINT UNSIGNED,
  `ReworkedSalePrice` DOUBLE,
  `IsDiscountAmount` TINYINT(1),
  `PickListNumber` INT,
  `RackCode` INT,
  `PickListDate` DATETIME,
  `FreeStockCheck` TINYINT(1),
  `DiscountStockCheck` TINYINT(1),
  `CostOfSales` DOUBLE,
  `CSTCode` INT,
  `GroupPLNumber` INT,
  `TempID` INT,
  `IsBatchLocked` TINYINT(1),
  `BatchLockReleasedDate` DATETIME,
  `BatchLockReleasedUser` VARCHAR(255),
  `FreeGroupID4Printing` INT,
  `FreeRow` TINYINT(1),
  `ReturnQuantity` DOUBLE,
  `ReturnFreeQuantity` DOUBLE,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `SalesManCode` INT,
  `Customertype` INT,
  `ReworkedMRP` DOUBLE,
  `OrderQty` DOUBLE,
  `CESSAmount` DOUBLE,
  `ReasonId` INT,
  `Lockbatch` TINYINT(1),
  `DontConsiderInOrder` TINYINT(1),
  `Classification` INT,
  `IsBilledItem` TINYINT(1),
  `BundledTo` INT,
  `LinkedBillItem` INT,
  `StylistCode` INT,
  `DeliveryQuantity` DOUBLE,
  `BatchExciseDuty` DOUBLE,
  `ModifierID` INT,
  `ActionCode` INT,
  `ModifierName` VARCHAR(255),
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `ExciseDutyCode` INT,
  `Abatement` DOUBLE,
  `Multi_SalesRep` VARCHAR(255),
  `Length` DOUBLE,
  `Breadth` DOUBLE,
  `NoOfPieces` DOUBLE,
  PRIMARY KEY (`ID`)
);

-- ProductStrength
CREATE TABLE IF NOT EXISTS `ProductStrength` (
  `ProductStrengthCode` INT NOT NULL,
  `ProductStrengthName` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` INT,
  PRIMARY KEY (`ProductStrengthCode`)
);

-- ProductSupplierLink
CREATE TABLE IF NOT EXISTS `ProductSupplierLink` (
  `ProductCode` INT,
  `SupplierCode` VARCHAR(255),
  `Priority` INT,
  `id` INT
);

-- ProductTrans
CREATE TABLE IF NOT EXISTS `ProductTrans` (
  `ProductCode` INT NOT NULL,
  `MonthOfStatistics` DATETIME NOT NULL,
  `OpeningStock` DOUBLE,
  `OpeningStockValue` DOUBLE,
  `OpeningStockVAT` DOUBLE,
  `PurchaseQuantity` DOUBLE,
  `PurchaseValue` DOUBLE,
  `PurchaseVAT` DOUBLE,
  `PurchaseReturnQuantity` DOUBLE,
  `PurchaseReturnValue` DOUBLE,
  `PurchaseReturnVAT` DOUBLE,
  `PurchaseQuantityWithoutReturn` DOUBLE,
  `PurchaseValueWithoutReturn` DOUBLE,
  `PurchaseVATWithoutReturn` DOUBLE,
  `SaleQuantity` DOUBLE,
  `SaleValue` DOUBLE,
  `SaleVAT` DOUBLE,
  `SaleReturnQuantity` DOUBLE,
  `SaleReturnValue` DOUBLE,
  `SaleReturnVAT` DOUBLE,
  `SaleQuantityWithoutReturn` DOUBLE,
  `SaleValueWithoutReturn` DOUBLE,
  `SaleVATWithoutReturn` DOUBLE,
  `AdjustmentQuantity` DOUBLE,
  `AdjustmentValue` DOUBLE,
  `AdjustmentVAT` DOUBLE,
  `TemporaryStock` DOUBLE,
  `TransferInQuantity` DOUBLE,
  `TransferInValue` DOUBLE,
  `TransferInVAT` DOUBLE,
  `TransferOutQuantity` DOUBLE,
  `TransferOutValue` DOUBLE,
  `TransferOutVAT` DOUBLE,
  `DiscountStock` DOUBLE,
  `SalesDCIssuedQuantity` DOUBLE,
  `SalesDCIssuedValue` DOUBLE,
  `SalesDCIssuedVAT` DOUBLE,
  `SalesDCReceivedQuantity` DOUBLE,
  `SalesDCReceivedValue` DOUBLE,
  `SalesDCReceivedVAT` DOUBLE,
  `DCIssuedQuantity` DOUBLE,
  `DCIssuedValue` DOUBLE,
  `DCIssuedVAT` DOUBLE,
  `DCReceivedQuantity` DOUBLE,
  `DCReceivedValue` DOUBLE,
  `DCReceivedVAT` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `PendingPOCount` INT,
  `PendingPOQuantity` DOUBLE,
  `LastBillDate` DATETIME,
  `LastBillNumber` VARCHAR(255),
  `LastSalesReturnDate` DATETIME,
  `LastSalesReturnNumber` VARCHAR(255),
  `LastGRNDate` DATETIME,
  `LastGRNNumber` VARCHAR(255),
  `LastPurchaseReturnDate` DATETIME,
  `LastPurchaseReturnNumber` VARCHAR(255),
  `LastAdjustmentDate` DATETIME,
  `LastAdjustmentNumber` VARCHAR(255),
  `LastTransferInDate` DATETIME,
  `LastTransferInNumber` VARCHAR(255),
  `LastTransferOutDate` DATETIME,
  `LastTransferOutNumber` VARCHAR(255),
  `LastDCIssuedDate` DATETIME,
  `LastDCIssuedNumber` VARCHAR(255),
  `LastDCReceivedDate` DATETIME,
  `LastDCReceivedNumber` VARCHAR(255),
  `LastPODate` DATETIME,
  `LastPONumber` VARCHAR(255),
  `ReplacementQty` DOUBLE,
  `StockInHand` DOUBLE,
  `StockValueAtCostPrice` DOUBLE,
  `StockVATAtCostPrice` DOUBLE,
  `StockValueAtSalePrice` DOUBLE,
  `StockVATAtSalePrice` DOUBLE,
  `StockValueAtPurchasePrice` DOUBLE,
  `StockVATAtPurchasePrice` DOUBLE,
  `SaleTransactionCount` INT,
  `PurchaseTransactionCount` INT,
  `OpeningFreeStock` DOUBLE,
  `FreeStockReceivedOnPurchase` DOUBLE,
  `FreeStockIssuedOnSale` DOUBLE,
  `FreeStockInHand` DOUBLE,
  `StockIssued` DOUBLE,
  `Receipt` DOUBLE,
  `LastSalesDCReceivedDate` DATETIME,
  `LastSalesDCReceivedNumber` VARCHAR(255),
  `LastSalesDCIssuedDate` DATETIME,
  `LastSalesDCIssuedNumber` VARCHAR(255),
  `OpeningDiscountStock` DOUBLE,
  `DiscountStockPurchase` DOUBLE,
  `DiscountStockSales` DOUBLE,
  `VanStockReceived` DOUBLE,
  `VanStockIssued` DOUBLE,
  `OpeningStockValueAtPurchase` DOUBLE,
  `OpeningStockVATAtPurchase` DOUBLE,
  `CostOfSales` DOUBLE,
  `PendingTransitQty` DOUBLE,
  `TempFreeStock` DOUBLE,
  `TempDisStock` DOUBLE,
  `TemporaryStockValue` DOUBLE,
  `InstituteSalesQty` DOUBLE,
  `InstituteSalesValue` DOUBLE,
  `InstituteSalesVat` DOUBLE,
  `SubstockistSalesQty` DOUBLE,
  `SubstockistSalesValue` DOUBLE,
  `SubstockistSalesVat` DOUBLE,
  `LastPoQty` DOUBLE,
  `SalesReplacementValue` DOUBLE,
  `PurchaseReplacementValue` DOUBLE,
  `LastAdjustmentQuantity` DOUBLE,
  `LastStockAdjUser` VARCHAR(255),
  `PurchaseReplacementQty` DOUBLE,
  `IssuedQuantity` DOUBLE,
  `IssuedValue` DOUBLE,
  `ReceiptQuantity` DOUBLE,
  `ReceiptValue` DOUBLE,
  PRIMARY KEY (`MonthOfStatistics`, `ProductCode`)
);

-- ProductUOM
CREATE TABLE IF NOT EXISTS `ProductUOM` (
  `ProductCode` INT,
  `DesUOMCode` INT,
  `BaseUOMCode` INT,
  `UOMQty` DOUBLE,
  `BaseUOMQty` DOUBLE,
  `Rate` DOUBLE,
  `CreatedBy` VARCHAR(255),
  `CreatedOn` DATETIME,
  `LastModifiedBy` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `id` INT NOT NULL AUTO_INCREMENT,  -- named by SQL
  PRIMARY KEY (`id`)
);

-- ProformaBillPayments
CREATE TABLE IF NOT EXISTS `ProformaBillPayments` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BNumber` VARCHAR(255),
  `PaymentMode` VARCHAR(255),
  `ModeType` VARCHAR(255),
  `ModeValue` VARCHAR(255),
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `ReturnAdjusted` TINYINT(1)
);

-- ProformaProductSaleInformation
CREATE TABLE IF NOT EXISTS `ProformaProductSaleInformation` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Productcode` INT,
  `Producttype` INT,
  `Schedulecode` INT,
  `Productalternatecodes` VARCHAR(255),
  `BillNumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `ID` INT,
  `Transactiondate` DATETIME,
  `Quantity` DOUBLE,
  `Batchcode` INT,
  `Batchdescription` TEXT,
  `Expirydate` DATETIME,
  `Schemecode` INT,
  `Freequantity` DOUBLE,
  `FreeProductCode` INT,
  `FreeBatchCode` INT,
  `Taxid` INT,
  `Discountamount` DOUBLE,
  `Taxamount` DOUBLE,
  `Transactionamount` DOUBLE,
  `Itemcost` DOUBLE,
  `Transactionvalidity` INT,
  `Transactiontime` DATETIME,
  `Adjustmenttype` INT,
  `Remarks` TEXT,
  `MRP` DOUBLE,
  `MRPTotal` DOUBLE,
  `Discounteligible` INT,
  `Rate` DOUBLE,
  `Locationid` INT,
  `Purchaseunit` DOUBLE,
  `Saleunit` DOUBLE,
  `Dosageinfo` VARCHAR(255),
  `Wastage` DOUBLE,
  `Repackqty` DOUBLE,
  `Cashdiscount` FLOAT,
  `Salestaxcode` INT,
  `PurchaseTaxCode` INT,
  `CST` FLOAT,
  `Username` VARCHAR(255),
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Rstamt` DOUBLE,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `PriceLevel` INT,
  `Billpromotioncode` INT,
  `Otherdiscount` DOUBLE,
  `Lastadjustmentdate` DATETIME,
  `IsTaxInclusive` TINYINT(1),
  `IsTaxBeforeDiscount` TINYINT(1),
  `ConversionFactor` VARCHAR(255),
  `StockNotAffected` TINYINT(1),
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `IsStatisticsUpdated` TINYINT(1),
  `BulkRate` DOUBLE,
  `BulkQuantity` DOUBLE,
  `PurchasePrice` DOUBLE,
  `RetailerPrice` DOUBLE,
  `UnitRate` DOUBLE,
  `ManufacturingDate` DATETIME,
  `FreeProductGroupID` INT,
  `FreeTag` INT,
  `FreeVatAmount` DOUBLE,
  `SalePrice` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `MarginPercentage` DOUBLE,
  `ExciseDuty` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `LooseQuantity` DOUBLE,
  `DiscountStock` DOUBLE,
  `AdjustmentId` TINYINT UNSIGNED,
  `ReworkedSalePrice` DOUBLE,
  `IsDiscountAmount` TINYINT(1),
  `PickListNumber` INT,
  `RackCode` INT,
  `PickListDate` DATETIME,
  `FreeStockCheck` TINYINT(1),
  `DiscountStockCheck` TINYINT(1),
  `CostOfSales` DOUBLE,
  `CSTCode` INT,
  `GroupPLNumber` INT,
  `TempID` INT,
  `FreeGroupID4Printing` INT
);

-- ProformaSaleInformation
CREATE TABLE IF NOT EXISTS `ProformaSaleInformation` (
  `SeriesTransID` INT,
  `TerminalNumber` INT,
  `BillDate` DATETIME,
  `BillNumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `Billtime` DATETIME,
  `Discountamount` DOUBLE,
  `Discountpercentage` DOUBLE,
  `Billamount` DOUBLE,
  `Salesmancode` INT,
  `Username` VARCHAR(255),
  `Customercode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Doctorcode` INT,
  `Doctorname` VARCHAR(255),
  `Additionalinformation` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Creditcardinformation` VARCHAR(255),
  `Transactionvalidity` INT,
  `Cancelleddate` DATETIME,
  `Address` VARCHAR(255),
  `Amounttendered` DOUBLE,
  `OrderID` INT,
  `Cardtype` INT,
  `Couponvalue` DOUBLE,
  `Margin` DOUBLE,
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Namemodified` INT,
  `Rstpercentage` DOUBLE,
  `Rstamount` DOUBLE,
  `Deliverytype` INT,
  `Patientname` VARCHAR(255),
  `Deliveryperson` VARCHAR(255),
  `Returnbillnumber` VARCHAR(255),
  `Returnbilldate` DATETIME,
  `Chargecode1` VARCHAR(255),
  `Chargeamount1` DOUBLE,
  `Chargepercentage1` DOUBLE,
  `Chargecode2` VARCHAR(255),
  `Chargeamount2` DOUBLE,
  `Chargepercentage2` DOUBLE,
  `Servicechargepercentage` DOUBLE,
  `Servicechargeamount` DOUBLE,
  `Lastsaledate` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `ROD` FLOAT,
  `Splitcashamt` DOUBLE,
  `Splitcardamt` DOUBLE,
  `Splitcouponamt` DOUBLE,
  `Splitcreditamt` DOUBLE,
  `AdjustedReturnValue` DOUBLE,
  `Totalsavings` DOUBLE,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `DueDate` DATETIME,
  `OrderNumber` VARCHAR(255),
  `OrderDate` DATETIME,
  `BankCode` INT,
  `OtherCredit` DOUBLE,
  `OtherDebit` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `FirstSalesAmount` DOUBLE,
  `FirstSalesTax` DOUBLE,
  `SecondSalesAmount` DOUBLE,
  `SecondSalesTax` DOUBLE,
  `DivisionCode` VARCHAR(255),
  `DCProcessedTag` TINYINT(1),
  `ProductDiscountAmount` DOUBLE,
  `IsPickListGen` TINYINT(1),
  `CreditNoteAmount` DOUBLE,
  `DebitNoteAmount` DOUBLE,
  `StoreCode` INT,
  `CSTType` INT,
  `PrintCount` INT,
  `DeliverySalesRep` INT,
  `IsBatchLocked` TINYINT(1),
  `Remarks` TEXT,
  `CheckFreeStockInBill` TINYINT(1),
  `CheckBatchFreeStock` TINYINT(1),
  `AreaCode` INT,
  `ExciseDutyPercentage` INT,
  `AckConfirmationdate` DATETIME,
  `AckConfirmationUser` VARCHAR(255)
);

-- ProformaSalesCreditDebitInfo
CREATE TABLE IF NOT EXISTS `ProformaSalesCreditDebitInfo` (
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BillSeries` VARCHAR(255),
  `BNumber` VARCHAR(255),
  `CreditDebitId` INT,
  `TransactionType` VARCHAR(255),
  `Amount` DOUBLE,
  `BillTime` DATETIME,
  `TransactionValidity` TINYINT(1),
  `SeriesTransID` TINYINT UNSIGNED
);

-- PurchaseBasedRateMaster
CREATE TABLE IF NOT EXISTS `PurchaseBasedRateMaster` (
  `RateCode` INT,
  `ProductCode` INT,
  `Rate` DOUBLE,
  `GrnDate` DATETIME,
  `Transno` VARCHAR(255)
);

-- PurchaseCreditDebitInfo
CREATE TABLE IF NOT EXISTS `PurchaseCreditDebitInfo` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `CreditDebitId` INT,
  `Amount` DOUBLE,
  `TransDateTime` DATETIME,
  `InvStatus` VARCHAR(255),
  `TransactionValidity` TINYINT(1),
  `InvoiceSeries` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255),
  `IssueNumber` VARCHAR(255),
  `IssueDate` DATETIME,
  `DebitNumber` VARCHAR(255),
  `AffectItemCost` TINYINT(1),
  PRIMARY KEY (`ID`)
);

-- PurchaseModifiedInformation
CREATE TABLE IF NOT EXISTS `Purchasemodifiedinformation` (
  `Grnnumber` INT NOT NULL,
  `Grndate` DATETIME NOT NULL,
  `Grncount` INT,
  `Lastmodifieddate` DATETIME,
  `Lastmodifiedtime` VARCHAR(255),
  `User` VARCHAR(255),
  `Reason` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255) NOT NULL,
  `SeriesTransID` TINYINT UNSIGNED NOT NULL,
  `LastModifieduser` VARCHAR(255),
  PRIMARY KEY (`Grndate`, `Grnnumber`, `InvoiceSeries`, `SeriesTransID`)
);

-- PurchaseTrans
CREATE TABLE IF NOT EXISTS `PurchaseTrans` (
  `ID` INT NOT NULL AUTO_INCREMENT,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Batchcode` INT,
  `Productcode` INT,
  `Stockreceived` DOUBLE,
  `Purchaseunit` DOUBLE,
  `Purchaseprice` DOUBLE,
  `Saleunit` DOUBLE,
  `Saleprice` DOUBLE,
  `Totalamount` DOUBLE,
  `Totaltax` DOUBLE,
  `TotalNet` DOUBLE,
  `Batchdescription` TEXT,
  `TaxStatus` VARCHAR(255),
  `Purchasetaxcode` INT,
  `Salestaxcode` INT,
  `Schedulecode` INT,
  `Taxid` INT,
  `Expirydate` DATETIME,
  `Itemcost` DOUBLE,
  `Taxamount` DOUBLE,
  `MRP` DOUBLE,
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `DiscountAmount` DOUBLE,
  `DueQty` DOUBLE,
  `ExiseDuty` DOUBLE,
  `Lastreceiveddate` DATETIME,
  `LastGRNNo` INT,
  `Locationid` INT,
  `Invstatus` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `Cstamount` FLOAT,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `Averagediscount` DOUBLE,
  `POId` INT,
  `ConvFactor` INT,
  `FreeQty` DOUBLE,
  `RetailPrice` DOUBLE,
  `ConsumerOffer` VARCHAR(255),
  `SubLocation` VARCHAR(255),
  `FSF` DOUBLE,
  `MfrDate` DATETIME,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `StockAdjust` TINYINT(1),
  `StockNotAffected` TINYINT(1),
  `StatisticUpdated` TINYINT(1),
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `FreeProductGroupId` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TransactionTime` DATETIME,
  `TransactionValidity` TINYINT(1),
  `TransNo` VARCHAR(255),
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `BulkQty` DOUBLE,
  `LooseQty` DOUBLE,
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeVat` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `UserName` VARCHAR(255),
  `IsStatisticsUpdated` TINYINT(1),
  `MRPTotal` DOUBLE,
  `RetailMargin` DOUBLE,
  `RackCode` INT,
  `FreeSchemeCode` INT,
  `ProductDiscPercent` DOUBLE,
  `ReferenceType` VARCHAR(255),
  `OrderQuantity` DOUBLE,
  `SplitLevel` TINYINT UNSIGNED,
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FreeStockInSchemes` DOUBLE,
  `DiscountStockInSchemes` DOUBLE,
  `CESSAmount` DOUBLE,
  `TradeDiscPercent` DOUBLE,
  `GiftVoucherRange` VARCHAR(255),
  `ExpectedOutputQuantity` DOUBLE,
  `PendingQuantity` DOUBLE,
  `WastageQuantity` DOUBLE,
  `BarcodePrinted` TINYINT UNSIGNED,
  `OriginalPurchaseUnit` DOUBLE,
  `OriginalSaleUnit` DOUBLE,
  `UniqueRefNumber` VARCHAR(255),
  `UniqueRefDate` DATETIME,
  `AdjustedTempStock` DOUBLE,
  `GiftCardRange` VARCHAR(255),
  `BatchSerialGroupId` INT,
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `NewProductGroupId` INT,
  PRIMARY KEY (`ID`)
);

-- QuotationDetail
CREATE TABLE IF NOT EXISTS `QuotationDetail` (
  `Id` INT,
  `QuotationNumber` VARCHAR(255),
  `QuotationDate` DATETIME,
  `DivisionCode` VARCHAR(255),
  `ProductCode` INT,
  `Qty` DOUBLE,
  `BatchCode` INT,
  `Rate` DOUBLE,
  `SalesTaxCode` TINYINT UNSIGNED,
  `BatchDesc` VARCHAR(255),
  `TaxAmount` DOUBLE,
  `TransactionAmount` DOUBLE,
  `MRP` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DisPer` DOUBLE,
  `Remarks` TEXT,
  `CountryCode` INT,
  `Manufacturercode` VARCHAR(255),
  `RefLineNo` VARCHAR(255)
);

-- QuotationHeader
CREATE TABLE IF NOT EXISTS `QuotationHeader` (
  `QuotationNumber` VARCHAR(255),
  `QuotationDate` DATETIME,
  `QuotationDateTime` DATETIME,
  `CustomerCode` INT,
  `SalesRepCode` INT,
  `ValidityFrom` DATETIME,
  `ValidityTo` DATETIME,
  `UserName` VARCHAR(255),
  `Status` INT,
  `TotalQuotationValue` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TransactionValidity` TINYINT(1),
  `PrintCount` INT,
  `CancelledUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `ContactPerson` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceName` VARCHAR(255),
  `DeliveryInDays` VARCHAR(255),
  `SignedBy` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `Remarks` TEXT,
  `CustomerCategorycode` INT,
  `PaymentMode` VARCHAR(255)
);

-- RackMaster
CREATE TABLE IF NOT EXISTS `RackMaster` (
  `RackCode` INT,
  `RackDescription` VARCHAR(255) NOT NULL,
  `CreationDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedByUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  PRIMARY KEY (`RackDescription`)
);

-- RangeMaster
CREATE TABLE IF NOT EXISTS `RangeMaster` (
  `FromValue` DOUBLE,
  `ToValue` DOUBLE
);

-- RateMaster
CREATE TABLE IF NOT EXISTS `RateMaster` (
  `RateID` INT NOT NULL AUTO_INCREMENT,
  `Productcode` INT,
  `Ratetype` INT,
  `RateDesc` VARCHAR(255),
  `Calcpercentage` DOUBLE,
  `Creationdate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `Modifiedbyuser` VARCHAR(255),
  `Modifieddate` DATETIME,
  `isActive` TINYINT(1),
  `OrderId` INT,
  PRIMARY KEY (`RateID`)
);

-- RateMasterDetail
CREATE TABLE IF NOT EXISTS `RateMasterDetail` (
  `RateID` INT,
  `RateMode` INT,
  `Ratetype` INT,
  `CalcPercentage` DOUBLE,
  `Formula` VARCHAR(255),
  `Priority` INT
);

-- Reason
CREATE TABLE IF NOT EXISTS `Reason` (
  `ReasonCode` INT NOT NULL,
  `ReasonName` VARCHAR(255),
  `LockBatch` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `MasterId` INT,
  `Seriestransid` INT,
  PRIMARY KEY (`ReasonCode`)
);

-- ReasonMaster
CREATE TABLE IF NOT EXISTS `ReasonMaster` (
  `Id` INT,
  `Reason` VARCHAR(255),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `isActive` TINYINT(1)
);

-- RecipeDetail
CREATE TABLE IF NOT EXISTS `RecipeDetails` (
  `ID` INT,
  `RecipeCode` INT,
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `InputOrOutput` INT,
  `Remarks` TEXT
);

-- RecipeHeader
CREATE TABLE IF NOT EXISTS `RecipeHeader` (
  `RecipeCode` INT,
  `RecipeName` VARCHAR(255),
  `BaseInputProduct` INT,
  `BaseOutputProduct` INT,
  `TimeForProduction` INT,
  `Remarks` TEXT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1)
);

-- RegionalManager
CREATE TABLE IF NOT EXISTS `RegionalManager` (
  `RManagerCode` INT,
  `RManagerName` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `CityCode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phoneno` VARCHAR(255),
  `Cellno` VARCHAR(255),
  `Emailid` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `Createdbyuser` VARCHAR(255),
  `Modifiedbyuser` VARCHAR(255),
  `Isactive` TINYINT(1)
);

-- RejectedBatch
CREATE TABLE IF NOT EXISTS `RejectedBatches` (
  `BatchCode` INT,
  `ProductCode` INT,
  `Stock` DOUBLE,
  `FreeStock` DOUBLE,
  `DisStock` DOUBLE,
  `TemporaryStock` DOUBLE,
  `DCTemporaryStock` DOUBLE,
  `GodownStock` DOUBLE,
  `VanStock` DOUBLE,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `PurchaseTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SalesTaxCode` INT,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `MRP` DOUBLE,
  `TaxAmount` DOUBLE,
  `SurchargeBeforeTax` DOUBLE,
  `SurchargeAfterTax` DOUBLE,
  `ItemCost` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `MarginWithoutFreeOnCost` DOUBLE,
  `MarginWithoutFreeOnSale` DOUBLE,
  `PreviousMargin` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `InvoiceNumber` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `ConsumerOffer` TINYINT(1),
  `OfferDescription` TEXT,
  `LastReceivedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `FirstRecivedDate` DATETIME,
  `FirstSoldDate` DATETIME,
  `ExciseDuty` DOUBLE,
  `RetailPrice` DOUBLE,
  `RetailMargin` DOUBLE,
  `ManufacturingDate` DATETIME,
  `LocationId` INT,
  `SubLocation` VARCHAR(255),
  `IsLocked` TINYINT(1),
  `ConvFactor` INT,
  `FSF` DOUBLE,
  `CSTStkValue` DOUBLE,
  `GrsStkValueatCost` DOUBLE,
  `GrsStkValueatSale` DOUBLE,
  `GrsStkValueatPurchase` DOUBLE,
  `TaxStkValueatCost` DOUBLE,
  `TaxStkValueatSale` DOUBLE,
  `TaxStkValueatPurchase` DOUBLE,
  `NetStkValueatCost` DOUBLE,
  `NetStkValueatSale` DOUBLE,
  `NetStkValueatPurchase` DOUBLE,
  `GenBatchCode` INT,
  `AdjustmentType` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `ReferenceType` VARCHAR(255)
);

-- ReminderMsg
CREATE TABLE IF NOT EXISTS `ReminderMsg` (
  `ReminderID` INT,
  `UserType` INT,
  `Usercode` VARCHAR(255),
  `RemainderType` INT,
  `WeekID` VARCHAR(255),
  `WeekDays` VARCHAR(255),
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `Rmessage` TEXT,
  `CreatedUser` VARCHAR(255),
  `CreatedDate` DATETIME
);

-- RepackDetail
CREATE TABLE IF NOT EXISTS `RepackDetail` (
  `RepackGroupCode` VARCHAR(255),
  `ProductCode` INT,
  `WastageType` INT,
  `WastageValue` DOUBLE,
  `CleaningType` INT,
  `CleaningValue` DOUBLE,
  `PackingType` INT,
  `PackingValue` DOUBLE,
  `OtherType` INT,
  `OtherValue` DOUBLE,
  `SalePrice` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME
);

-- RepackMaster
CREATE TABLE IF NOT EXISTS `RepackMaster` (
  `RepackGroupCode` VARCHAR(255),
  `RepackGroupName` VARCHAR(255),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  `Wastage` INT,
  `Cleaning` INT,
  `Packing` INT,
  `Others` INT,
  `SalePrice` INT,
  `Rate1` INT,
  `Rate2` INT,
  `MasterId` INT
);

-- ReportAction
CREATE TABLE IF NOT EXISTS `ReportAction` (
  `ReportId` INT,
  `SelectMode` VARCHAR(255),
  `ProcName` VARCHAR(255),
  `GroupColumns` VARCHAR(255),
  `DefaultColumnWidth` VARCHAR(255),
  `ColumnWidth` VARCHAR(255),
  `FormatColumn` VARCHAR(255),
  `PrintId` INT,
  `SummaryColumns` VARCHAR(255),
  `DrillDownLink` INT,
  `SkipColumns` VARCHAR(255),
  `SummaryRows` VARCHAR(255),
  `SummaryRowsVisible` VARCHAR(255),
  `SplitReport` TINYINT(1),
  `SplitSkipColumns` VARCHAR(255),
  `chk4LetterFormat` INT,
  `FixedFooter` VARCHAR(255)
);

-- ReportDisplaySetting
CREATE TABLE IF NOT EXISTS `ReportDisplaysettings` (
  `Reportid` INT,
  `DisplayName` VARCHAR(255),
  `SpreadName` VARCHAR(255),
  `ColumnIndexes` VARCHAR(255),
  `ColumnWidth` VARCHAR(255),
  `LockedColumn` VARCHAR(255),
  `VisibleColumn` VARCHAR(255),
  `SummaryRowsVisible` VARCHAR(255),
  `SetasDefault` TINYINT(1),
  `ReportMode` VARCHAR(255),
  `GroupedColumn` VARCHAR(255),
  `FreezeColumnIndex` INT
);

-- ReportDrillDown
CREATE TABLE IF NOT EXISTS `ReportDrillDown` (
  `DrillDownId` INT,
  `DrillDownMode` TINYINT UNSIGNED,
  `ReportId` INT,
  `ActionMode` VARCHAR(255),
  `ActionProcedure` VARCHAR(255),
  `ActionParam` VARCHAR(255),
  `DrillDownLink` INT,
  `DrillDownTitle` VARCHAR(255),
  `AlternateReportId` INT,
  `AlternateActionMode` VARCHAR(255),
  `AlternateActionParam` VARCHAR(255),
  `MenuId` INT
);

-- ReportGraphSetting
CREATE TABLE IF NOT EXISTS `ReportGraphSetting` (
  `ReportId` INT,
  `SelectMode` VARCHAR(255),
  `XAxisFields` VARCHAR(255),
  `YAxisFields` VARCHAR(255),
  `DefaultXAxisSetting` VARCHAR(255),
  `DefaultYAxisSetting` VARCHAR(255),
  `UserXAxisSetting` VARCHAR(255),
  `UserYAxisSetting` VARCHAR(255),
  `ToSearch` VARCHAR(255),
  `LastViewed` TINYINT(1),
  `ChartType` VARCHAR(255),
  `Color` VARCHAR(255),
  `ShowValue` VARCHAR(255)
);

-- ReportInputParameter
CREATE TABLE IF NOT EXISTS `ReportInputParameter` (
  `ParameterId` INT,
  `ParameterName` VARCHAR(255),
  `ParameterDescription` TEXT,
  `ParameterType` SMALLINT,
  `PossibleVlue` VARCHAR(255),
  `DefaultValue` VARCHAR(255),
  `Parameter` VARCHAR(255),
  `ViewName` VARCHAR(255),
  `HasChild` INT,
  `ValidateChild` VARCHAR(255),
  `DonotConcatItemData` TINYINT(1),
  `HaveAllOption4AutoLoadChild` TINYINT(1)
);

-- ReportOption
CREATE TABLE IF NOT EXISTS `ReportOptions` (
  `Id` INT,
  `TypeId` INT,
  `TypeName` VARCHAR(255),
  `LineNumber` VARCHAR(255),
  `OptionValue` VARCHAR(255),
  `CPI` INT,
  `Alignment` INT,
  `Style` INT,
  `PrintAllPages` INT,
  `ReportId` INT
);

-- ReportPrintInfo
CREATE TABLE IF NOT EXISTS `ReportPrintInfo` (
  `ReportId` INT,
  `PrintId` INT,
  `PrintName` VARCHAR(255),
  `ReportHeaderName` VARCHAR(255),
  `PrintColumnName` VARCHAR(255),
  `ColumnDataType` VARCHAR(255),
  `ColumnLength` VARCHAR(255),
  `Spaces` VARCHAR(255),
  `CPI` INT,
  `Printer` INT,
  `SetAsDefault` TINYINT(1),
  `FormatCode` VARCHAR(255),
  `FormatMasters` VARCHAR(255),
  `SetasSpecificDefault` TINYINT(1),
  `HeaderControls` VARCHAR(255),
  `HeaderProperties` VARCHAR(255),
  `HeaderValues` VARCHAR(255),
  `HeaderLines` INT,
  `ColumnBreakRatio` INT,
  `ShowAsHeader` VARCHAR(255),
  `LetterControls` VARCHAR(255),
  `LetterProperties` VARCHAR(255),
  `LetterrValues` VARCHAR(255),
  `LetterLines` INT,
  `LetterFormat` TINYINT(1),
  `DefaultPrintSettings` INT,
  `CopyBreakRatio` INT,
  `AlternativeLine` TINYINT(1),
  `PrintLastTotal` VARCHAR(255),
  `GroupedColumn` VARCHAR(255),
  `GroupMerge` VARCHAR(255),
  `BeforeLineBreak4showasHdr` TINYINT UNSIGNED,
  `AfterlineBreak4Showashdr` TINYINT UNSIGNED,
  `PageBreakInfo` TINYINT(1),
  `PrintasPlainText` TINYINT(1)
);

-- ReportPrintInfoCustomized
CREATE TABLE IF NOT EXISTS `ReportPrintInfoCustomized` (
  `ReportId` INT,
  `PrintId` INT,
  `PrintName` VARCHAR(255),
  `ReportHeaderName` VARCHAR(255),
  `PrintColumnName` VARCHAR(255),
  `ColumnDataType` VARCHAR(255),
  `ColumnLength` VARCHAR(255),
  `Spaces` VARCHAR(255),
  `CPI` INT,
  `Printer` INT,
  `SetAsDefault` TINYINT(1),
  `FormatCode` VARCHAR(255),
  `FormatMasters` VARCHAR(255),
  `SetasSpecificDefault` TINYINT(1),
  `HeaderControls` VARCHAR(255),
  `HeaderProperties` VARCHAR(255),
  `HeaderValues` VARCHAR(255),
  `HeaderLines` INT,
  `ColumnBreakRatio` INT,
  `ShowAsHeader` VARCHAR(255),
  `LetterControls` VARCHAR(255),
  `LetterProperties` VARCHAR(255),
  `LetterrValues` VARCHAR(255),
  `LetterLines` INT,
  `LetterFormat` TINYINT(1),
  `DefaultPrintSettings` INT,
  `CopyBreakRatio` INT,
  `AlternativeLine` TINYINT(1),
  `PrintLastTotal` VARCHAR(255),
  `GroupedColumn` VARCHAR(255),
  `GroupMerge` VARCHAR(255),
  `BeforeLineBreak4showasHdr` TINYINT UNSIGNED,
  `AfterlineBreak4Showashdr` TINYINT UNSIGNED,
  `PageBreakInfo` TINYINT(1),
  `PrintasPlainText` TINYINT(1)
);

-- ReportPrintLink
CREATE TABLE IF NOT EXISTS `ReportPrintLink` (
  `ReportId` INT,
  `PrintId` INT,
  `PrintName` VARCHAR(255),
  `LinkReportId` INT,
  `LinkReportMode` VARCHAR(255),
  `OrderCol` INT,
  `IsVisible` TINYINT(1),
  `DefaultFormat` INT
);

-- reportsprintdesign
CREATE TABLE IF NOT EXISTS `reportsprintdesign` (
  `settingNo` INT,
  `Design` VARCHAR(255)
);

-- reportsprintdesignCustomized
CREATE TABLE IF NOT EXISTS `reportsprintdesignCustomized` (
  `settingNo` INT,
  `Design` VARCHAR(255)
);

-- reportsprintmaster
CREATE TABLE IF NOT EXISTS `reportsprintmaster` (
  `reportid` INT,
  `selectmode` VARCHAR(255),
  `storedprocname` VARCHAR(255),
  `ResultTablenames` VARCHAR(255),
  `Inputparameters` VARCHAR(255),
  `DefaultParametervalues` VARCHAR(255)
);

-- ReportsSetting
CREATE TABLE IF NOT EXISTS `ReportsSettings` (
  `ReportId` INT,
  `ReportName` VARCHAR(255),
  `ReportTitle` VARCHAR(255),
  `Parameters` VARCHAR(255),
  `AutolistParameters` VARCHAR(255),
  `DefaultValue` VARCHAR(255),
  `DrillDownLink` INT,
  `IsAutoLoad` TINYINT(1),
  `AutoListOrderBy` TINYINT(1),
  `SplitReport` TINYINT(1),
  `PivotSp` VARCHAR(255)
);

-- reportssprintsetting
CREATE TABLE IF NOT EXISTS `reportssprintsettings` (
  `settingno` INT,
  `settingname` VARCHAR(255),
  `reportid` INT,
  `selectmode` VARCHAR(255),
  `headermessage1` TEXT,
  `headermessage2` TEXT,
  `headermessage3` TEXT,
  `footermessage1` TEXT,
  `footermessage2` TEXT,
  `footermessage3` TEXT,
  `Isdefault` INT
);

-- reportssprintsettingsCustomized
CREATE TABLE IF NOT EXISTS `reportssprintsettingsCustomized` (
  `settingno` INT,
  `settingname` VARCHAR(255),
  `reportid` INT,
  `selectmode` VARCHAR(255),
  `headermessage1` TEXT,
  `headermessage2` TEXT,
  `headermessage3` TEXT,
  `footermessage1` TEXT,
  `footermessage2` TEXT,
  `footermessage3` TEXT,
  `Isdefault` INT
);

-- ResetNumber
CREATE TABLE IF NOT EXISTS `ResetNumber` (
  `SeriesName` VARCHAR(255),
  `LastBillNo` INT,
  `LastResetDate` DATETIME,
  `UserName` VARCHAR(255)
);

-- Role
CREATE TABLE IF NOT EXISTS `Roles` (
  `RoleID` INT NOT NULL AUTO_INCREMENT,
  `Rolename` VARCHAR(255),
  `Grouppermissions` VARCHAR(255),
  `Modules` VARCHAR(255),
  `Disablegroup` TINYINT(1),
  `Facpermissions` VARCHAR(255),
  `isActive` TINYINT(1),
  `ThemeID` INT,
  `MenuOrder` VARCHAR(255),
  `DefaultMenuOrder` VARCHAR(255),
  `MyReportPermissions` VARCHAR(255),
  PRIMARY KEY (`RoleID`)
);

-- SaleInformation
CREATE TABLE IF NOT EXISTS `SaleInformation` (
  `SeriesTransID` INT,
  `TerminalNumber` INT,
  `BillDate` DATETIME NOT NULL,
  `BillNumber` INT,
  `BNumber` VARCHAR(255) NOT NULL,
  `SeriesName` VARCHAR(255),
  `Billtime` DATETIME,
  `Discountamount` DOUBLE,
  `Discountpercentage` DOUBLE,
  `Billamount` DOUBLE,
  `Salesmancode` INT,
  `Username` VARCHAR(255),
  `Customercode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Doctorcode` INT,
  `Doctorname` VARCHAR(255),
  `Additionalinformation` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Creditcardinformation` VARCHAR(255),
  `Transactionvalidity` INT,
  `Cancelleddate` DATETIME,
  `Address` VARCHAR(255),
  `Amounttendered` DOUBLE,
  `OrderID` INT,
  `Cardtype` INT,
  `Couponvalue` DOUBLE,
  `Margin` DOUBLE,
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Namemodified` INT,
  `Rstpercentage` DOUBLE,
  `Rstamount` DOUBLE,
  `Deliverytype` INT,
  `Patientname` VARCHAR(255),
  `Deliveryperson` VARCHAR(255),
  `Returnbillnumber` VARCHAR(255),
  `Returnbilldate` DATETIME,
  `Chargecode1` VARCHAR(255),
  `Chargeamount1` DOUBLE,
  `Chargepercentage1` DOUBLE,
  `Chargecode2` VARCHAR(255),
  `Chargeamount2` DOUBLE,
  `Chargepercentage2` DOUBLE,
  `Servicechargepercentage` DOUBLE,
  `Servicechargeamount` DOUBLE,
  `Lastsaledate` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `ROD` FLOAT,
  `Splitcashamt` DOUBLE,
  `Splitcardamt` DOUBLE,
  `Splitcouponamt` DOUBLE,
  `Splitcreditamt` DOUBLE,
  `AdjustedReturnValue` DOUBLE,
  `Totalsavings` DOUBLE,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `DueDate` DATETIME,
  `OrderNumber` VARCHAR(255),
  `OrderDate` DATETIME,
  `BankCode` INT,
  `OtherCredit` DOUBLE,
  `OtherDebit` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `FirstSalesAmount` DOUBLE,
  `FirstSalesTax` DOUBLE,
  `SecondSalesAmount` DOUBLE,
  `SecondSalesTax` DOUBLE,
  `DivisionCode` VARCHAR(255),
  `DCProcessedTag` TINYINT(1),
  `ProductDiscountAmount` DOUBLE,
  `IsPickListGen` TINYINT(1),
  `CreditNoteAmount` DOUBLE,
  `DebitNoteAmount` DOUBLE,
  `StoreCode` INT,
  `CSTType` INT,
  `PrintCount` INT,
  `DeliverySalesRep` INT,
  `IsBatchLocked` TINYINT(1),
  `Remarks` TEXT,
  `CheckFreeStockInBill` TINYINT(1),
  `CheckBatchFreeStock` TINYINT(1),
  `AreaCode` INT,
  `ExciseDutyPercentage` INT,
  `AckConfirmationdate` DATETIME,
  `AckConfirmationUser` VARCHAR(255),
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `IssuedDate` DATETIME,
  `IssuedUser` VARCHAR(255),
  `ShiftNumber` INT,
  `SplitChequeAmt` DOUBLE,
  `BillMode` TINYINT UNSIGNED,
  `CancelRemark` VARCHAR(255),
  `IsSplitPayment` TINYINT(1),
  `SalesRepCustomerCode` INT,
  `ShiftDate` DATETIME,
  `CustomerPoint` DOUBLE,
  `BillAckNumber` INT,
  `TableSeries` VARCHAR(255),
  `CustomerPhone` VARCHAR(255),
  `Advance` DOUBLE,
  `NoOfGuest` INT,
  `HallCode` INT,
  `PayStatus` INT,
  `Cashier` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `SplitGVAmount` DOUBLE,
  `SplitCCNAmount` DOUBLE,
  `ProductionCentreCode` INT,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `IsCCN` TINYINT(1),
  `IsPartiallyDelivered` TINYINT(1),
  `SplitPointsAmount` DOUBLE,
  `SplitGCAmount` DOUBLE,
  `SettlementDate` DATETIME,
  `SettlementShiftNumber` INT,
  `SettlementShiftDate` DATETIME,
  `CompanyCode` INT,
  `IsTaxBeforeDiscount` TINYINT(1),
  `DiscountId` INT,
  `CenVat` DOUBLE,
  `EduCess` DOUBLE,
  `SheduCess` DOUBLE,
  `InsuranceCompanyCode` INT,
  `SwipeInfo` VARCHAR(255),
  `AlternateCode` VARCHAR(255),
  `PoGroupID` BIGINT,
  PRIMARY KEY (`BillDate`, `BNumber`)
);

-- SaleModifiedInformation
CREATE TABLE IF NOT EXISTS `SaleModifiedInformation` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `Billnumber` INT,
  `Billdate` DATETIME,
  `BNumber` VARCHAR(255),
  `Billcount` INT,
  `Lastmodifieddate` DATETIME,
  `Lastmodifiedtime` VARCHAR(255),
  `LastModifiedUser` VARCHAR(255),
  `Reason` VARCHAR(255),
  `BillTime` DATETIME
);

-- salesbasedorder
CREATE TABLE IF NOT EXISTS `salesbasedorder` (
  `SupplierCode` VARCHAR(255),
  `SupplierName` VARCHAR(255),
  `ProductCode` INT,
  `ProductName` VARCHAR(255),
  `UnitDescription` TEXT,
  `Quantity` DOUBLE,
  `Stock` DOUBLE,
  `OrderQty` DOUBLE,
  `PhoneNumber` VARCHAR(255),
  `MobileNumber` VARCHAR(255),
  `LastRecievedDate` DATETIME,
  `LastSaleDate` DATETIME,
  `PreviousMonthSales` DOUBLE,
  `CurrentMonthSales` DOUBLE,
  `LastOfferQty` DOUBLE,
  `LastReceivedQty` DOUBLE,
  `TemporaryStock` DOUBLE,
  `Packing` VARCHAR(255),
  `ExpiryStock` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `SaleUnit` DOUBLE,
  `X` VARCHAR(255),
  `Savetag` INT,
  `Id` INT,
  `DivisionCode` VARCHAR(255),
  `DivisionName` VARCHAR(255),
  `asce` INT,
  `DiscountPercent` DOUBLE,
  `StripQuantity` DOUBLE
);

-- SalesCreditDebitInfo
CREATE TABLE IF NOT EXISTS `SalesCreditDebitinfo` (
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BillSeries` VARCHAR(255),
  `BNumber` VARCHAR(255),
  `CreditDebitId` INT,
  `TransactionType` VARCHAR(255),
  `Amount` DOUBLE,
  `BillTime` DATETIME,
  `TransactionValidity` TINYINT(1),
  `SeriesTransID` TINYINT UNSIGNED
);

-- SalesOrderDetail
CREATE TABLE IF NOT EXISTS `salesorderDetail` (
  `OrderNumber` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `ProductCode` INT,
  `Qty` DOUBLE,
  `BatchCode` INT,
  `Rate` DOUBLE,
  `SaleTaxCode` VARCHAR(255),
  `Status` INT,
  `BatchDescription` TEXT,
  `TaxAmount` DOUBLE,
  `TransactionAmount` DOUBLE,
  `MRP` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `OrderDate` DATETIME,
  `AttributeId` INT,
  `AttributeValue` INT,
  `AttributeValues` VARCHAR(255),
  `Id` INT,
  `PrintCount` INT,
  `ModifierID` INT,
  `ActionCode` INT,
  `ModifierName` VARCHAR(255),
  `TableStatus` INT,
  `OrginalKOTDatetime` DATETIME,
  `OrginalKOTNumber` VARCHAR(255),
  `Length` DOUBLE,
  `Breadth` DOUBLE,
  `NoOfPiecies` DOUBLE,
  `Remarks` TEXT
);

-- SalesOrderHeader
CREATE TABLE IF NOT EXISTS `SalesOrderHeader` (
  `OrderNumber` VARCHAR(255) NOT NULL,
  `CustomerCode` INT,
  `SalesRepCode` INT,
  `OrderDate` DATETIME NOT NULL,
  `DeliveryDate` DATETIME,
  `UserName` VARCHAR(255),
  `Status` INT,
  `TotalOrderValue` DOUBLE,
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `OrderMode` INT,
  `ReferenceNo` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TransactionValidity` TINYINT(1),
  `IsProcessed` TINYINT(1),
  `PrintCount` INT,
  `LastBillNumber` VARCHAR(255),
  `LastBillDate` DATETIME,
  `IsDownloaded` TINYINT(1),
  `DownloadedBy` VARCHAR(255),
  `DownloadedOn` DATETIME,
  `Remarks` TEXT,
  `CustomerName` VARCHAR(255),
  `Address` VARCHAR(255),
  `City` VARCHAR(255),
  `Phone` VARCHAR(255),
  `PinCode` VARCHAR(255),
  `DeliveryTime` DATETIME,
  `PaymentMode` INT,
  `AdvanceAmount` DOUBLE,
  `DiscountAmount` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `DeliveryType` INT,
  `TableName` VARCHAR(255),
  `TableSeries` VARCHAR(255),
  `NoOfGuest` INT,
  `ModifyCount` INT,
  `HallCode` INT,
  `OrderTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `LastAccessDate` DATETIME,
  `ServerReferenceNo` VARCHAR(255),
  `ServerReferenceDate` DATETIME,
  `IsStore` TINYINT(1),
  `OrderModifiedCount` INT,
  `WaitForPrinting` TINYINT(1),
  `TableStatus` INT,
  `OrginalKOTDatetime` DATETIME,
  `OrginalKOTNumber` VARCHAR(255),
  `ShiftNumber` INT,
  `ShiftDate` DATETIME,
  PRIMARY KEY (`OrderDate`, `OrderNumber`)
);

-- SalesRep
CREATE TABLE IF NOT EXISTS `SalesRep` (
  `Salesmancode` INT NOT NULL,
  `Salesmanname` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Email` VARCHAR(255),
  `Password` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `MobileNumber` VARCHAR(255),
  `OrderEligible` TINYINT(1),
  `DeliveryEligible` TINYINT(1),
  `PaymentEligible` TINYINT(1),
  `OrderCommission` DOUBLE,
  `DeliveryCommission` DOUBLE,
  `PaymentCommission` DOUBLE,
  `DelayedPaymentCommission` DOUBLE,
  `ReceiptFromNo` INT,
  `ReceiptToNo` INT,
  `OldCode` VARCHAR(255),
  `MobilePassword` VARCHAR(255),
  `WebAccessPassword` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `AreaManagerCode` INT,
  `CustomerCode` INT,
  `LastBillAckNumber` INT,
  `LastBillAckPageNo` INT,
  `CanFixAppointment` TINYINT(1),
  `IsInternalSalesrep` INT,
  `AllowSMS` TINYINT(1),
  `WaiterBasedOperation` TINYINT(1),
  `PickListGeneration` TINYINT(1),
  `EnableCashPickup` TINYINT(1),
  `CashPickupPassword` VARCHAR(255),
  PRIMARY KEY (`Salesmancode`)
);

-- SalesRepTrans
CREATE TABLE IF NOT EXISTS `SalesRepTrans` (
  `Salesmancode` INT,
  `MonthOfStatistics` DATETIME,
  `OpeningBalance` DOUBLE,
  `ClosingBalance` DOUBLE,
  `MonthPurchase` DOUBLE,
  `YearPurchase` DOUBLE,
  `DayPurchase` DOUBLE,
  `LastBillDate` VARCHAR(255),
  `LastBillNumber` VARCHAR(255),
  `LastBillAmount` DOUBLE,
  `NoofPendingCheques` DOUBLE,
  `PendingChequeValues` DOUBLE,
  `NoofPendingBill` DOUBLE,
  `Costofsale` DOUBLE,
  `TransactionID` INT,
  `DailySalesValue` DOUBLE,
  `DailySalesVAT` DOUBLE,
  `MonthlySalesValue` DOUBLE,
  `MonthlySalesVAT` DOUBLE,
  `YearlySalesValue` DOUBLE,
  `YearlySalesVAT` DOUBLE,
  `SalesManComm` DOUBLE
);

-- SalonTicketStylists
CREATE TABLE IF NOT EXISTS `SalonTicketStylists` (
  `ID` INT,
  `TicketDate` DATETIME,
  `TicketSeries` VARCHAR(255),
  `TicketNumber` INT,
  `ProductCode` INT,
  `StylistCode` INT,
  `SalonTicketDetailsId` INT,
  `ModifiedDate` DATETIME,
  `BNumber` VARCHAR(255),
  `BillTime` DATETIME
);

-- SavedQueries4Masters
CREATE TABLE IF NOT EXISTS `SavedQueries4Masters` (
  `Id` INT,
  `QueryName` TEXT,
  `Qry` VARCHAR(255),
  `QueryDate` DATETIME,
  `Username` VARCHAR(255)
);

-- ScheduleType
CREATE TABLE IF NOT EXISTS `ScheduleTypes` (
  `ScheduleCode` INT,
  `Description` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1)
);

-- SchemeDetail
CREATE TABLE IF NOT EXISTS `SchemeDetail` (
  `Id` INT,
  `SchemeCode` INT,
  `FreeTag` INT,
  `MasterType` INT,
  `MasterCode` VARCHAR(255),
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `PercentageOff` DOUBLE,
  `ValueOff` DOUBLE,
  `FreeMRPMode` INT,
  `FromMRP` DOUBLE,
  `TOMRP` DOUBLE,
  `SchemeValidity` TINYINT(1),
  `IsDeleted` TINYINT(1),
  `FreeQuantity` DOUBLE,
  `DepartmentCode` INT,
  `ClassCode` VARCHAR(255)
);

-- SchemeHeader
CREATE TABLE IF NOT EXISTS `SchemeHeader` (
  `SchemeCode` INT NOT NULL,
  `SchemeType` INT,
  `SchemeValue` DOUBLE,
  `MasterType` INT,
  `MasterCode` VARCHAR(255),
  `OrderType` INT,
  `OrderProductCount` DOUBLE,
  `OrderMRPMode` INT,
  `FromMRP` DOUBLE,
  `ToMRP` DOUBLE,
  `FreeType` INT,
  `FreeProductCount` DOUBLE,
  `SchemeValidity` TINYINT(1),
  `SchemeMessage` TEXT,
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `MainProductCode` INT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `IsDeleted` TINYINT(1),
  `DepartmentCode` INT,
  `ClassCode` VARCHAR(255),
  PRIMARY KEY (`SchemeCode`)
);

-- SCheque
CREATE TABLE IF NOT EXISTS `SCheques` (
  `VoucherNumber` VARCHAR(255),
  `VoucherDate` DATETIME NOT NULL,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255) NOT NULL,
  `SupplierCode` VARCHAR(255),
  `ChequenNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `OurBankCode` VARCHAR(255),
  `CollectedDate` DATETIME,
  `CollectionStatus` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `ChequeAmount` DOUBLE,
  `WithdrawnDate` DATETIME,
  `ChequeNumber` VARCHAR(255),
  `ReconcileNo` INT,
  `ReconcileDate` DATETIME,
  `ChequeProcessMethod` TINYINT UNSIGNED,
  `WithdrawnUser` VARCHAR(255),
  `CancelledDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `ReceiptUser` VARCHAR(255),
  `BankCharges` DOUBLE,
  PRIMARY KEY (`TransNo`, `VoucherDate`)
);

-- SCreditDebitNote
CREATE TABLE IF NOT EXISTS `SCreditDebitNote` (
  `Notenumber` INT,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `TransactionDate` DATETIME,
  `TransactiionTime` DATETIME,
  `Type` INT,
  `SupplierCode` VARCHAR(255),
  `Description` TEXT,
  `Amount` DOUBLE,
  `TransactionValidity` TINYINT UNSIGNED,
  `Status` TINYINT UNSIGNED,
  `TerminalNumber` INT,
  `UserName` VARCHAR(255),
  `CancelledDate` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255),
  `ReferenceInvoice` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `DivisionCode` VARCHAR(255),
  `TransactionType` TINYINT UNSIGNED,
  `RefVoucherNo` VARCHAR(255),
  `RefVoucherDate` DATETIME,
  `AffectPurchase` TINYINT(1),
  `TaxCode` INT,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `AffectItemCost` TINYINT(1)
);

-- Season
CREATE TABLE IF NOT EXISTS `Season` (
  `SeasonCode` INT NOT NULL,
  `SeasonDescription` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`SeasonCode`)
);

-- SeriesSetting
CREATE TABLE IF NOT EXISTS `SeriesSettings` (
  `TransID` INT,
  `SeriesName` VARCHAR(255) NOT NULL,
  `isCashAllowed` TINYINT(1),
  `isCreditAllowed` TINYINT(1),
  `isCreditCardAllowed` TINYINT(1),
  `isCouponAllowed` TINYINT(1),
  `isPrintAllowed` TINYINT(1),
  `isDiscountAllowed` TINYINT(1),
  `IncludeInReports` TINYINT(1),
  `isChequeAllowed` TINYINT(1),
  `IsPaymentDetail` TINYINT(1),
  `AllowTallyLink` TINYINT(1),
  `IsGiftVoucherAllowed` TINYINT(1),
  `IsCCNAllowed` TINYINT(1),
  `ResetBillNoAtDayEnd` TINYINT(1),
  `RoundingMethod` INT,
  `RoundTo` DOUBLE,
  `IsPointsAllowed` TINYINT(1),
  `isGiftCardAllowed` TINYINT(1),
  `AllowFALink` TINYINT(1),
  `isAuthenticationAllowed` TINYINT(1),
  `IsCustomerCompulsory` TINYINT(1),
  `IsCompanyCompulsory` TINYINT(1),
  PRIMARY KEY (`SeriesName`)
);

-- SeriesSetting4Division
CREATE TABLE IF NOT EXISTS `SeriesSetting4Division` (
  `DivisionCode` VARCHAR(255),
  `TransId` INT,
  `SeriesName` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- SeriesSetting4Role
CREATE TABLE IF NOT EXISTS `SeriesSetting4Role` (
  `RoleID` INT,
  `TransId` INT,
  `SeriesName` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- Setting4Shortcutkey
CREATE TABLE IF NOT EXISTS `Settings4Shortcutkey` (
  `ModuleId` INT NOT NULL,
  `Keys` VARCHAR(255) NOT NULL,
  `Caption` VARCHAR(255),
  `Shortcut` INT,
  `ControlKey` TINYINT(1),
  `AltKey` TINYINT(1),
  `ShiftKey` TINYINT(1),
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `DefaultVisibility` TINYINT(1),
  `CustomVisibility` TINYINT(1),
  `ShortcutDescription` TEXT,
  `OptionGroupId` INT,
  `ParameterId` INT,
  `PackageId` INT NOT NULL,
  `HelpDescription` TEXT,
  `ReportId` VARCHAR(255),
  PRIMARY KEY (`Keys`, `ModuleId`, `PackageId`)
);

-- Shift
CREATE TABLE IF NOT EXISTS `Shifts` (
  `ShiftCode` INT,
  `ShiftName` VARCHAR(255),
  `FromTime` DATETIME,
  `ToTime` DATETIME,
  `ShiftType` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1)
);

-- SizeMaster
CREATE TABLE IF NOT EXISTS `Size` (
  `SizeCode` INT NOT NULL,
  `SizeDescription` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`SizeCode`)
);

-- Skin
CREATE TABLE IF NOT EXISTS `Skin` (
  `SkinName` VARCHAR(255),
  `SkinID` INT
);

-- SlabMaster
CREATE TABLE IF NOT EXISTS `SlabMaster` (
  `ProductCode` INT,
  `Quantity` DOUBLE,
  `RateMode` INT,
  `Rate` DOUBLE,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `MasterId` INT
);

-- SMSEvent
CREATE TABLE IF NOT EXISTS `SMSEvent` (
  `EventCode` INT,
  `EventAbbrevation` VARCHAR(255),
  `DefaultEventMessage` TEXT,
  `StoredProcedure4Events` VARCHAR(255),
  `HasInputParameter` TINYINT(1),
  `QueryParameter` TEXT,
  `EventMessages` TEXT,
  `EventType` INT,
  `HeaderControls` VARCHAR(255),
  `HeaderProperties` VARCHAR(255),
  `HeaderValues` VARCHAR(255),
  `DefaultHeaderControls` VARCHAR(255),
  `DefaultHeaderProperties` VARCHAR(255),
  `DefaultHeaderValues` VARCHAR(255),
  `AffectsAll` TINYINT(1),
  `StoredProcedure4Trigger` VARCHAR(255),
  `AssignTo` VARCHAR(255),
  `smseventcode` INT NOT NULL,  -- named by SQL
  PRIMARY KEY (`smseventcode`)
);

-- SMSEventsScheduler
CREATE TABLE IF NOT EXISTS `SMSEventsScheduler` (
  `Master` INT,
  `MasterCode` VARCHAR(255),
  `EventCode` INT,
  `ParameterCode` INT,
  `ParameterValue` VARCHAR(255),
  `Createddate` DATETIME,
  `CreatedByuser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedUser` VARCHAR(255),
  `ScheduleCode` INT,
  `EnableStatus` TINYINT(1),
  `LastSentDate` DATETIME,
  `smseventsschedulercode` INT NOT NULL,  -- named by SQL
  PRIMARY KEY (`smseventsschedulercode`)
);

-- SMSUpdatedStatus
CREATE TABLE IF NOT EXISTS `SmsUpdatedStatus` (
  `EntryDate` DATETIME,
  `EventCode` INT,
  `smsupdatedstatuscode` INT NOT NULL,  -- named by SQL
  PRIMARY KEY (`smsupdatedstatuscode`)
);

-- SPaymentAdjustment
CREATE TABLE IF NOT EXISTS `SPaymentAdjustment` (
  `Voucher_Adjustment_No` INT,
  `VoucherSno` INT,
  `VoucherDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AdjustmentTime` DATETIME,
  `RefNo` INT,
  `RefTransId` TINYINT UNSIGNED,
  `RefSeriesName` VARCHAR(255),
  `Invoice_Voucher_No` VARCHAR(255),
  `Invoice_Voucher_Date` DATETIME,
  `Invoice_Actual_Amount` DOUBLE,
  `AdjustedAmount` DOUBLE,
  `DiscountPercent` DOUBLE,
  `DiscountAmount` DOUBLE,
  `Excess_Shortage_Amount` DOUBLE,
  `OtherCredits` DOUBLE,
  `InvoiceDate` DATETIME,
  `SupplierCode` VARCHAR(255),
  `InvoiceNo` VARCHAR(255)
);

-- SPaymentInformation
CREATE TABLE IF NOT EXISTS `SPaymentInformation` (
  `TransactionNumber` VARCHAR(255) NOT NULL,
  `Inv_Voucher_DateTime` DATETIME NOT NULL,
  `SeriesTransID` TINYINT UNSIGNED NOT NULL,
  `SeriesName` VARCHAR(255) NOT NULL,
  `TransNo` VARCHAR(255),
  `InvoiceNo` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `PaidUserCode` VARCHAR(255),
  `PaidTerminalNumber` INT,
  `TempVoucherNumber` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `Inv_Voucher_DiscPercent` DOUBLE,
  `Inv_Voucher_DiscAmount` DOUBLE,
  `ExcessShortageAmount` DOUBLE,
  `Inv_Voucher_Amt` DOUBLE,
  `PaymentMode` INT,
  `TransactionValidity` INT,
  `Cheque_Card_Number` VARCHAR(255),
  `Cheque_CardExpiry_Date` DATETIME,
  `CardDetails` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `AreaCode` INT,
  `OtherCredits` DOUBLE,
  `CancelledDate` DATETIME,
  `CancelledTime` DATETIME,
  `CancelledUser` VARCHAR(255),
  `CancellationReason` VARCHAR(255),
  `SalesManCode` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `Inv_Voucher_Time` DATETIME,
  `Remarks` TEXT,
  `CardType` TINYINT UNSIGNED,
  `ShiftNumber` INT,
  `ShiftDate` DATETIME,
  PRIMARY KEY (`Inv_Voucher_DateTime`, `SeriesName`, `SeriesTransID`, `TransactionNumber`)
);

-- SPendingCheque
CREATE TABLE IF NOT EXISTS `SPendingCheques` (
  `VoucherNumber` VARCHAR(255),
  `VoucherDate` DATETIME,
  `SeriesTransId` TINYINT UNSIGNED,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `ChequeNumber` VARCHAR(255),
  `ChequeDate` DATETIME,
  `OurBankCode` VARCHAR(255),
  `ChequeAmount` DOUBLE
);

-- SPendingPayment
CREATE TABLE IF NOT EXISTS `SPendingPayments` (
  `TransactionNumber` INT NOT NULL,
  `TransactionDate` DATETIME NOT NULL,
  `SeriesTransId` INT NOT NULL,
  `SeriesName` VARCHAR(255) NOT NULL,
  `TransNo` VARCHAR(255),
  `InvoiceNo` VARCHAR(255),
  `InvoiceDate` DATETIME,
  `DueDate` DATETIME,
  `AmountPayable` DOUBLE,
  `AmountPaid` DOUBLE,
  `AmountPaidDate` DATETIME,
  `AmountPaidVoucherNo` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `DiscountPercent` DOUBLE,
  `DiscountAmount` DOUBLE,
  `SupplierCode` VARCHAR(255),
  `AreaCode` INT,
  `SalesManCode` VARCHAR(255),
  `TransactionTime` DATETIME,
  PRIMARY KEY (`SeriesName`, `SeriesTransId`, `TransactionDate`, `TransactionNumber`)
);

-- SpreadHeaderInfo
CREATE TABLE IF NOT EXISTS `SpreadHeaderInfo` (
  `ModuleName` VARCHAR(255),
  `SpreadName` VARCHAR(255),
  `ColumnIndexes` VARCHAR(255),
  `ColumnWidth` VARCHAR(255),
  `LockedColumn` VARCHAR(255),
  `VisibleColumn` VARCHAR(255),
  `CanFocusColumn` VARCHAR(255)
);

-- State
CREATE TABLE IF NOT EXISTS `State` (
  `StateCode` INT NOT NULL,
  `StateName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  PRIMARY KEY (`StateCode`)
);

-- StatusChangeDetails
CREATE TABLE IF NOT EXISTS `StatusChangeDetails` (
  `CustomerCode` INT,
  `SupplierCode` VARCHAR(255),
  `FromStatus` INT,
  `ToStatus` INT,
  `ChangedDate` DATETIME,
  `ChangedUser` VARCHAR(255),
  `ChangedTime` DATETIME,
  `TransactionMode` INT,
  `TransNo` VARCHAR(255),
  `TransAmount` DOUBLE,
  `TransDate` DATETIME
);

-- StockSalePO
CREATE TABLE IF NOT EXISTS `StockSalePO` (
  `LoadedPODate` DATETIME,
  `Code` VARCHAR(255),
  `UserName` VARCHAR(255),
  `SystemName` VARCHAR(255)
);

-- Store
CREATE TABLE IF NOT EXISTS `Stores` (
  `StoreCode` INT NOT NULL,
  `StoreName` VARCHAR(255),
  `RegionCode` INT,
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `CityCode` INT,
  `Pincode` VARCHAR(255),
  `Phone` VARCHAR(255),
  `Fax` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `DLNumber` VARCHAR(255),
  `CSTNumber` VARCHAR(255),
  `TINNumber` VARCHAR(255),
  `DshopaidLicenseNumber` VARCHAR(255),
  `RateType` INT,
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedByUser` VARCHAR(255),
  `ModifiedByUser` VARCHAR(255),
  `IsImported` TINYINT(1),
  `ImportedDate` DATETIME,
  `FileName` VARCHAR(255),
  `WareHouse` INT,
  `IsWareHouse` TINYINT(1),
  `OldCode` VARCHAR(255),
  `RateCategory` INT,
  PRIMARY KEY (`StoreCode`)
);

-- StoreTrans
CREATE TABLE IF NOT EXISTS `StoreTrans` (
  `StoreCode` VARCHAR(255) NOT NULL,
  `MonthOfStatistics` DATETIME NOT NULL,
  `LastUpdatedDate` DATETIME,
  `LastReceivedDate` DATETIME,
  `LastTONumber` VARCHAR(255),
  `LastTOGrossAmount` DOUBLE,
  `LastTOVATAmount` DOUBLE,
  `LastTINumber` INT,
  `LastTIGrossAmount` DOUBLE,
  `LastTIVATAmount` DOUBLE,
  `TOGrossAmount` DOUBLE,
  `TOVATAmount` DOUBLE,
  `TIGrossAmount` DOUBLE,
  `TIVATAmount` DOUBLE,
  PRIMARY KEY (`MonthOfStatistics`, `StoreCode`)
);

-- SupplierAckHeader
CREATE TABLE IF NOT EXISTS `SupplierAckHeader` (
  `SupplierCode` VARCHAR(255),
  `TransNo` VARCHAR(255) NOT NULL,
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `AckNumber` INT,
  `AckDate` DATETIME NOT NULL,
  `AckTime` DATETIME,
  `Quantity` DOUBLE,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `ApprovedBy` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `Ratemode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `DiscAmt` DOUBLE,
  `OverallDisc` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `TerminalNumber` INT,
  `CancellationDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `PrintCount` INT,
  `AckMode` INT,
  `ClaimFromDate` DATETIME,
  `ClaimToDate` DATETIME,
  `AdjustedValue` DOUBLE,
  `Balance` DOUBLE,
  `ExcessShortage` DOUBLE,
  `Remarks` TEXT,
  `ROD` FLOAT,
  `DivisionCode` VARCHAR(255),
  `IsPendingExists` TINYINT(1),
  PRIMARY KEY (`AckDate`, `TransNo`)
);

-- SupplierAdjDetail
CREATE TABLE IF NOT EXISTS `SupplierAdjDetails` (
  `SupplierCode` VARCHAR(255),
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `AdjustmentNumber` INT,
  `AdjustmentDate` DATETIME,
  `AdjustmentTime` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `AcceptedQuantity` DOUBLE,
  `AcceptedFreeQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `RejectedFreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverallDiscount` DOUBLE,
  `OverallDiscValue` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `TerminalNumber` INT,
  `ExpiryBatchCode` INT,
  `Id` INT,
  `ReferenceDate` DATETIME,
  `Remarks` TEXT,
  `SalesTaxCode` INT,
  `PurchasePrice` DOUBLE,
  `FSF` DOUBLE,
  `ItemCost` DOUBLE,
  `GenBatchCode` INT
);

-- SupplierAdjHeader
CREATE TABLE IF NOT EXISTS `SupplierAdjHeader` (
  `SupplierCode` VARCHAR(255),
  `TransNo` VARCHAR(255),
  `SeriesTransId` INT,
  `SeriesName` VARCHAR(255),
  `AdjustmentNumber` INT,
  `AdjustmentDate` DATETIME,
  `AdjustmentTime` DATETIME,
  `AdjustmentMode` TINYINT UNSIGNED,
  `TotalQuantity` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `AcceptedQuantity` DOUBLE,
  `RejectedQuantity` DOUBLE,
  `DiscAmt` DOUBLE,
  `OverallDisc` DOUBLE,
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `UserName` VARCHAR(255),
  `TransactionValidity` TINYINT UNSIGNED,
  `DebitNoteMode` TINYINT UNSIGNED,
  `TerminalNumber` INT,
  `CancellationDate` DATETIME,
  `CancelledUser` VARCHAR(255),
  `DebitNoteNumber` VARCHAR(255),
  `DebitNoteDate` DATETIME,
  `PrintCount` INT,
  `AdjustedValue` DOUBLE,
  `Balance` DOUBLE,
  `ExcessShortage` DOUBLE,
  `ReferenceNumber` VARCHAR(255) NOT NULL,
  `ReferenceDate` DATETIME NOT NULL,
  `Remarks` TEXT,
  `ROD` FLOAT,
  `DivisionCode` VARCHAR(255),
  PRIMARY KEY (`ReferenceDate`, `ReferenceNumber`)
);

-- SupplierCategory
CREATE TABLE IF NOT EXISTS `SupplierCategory` (
  `CategoryCode` INT,
  `CategoryName` VARCHAR(255),
  `Abbrevation` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255)
);

-- SupplierDCModifiedInformation
CREATE TABLE IF NOT EXISTS `SupplierDCModifiedInformation` (
  `Dcnumber` INT NOT NULL,
  `Dcdate` DATETIME NOT NULL,
  `DCcount` INT,
  `Lastmodifieddate` DATETIME,
  `Lastmodifiedtime` VARCHAR(255),
  `User` VARCHAR(255),
  `Reason` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255) NOT NULL,
  `SeriesTransID` TINYINT UNSIGNED NOT NULL,
  PRIMARY KEY (`Dcdate`, `Dcnumber`, `InvoiceSeries`, `SeriesTransID`)
);

-- SupplierExcelMatch
CREATE TABLE IF NOT EXISTS `SupplierExcelMatch` (
  `SupplierCode` VARCHAR(255),
  `ColumnMatch` VARCHAR(255)
);

-- SupplierOfferDetail
CREATE TABLE IF NOT EXISTS `SupplierOfferDetail` (
  `OfferId` INT,
  `OrderQuantity` DOUBLE,
  `FreeQuantity` DOUBLE,
  `DisAmount` DOUBLE,
  `Dispercentage` DOUBLE,
  `isActive` TINYINT(1)
);

-- SupplierOfferHeader
CREATE TABLE IF NOT EXISTS `SupplierOfferHeader` (
  `OfferId` INT,
  `SupplierCode` VARCHAR(255),
  `ProductCode` INT,
  `ValidFrom` DATETIME,
  `ValidTo` DATETIME,
  `isActive` TINYINT(1),
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255)
);

-- SupplierPendingProduct
CREATE TABLE IF NOT EXISTS `SupplierPendingProducts` (
  `SupplierCode` VARCHAR(255),
  `AckNumber` VARCHAR(255),
  `AckDate` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Quantity` DOUBLE,
  `FreeQty` DOUBLE,
  `Rate` DOUBLE,
  `DiscPer` DOUBLE,
  `DiscAmount` DOUBLE,
  `OverAllDiscount` DOUBLE,
  `MRP` DOUBLE,
  `SalePrice` DOUBLE,
  `SaleUnit` DOUBLE,
  `PurchaseTaxCode` INT,
  `OverallDiscValue` DOUBLE,
  `BatchType` TINYINT UNSIGNED,
  `RateMode` TINYINT UNSIGNED,
  `LessPercentage` DOUBLE,
  `UserName` VARCHAR(255),
  `GrossAmount` DOUBLE,
  `VatAmount` DOUBLE,
  `TotalAmount` DOUBLE,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `AcceptedQty` DOUBLE,
  `RejectedQty` DOUBLE,
  `Remarks` TEXT,
  `AckMode` INT,
  `GenBatchCode` INT,
  `ItemCost` DOUBLE,
  `FSF` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `PurchasePrice` DOUBLE,
  `SalesTaxCode` INT,
  `RejectedGenBatchCode` INT
);

-- SupplierProductMatch
CREATE TABLE IF NOT EXISTS `SupplierProductMatch` (
  `SupplierCode` VARCHAR(255),
  `SupplierProductCode` VARCHAR(255),
  `SupplierProductName` VARCHAR(255),
  `ProductCode` INT
);

-- SupplierTrans
CREATE TABLE IF NOT EXISTS `SupplierTrans` (
  `Suppliercode` VARCHAR(255) NOT NULL,
  `MonthOfStatistics` DATETIME NOT NULL,
  `Transactionid` INT,
  `Purchasevaluetoday` DOUBLE,
  `Purchasevalueuptopreviousday` DOUBLE,
  `Purchasevalueuptopreviousmonth` DOUBLE,
  `Taxpaidtoday` DOUBLE,
  `Taxpaiduptopreviousday` DOUBLE,
  `Taxpaiduptopreviousmonth` DOUBLE,
  `Lastbill` VARCHAR(255),
  `DCQty` DOUBLE,
  `Openingbalance` DOUBLE,
  `Closingbalance` DOUBLE,
  `Salevalue` DOUBLE,
  `LastGRNDate` DATETIME,
  `PurchaseCount` INT,
  `UnAdjustedReturnCount` INT,
  `SupplierDCCount` INT,
  `NoOfPendingCreditDebitNote` INT,
  `PendingCreditDebitNoteValue` DOUBLE,
  `NoOfPendingCheques` INT,
  `NoOfPendingInvoices` INT,
  `PendingAcknowledgementQty` DOUBLE,
  `PendingAcknowledgementValue` DOUBLE,
  `LastPONumber` VARCHAR(255),
  `LastPODate` DATETIME,
  `LastPOValue` VARCHAR(255),
  `PendingPOCount` INT,
  `LastIssueDate` DATETIME,
  `LastIssueNumber` VARCHAR(255),
  `LastIssueValue` DOUBLE,
  PRIMARY KEY (`MonthOfStatistics`, `Suppliercode`)
);

-- SyncErrorLog
CREATE TABLE IF NOT EXISTS `SyncErrorLog` (
  `ID` INT,
  `ErrorType` INT,
  `TransactionMaster` VARCHAR(255),
  `ErrorDescription` TEXT,
  `ErrDate` DATETIME,
  `UserName` VARCHAR(255)
);

-- sysOrg
CREATE TABLE IF NOT EXISTS `SysOrg` (
  `OrgCode` INT,
  `OrgAbbr` VARCHAR(255),
  `OrgAddrs` VARCHAR(255),
  `LicName` VARCHAR(255),
  `LicAddrs` VARCHAR(255),
  `LicNo` VARCHAR(255),
  `Mode` TINYINT UNSIGNED,
  `MainCompany` TINYINT UNSIGNED
);

-- sysOrgData
CREATE TABLE IF NOT EXISTS `SysOrgData` (
  `OrgCode` INT,
  `DB` VARCHAR(255),
  `FromPeriod` DATETIME,
  `ToPeriod` DATETIME,
  `VersionNo` INT,
  `VersionDate` DATETIME,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME
);

-- TableMaster
CREATE TABLE IF NOT EXISTS `TableMaster` (
  `TableCode` INT,
  `TableName` VARCHAR(255),
  `TotalSeats` INT,
  `SalesRep` INT,
  `DeliveryType` INT,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `HallCode` INT
);

-- TallyLinkDetail
CREATE TABLE IF NOT EXISTS `TallyLinkDetail` (
  `ModuleName` VARCHAR(255),
  `Title` VARCHAR(255),
  `DefaultLedgerName` VARCHAR(255),
  `LedgerName` VARCHAR(255),
  `LinkThis` TINYINT(1)
);

-- Tax
CREATE TABLE IF NOT EXISTS `Tax` (
  `Taxcode` INT NOT NULL,
  `Description` TEXT,
  `Centralsalestax` DOUBLE,
  `Localsalestax` DOUBLE,
  `Surcharge` DOUBLE,
  `Taxonmrp` DOUBLE,
  `InActive` TINYINT(1),
  `Mrpinclusive` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `Taxmode` TINYINT UNSIGNED,
  `OldCode` VARCHAR(255),
  `TaxApplicable` INT,
  `CommodityCode` VARCHAR(255),
  `CESS` DOUBLE,
  `FAValueAt` INT,
  `SurchargeOnTCS` DOUBLE,
  `ServiceTax` DOUBLE,
  `EffectiveTaxPercentage` DOUBLE,
  PRIMARY KEY (`Taxcode`)
);

-- TaxInputBreakup
CREATE TABLE IF NOT EXISTS `TaxInputBreakup` (
  `ID` INT,
  `SeriesTransID` INT NOT NULL,
  `SeriesName` VARCHAR(255) NOT NULL,
  `TransactionNo` INT NOT NULL,
  `TransactionDate` DATETIME NOT NULL,
  `TaxCode` INT NOT NULL,
  `TaxDescription` TEXT,
  `ComputedVat` DOUBLE,
  `ComputedGross` DOUBLE,
  `ComputedNet` DOUBLE,
  `VatPayable` DOUBLE,
  `GrossPayable` DOUBLE,
  `NetPayable` DOUBLE,
  `TransNo` VARCHAR(255),
  `TransactionValidity` TINYINT(1),
  `CSTAmount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `OverallDiscount` DOUBLE,
  `SupplierCode` VARCHAR(255),
  PRIMARY KEY (`SeriesName`, `SeriesTransID`, `TaxCode`, `TransactionDate`, `TransactionNo`)
);

-- TempPODetail
CREATE TABLE IF NOT EXISTS `TempPODetail` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `ProductCode` INT,
  `AutoPoQty` DOUBLE,
  `OrderedQty` DOUBLE,
  `FreeQty` DOUBLE,
  `DiscAmt` DOUBLE,
  `DiscPer` DOUBLE,
  `BulkQty` INT,
  `LooseQty` DOUBLE,
  `bulkwithFraction` DOUBLE,
  `Rate` DOUBLE,
  `PurchaseUnit` DOUBLE,
  `Purchasetaxcode` INT,
  `Gross` DOUBLE,
  `Tax` DOUBLE,
  `Net` DOUBLE,
  `Id` INT,
  `POId` INT,
  `MRP` DOUBLE,
  `POTime` DATETIME,
  `AutoPoMode` INT,
  `ActualQty` DOUBLE,
  `ActualFreeQty` DOUBLE
);

-- TempPOHeader
CREATE TABLE IF NOT EXISTS `TempPOHeader` (
  `SeriesTransId` INT,
  `Series` VARCHAR(255),
  `SupplierCode` VARCHAR(255),
  `PONumber` INT,
  `PODate` DATETIME,
  `TransNo` VARCHAR(255),
  `TotalItems` INT,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Remarks` TEXT,
  `UserName` VARCHAR(255),
  `IsAutoPo` TINYINT(1),
  `status` TINYINT(1),
  `NoOfSplits` INT,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeofTransport` VARCHAR(255),
  `TransactionValidity` TINYINT(1),
  `potime` DATETIME,
  `PrintCount` INT,
  `PoMode` INT,
  `ActualTotalQty` DOUBLE,
  `ActualNoofSplits` INT
);

-- TempPoSplitDetail
CREATE TABLE IF NOT EXISTS `TempPoSplitDetail` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `ProductCode` INT,
  `Levels` INT,
  `ratio` DOUBLE,
  `POid` INT,
  `Qty` DOUBLE,
  `FreeQty` DOUBLE
);

-- TempPoSplitHeader
CREATE TABLE IF NOT EXISTS `TempPoSplitHeader` (
  `PONumber` VARCHAR(255),
  `PODate` DATETIME,
  `levels` INT,
  `ratio` DOUBLE,
  `DispatchDate` DATETIME,
  `ChequeNo` VARCHAR(255),
  `ModeOfTransport` VARCHAR(255),
  `TotalItems` DOUBLE,
  `TotalQty` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalVat` DOUBLE,
  `TotalNet` DOUBLE,
  `TransactionValidity` TINYINT(1)
);

-- TempSaveBillPaymentsforSale
CREATE TABLE IF NOT EXISTS `TempSaveBillPaymentsforSales` (
  `SeriesTransID` INT,
  `SeriesName` VARCHAR(255),
  `TerminalNumber` INT,
  `BillNumber` INT,
  `BillDate` DATETIME,
  `BNumber` VARCHAR(255),
  `PaymentMode` VARCHAR(255),
  `ModeType` VARCHAR(255),
  `ModeValue` VARCHAR(255),
  `Amount` DOUBLE,
  `TransactionValidity` INT,
  `ReturnAdjusted` TINYINT(1),
  `Coupon_SlipNo` BIGINT,
  `Card_ChequeNo` BIGINT,
  `ServicePerc` DOUBLE,
  `ServiceAmount` DOUBLE,
  `ChequeDate` DATETIME,
  `IsPaymentInDetail` TINYINT(1),
  `Station` TINYINT UNSIGNED,
  `CollectingBank` INT,
  `BillTime` DATETIME,
  `Usercancelled` VARCHAR(255),
  `SaveTag` INT
);

-- TempSavedetail4Indent
CREATE TABLE IF NOT EXISTS `TempSavedetail4Indent` (
  `Id` INT,
  `IndentSeries` VARCHAR(255),
  `IndentNumber` INT,
  `IndentDate` DATETIME,
  `IndentTime` DATETIME,
  `ProductCode` INT,
  `IndentQuantity` DOUBLE,
  `OrderQuantity` DOUBLE,
  `SentQuantity` DOUBLE,
  `MRP` DOUBLE,
  `PurchasePrice` DOUBLE,
  `PurchaseTaxCode` INT,
  `PurchaseUnit` INT,
  `SalePrice` DOUBLE,
  `SalesTaxCode` INT,
  `SaleUnit` INT,
  `ItemCost` DOUBLE,
  `TaxAmount` DOUBLE,
  `GrossAmount` DOUBLE,
  `StoreCode` INT,
  `WarehouseCode` INT,
  `IsProcessed` TINYINT(1),
  `TobesentQuantity` DOUBLE,
  `BatchDescription` TEXT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `BatchId` VARCHAR(255),
  `AlphaBatchId` VARCHAR(255)
);

-- TempSaveDetailForPurchase
CREATE TABLE IF NOT EXISTS `TempSaveDetailForPurchase` (
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Batchcode` INT,
  `Productcode` INT,
  `Stockreceived` DOUBLE,
  `Purchaseunit` DOUBLE,
  `Purchaseprice` DOUBLE,
  `Saleunit` DOUBLE,
  `Saleprice` DOUBLE,
  `Totalamount` DOUBLE,
  `Totaltax` DOUBLE,
  `Batchdescription` TEXT,
  `Purchasetaxcode` INT,
  `Salestaxcode` INT,
  `Schedulecode` INT,
  `Taxid` INT,
  `Expirydate` DATETIME,
  `Itemcost` DOUBLE,
  `Taxamount` DOUBLE,
  `MRP` DOUBLE,
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Margin` DOUBLE,
  `MarginOnCost` DOUBLE,
  `MarginOnSale` DOUBLE,
  `DueQty` DOUBLE,
  `DiscountAmount` DOUBLE,
  `ExiseDuty` DOUBLE,
  `Lastreceiveddate` DATETIME,
  `LastGRNNo` INT,
  `Locationid` INT,
  `Invstatus` VARCHAR(255),
  `Cstamount` FLOAT,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `ModifyNumber` INT,
  `Averagediscount` DOUBLE,
  `POId` INT,
  `ConvFactor` DOUBLE,
  `FreeQty` DOUBLE,
  `RetailPrice` DOUBLE,
  `ConsumerOffer` VARCHAR(255),
  `SubLocation` VARCHAR(255),
  `FSF` DOUBLE,
  `MfrDate` DATETIME,
  `ReturnType` TINYINT UNSIGNED,
  `MainProductCode` INT,
  `FreeProductCode` INT,
  `SchemeGroupId` INT,
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `SeriesTransID` TINYINT UNSIGNED,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `BulkQty` DOUBLE,
  `LooseQty` DOUBLE,
  `Rate1` DOUBLE,
  `Rate2` DOUBLE,
  `UserName` VARCHAR(255),
  `InvoiceSeries` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `FreeTag` INT,
  `SchemeTag` INT,
  `FreeProductGroupId` INT,
  `FreeVat` DOUBLE,
  `TotalNet` DOUBLE,
  `Id` INT,
  `RackCode` INT,
  `FreeSchemeCode` INT,
  `ProductDiscPercent` DOUBLE,
  `OrderQuantity` DOUBLE,
  `SplitLevel` TINYINT UNSIGNED,
  `POBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `BatchLocked` TINYINT UNSIGNED,
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FreeStockInSchemes` DOUBLE,
  `DiscountStockInSchemes` DOUBLE,
  `CESSAmount` DOUBLE,
  `TradeDiscPercent` DOUBLE,
  `GiftVoucherRange` VARCHAR(255),
  `ExpectedOutputQuantity` DOUBLE,
  `PendingQuantity` DOUBLE,
  `WastageQuantity` DOUBLE,
  `BarcodePrinted` TINYINT UNSIGNED,
  `OriginalPurchaseUnit` DOUBLE,
  `OriginalSaleUnit` DOUBLE,
  `UniqueRefNumber` VARCHAR(255),
  `UniqueRefDate` DATETIME,
  `AdjustedTempStock` DOUBLE,
  `GiftCardRange` VARCHAR(255),
  `BatchSerialNumbers` VARCHAR(255),
  `AdditionalCost` DOUBLE,
  `OriginalItemCost` DOUBLE,
  `NewProductGroupId` INT,
  `ProductName` VARCHAR(255),
  `CategoryCode` VARCHAR(255),
  `SubCategoryCode` VARCHAR(255),
  `SubClassCode` VARCHAR(255)
);

-- TempSaveDetailforSales
CREATE TABLE IF NOT EXISTS `TempSaveDetailforSales` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Productcode` INT,
  `Producttype` INT,
  `Schedulecode` INT,
  `Productalternatecodes` VARCHAR(255),
  `Billnumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `ID` INT,
  `Transactiondate` DATETIME,
  `Quantity` DOUBLE,
  `Batchcode` INT,
  `Batchdescription` TEXT,
  `Expirydate` DATETIME,
  `Schemecode` INT,
  `Freequantity` DOUBLE,
  `FreeProductCode` INT,
  `FreeBatchCode` INT,
  `Taxid` INT,
  `Discountamount` DOUBLE,
  `Taxamount` DOUBLE,
  `Transactionamount` DOUBLE,
  `Itemcost` DOUBLE,
  `Transactionvalidity` INT,
  `Transactiontime` DATETIME,
  `Adjustmenttype` INT,
  `Remarks` TEXT,
  `MRP` DOUBLE,
  `MRPTotal` DOUBLE,
  `Discounteligible` INT,
  `Rate` DOUBLE,
  `Locationid` INT,
  `Purchaseunit` DOUBLE,
  `Saleunit` DOUBLE,
  `Dosageinfo` VARCHAR(255),
  `Wastage` DOUBLE,
  `Repackqty` DOUBLE,
  `Cashdiscount` FLOAT,
  `Salestaxcode` INT,
  `PurchaseTaxCode` INT,
  `CST` FLOAT,
  `Username` VARCHAR(255),
  `Surchargebeforetax` DOUBLE,
  `Surchargeaftertax` DOUBLE,
  `Rstamt` DOUBLE,
  `TaxonMRP` DOUBLE,
  `Tngstamount` DOUBLE,
  `SconST` DOUBLE,
  `PriceLevel` INT,
  `Billpromotioncode` INT,
  `Otherdiscount` DOUBLE,
  `Lastadjustmentdate` DATETIME,
  `IsTaxInclusive` TINYINT(1),
  `IsTaxBeforeDiscount` TINYINT(1),
  `ConversionFactor` VARCHAR(255),
  `StockNotAffected` TINYINT(1),
  `AdjustmentMode` VARCHAR(255),
  `ReferenceNumber` VARCHAR(255),
  `ReferenceDate` DATETIME,
  `IsStatisticsUpdated` TINYINT(1),
  `BulkRate` DOUBLE,
  `BulkQuantity` DOUBLE,
  `PurchasePrice` DOUBLE,
  `RetailerPrice` DOUBLE,
  `UnitRate` DOUBLE,
  `ManufacturingDate` DATETIME,
  `FreeProductGroupID` INT,
  `FreeTag` INT,
  `FreeVatAmount` DOUBLE,
  `SalePrice` DOUBLE,
  `DiscountPercentage` DOUBLE,
  `MarginPercentage` DOUBLE,
  `ExciseDuty` DOUBLE,
  `ManufacturerCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `SaveTag` INT,
  `ModificationCount` INT,
  `LooseQuantity` DOUBLE,
  `DiscountStock` DOUBLE,
  `AdjustmentId` TINYINT UNSIGNED,
  `ReworkedSalePrice` DOUBLE,
  `IsDiscountAmount` TINYINT(1),
  `FreeStockCheck` TINYINT(1),
  `DiscountStockCheck` TINYINT(1),
  `CostofSales` DOUBLE,
  `CSTCode` INT,
  `TempID` INT,
  `IsBatchLocked` TINYINT(1),
  `BatchLockReleasedDate` DATETIME,
  `BatchLockReleasedUser` VARCHAR(255),
  `FreeGroupID4Printing` INT,
  `FreeRow` TINYINT(1),
  `ReturnQuantity` DOUBLE,
  `ReturnFreeQuantity` DOUBLE,
  `RefBillNumber` VARCHAR(255),
  `RefBillDate` DATETIME,
  `SalesManCode` INT,
  `Customertype` INT,
  `ReworkedMRP` DOUBLE,
  `OrderQty` DOUBLE,
  `CESSAmount` DOUBLE,
  `ReasonId` INT,
  `Lockbatch` TINYINT(1),
  `DontConsiderInOrder` TINYINT(1),
  `AlertForNegativeStock` TINYINT UNSIGNED,
  `BatchExciseDuty` DOUBLE,
  `Multi_SalesRep` VARCHAR(255),
  `Length` DOUBLE,
  `Breadth` DOUBLE,
  `NoOfPieces` DOUBLE
);

-- TempsaveHeader4Indent
CREATE TABLE IF NOT EXISTS `TempsaveHeader4Indent` (
  `IndentSeries` VARCHAR(255),
  `IndentNumber` INT,
  `IndentDate` DATETIME,
  `IndentTime` DATETIME,
  `TerminalNumber` INT,
  `NetGross` DOUBLE,
  `NetTax` DOUBLE,
  `NetQuantity` DOUBLE,
  `UserCode` INT,
  `LocationID` INT,
  `TransactionValidity` INT,
  `StoreCode` INT,
  `WarehouseCode` INT,
  `TransNo` VARCHAR(255),
  `TransID` INT,
  `UserName` VARCHAR(255),
  `CancelledOn` DATETIME,
  `CancelledBy` VARCHAR(255)
);

-- TempSaveHeaderForPurchase
CREATE TABLE IF NOT EXISTS `TempSaveHeaderForPurchase` (
  `Ponumber` INT,
  `Podate` DATETIME,
  `Grnnumber` INT,
  `Grndate` DATETIME,
  `Suppliercode` VARCHAR(255),
  `Discountpercentage` DOUBLE,
  `Discountamount` DOUBLE,
  `ProductDiscount` DOUBLE,
  `Invoicenumber` VARCHAR(255),
  `Invoiceamount` DOUBLE,
  `Invoicedate` DATETIME,
  `Duedate` DATETIME,
  `Grossamount` DOUBLE,
  `Netamount` DOUBLE,
  `Nettax` DOUBLE,
  `Otherdebits` DOUBLE,
  `Othercredits` DOUBLE,
  `Invoicestatus` VARCHAR(255),
  `Cancelleddate` DATETIME,
  `Remarks` TEXT,
  `Transactiontime` DATETIME,
  `UserName` VARCHAR(255),
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `InvoiceSeries` VARCHAR(255),
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `Rod` DOUBLE,
  `Mode` VARCHAR(255),
  `ModifyNumber` INT,
  `ReturnType` TINYINT UNSIGNED,
  `SeriesTransID` TINYINT UNSIGNED,
  `PaymentMode` TINYINT(1),
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `DivisionCode` VARCHAR(255),
  `TransItSaveTag` TINYINT(1),
  `TransNo` VARCHAR(255),
  `TotalFreeQty` DOUBLE,
  `OverAllMargin` DOUBLE,
  `PoBased` TINYINT(1),
  `TransactionValidity` TINYINT(1),
  `POTransNo` VARCHAR(255),
  `CancelRemark` VARCHAR(255),
  `TotMarginPercentage` DOUBLE,
  `TotMarginValue` DOUBLE,
  `ProductionCentreCode` INT,
  `OtherAdditionalCost` DOUBLE
);

-- TempSaveHeaderforSales
CREATE TABLE IF NOT EXISTS `TempSaveHeaderforSales` (
  `SeriesTransID` INT,
  `Terminalnumber` INT,
  `Billdate` DATETIME,
  `Billnumber` INT,
  `BNumber` VARCHAR(255),
  `SeriesName` VARCHAR(255),
  `Billtime` DATETIME,
  `Discountamount` DOUBLE,
  `Discountpercentage` DOUBLE,
  `Billamount` DOUBLE,
  `Salesmancode` INT,
  `Username` VARCHAR(255),
  `Customercode` VARCHAR(255),
  `Customername` VARCHAR(255),
  `Doctorcode` INT,
  `Doctorname` VARCHAR(255),
  `Additionalinformation` VARCHAR(255),
  `Creditcardnumber` VARCHAR(255),
  `Creditcardinformation` VARCHAR(255),
  `Transactionvalidity` INT,
  `Cancelleddate` DATETIME,
  `Address` VARCHAR(255),
  `Amounttendered` DOUBLE,
  `OrderID` INT,
  `Cardtype` INT,
  `Couponvalue` DOUBLE,
  `Margin` DOUBLE,
  `Usercancelled` VARCHAR(255),
  `Cancelledtime` DATETIME,
  `Namemodified` INT,
  `Rstpercentage` DOUBLE,
  `Rstamount` DOUBLE,
  `Deliverytype` INT,
  `Patientname` VARCHAR(255),
  `Deliveryperson` VARCHAR(255),
  `Returnbillnumber` VARCHAR(255),
  `Returnbilldate` DATETIME,
  `Chargecode1` VARCHAR(255),
  `Chargeamount1` DOUBLE,
  `Chargepercentage1` DOUBLE,
  `Chargecode2` VARCHAR(255),
  `Chargeamount2` DOUBLE,
  `Chargepercentage2` DOUBLE,
  `Servicechargepercentage` DOUBLE,
  `Servicechargeamount` DOUBLE,
  `Lastsaledate` DATETIME,
  `Totalitems` INT,
  `Totalquantity` DOUBLE,
  `Locationid` INT,
  `ROD` FLOAT,
  `Splitcashamt` DOUBLE,
  `Splitcardamt` DOUBLE,
  `Splitcouponamt` DOUBLE,
  `Splitcreditamt` DOUBLE,
  `Totalsavings` DOUBLE,
  `GrossAmount` DOUBLE,
  `TaxAmount` DOUBLE,
  `AdjustedReturnValue` DOUBLE,
  `DueDate` DATETIME,
  `OrderNumber` VARCHAR(255),
  `OrderDate` DATETIME,
  `BankCode` INT,
  `OtherCredit` DOUBLE,
  `OtherDebit` DOUBLE,
  `TotalFreeQty` DOUBLE,
  `FirstSalesAmount` DOUBLE,
  `FirstSalesTax` DOUBLE,
  `SecondSalesAmount` DOUBLE,
  `SecondSalesTax` DOUBLE,
  `DivisionCode` VARCHAR(255),
  `SaveTag` INT,
  `ModificationCount` INT,
  `ProductDiscountAmount` DOUBLE,
  `CreditNoteAmount` DOUBLE,
  `DebitNoteAmount` DOUBLE,
  `CSTType` INT,
  `IsBatchLocked` TINYINT(1),
  `Remarks` TEXT,
  `CheckFreeStockInBill` TINYINT(1),
  `CheckBatchFreeStock` TINYINT(1),
  `AreaCode` INT,
  `ExciseDutyPercentage` INT,
  `AckConfirmationdate` DATETIME,
  `AckConfirmationUser` VARCHAR(255),
  `BatchReleasedDate` DATETIME,
  `BatchReleasedUser` VARCHAR(255),
  `FAUpdatedStatus` TINYINT(1),
  `FACancelledStatus` TINYINT(1),
  `IssuedDate` DATETIME,
  `IssuedUser` VARCHAR(255),
  `TableSeries` VARCHAR(255),
  `CustomerPhone` VARCHAR(255),
  `Advance` DOUBLE,
  `NoOfGuest` INT,
  `HallCode` INT,
  `PayStatus` INT,
  `Cashier` VARCHAR(255),
  `SystemName` VARCHAR(255),
  `SplitGVAmount` DOUBLE,
  `SplitCCNAmount` DOUBLE,
  `ProductionCentreCode` INT,
  `IsCCN` TINYINT(1),
  `SplitPointsAmount` DOUBLE,
  `SplitGCAmount` DOUBLE,
  `CompanyCode` INT,
  `InsuranceCompanyCode` INT
);

-- TempSavePurchaseCreditDebitInfo
CREATE TABLE IF NOT EXISTS `TempSavePurchaseCreditDebitInfo` (
  `ID` INT,
  `GrnNumber` INT,
  `GrnDate` DATETIME,
  `CreditDebitId` INT,
  `Amount` DOUBLE,
  `TransDateTime` DATETIME,
  `InvStatus` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedBy` VARCHAR(255),
  `ModifyCount` INT,
  `TempSaveTag` TINYINT UNSIGNED,
  `DcSaveTag` TINYINT(1),
  `InvoiceSeries` VARCHAR(255),
  `SeriesTransID` TINYINT UNSIGNED,
  `TransNo` VARCHAR(255)
);

-- TenderDetail
CREATE TABLE IF NOT EXISTS `TenderDetail` (
  `DocumentNo` INT,
  `ProductCode` INT,
  `SupplierCode` VARCHAR(255),
  `DivisionCode` VARCHAR(255),
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `PreviousToDate` DATETIME,
  `PurchasePrice` DOUBLE,
  `TenderPrice` DOUBLE,
  `TenderQty` DOUBLE,
  `PreviousTenderQty` DOUBLE,
  `ProductLicenseNumber` VARCHAR(255),
  `Remarks` TEXT,
  `Packingcode` INT,
  `unitcode` INT,
  `Countrycode` INT,
  `TotalOrderQty` DOUBLE,
  `TotalReceivedQty` DOUBLE
);

-- Tenderheader
CREATE TABLE IF NOT EXISTS `TenderHeader` (
  `TenderNo` VARCHAR(255),
  `DocumentNo` INT,
  `FromDate` DATETIME,
  `ToDate` DATETIME,
  `CustomerCategory` INT,
  `Remarks` TEXT,
  `SupplierCode` VARCHAR(255),
  `CreatedBy` VARCHAR(255),
  `CreatedOn` DATETIME,
  `LastModifiedBy` VARCHAR(255),
  `LastModifiedOn` DATETIME,
  `ReferenceNo` VARCHAR(255),
  `TenderDate` DATETIME,
  `Isactive` TINYINT(1)
);

-- Terminal
CREATE TABLE IF NOT EXISTS `Terminals` (
  `Terminalnumber` INT,
  `Billtype` VARCHAR(255),
  `Lastbill` INT,
  `Description` TEXT
);

-- ThemeMaster
CREATE TABLE IF NOT EXISTS `ThemesMaster` (
  `ThemeID` INT,
  `ThemeDescription` TEXT,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `MenuBackColor1` VARCHAR(255),
  `MenuBackColor2` VARCHAR(255),
  `DefaultMenuBackColor1` VARCHAR(255),
  `DefaultMenuBackColor2` VARCHAR(255),
  `MenuForeColor1` VARCHAR(255),
  `MenuForeColor2` VARCHAR(255),
  `DefaultMenuForeColor1` VARCHAR(255),
  `DefaultMenuForeColor2` VARCHAR(255),
  `SelectedMenuBackColor1` VARCHAR(255),
  `SelectedMenuBackColor2` VARCHAR(255),
  `DefaultSelectedMenuBackColor1` VARCHAR(255),
  `DefaultSelectedMenuBackColor2` VARCHAR(255),
  `SelectedMenuForeColor1` VARCHAR(255),
  `SelectedMenuForeColor2` VARCHAR(255),
  `DefaultSelectedMenuForeColor1` VARCHAR(255),
  `DefaultSelectedMenuForeColor2` VARCHAR(255),
  `MenuSeparatorColor1` VARCHAR(255),
  `MenuSeparatorColor2` VARCHAR(255),
  `DefaultMenuSeparatorColor1` VARCHAR(255),
  `DefaultMenuSeparatorColor2` VARCHAR(255)
);

-- ThemeSetting4Control
CREATE TABLE IF NOT EXISTS `ThemeSetting4Controls` (
  `ThemeID` INT,
  `MenuGroupID` INT,
  `ControlType` VARCHAR(255),
  `ControlName` VARCHAR(255),
  `BackColor1` VARCHAR(255),
  `DefaultBackColor1` VARCHAR(255),
  `BackColor2` VARCHAR(255),
  `DefaultBackColor2` VARCHAR(255),
  `ForeColor` VARCHAR(255),
  `DefaultForeColor` VARCHAR(255),
  `Style` VARCHAR(255),
  `Height` DOUBLE,
  `width` DOUBLE,
  `FixedColumnColor` VARCHAR(255),
  `DefaultFixedColumnColor` VARCHAR(255),
  `DynamicColumnColor` VARCHAR(255),
  `DefaultDynamicColumnColor` VARCHAR(255),
  `AutoSuggestBackColor` VARCHAR(255),
  `DefaultAutoSuggestBackColor` VARCHAR(255),
  `AutoSuggestForeColor` VARCHAR(255),
  `DefaultAutoSuggestForeColor` VARCHAR(255)
);

-- ThemeSetting4Form
CREATE TABLE IF NOT EXISTS `ThemeSetting4Forms` (
  `ThemeID` INT,
  `MenuGroupID` INT,
  `BackColor` VARCHAR(255),
  `DefaultBackColor` VARCHAR(255),
  `FixedLabelBackColor` VARCHAR(255),
  `DefaultFixedLabelBackColor` VARCHAR(255),
  `FixedLabelForeColor` VARCHAR(255),
  `DefaultFixedLabelForeColor` VARCHAR(255),
  `DynamicLabeBacklColor` VARCHAR(255),
  `DefaultDynamicLabelBackColor` VARCHAR(255),
  `DynamicLabelForeColor` VARCHAR(255),
  `DefaultDynamicLabelForeColor` VARCHAR(255),
  `HeaderLabelBackColor` VARCHAR(255),
  `DefaultHeaderLabelBackColor` VARCHAR(255),
  `HeaderLabelForeColor` VARCHAR(255),
  `DefaultHeaderLabelForeColor` VARCHAR(255)
);

-- TillInformation
CREATE TABLE IF NOT EXISTS `TillInformation` (
  `ShiftNumber` INT,
  `TerminalNumber` INT,
  `UserName` VARCHAR(255),
  `StartDate` DATETIME,
  `StartTime` DATETIME,
  `EndDate` DATETIME,
  `EndTime` DATETIME,
  `OpeningBalance` DOUBLE,
  `Status` TINYINT(1),
  `IsCashier` TINYINT(1),
  `CashInHand` DOUBLE,
  `TotalCashPickup` DOUBLE,
  `CashSales` DOUBLE,
  `CreditSales` DOUBLE,
  `CardSales` DOUBLE,
  `CouponSales` DOUBLE,
  `CashPayments` DOUBLE,
  `CashReceipts` DOUBLE,
  `ChequePayments` DOUBLE,
  `ChequeReceipts` DOUBLE,
  `CardPayments` DOUBLE,
  `CardReceipts` DOUBLE,
  `DDPayments` DOUBLE,
  `DDReceipts` DOUBLE,
  `OtherPayments` DOUBLE,
  `OtherReceipts` DOUBLE,
  `PettyCashIn` DOUBLE,
  `PettyCashOut` DOUBLE,
  `TotalCoupons` INT,
  `TotalCards` INT,
  `TotalCheques` INT,
  `TotalDD` INT,
  `DeclarationTime` DATETIME,
  `CashDenomination` VARCHAR(255),
  `CashRemitted` DOUBLE,
  `CardValueRemitted` DOUBLE,
  `CouponValueRemitted` DOUBLE,
  `ChequeValueRemitted` DOUBLE,
  `DDValueRemitted` DOUBLE,
  `CardsRemitted` INT,
  `CouponsRemitted` INT,
  `ChequesRemitted` INT,
  `DDRemitted` INT,
  `ChequeSales` DOUBLE,
  `GiftVouchersSales` DOUBLE,
  `GiftsRemitted` INT,
  `GiftsValueRemitted` DOUBLE,
  `CCNSales` DOUBLE,
  `CCNRemitted` INT,
  `CCNValueRemitted` DOUBLE,
  `UnSettledBills` INT,
  `UnSettledBillsValue` DOUBLE,
  `GiftCardsSales` DOUBLE,
  `GiftCardsRemitted` INT,
  `GiftCardsValueRemitted` DOUBLE,
  `PointsSales` DOUBLE,
  `PointsValueRemitted` DOUBLE,
  `CashSalesReturn` DOUBLE,
  `CreditSalesReturn` DOUBLE,
  `CCNSalesReturn` DOUBLE,
  `Refund` DOUBLE,
  `PrevShiftSettledBills` INT,
  `PrevShiftSettledBillsValue` DOUBLE,
  `AdvanceAmount` DOUBLE
);

-- ToonLabel
CREATE TABLE IF NOT EXISTS `ToonLabel` (
  `ToonLabelCode` INT NOT NULL,
  `ToonLabelDescription` TEXT,
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  PRIMARY KEY (`ToonLabelCode`)
);

-- CustomerTrans
CREATE TABLE IF NOT EXISTS `CustomerTrans` (
  `Customercode` INT NOT NULL,
  `MonthOfStatistics` DATETIME NOT NULL,
  `OpeningBalance` DOUBLE,
  `ClosingBalance` DOUBLE,
  `MonthPurchase` DOUBLE,
  `YearPurcahase` DOUBLE,
  `DayPurchase` DOUBLE,
  `LastBillDate` VARCHAR(255),
  `LastBillNumber` VARCHAR(255),
  `LastBillAmount` DOUBLE,
  `NoofPendingCheques` DOUBLE,
  `PendingChequeValues` DOUBLE,
  `NoofPendingBill` DOUBLE,
  `Costofsale` DOUBLE,
  `PointAvaliable` DOUBLE,
  `PointsCollected` DOUBLE,
  `OpeningPoints` DOUBLE,
  `PointsRedeemed` DOUBLE,
  `TransactionID` INT,
  `NoofPendingDC` INT,
  `PendingDCValue` DOUBLE,
  `NoOfunAdjustedReturn` INT,
  `UnAdjustedReturnValue` DOUBLE,
  `NoOfPendingCreditDebitNote` INT,
  `PendingCreditDebitNoteValue` DOUBLE,
  `DailySalesValue` DOUBLE,
  `DailySalesVAT` DOUBLE,
  `MonthlySalesValue` DOUBLE,
  `MonthlySalesVAT` DOUBLE,
  `YearlySalesValue` DOUBLE,
  `YearlySalesVAT` DOUBLE,
  `PendingAcknowledgementQty` DOUBLE,
  `PendingAcknowledgementValue` DOUBLE,
  `LastAckDate` DATETIME,
  `LastAckNumber` VARCHAR(255),
  `LastAckValue` DOUBLE,
  `LastCusAdjDate` DATETIME,
  `LastCusAdjNumber` VARCHAR(255),
  `LastCusAdjValue` DOUBLE,
  PRIMARY KEY (`Customercode`, `MonthOfStatistics`)
);

-- Customerreminder
CREATE TABLE IF NOT EXISTS `Customerreminder` (
  `CustomerCode` INT,
  `LastBillDate` DATETIME,
  `LastBillNumber` VARCHAR(255),
  `NextRemainderDate` DATETIME
);

-- TransactionMaster
CREATE TABLE IF NOT EXISTS `TransactionMaster` (
  `TransID` INT,
  `TransDescription` TEXT
);

-- TransferTrans
CREATE TABLE IF NOT EXISTS `TransferTrans` (
  `ID` INT,
  `Outletcode` VARCHAR(255),
  `TransferType` INT,
  `TransferDate` DATETIME,
  `TransferTime` DATETIME,
  `FileType` INT,
  `FileName` VARCHAR(255),
  `FileSize` INT,
  `Sentto` VARCHAR(255),
  `Receivedfrom` VARCHAR(255),
  `Remarks` TEXT
);

-- Transport
CREATE TABLE IF NOT EXISTS `TransportMaster` (
  `TransportCode` VARCHAR(255),
  `TransportName` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `CityCode` INT,
  `Pincode` VARCHAR(255),
  `PhoneNumber` VARCHAR(255),
  `MobileNumber` VARCHAR(255),
  `ContactPerson` VARCHAR(255),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `IsActive` TINYINT(1),
  `Masterid` INT
);

-- TransportDetails
CREATE TABLE IF NOT EXISTS `TransportDetails` (
  `SeriesTransId` INT,
  `BillDate` DATETIME,
  `BillNumber` VARCHAR(255),
  `BillTime` DATETIME,
  `BillAmount` DOUBLE,
  `TransportCode` VARCHAR(255),
  `WayBillNumber` VARCHAR(255),
  `WayBillDate` DATETIME,
  `NoofParcels` VARCHAR(255),
  `GrossWeight` DOUBLE,
  `NoofDaysClearance` INT,
  `NoofDaysClearanceWithInterest` INT,
  `DueDate` DATETIME,
  `ChequeDate` DATETIME,
  `ChequeNumber` INT,
  `ChequeAmount` DOUBLE,
  `Remarks` TEXT,
  `LastModifiedUser` VARCHAR(255),
  `LastModifiedDate` DATETIME,
  `CustomerBankCode` INT,
  `Status` TINYINT UNSIGNED,
  `PrintCount` INT
);

-- TTrans
CREATE TABLE IF NOT EXISTS `TTrans` (
  `BProductCode` INT,
  `BProductName` VARCHAR(255),
  `Strength` VARCHAR(255),
  `UnitDescription` TEXT,
  `BulkDescription` TEXT,
  `ManufacturerCode` INT,
  `MRP` DOUBLE,
  `Ref1` VARCHAR(255),
  `Ref2` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME
);

-- UnitDescription
CREATE TABLE IF NOT EXISTS `UnitDescription` (
  `Unitcode` INT NOT NULL,
  `Unitdescription` TEXT,
  `CreationDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `OldCode` VARCHAR(255),
  PRIMARY KEY (`Unitcode`)
);

-- UOM
CREATE TABLE IF NOT EXISTS `UOM` (
  `UOMCode` INT NOT NULL,
  `Description` TEXT,
  `Abbreviation` VARCHAR(255),
  `IsActive` TINYINT(1),
  `CreatedbyUser` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedbyUser` VARCHAR(255),
  `ModifiedDate` DATETIME,
  PRIMARY KEY (`UOMCode`)
);

-- User
CREATE TABLE IF NOT EXISTS `Users` (
  `Username` VARCHAR(255) NOT NULL,
  `RoleId` INT,
  `Password` VARCHAR(255),
  `Address1` VARCHAR(255),
  `Address2` VARCHAR(255),
  `Address3` VARCHAR(255),
  `Citycode` INT,
  `State` VARCHAR(255),
  `Pincode` VARCHAR(255),
  `Telephone` VARCHAR(255),
  `Email` VARCHAR(255),
  `Configurationfile` VARCHAR(255),
  `Disableuser` TINYINT(1),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `isActive` TINYINT(1),
  `MasterId` INT,
  `SystemName` VARCHAR(255),
  `PosPassword` VARCHAR(255),
  `UserType` INT,
  PRIMARY KEY (`Username`)
);

-- UserAuthentication
CREATE TABLE IF NOT EXISTS `UserAuthentication` (
  `UserName` VARCHAR(255),
  `AccessDate` DATETIME,
  `AccessTime` DATETIME,
  `Loginuser` VARCHAR(255),
  `Remarks` TEXT,
  `ModuleId` SMALLINT,
  `Reason` SMALLINT,
  `RefNo` VARCHAR(255),
  `RefDate` DATETIME,
  `MasterType` INT,
  `MasterCode` VARCHAR(255),
  `MasterName` VARCHAR(255),
  `SeriesTransID` INT,
  `OptionGroupID` INT,
  `ParameterID` INT
);

-- VATOutputBreakup
CREATE TABLE IF NOT EXISTS `VATOutputBreakup` (
  `SeriesTransID` INT,
  `BNumber` VARCHAR(255),
  `BillDate` DATETIME,
  `CustomerCode` INT,
  `TaxCode` INT,
  `TaxDescription` TEXT,
  `GrossAmount` DOUBLE,
  `VATAmount` DOUBLE,
  `NetAmount` DOUBLE,
  `ProductLevelDiscount` DOUBLE,
  `OverallDiscount` DOUBLE,
  `CSTAmount` DOUBLE,
  `TransactionValidity` INT
);

-- VehicleMaster
CREATE TABLE IF NOT EXISTS `VehicleMaster` (
  `VehicleCode` INT NOT NULL,
  `VehicleName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `VehicleTypeCode` INT,
  `SalesRepCode` INT,
  `StartingKM` DOUBLE,
  `EndingKM` DOUBLE,
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  `AcceptRemarks` TINYINT(1),
  PRIMARY KEY (`VehicleCode`)
);

-- VehicleType
CREATE TABLE IF NOT EXISTS `VehicleType` (
  `VehicleTypeCode` INT NOT NULL,
  `VehicleTypeName` VARCHAR(255),
  `Abbreviation` VARCHAR(255),
  `CreationDate` DATETIME,
  `ModifiedDate` DATETIME,
  `CreatedbyUser` VARCHAR(255),
  `ModifiedbyUser` VARCHAR(255),
  `IsActive` TINYINT(1),
  PRIMARY KEY (`VehicleTypeCode`)
);

-- WantedBook
CREATE TABLE IF NOT EXISTS `WantedBook` (
  `ProductCode` INT,
  `Qty` DOUBLE,
  `StartDate` DATETIME,
  `StartTime` DATETIME,
  `LastDate` DATETIME,
  `LastTime` DATETIME,
  `WantedCount` INT
);

-- WantedBookPrinting
CREATE TABLE IF NOT EXISTS `WantedBookPrint` (
  `Productcode` INT,
  `Mfrcode` VARCHAR(255),
  `Divisioncode` VARCHAR(255),
  `Suppliercode` VARCHAR(255),
  `Orderqty` DOUBLE,
  `Lastorderdate` DATETIME,
  `Unit` VARCHAR(255),
  `Unitdescription` TEXT,
  `Purchaseprice` DOUBLE,
  `Purchasetax` VARCHAR(255),
  `MRP` DOUBLE,
  `Printeduser` VARCHAR(255),
  `Printeddate` DATETIME
);

-- WarehouseStock
CREATE TABLE IF NOT EXISTS `WarehouseStock` (
  `BalanceQuantity` INT
);

-- WindowsPrintDesign
CREATE TABLE IF NOT EXISTS `WindowsPrintDesign` (
  `SettingNo` INT,
  `Design` VARCHAR(255)
);

-- MarqueeSetting
CREATE TABLE IF NOT EXISTS `MarqueeSettings` (
  `Id` INT,
  `MId` INT,
  `MarqueeName` VARCHAR(255),
  `OptionDescription` TEXT,
  `Status` TINYINT(1),
  `ColorofText` VARCHAR(255),
  `OptionValue` VARCHAR(255),
  `ScheduleOption` TINYINT UNSIGNED,
  `ScheduleValue` TINYINT UNSIGNED,
  `Effect` TINYINT UNSIGNED,
  `SPName` VARCHAR(255),
  `SPParameter` VARCHAR(255),
  `SPParamValue` VARCHAR(255),
  `SizeOfText` TINYINT UNSIGNED,
  `StyleOfText` TINYINT UNSIGNED,
  `Mode` TINYINT UNSIGNED
);

-- MasterAutolist
CREATE TABLE IF NOT EXISTS `MasterAutolist` (
  `FormId` INT NOT NULL,
  `FieldId` INT NOT NULL,
  `FieldOrder` INT,
  `FieldName` VARCHAR(255),
  `DefaultFieldCaption` VARCHAR(255),
  `FieldCaption` VARCHAR(255),
  `DefaultVisibility` TINYINT(1),
  `Visible` TINYINT(1),
  `DefaultWidth` DOUBLE,
  `Width` DOUBLE,
  `DefaultSearchMode` TINYINT(1),
  `SearchMode` TINYINT(1),
  `IsHide` TINYINT(1),
  `UpdAutolist` TINYINT(1),
  `CustomizeFieldOrder` INT,
  PRIMARY KEY (`FieldId`, `FormId`)
);

-- MasterCorrection
CREATE TABLE IF NOT EXISTS `mastercorrections` (
  `SNo` INT,
  `FormID` INT,
  `FieldID` VARCHAR(255),
  `FieldName` VARCHAR(255),
  `username` VARCHAR(255),
  `LastAccessedTime` DATETIME
);

-- PhysicalInventoryDetail
CREATE TABLE IF NOT EXISTS `PhysicalInventoryDetails` (
  `ID` INT,
  `InventoryNumber` INT,
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `Saleunit` DOUBLE,
  `SalePrice` DOUBLE,
  `MRP` DOUBLE,
  `LocationId` INT,
  `Stock` DOUBLE,
  `SaleTaxcode` INT,
  `PurchaseTaxcode` INT,
  `PurchaseUnit` DOUBLE,
  `PurchasePrice` DOUBLE
);

-- PhysicalInventoryEntry
CREATE TABLE IF NOT EXISTS `PhysicalInventoryEntry` (
  `ID` INT,
  `InventoryNumber` INT,
  `RackNumber` VARCHAR(255),
  `ProductCode` INT,
  `BatchCode` INT,
  `BatchDescription` TEXT,
  `ExpiryDate` DATETIME,
  `SaleUnit` DOUBLE,
  `SalePrice` DOUBLE,
  `MRP` DOUBLE,
  `LocationID` INT,
  `Attribute1` VARCHAR(255),
  `Attribute2` VARCHAR(255),
  `Attribute3` VARCHAR(255),
  `Attribute4` VARCHAR(255),
  `Attribute5` VARCHAR(255),
  `CountedStock` DOUBLE,
  `SaleTaxcode` INT,
  `PurchaseTaxcode` INT,
  `PurchaseUnit` DOUBLE,
  `PurchasePrice` DOUBLE
);

-- PhysicalInventoryRack
CREATE TABLE IF NOT EXISTS `PhysicalInventoryRack` (
  `ID` INT,
  `InventoryNumber` INT,
  `RackNumber` VARCHAR(255),
  `UserName` VARCHAR(255)
);

-- PickListLocation
CREATE TABLE IF NOT EXISTS `PickListLocation` (
  `MasterMode` INT,
  `Code` VARCHAR(255),
  `LocationId` INT,
  `RackCode` INT,
  `AutoOrder` INT
);

-- PickListMaster
CREATE TABLE IF NOT EXISTS `PickListMaster` (
  `LocationId` INT,
  `PLNumber` INT,
  `PLDate` DATETIME,
  `PLTime` DATETIME,
  `UserName` VARCHAR(255),
  `SalesItems` INT,
  `SalesQuantity` DOUBLE,
  `SalesGross` DOUBLE,
  `SalesTax` DOUBLE,
  `SalesAmount` DOUBLE,
  `ReturnItems` INT,
  `ReturnQuantity` DOUBLE,
  `ReturnGross` DOUBLE,
  `ReturnTax` DOUBLE,
  `ReturnAmount` DOUBLE,
  `FreeQty` INT,
  `TotalBills` INT,
  `TotalItems` INT,
  `TotalQuantity` DOUBLE,
  `TotalGross` DOUBLE,
  `TotalTax` DOUBLE,
  `TotalAmount` DOUBLE,
  `DeliveryDate` DATETIME,
  `DeliverySalesRep` INT,
  `IssuedSalesRep` INT,
  `VerifiedBy` VARCHAR(255),
  `NoOfPrintOuts` INT,
  `LastCopyUser` VARCHAR(255),
  `PickListRemarks` TEXT,
  `BillcancelledRemarks` TEXT,
  `BillModifiedRemarks` TEXT,
  `Transactionvalidity` TINYINT UNSIGNED,
  `GroupPLNumber` INT,
  `PrintCount` INT,
  `LocAssign` TINYINT UNSIGNED,
  `Bills` VARCHAR(255),
  `DeliveryArea` INT
);

CREATE TABLE IF NOT EXISTS `h_Batches` LIKE `Batches`;
CREATE TABLE IF NOT EXISTS `h_PurchaseCreditDebitInfo` LIKE `PurchaseCreditDebitInfo`;

-- The licence rows Fennoren.Secure and Fennoren.Crypt read and rewrite by position (one value a
-- row, in the order stored): BufferObj row i pairs with TypesTemp row (count - 1 - i).
CREATE TABLE IF NOT EXISTS `BufferObj` (
  `Info` VARCHAR(500)
);
CREATE TABLE IF NOT EXISTS `TypesTemp` (
  `Info` VARCHAR(500)
);

-- The free stock a bill took from each batch when free stock is kept per product
-- (dsp_ReduceBatchFreeStock writes it, dsp_AddBatchFreeStock gives it back; 024 deletes a
-- cancelled bill's rows by BillDate and BNumber).
CREATE TABLE IF NOT EXISTS `BillFreeDetails` (
  `BNumber` VARCHAR(255),
  `BillDate` DATETIME,
  `ProductCode` INT,
  `BatchCode` INT,
  `FreeStock` DOUBLE
);
