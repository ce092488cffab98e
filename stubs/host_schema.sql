-- Stand-in for the POS host's own tables that the library and the stand-ins read or write.
CREATE TABLE IF NOT EXISTS Staffs (
  StaffID INT NOT NULL PRIMARY KEY, StaffName VARCHAR(100), Activated INT NOT NULL DEFAULT 1
);
CREATE TABLE IF NOT EXISTS PayType (
  PayTypeID INT NOT NULL PRIMARY KEY, DisplayName VARCHAR(100), IsFixPrice INT NOT NULL DEFAULT 0,
  MaximumCanPayPrice DECIMAL(18,2) NOT NULL DEFAULT 0, EDCType INT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS PayDetail (
  PayDetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, TransactionID INT, ComputerID INT, PayTypeID INT,
  ISFromEDC INT, Amount DECIMAL(18,2), VATAmount DECIMAL(18,2), CreditCardNo VARCHAR(100), CardHolderName VARCHAR(100),
  SmartCardID INT, RefPOSNo VARCHAR(50), RefTransactionNo VARCHAR(50), AuthorizeStaffID INT, AuthorizeReason VARCHAR(255)
);
CREATE TABLE IF NOT EXISTS PayDetailFront LIKE PayDetail;
CREATE TABLE IF NOT EXISTS Members (
  MemberID INT NOT NULL PRIMARY KEY, MemberGroupID INT, MemberCode VARCHAR(50), MemberGender INT,
  MemberFirstName VARCHAR(100), MemberLastName VARCHAR(100), MemberAddress1 VARCHAR(255), MemberAddress2 VARCHAR(255),
  MemberCity VARCHAR(100), MemberProvince INT, MemberZipCode VARCHAR(20), MemberTelephone VARCHAR(50),
  MemberMobile VARCHAR(50), MemberEMail VARCHAR(100), MemberBirthDay DATE, Deleted INT NOT NULL DEFAULT 0,
  Activated INT NOT NULL DEFAULT 1, InputDate DATETIME, InputBy INT, UpdateDate DATETIME, UpdateBy INT,
  InsertAtProductLevelID INT, AlreadyExportToHQ INT
);
CREATE TABLE IF NOT EXISTS PromotionPriceGroup (
  PriceGroupID INT NOT NULL PRIMARY KEY, PromotionCode VARCHAR(100)
);
CREATE TABLE IF NOT EXISTS PrepaidProduct (
  ProductID INT NOT NULL PRIMARY KEY, ProductName VARCHAR(100), AddPrepaidAmount DECIMAL(18,2)
);
CREATE TABLE IF NOT EXISTS OrderPrepaidTopupInfoFront (
  TransactionID INT, ComputerID INT, OrderDetailID INT, ProductID INT, PrepaidType INT, CardNo VARCHAR(50),
  TopupAmount DECIMAL(18,2), SalePrice DECIMAL(18,2), BonusAmount DECIMAL(18,2), ExpireDate DATE, ForSystemType INT
);
CREATE TABLE IF NOT EXISTS ErrorDetail (
  ErrorID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, ErrorText TEXT, InsertDateTime DATETIME
);
