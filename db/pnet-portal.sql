-- The PharmaNet portal (013 member pages, 012 admin pages) on the central database, MariaDB dialect.
-- Loaded after db/pnet.sql. Seeds only what a job cannot start without:
--  - one state, district, city and area: Register lists them, and a profile (Register in view or
--    modify mode) selects the member's own; no page enters them;
--  - the member that is the distributor db/distributor.sql names (PnetDistCode W0001,
--    PnetDistAbbr DEMO): user demo, password demo (stored as Helper.Encrypt gives it);
--  - a first admin user for the admin login (012 SignOut): user admin, password admin.
-- Rows already present are kept.

USE `PharmaNet`;

INSERT IGNORE INTO `PNetState` (`StateCode`, `StateName`) VALUES ('TN', 'Tamil Nadu');
INSERT IGNORE INTO `PNetDistrict` (`DistrictCode`, `DistrictName`, `StateCode`) VALUES (1, 'Chennai', 'TN');
INSERT IGNORE INTO `PNetCity` (`CityCode`, `CityName`, `DistrictCode`) VALUES (1, 'Chennai', 1);
INSERT IGNORE INTO `PNetArea` (`AreaCode`, `AreaName`, `CityCode`) VALUES (1, 'Central', 1);

INSERT INTO `PNetRegister` (`UserName`, `Password`, `ApplicationDate`, `SubscriberName`,
    `ChiefExecutiveName`, `MobileNo`, `Address1`, `Area`, `City`, `District`, `Pincode`, `State`,
    `StdCode`, `PhoneNo`, `EmailId`, `Software`, `LicenceNo`, `CustomerType`, `PlanType`,
    `PlanPeriod`, `PlanStartDate`, `PlanEndDate`, `UniversalCustomerCode`, `SoftwareVersion`,
    `Package`, `NoOfSystems`, `InternetConnection`, `OperatingSystem`, `Antivirus`, `ApprovedBy`,
    `IsActive`)
  SELECT 'demo', 'fbqj', CURDATE(), 'Demo Distributors', 'DEMO', '9000000000', '1 Main Road', 1, 1, 1,
         600001, 'TN', '044', '20000000', 'demo@mailhost.example', 1, 'LIC-1', 2, 1,
         12, CURDATE(), DATE_ADD(CURDATE(), INTERVAL 12 MONTH), 'W0001', 1,
         1, 1, 1, 1, 1, 'ADMIN', 1
   WHERE NOT EXISTS (SELECT 1 FROM `PNetRegister` WHERE `UserName` = 'demo');
INSERT IGNORE INTO `PNetMembers` (`UserCode`, `LicenseNumber`, `UserName`, `CreationDate`, `Address1`,
    `AreaCode`, `CityCode`, `DistrictCode`, `StateCode`, `ContactPerson`, `Phone`, `Email`, `CustomerType`)
  VALUES ('W0001', 'LIC-1', 'Demo Distributors', CURDATE(), '1 Main Road', 1, 1, 1, 'TN', 'DEMO',
          '9000000000', 'demo@mailhost.example', '2');

INSERT IGNORE INTO `PNetAdminUsers` (`UserName`, `Password`, `AuthorityLevel`) VALUES ('admin', 'caqdt', 1);

DELIMITER //

-- The newest products of the universal master, for the home page (013 Home).
CREATE OR REPLACE PROCEDURE `ssp_RecentProducts`()
BEGIN
  SELECT p.ProductCode, p.ProductName, m.ManuFacturerName AS ManufacturerName, p.CreationDate
    FROM UniversalProducts p
    LEFT JOIN PNetManufacturers m ON m.ManufacturerCode = p.ManufacturerCode
   ORDER BY p.CreationDate DESC, p.ProductCode DESC
   LIMIT 10;
END //

DELIMITER ;

