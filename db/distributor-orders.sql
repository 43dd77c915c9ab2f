-- A distributor's database (db/distributor.sql) as the PharmaNet suggestion boxes read it (013
-- GetAutoSuggestData: ProductList4Wholesalers, Division4WholeSaler), MariaDB dialect. Loaded after
-- db/distributor.sql (and db/dshopaid.sql). The distributor's divisions and products are tables of its
-- shop database: they take the shape db/dshopaid.sql gives them, and are created only when missing.
-- The procedures take @DB, the database the caller's connection names, and read its tables.

USE `PNetDistributor`;

CREATE TABLE IF NOT EXISTS `Divisions` LIKE `DShopaid`.`Divisions`;
CREATE TABLE IF NOT EXISTS `Products` LIKE `DShopaid`.`Products`;

DELIMITER //

-- Divisions of the distributor by name, ten a page.
CREATE OR REPLACE PROCEDURE `PnSp_GetDivision4Wholesaler`(IN `DB` VARCHAR(128), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  SET @pnKeyword = CONCAT(REPLACE(Keyword, '''''', ''''), '%');
  SET @pnSkip = (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SET @pnSql = CONCAT('SELECT d.DivisionName, d.DivisionCode FROM `', REPLACE(IFNULL(DB, DATABASE()), '`', '``'),
                      '`.Divisions d WHERE d.DivisionName LIKE ? ORDER BY d.DivisionName, d.DivisionCode LIMIT 10 OFFSET ?');
  PREPARE pnStmt FROM @pnSql;
  EXECUTE pnStmt USING @pnKeyword, @pnSkip;
  DEALLOCATE PREPARE pnStmt;
END //

-- Products of one division of the distributor by name, ten a page.
CREATE OR REPLACE PROCEDURE `PnSp_GetProduct4Wholesaler`(IN `DivCode` VARCHAR(255), IN `DB` VARCHAR(128), IN `Keyword` VARCHAR(255), IN `PageNo` INT)
BEGIN
  SET @pnDivCode = DivCode;
  SET @pnKeyword = CONCAT(REPLACE(Keyword, '''''', ''''), '%');
  SET @pnSkip = (GREATEST(IFNULL(PageNo, 1), 1) - 1) * 10;
  SET @pnSql = CONCAT('SELECT p.ProductName, p.ProductCode FROM `', REPLACE(IFNULL(DB, DATABASE()), '`', '``'),
                      '`.Products p WHERE p.DivisionCode = ? AND p.ProductName LIKE ? ORDER BY p.ProductName, p.ProductCode LIMIT 10 OFFSET ?');
  PREPARE pnStmt FROM @pnSql;
  EXECUTE pnStmt USING @pnDivCode, @pnKeyword, @pnSkip;
  DEALLOCATE PREPARE pnStmt;
END //

DELIMITER ;
