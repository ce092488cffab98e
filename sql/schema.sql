-- Tables of POSLinkToOtherSystem's own settings and logs, in the POS database.

CREATE TABLE IF NOT EXISTS LinkOtherSystemFeature (
  SystemTypeID INT NOT NULL PRIMARY KEY,   -- 1 BuzzeBee, 2 Value Design, 3 iNetLoga
  SystemName VARCHAR(50),
  IsAvailable INT NOT NULL DEFAULT 0
);

-- BuzzeBee
CREATE TABLE IF NOT EXISTS BuzzeBee_ConfigSetting (
  WebService_URL VARCHAR(255),
  WebService_Token VARCHAR(255),
  BrandID VARCHAR(50),
  MessageForVoidManualPayment VARCHAR(255)
);
CREATE TABLE IF NOT EXISTS BuzzeBee_ShopSetting (
  ProductLevelID INT NOT NULL PRIMARY KEY,
  BuzzeBee_BranchID VARCHAR(50)
);
CREATE TABLE IF NOT EXISTS BuzzeBee_ComputerSetting (
  ComputerID INT NOT NULL PRIMARY KEY,
  BuzzeBee_TerminalID VARCHAR(50)
);
CREATE TABLE IF NOT EXISTS BuzzBee_APIType (
  APIType INT NOT NULL PRIMARY KEY,
  CallAPIURL VARCHAR(255)
);
CREATE TABLE IF NOT EXISTS BuzzeBee_PayTypeCheckCodeCondition (
  PayTypeID INT NOT NULL PRIMARY KEY,
  IsManualPayment INT NOT NULL DEFAULT 0,
  StartCharacter VARCHAR(20),
  ValidLength_Start INT NOT NULL DEFAULT 0,
  ValidLength_End INT NOT NULL DEFAULT 0,
  NumericOnly INT NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS BuzzBee_LogInfo (
  LogID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ShopID INT, SaleDate DATE, APIType INT, TransactionID INT, ComputerID INT,
  BranchID VARCHAR(50), BranchName VARCHAR(255), BrandID VARCHAR(50), TerminalID VARCHAR(50),
  Code VARCHAR(255), CampaignID VARCHAR(255), Transaction_ID VARCHAR(100), POSTransaction_ID VARCHAR(100),
  Amount VARCHAR(50), Status VARCHAR(50), Balance VARCHAR(50), Issuer VARCHAR(100), IssuerName VARCHAR(255),
  UserID VARCHAR(100), CardID VARCHAR(100), Merchant VARCHAR(100), MerchantName VARCHAR(255),
  PointPerUnit VARCHAR(50), ErrorCode VARCHAR(50), ErrorMessage VARCHAR(255),
  SendFromComputerID INT, InsertDateTime DATETIME
);
CREATE TABLE IF NOT EXISTS BuzzBee_ManualVoidPayDetail (
  TransactionID INT NOT NULL, ComputerID INT NOT NULL, PayDetailID INT NOT NULL,
  VoidStaffID INT, VoidDateTime DATETIME,
  PRIMARY KEY (TransactionID, ComputerID, PayDetailID)
);
CREATE TABLE IF NOT EXISTS BuzzBee_SettlementInfo (
  ShopID INT, SaleDate DATE, SettlementDateTime VARCHAR(50), Merchant VARCHAR(100), MerchantName VARCHAR(255),
  BranchID VARCHAR(50), BrandID VARCHAR(50), TerminalID VARCHAR(50),
  TotalRedeemCount INT, TotalPayCount INT, TotalPayAmount DECIMAL(12,2), TotalRefundCount INT, TotalRefundAmount DECIMAL(12,2),
  TotalEarnPoint DECIMAL(12,2), TotalBurnPoint DECIMAL(12,2), SendFromComputerID INT, InsertDateTime DATETIME
);

-- iNetLoga
CREATE TABLE IF NOT EXISTS iNetLoga_ConfigSetting (
  WebService_URL VARCHAR(255),
  WebService_UserName VARCHAR(100),
  WebService_Password VARCHAR(100),
  LogaCardID VARCHAR(50)
);
CREATE TABLE IF NOT EXISTS iNetLoga_APIType (
  APIType INT NOT NULL PRIMARY KEY,
  CallAPIURL VARCHAR(255)
);
CREATE TABLE IF NOT EXISTS iNetLoga_MemberLink (
  MemberID INT NOT NULL PRIMARY KEY,
  Loga_PCardID VARCHAR(100),
  Loga_UID VARCHAR(100),
  UpdateDate DATETIME
);
CREATE TABLE IF NOT EXISTS iNetLoga_MemberGroupLink (
  Loga_Level_ID INT NOT NULL PRIMARY KEY,
  MemberGroupID INT NOT NULL
);

-- Value Design
CREATE TABLE IF NOT EXISTS ValueDesign_ConfigSetting (
  Host_IPAddress VARCHAR(100),
  Host_PortNo VARCHAR(10),
  IsUseServiceAPI INT DEFAULT 1,
  API_ServiceURL VARCHAR(255),
  API_AccessKey VARCHAR(100),
  API_PINCode VARCHAR(50),
  API_Version VARCHAR(20)
);
CREATE TABLE IF NOT EXISTS ValueDesign_ComputerSetting (
  ComputerID INT NOT NULL PRIMARY KEY,
  ValueDesign_TerminalID VARCHAR(50)
);
CREATE TABLE IF NOT EXISTS ValueDesign_LogInfo (
  LogID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ShopID INT, SaleDate DATE, FunctionType INT, TransactionID INT, ComputerID INT, OrderDetailID INT,
  TerminalID VARCHAR(50), RequestID VARCHAR(20), POSProcessNo VARCHAR(50), TransactionNo VARCHAR(50),
  RefPOSProcessNo VARCHAR(50), RefTransactionNo VARCHAR(50), CardID VARCHAR(50),
  Amount DECIMAL(18,2), BonusAmount DECIMAL(18,2), PointAmount DECIMAL(18,2), TotalBalance DECIMAL(18,2),
  BasicBalance DECIMAL(18,2), BonusBalance DECIMAL(18,2), CouponBalance DECIMAL(18,2), PointBalance DECIMAL(18,2),
  BasicExpireDate VARCHAR(8), BonusExpireDate VARCHAR(8), CouponExpireDate VARCHAR(8), PointExpireDate VARCHAR(8),
  ErrorCode VARCHAR(50), ErrorMessage VARCHAR(255), ErrorCode_Center VARCHAR(50), ErrorMessage_Center VARCHAR(255),
  IsAlreadyVoid INT NOT NULL DEFAULT 0, FromComputerID INT, UpdateStaffID INT, UpdateDate DATETIME, InsertDateTime DATETIME
);
CREATE TABLE IF NOT EXISTS ValueDesign_MaxRequestID (
  ComputerID INT NOT NULL PRIMARY KEY,
  MaxRequestID INT NOT NULL
);
CREATE TABLE IF NOT EXISTS ValueDesign_CardNoDetail (
  CardNo VARCHAR(50) NOT NULL PRIMARY KEY,
  MemberID INT, LastAmount DECIMAL(18,2), LastTransactionID INT, LastComputerID INT, LastUseShopID INT,
  UpdateDate DATETIME, AlreadyExportToHQ INT
);
CREATE TABLE IF NOT EXISTS ValueDesign_APIResultCodeDescription (
  ResultCode VARCHAR(10) NOT NULL PRIMARY KEY,
  DisplayText VARCHAR(255)
);
