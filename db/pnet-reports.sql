-- The PharmaNet distributor and executive pages (013 representative statement, reset password,
-- executive log, IndexLeftNew; 021 executive registration, approvals, approved executives, log-in
-- reports, messages) on the central database, MariaDB dialect. Loaded after db/pnet.sql.
-- Messages (021 Message, 013 IndexLeftNew) live here: the pages reach MessageDetails through
-- ConnectionString4SS. Procedures: the ones these pages call by name; parameter names are those
-- the callers give, and every column inside the bodies is qualified.
-- Executives: IsActive NULL counts as active, as the executive login reads it (ISNULL(IsActive,1)).

USE `PharmaNet`;

-- Messages between a wholesaler (From/To 'ADMIN') and its executives (their UserID). 021 Message
-- inserts without a column list (Type, From, To, Subject, Message, ViewState, ParentId, Date,
-- DivisionCode), so MessageID, numbered by the server, is an invisible column.
CREATE TABLE IF NOT EXISTS `MessageDetails` (
  `MessageID` INT NOT NULL AUTO_INCREMENT INVISIBLE,
  `Type` INT,
  `FromUser` VARCHAR(255),
  `ToUser` VARCHAR(255),
  `Subject` VARCHAR(255),
  `Message` TEXT,
  `ViewState` TINYINT,
  `ParentId` INT,
  `MessageDate` DATETIME,
  `DivisionCode` VARCHAR(50),
  PRIMARY KEY (`MessageID`)
);

DELIMITER //

-- Representative statements (013) ------------------------------------------------------------
-- The uploaded stock-and-sales figures of one manufacturer (PNetManufacturerwiseStockAndSale,
-- filled by 013 UpdateData), for the month holding Month, product by product.
CREATE OR REPLACE PROCEDURE `ssp_StockAndSalesStatementReport`(IN `MfrCode` VARCHAR(50), IN `Month` DATE)
BEGIN
  SELECT s.ProductCode, s.ProductName, s.OpeningStock, s.Receipt, s.PrevSale, s.Sales, s.SalesFree,
         s.Adjustment, s.ClosingStock, s.StockFree, s.StockValue, s.StockValueWithoutTax,
         s.SaleValue, s.SaleValueWithoutTax, s.PendingOrder
    FROM PNetManufacturerwiseStockAndSale s
   WHERE s.ManufacturerCode = MfrCode
     AND s.MonthOfStatistics >= DATE_FORMAT(`Month`, '%Y-%m-01')
     AND s.MonthOfStatistics < DATE_FORMAT(`Month`, '%Y-%m-01') + INTERVAL 1 MONTH
   ORDER BY s.ProductName, s.ProductCode;
END //

-- The same figures of one product, month by month (MonthOfStatistics as Mon-yyyy).
CREATE OR REPLACE PROCEDURE `ssp_StockAndSalesStatementReportProductwise`(IN `MfrCode` VARCHAR(50), IN `PCode` INT)
BEGIN
  SELECT DATE_FORMAT(s.MonthOfStatistics, '%b-%Y') AS MonthOfStatistics, s.OpeningStock, s.Receipt,
         s.PrevSale, s.Sales, s.SalesFree, s.Adjustment, s.ClosingStock, s.StockFree, s.StockValue,
         s.StockValueWithoutTax, s.SaleValue, s.SaleValueWithoutTax, s.PendingOrder
    FROM PNetManufacturerwiseStockAndSale s
   WHERE s.ManufacturerCode = MfrCode AND s.ProductCode = PCode
   ORDER BY s.MonthOfStatistics;
END //

-- Executive registration and approval (021) ---------------------------------------------------

-- How many requests the executive has already made to the distributor (PendingRequests refuses a
-- second one).
CREATE OR REPLACE PROCEDURE `PnSp_DistributorCheck`(IN `Code` VARCHAR(50), IN `Eid` INT)
BEGIN
  SELECT COUNT(*) AS LinkCount
    FROM ExecutiveDistributorLink l
   WHERE l.DistributorCode = Code AND l.ExecutiveID = Eid;
END //

