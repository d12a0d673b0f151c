-- Tables of pRoMiSe Manage Data with the columns its SQL uses, and the catalog rows it needs.
-- Working tables named with a ComputerID (…Temp1, SelectedProductCode1, …) are made by the program.

CREATE TABLE ProductLevel (
  ProductLevelID INT NOT NULL PRIMARY KEY,
  ProductLevelCode VARCHAR(50) NULL,
  ProductLevelName VARCHAR(200) NULL,
  ProductLevelOrder INT NOT NULL DEFAULT 0,
  IsShop TINYINT NOT NULL DEFAULT 1,
  IsInv TINYINT NOT NULL DEFAULT 0,
  ShopType INT NOT NULL DEFAULT 0,
  OpenHour DATETIME NULL,
  CloseHour DATETIME NULL,
  Deleted TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE CompanyProfile (
  CompanyID INT NOT NULL PRIMARY KEY,
  CompanyName VARCHAR(200) NULL,
  CompanyVAT DECIMAL(10, 2) NOT NULL DEFAULT 7
);

CREATE TABLE ProductRegion (
  ProductLevelID INT NOT NULL PRIMARY KEY,
  RegionID INT NOT NULL,
  RegionName VARCHAR(200) NULL,
  AutoSend TINYINT NOT NULL DEFAULT 0,
  SuccessSynchronizeDataFrom TINYINT NOT NULL DEFAULT 0,
  LastSynchronizeDate DATETIME NULL,
  IPAddress VARCHAR(100) NULL,
  DatabaseName VARCHAR(100) NULL
);

CREATE TABLE ComputerName (
  ComputerID INT NOT NULL PRIMARY KEY,
  ComputerName VARCHAR(100) NULL,
  ProductLevelID INT NOT NULL,
  IPAddress VARCHAR(100) NULL,
  DatabaseName VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE ProductGroup (
  ProductGroupID INT NOT NULL PRIMARY KEY,
  ProductLevelID INT NOT NULL,
  ProductGroupCode VARCHAR(50) NULL,
  ProductGroupName VARCHAR(200) NULL,
  ProductGroupOrdering INT NOT NULL DEFAULT 0,
  AddingFromBranch TINYINT NOT NULL DEFAULT 0,
  Deleted TINYINT NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE ProductDept (
  ProductDeptID INT NOT NULL PRIMARY KEY,
  ProductGroupID INT NOT NULL,
  ProductDeptCode VARCHAR(50) NULL,
  ProductDeptName VARCHAR(200) NULL,
  ProductDeptOrdering INT NOT NULL DEFAULT 0,
  AddingFromBranch TINYINT NOT NULL DEFAULT 0,
  Deleted TINYINT NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE ProductType (
  ProductTypeID INT NOT NULL PRIMARY KEY,
  ProductTypeName VARCHAR(100) NULL,
  ComponentLevel INT NOT NULL DEFAULT 0
);

CREATE TABLE Products (
  ProductID INT NOT NULL PRIMARY KEY,
  ProductDeptID INT NOT NULL,
  ProductCode VARCHAR(50) NULL,
  ProductName VARCHAR(200) NULL,
  ProductSet INT NOT NULL DEFAULT 0,
  ProductOrdering INT NOT NULL DEFAULT 0,
  AddingFromBranch TINYINT NOT NULL DEFAULT 0,
  Deleted TINYINT NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE ProductPrice (
  ProductPriceID INT NOT NULL PRIMARY KEY,
  ProductID INT NOT NULL,
  ProductPrice DECIMAL(18, 4) NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE PComponentGroup (
  PGroupID INT NOT NULL PRIMARY KEY,
  ProductID INT NOT NULL,
  GroupName VARCHAR(100) NULL
);

CREATE TABLE ProductComponent (
  PComponentID INT NOT NULL,
  ProductID INT NOT NULL,
  MaterialID INT NOT NULL,
  MaterialAmount DECIMAL(18, 4) NOT NULL DEFAULT 0,
  UnitSmallID INT NOT NULL DEFAULT 0,
  ShowOnOrder TINYINT NOT NULL DEFAULT 0,
  PGroupID INT NOT NULL DEFAULT 0,
  DataType INT NOT NULL DEFAULT 0,
  PRIMARY KEY (PComponentID, ProductID)
);

CREATE TABLE Staffs (
  StaffID INT NOT NULL PRIMARY KEY,
  StaffCode VARCHAR(50) NULL,
  StaffFirstName VARCHAR(100) NULL,
  StaffLastName VARCHAR(100) NULL,
  Deleted TINYINT NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE Members (
  MemberID INT NOT NULL PRIMARY KEY,
  MemberCode VARCHAR(50) NULL,
  MemberFirstName VARCHAR(100) NULL,
  MemberLastName VARCHAR(100) NULL,
  RewardPoint DECIMAL(18, 2) NOT NULL DEFAULT 0,
  UpdateDate DATETIME NULL
);

CREATE TABLE TransferDataType (
  DataTypeID INT NOT NULL PRIMARY KEY,
  DataTypeName VARCHAR(100) NULL,
  DataTypeDescription VARCHAR(255) NULL
);

CREATE TABLE TransferDataTypeFor (
  DataTypeFor INT NOT NULL,
  DataTypeID INT NOT NULL,
  PRIMARY KEY (DataTypeFor, DataTypeID)
);

CREATE TABLE TransferDataTypeGroupSetting (
  DataTypeGroupID INT NOT NULL,
  DataTypeGroupFor INT NOT NULL,
  DataGroupName VARCHAR(100) NULL,
  PRIMARY KEY (DataTypeGroupID, DataTypeGroupFor)
);

CREATE TABLE TransferDataTypeSetting (
  DataTypeGroupID INT NOT NULL,
  DataTypeGroupFor INT NOT NULL,
  DataTypeID INT NOT NULL,
  Ordering INT NOT NULL DEFAULT 0,
  PRIMARY KEY (DataTypeGroupID, DataTypeGroupFor, DataTypeID)
);

CREATE TABLE TransferDataLog (
  LogID INT NOT NULL,
  GroupType INT NOT NULL,
  DataType INT NOT NULL,
  FromShopID INT NOT NULL,
  DestinationShopID INT NOT NULL,
  FileName VARCHAR(100) NULL,
  StaffID INT NOT NULL DEFAULT 0,
  LogDateTime DATETIME NULL,
  UpdateDate DATETIME NULL,
  RetryTime INT NOT NULL DEFAULT 0,
  ResultCode INT NOT NULL DEFAULT 0,
  KEY (LogID, GroupType, DataType, FromShopID)
);

CREATE TABLE TransferDataLogBatchDetail (
  BatchID INT NOT NULL PRIMARY KEY,
  ShopID INT NOT NULL,
  CreateBatchDateTime DATETIME NULL
);

CREATE TABLE TransferDataLogForCentralize (
  BatchID INT NOT NULL,
  FromShopID INT NOT NULL,
  DestinationShopID INT NOT NULL,
  FileName VARCHAR(100) NULL,
  DataType INT NOT NULL,
  ExportDateTime DATETIME NULL,
  ImportDateTime DATETIME NULL,
  ValidateDateTime DATETIME NULL,
  LogResultCode INT NOT NULL DEFAULT 0
);

CREATE TABLE TransferLog (
  TransferLogID INT NOT NULL,
  FromProductLevelID INT NOT NULL,
  ToProductLevelID INT NOT NULL,
  TransferDateTime DATETIME NULL,
  PRIMARY KEY (TransferLogID, FromProductLevelID, ToProductLevelID)
);

CREATE TABLE TransferLogDetail (
  TransferLogID INT NOT NULL,
  FromProductLevelID INT NOT NULL,
  ToProductLevelID INT NOT NULL,
  DataType INT NOT NULL,
  Success TINYINT NOT NULL DEFAULT 0,
  PRIMARY KEY (TransferLogID, FromProductLevelID, ToProductLevelID, DataType)
);

CREATE TABLE ImportLog (
  ImportLogID INT NOT NULL PRIMARY KEY,
  ImportFrom VARCHAR(255) NULL,
  ImportTo VARCHAR(255) NULL,
  ImportDetail TEXT NULL,
  ImportTime DATETIME NULL,
  StaffID INT NOT NULL DEFAULT 0,
  FromProductLevelID INT NOT NULL,
  ToProductLevelID INT NOT NULL,
  ExportDate DATETIME NULL,
  ExportStaffID INT NOT NULL DEFAULT 0
);

CREATE TABLE ImportLogDetail (
  ImportLogID INT NOT NULL,
  ImportType INT NOT NULL,
  PRIMARY KEY (ImportLogID, ImportType)
);

CREATE TABLE DayTable (
  ID INT NOT NULL PRIMARY KEY
);

INSERT INTO TransferDataType (DataTypeID, DataTypeName, DataTypeDescription) VALUES
  (1, 'Product', 'Product groups, departments, products, prices and components of the sending shop'),
  (2, 'Staff', 'Staff of the chain'),
  (3, 'Member', 'Members of the chain'),
  (4, 'Shop Profile', 'Shop, company profile and region of the sending shop'),
  (24, 'Selected Product', 'Chosen products with their groups, departments, prices and components'),
  (25, 'Transfer Data Type Setting', 'Data type groups and their data types'),
  (26, 'SQL File', 'SQL script made from a master file'),
  (27, 'Export Log Status', 'Acknowledges the files a region imported to their sender');

INSERT INTO TransferDataTypeFor (DataTypeFor, DataTypeID) VALUES
  (1, 1), (1, 2), (1, 3), (1, 4), (2, 1), (2, 2), (2, 3), (2, 4);

INSERT INTO TransferDataTypeGroupSetting (DataTypeGroupID, DataTypeGroupFor, DataGroupName) VALUES
  (1, 1, 'All Data'), (1, 2, 'All Data');

INSERT INTO TransferDataTypeSetting (DataTypeGroupID, DataTypeGroupFor, DataTypeID, Ordering) VALUES
  (1, 1, 1, 1), (1, 1, 2, 2), (1, 1, 3, 3), (1, 1, 4, 4),
  (1, 2, 1, 1), (1, 2, 2, 2), (1, 2, 3, 3), (1, 2, 4, 4);

INSERT INTO DayTable (ID) VALUES (1), (2), (3), (4), (5), (6), (7), (8), (9), (10), (11), (12), (13), (14), (15), (16),
  (17), (18), (19), (20), (21), (22), (23), (24), (25), (26), (27), (28), (29), (30), (31);
