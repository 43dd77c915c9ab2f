-- A distributor's database as the PharmaNet web site (013, 021) reads it through the per-host
-- connection key of web.config (Helper.GetWSalConnection), MariaDB dialect.
-- Load with the mariadb client:  mariadb < db/distributor.sql
-- Optionparameter has the shape of the shop database's table (db/dshopaid.sql); the rows are the
-- keys the pages read with Helper.GetOptionParamValue. Rows already present are kept.

CREATE DATABASE IF NOT EXISTS `PNetDistributor`;
USE `PNetDistributor`;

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

INSERT IGNORE INTO `Optionparameter` (`Parameterkey`, `Parameterdescription`, `Parametervalue`) VALUES
  ('PnetDistCode', 'Universal customer code of this distributor in PharmaNet', 'W0001'),
  ('PnetDistAbbr', 'Short name of this distributor (executives log in as name@abbr)', 'DEMO'),
  ('DistAbbr', 'Short name of this distributor for executive registration', 'DEMO'),
  ('Website', 'Site the distributor pages belong to (Pharmanet asks for a member login)', 'Pharmanet'),
  ('ConnectionKey', 'Site the login report belongs to (Pharmanet asks for a member login)', 'Pharmanet'),
  ('WebOrderType', 'Order type passed to the index page', '2'),
  ('ShowChangePassword', '1 shows the change-password link to executives', '1'),
  ('ShowHomePageURL', '1 shows the home page link on the login page', '0'),
  ('HomePageURL', 'Home page link of the login page', ''),
  ('isOldCustomer', '1 for a distributor of the old executive scheme', '0'),
  ('PDivisionName', '0 lists divisions by number, 1 by name', '1'),
  ('PDuplicateCopy', '1 prints DUPLICATE COPY on executive statements', '0'),
  ('PReportDate', '1 prints the upload date on statements', '1'),
  ('POrderQty', '1 shows the order quantity column', '0'),
  ('PGridTitleAlignment', 'Alignment of the statement grid title', 'Center'),
  ('PGridViewTitle', '1 shows the statement grid title', '1'),
  ('PnetPrecision', 'Decimals of values in statements', '2'),
  ('PnetPrecision4Quantity', 'Decimals of quantities in statements', '0');
