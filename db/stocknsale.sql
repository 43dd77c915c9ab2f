-- The tables the StockNSale web service (007) writes in a distributor's database (db/distributor.sql),
-- MariaDB dialect. Load after db/distributor.sql and db/dshopaid.sql (run.sh loads db/*.sql in name
-- order): a shop uploads rows of its own tables, so each master and ProductTrans has the shape of the
-- shop database's table (the row classes of 025 read every column of it). Tables already present are kept.
--   Manufacturers, Divisions, Products, Tax, FreeSchemes, ProductTrans: UpdateManufacturerMaster,
--     UpdateDivisionMaster, UpdateProductsMaster, UpdateTaxMaster, UpdateFreeSchemeMaster,
--     UpdateProductTrans, and ImportStockNSaleImport with that table name
--   DosStockNsaleImportDetail: one row an upload (GetLastSyncDate reads the last SyncDate of each table)
--   SupplierPendings: UpdateSupplierPendings with this table name (emptied, then the shop's rows): the
--     pending claims of each division, the columns the supplier-pendings report (021 RESupplierPendings,
--     through Pnsp_SupplierPendingIssue) shows; Days is counted from ClaimDate when read

USE `PNetDistributor`;
SET SESSION innodb_strict_mode = OFF;

CREATE TABLE IF NOT EXISTS `Manufacturers` LIKE `DShopaid`.`Manufacturers`;
CREATE TABLE IF NOT EXISTS `Divisions` LIKE `DShopaid`.`Divisions`;
CREATE TABLE IF NOT EXISTS `Products` LIKE `DShopaid`.`Products`;
CREATE TABLE IF NOT EXISTS `Tax` LIKE `DShopaid`.`Tax`;
CREATE TABLE IF NOT EXISTS `FreeSchemes` LIKE `DShopaid`.`FreeSchemes`;
CREATE TABLE IF NOT EXISTS `ProductTrans` LIKE `DShopaid`.`ProductTrans`;

CREATE TABLE IF NOT EXISTS `DosStockNsaleImportDetail` (
  `ImportedTable` VARCHAR(50) NOT NULL,
  `ImportDate` DATETIME,
  `SyncDate` DATETIME,
  KEY (`ImportedTable`, `SyncDate`)
);

CREATE TABLE IF NOT EXISTS `SupplierPendings` (
  `DivisionCode` VARCHAR(255),
  `ClaimDate` DATETIME,
  `ClaimNo` VARCHAR(255),
  `ClaimAmt` DOUBLE,
  `AdjAmt` DOUBLE,
  `Balance` DOUBLE,
  `Reference` VARCHAR(255),
  KEY (`DivisionCode`)
);