-- The executive the wholesaler approved last, with the division it was approved for.
CREATE OR REPLACE PROCEDURE `PnSp_LastApprovedExecutive`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, a.DivisionCode, a.DivisionName, a.ApprovedOn
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
   ORDER BY a.ApprovedOn DESC, a.ModifiedOn DESC
   LIMIT 1;
END //

-- The wholesaler's approved executives, one row each, with the divisions they are approved for
-- (by name), the latest approved first. ApprovedExecutives shows UserID without its last character, which carries the
-- executive's IsActive (1 or 0) for the row's on/off switch.
CREATE OR REPLACE PROCEDURE `PnSp_AList4ApprovedExecutivesNew`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, r.CompanyName,
         GROUP_CONCAT(DISTINCT a.DivisionName ORDER BY a.DivisionName SEPARATOR ', ') AS DivisionName,
         r.Designation, CONCAT(IFNULL(r.UserID, ''), IFNULL(r.IsActive, 1)) AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
   GROUP BY r.ExecutiveID, r.Name, r.CompanyName, r.Designation, r.UserID, r.IsActive
   ORDER BY MAX(a.ApprovedOn) DESC, r.Name, r.ExecutiveID;
END //

-- The same list for ApprovedExecutivesNew, with the plain UserID and IsActive apart.
CREATE OR REPLACE PROCEDURE `PnSp_AList4ApprovedExecutivesNew1`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, r.CompanyName,
         GROUP_CONCAT(DISTINCT a.DivisionName ORDER BY a.DivisionName SEPARATOR ', ') AS DivisionName,
         r.Designation, r.UserID, IFNULL(r.IsActive, 1) AS IsActive
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
   GROUP BY r.ExecutiveID, r.Name, r.CompanyName, r.Designation, r.UserID, r.IsActive
   ORDER BY MAX(a.ApprovedOn) DESC, r.Name, r.ExecutiveID;
END //

-- The list as PnSp_AList4ApprovedExecutivesNew gives it, the divisions by number (option
-- PDivisionName = 0).
CREATE OR REPLACE PROCEDURE `PnSp_DivNoList4ApprovedExecutives`(IN `WCode` VARCHAR(50))
BEGIN
  SELECT r.ExecutiveID, r.Name, r.CompanyName,
         GROUP_CONCAT(DISTINCT a.DivisionCode ORDER BY a.DivisionCode SEPARATOR ', ') AS DivisionName,
         r.Designation, CONCAT(IFNULL(r.UserID, ''), IFNULL(r.IsActive, 1)) AS UserID
    FROM ExecutiveDistributorLinkApproved a
    JOIN ExecutiveRegister r ON r.ExecutiveID = a.ExecutiveID
   WHERE a.DistributorCode = WCode AND a.IsApproved = 1
   GROUP BY r.ExecutiveID, r.Name, r.CompanyName, r.Designation, r.UserID, r.IsActive
   ORDER BY MAX(a.ApprovedOn) DESC, r.Name, r.ExecutiveID;
END //

