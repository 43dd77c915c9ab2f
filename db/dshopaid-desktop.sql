-- DShopaid: what the shop program's new product and new customer screens (024 NewProduct,
-- CustomerNew, opened from MDIForm) need to start and save, MariaDB dialect, loaded after
-- dshopaid.sql: the options they read, the product screen's settings, the masters they list
-- and the number series the opening stock takes its adjustment number from. No licence rows.

USE DShopaid;

-- Options, looked up by Parameterkey (Util.GetOptionParameter). Type 2 is a list of
-- label-value entries; a Yes/No list reads back as 1/0.
INSERT IGNORE INTO Optionparameter (Optiongroupid, Parameterid, Parameterdescription, Parameterkey,
  Parametertype, Parametertext, Defaultvalue, Parametervalue, IsRoleSpecific, OptionOverRule, ClientSpecific) VALUES
  (1, 2101, 'Product name auto list on the new product screen', 'Product Auto List Help', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (1, 2102, 'Opening stock of a new product''s batch', 'ModifyBatchStockInBill', 2, 'Yes-1;No-0', '1', '1', 0, 0, 0),
  (1, 2103, 'Stock kept in more than one location', 'Allow Multiple Location', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (1, 2104, 'Units and taxes kept per unit of measure', 'UOMBased', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (1, 2105, 'Refuse an expired batch', 'ReturnExpiryDate_Check', 2, 'Yes-1;No-0', '1', '1', 0, 0, 0),
  (1, 2106, 'Months before expiry a batch counts as expired', 'Advanced Expiry Check', 1, NULL, '0', '0', 0, 0, 0),
  (1, 2107, 'Item cost percentage of the stock value', 'ItemCostPercentage', 1, NULL, '0', '0', 0, 0, 0),
  (1, 2108, 'Case of the names in the masters', 'TypeofCharCaseUsedinMasters', 2, 'As Typed-0;Upper Case-1', '0', '0', 0, 0, 0),
  (2, 2201, 'Expiry date format', 'Expiry Format', 1, NULL, 'MM/yy', 'MM/yy', 0, 0, 0),
  (2, 2202, 'Default purchase and sale unit', 'Default Purchase/Sale Unit', 1, NULL, '1', '1', 0, 0, 0),
  (2, 2203, 'Purchase and sale unit can be changed', 'Modify PU/SU', 2, 'Yes-1;No-0', '1', '1', 0, 0, 0),
  (3, 2301, 'Product code typed in', 'prod code modify', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (3, 2302, 'Two products may share an alternate code', 'AllowDuplicationAlternateProductCode', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (3, 2303, 'Batch and expiry compulsory for a new product', 'CompulsoryBatchForNewProduct', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (3, 2304, 'Two products may share a name', 'AllowDuplication', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0),
  (6, 2601, 'Minimum and maximum stock shown in the product brief', 'Min Max Stock in Product Brief', 2, 'Yes-1;No-0', '0', '0', 0, 0, 0);

-- The product screen's settings (MasterSettings of form 2): which rows show, which are
-- compulsory, the product types and schedules offered ("text-value;...") and their defaults.
INSERT IGNORE INTO MasterSettings (FormID, FieldID, FieldCaption, DefaultCaption, FieldName, FieldType,
  IsVisible, IsMandatory, DefaultValue, PossibleValues, FieldOrder, ParameterValue) VALUES
  (2, 1, 'Product Name', 'Product Name', 'ProductName', 1, 1, 1, NULL, NULL, 1, NULL),
  (2, 2, 'Alt. Code', 'Alternate Product Code', 'AlternateProductCode', 1, 1, 0, NULL, NULL, 2, NULL),
  (2, 3, 'Schedule', 'Schedule', 'ScheduleCode', 2, 1, 0, '0', 'Not Scheduled-0;Schedule H-1;Schedule X-2', 3, '0'),
  (2, 4, 'Product Type', 'Product Type', 'ProductType', 2, 1, 0, '1', 'Medicine-1;General-2', 4, '1'),
  (2, 5, 'Division', 'Division', 'DivisionCode', 1, 1, 0, NULL, NULL, 5, NULL),
  (2, 6, 'Unit', 'Unit Description', 'UnitDescription', 1, 1, 1, NULL, NULL, 6, NULL),
  (2, 7, 'Department', 'Department', 'CategoryCode', 1, 0, 0, NULL, NULL, 7, NULL),
  (2, 8, 'Class', 'Class', 'SubCategory', 1, 0, 0, NULL, NULL, 8, NULL),
  (2, 9, 'Sub Class', 'Sub Class', 'Subclasscode', 1, 0, 0, NULL, NULL, 9, NULL),
  (2, 10, 'Min. Stock', 'Minimum Stock Level', 'MinimumStockLevel', 1, 1, 0, NULL, NULL, 10, NULL),
  (2, 11, 'Max. Stock', 'Maximum Stock Level', 'MaximumStockLevel', 1, 1, 0, NULL, NULL, 11, NULL),
  (2, 12, 'Packing', 'Packing', 'PackingCode', 1, 0, 0, NULL, NULL, 12, NULL),
  (2, 13, 'Package Info', 'Package Information', 'PackageInformation', 1, 1, 0, NULL, NULL, 13, NULL),
  (2, 14, 'Allow Fractions', 'Allow Fractions', 'AllowFractions', 2, 1, 0, '1', 'Yes-1;No-0', 14, '1'),
  (2, 15, 'Free Scheme', 'Free Scheme', 'FreeScheme', 2, 1, 0, '0', 'Yes-1;No-0', 15, '0');

-- The masters the screens list: taxes, units, the store location.
-- Taxmode 1 is a simple (not compound) tax.
INSERT IGNORE INTO Tax (Taxcode, Description, Centralsalestax, Localsalestax, Surcharge, Taxonmrp, InActive, Mrpinclusive,
  Taxmode, TaxApplicable, CESS, SurchargeOnTCS, ServiceTax, EffectiveTaxPercentage) VALUES
  (1, 'Tax Free', 0, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0),
  (2, 'VAT 5%', 0, 5, 0, 0, 0, 0, 1, 0, 0, 0, 0, 5),
  (3, 'VAT 12.5%', 0, 12.5, 0, 0, 0, 0, 1, 0, 0, 0, 0, 12.5);
INSERT IGNORE INTO UOM (UOMCode, Description, Abbreviation, IsActive) VALUES
  (1, 'Nos', 'NOS', 1),
  (2, 'Strip', 'STP', 1),
  (3, 'Bottle', 'BTL', 1);
INSERT IGNORE INTO Location (Locationid, Description, Abbreviation, isActive) VALUES
  (1, 'Store', 'STR', 1);

-- Stock adjustment ("SA") numbers of terminal 1: a new product's opening stock takes the next.
INSERT IGNORE INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) VALUES (1, 'SA', 0);

DELIMITER //

-- NewProduct: the product screen's settings rows.
CREATE OR REPLACE PROCEDURE dsp_GetProductMasterSettings()
BEGIN
  SELECT * FROM MasterSettings m WHERE m.FormID = 2 ORDER BY m.FieldOrder;
END //

-- NewProduct: the default values a new product takes (FieldName, ParameterValue) from the
-- product screen's settings.
CREATE OR REPLACE PROCEDURE dsp_GetDefaultvaluesforcombo()
BEGIN
  SELECT m.FieldName, m.ParameterValue FROM MasterSettings m
    WHERE m.FormID = 2 AND m.ParameterValue IS NOT NULL AND m.ParameterValue <> '';
END //

DELIMITER ;