-- The divisions of one wholesaler an executive is approved for (the executive's report page).
CREATE OR REPLACE PROCEDURE `ssp_ExecutiveReport4IxtaviaNew`(IN `EID` INT, IN `DCode` VARCHAR(50))
BEGIN
  SELECT a.DistributorCode, g.SubscriberName AS DistributorName, a.DivisionCode, a.DivisionName
    FROM ExecutiveDistributorLinkApproved a
    LEFT JOIN PNetRegister g ON g.UniversalCustomerCode = a.DistributorCode
   WHERE a.ExecutiveID = EID AND a.DistributorCode = DCode AND a.IsApproved = 1
   ORDER BY a.DivisionName, a.DivisionCode;
END //

-- The same for every wholesaler that has approved the executive.
CREATE OR REPLACE PROCEDURE `ssp_ExecutiveReportNew`(IN `Eid` INT)
BEGIN
  SELECT a.DistributorCode, g.SubscriberName AS DistributorName, a.DivisionCode, a.DivisionName
    FROM ExecutiveDistributorLinkApproved a
    LEFT JOIN PNetRegister g ON g.UniversalCustomerCode = a.DistributorCode
   WHERE a.ExecutiveID = Eid AND a.IsApproved = 1
   ORDER BY g.SubscriberName, a.DistributorCode, a.DivisionName, a.DivisionCode;
END //

-- Every executive the wholesaler has approved for the division gets the given (encrypted) password.
CREATE OR REPLACE PROCEDURE `web_ResetPassword`(IN `WCode` VARCHAR(50), IN `DivisionCode` VARCHAR(50), IN `Password` VARCHAR(255))
BEGIN
  UPDATE ExecutiveRegister r
     SET r.Password = `Password`
   WHERE r.ExecutiveID IN (SELECT a.ExecutiveID FROM ExecutiveDistributorLinkApproved a
                            WHERE a.DistributorCode = WCode AND a.DivisionCode = DivisionCode);
END //

-- Executive log-ins of a wholesaler (DistCode), of one division (Dcode) or of all (Dcode NULL) --
-- An executive belongs to the divisions the wholesaler has approved it for.

-- Per executive: how many log-ins between FDate and TDate (whole days), and the last; the latest first.
CREATE OR REPLACE PROCEDURE `PnSp_GetExecutiveLog4Abstract_New`(IN `Dcode` VARCHAR(50), IN `DistCode` VARCHAR(50), IN `FDate` DATE, IN `TDate` DATE)
BEGIN
  SELECT r.Name, r.UserID, d.DivisionName, COUNT(*) AS NoOfLogins, MAX(g.LogTime) AS LastLogin
    FROM ExecutiveLog g
    JOIN ExecutiveRegister r ON r.ExecutiveID = g.ExecutiveID
    JOIN (SELECT a.ExecutiveID,
                 GROUP_CONCAT(DISTINCT a.DivisionName ORDER BY a.DivisionName SEPARATOR ', ') AS DivisionName
            FROM ExecutiveDistributorLinkApproved a
           WHERE a.DistributorCode = DistCode AND (Dcode IS NULL OR a.DivisionCode = Dcode)
           GROUP BY a.ExecutiveID) d ON d.ExecutiveID = g.ExecutiveID
   WHERE g.DistributorCode = DistCode
     AND g.LogDate >= FDate AND g.LogDate < TDate + INTERVAL 1 DAY
   GROUP BY r.ExecutiveID, r.Name, r.UserID, d.DivisionName
   ORDER BY MAX(g.LogTime) DESC, r.Name, r.ExecutiveID;
END //

-- Every log-in between FDate and TDate, newest first.
CREATE OR REPLACE PROCEDURE `PnSp_GetExecutiveLog4Detail_New`(IN `Dcode` VARCHAR(50), IN `DistCode` VARCHAR(50), IN `FDate` DATE, IN `TDate` DATE)
BEGIN
  SELECT r.Name, r.UserID, d.DivisionName, g.LogDate, g.LogTime, g.IPAddress
    FROM ExecutiveLog g
    JOIN ExecutiveRegister r ON r.ExecutiveID = g.ExecutiveID
    JOIN (SELECT a.ExecutiveID,
                 GROUP_CONCAT(DISTINCT a.DivisionName ORDER BY a.DivisionName SEPARATOR ', ') AS DivisionName
            FROM ExecutiveDistributorLinkApproved a
           WHERE a.DistributorCode = DistCode AND (Dcode IS NULL OR a.DivisionCode = Dcode)
           GROUP BY a.ExecutiveID) d ON d.ExecutiveID = g.ExecutiveID
   WHERE g.DistributorCode = DistCode
     AND g.LogDate >= FDate AND g.LogDate < TDate + INTERVAL 1 DAY
   ORDER BY g.LogTime DESC, g.ID DESC;
END //

-- Per executive, the month holding Month: on how many days it logged in, how often, first and last;
-- the latest first.
CREATE OR REPLACE PROCEDURE `PnSp_GetExecutiveLog4Summary_New`(IN `Dcode` VARCHAR(50), IN `DistCode` VARCHAR(50), IN `Month` DATE)
BEGIN
  SELECT r.Name, r.UserID, d.DivisionName, COUNT(DISTINCT DATE(g.LogDate)) AS DaysLoggedIn,
         COUNT(*) AS NoOfLogins, MIN(g.LogTime) AS FirstLogin, MAX(g.LogTime) AS LastLogin
    FROM ExecutiveLog g
    JOIN ExecutiveRegister r ON r.ExecutiveID = g.ExecutiveID
    JOIN (SELECT a.ExecutiveID,
                 GROUP_CONCAT(DISTINCT a.DivisionName ORDER BY a.DivisionName SEPARATOR ', ') AS DivisionName
            FROM ExecutiveDistributorLinkApproved a
           WHERE a.DistributorCode = DistCode AND (Dcode IS NULL OR a.DivisionCode = Dcode)
           GROUP BY a.ExecutiveID) d ON d.ExecutiveID = g.ExecutiveID
   WHERE g.DistributorCode = DistCode
     AND g.LogDate >= DATE_FORMAT(`Month`, '%Y-%m-01')
     AND g.LogDate < DATE_FORMAT(`Month`, '%Y-%m-01') + INTERVAL 1 MONTH
   GROUP BY r.ExecutiveID, r.Name, r.UserID, d.DivisionName
   ORDER BY MAX(g.LogTime) DESC, r.Name, r.ExecutiveID;
END //

-- Messages (021 Message, 013 IndexLeftNew) ----------------------------------------------------
-- The wholesaler writes as 'ADMIN'; an executive as its UserID. DivisionName from the approvals.

-- All messages the wholesaler sent or received, newest first.
CREATE OR REPLACE PROCEDURE `PnSp_AList4MessageDetails`()
BEGIN
  SELECT m.MessageID, m.FromUser AS `From`, m.ToUser AS `To`, m.Subject, m.Message,
         m.MessageDate AS `Date`, m.DivisionCode,
         IFNULL((SELECT a.DivisionName FROM ExecutiveDistributorLinkApproved a
                  WHERE a.DivisionCode = m.DivisionCode LIMIT 1), m.DivisionCode) AS DivisionName,
         m.ViewState, m.ParentId
    FROM MessageDetails m
   WHERE m.FromUser = 'ADMIN' OR m.ToUser = 'ADMIN'
   ORDER BY m.MessageID DESC;
END //

-- The wholesaler's unread messages.
CREATE OR REPLACE PROCEDURE `PnSp_AList4MessageDetails4Inbox`()
BEGIN
  SELECT m.MessageID, m.FromUser AS `From`, m.Subject, m.MessageDate AS `Date`, m.DivisionCode
    FROM MessageDetails m
   WHERE m.ToUser = 'ADMIN' AND IFNULL(m.ViewState, 0) = 0
   ORDER BY m.MessageID DESC;
END //

-- All messages an executive sent or received, newest first.
CREATE OR REPLACE PROCEDURE `PnSp_AList4MessageDetails4Executive`(IN `UserID` VARCHAR(50))
BEGIN
  SELECT m.MessageID, m.FromUser AS `From`, m.ToUser AS `To`, m.Subject, m.Message,
         m.MessageDate AS `Date`, m.DivisionCode,
         IFNULL((SELECT a.DivisionName FROM ExecutiveDistributorLinkApproved a
                  WHERE a.DivisionCode = m.DivisionCode LIMIT 1), m.DivisionCode) AS DivisionName,
         m.ViewState, m.ParentId
    FROM MessageDetails m
   WHERE m.FromUser = UserID OR m.ToUser = UserID
   ORDER BY m.MessageID DESC;
END //

-- An executive's unread messages.
CREATE OR REPLACE PROCEDURE `PnSp_AList4MessageDetails4Executive4Inbox`(IN `UserID` VARCHAR(50))
BEGIN
  SELECT m.MessageID, m.FromUser AS `From`, m.Subject, m.MessageDate AS `Date`, m.DivisionCode
    FROM MessageDetails m
   WHERE m.ToUser = UserID AND IFNULL(m.ViewState, 0) = 0
   ORDER BY m.MessageID DESC;
END //

DELIMITER ;
