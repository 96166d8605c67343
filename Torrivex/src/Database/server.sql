-- Torrivex server database (MariaDB/MySQL): the tables, columns and stored procedures that the program's SQL uses,
-- and the lookup rows whose ids the program's enums (modGV) name. Load with the mariadb client (DELIMITER) into an empty
-- database, after documents.sql:  mariadb torrivex < server.sql
-- The locator's local SQLite copy is built from these tables' layout (inserts without column lists), so the column order
-- of each table is part of the schema. No user who can log in is made here: the README shows how the first user is made.

-- Users and their computers --------------------------------------------------------------------------------------
CREATE TABLE tbLogin_UserCategories (
  UserCategoyID INT NOT NULL PRIMARY KEY,
  Title VARCHAR(20) NOT NULL DEFAULT '',
  AccessLevel INT NOT NULL DEFAULT 0,
  Description VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE tbLogin_Users (
  UserID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  EmployeeID INT NOT NULL DEFAULT 0,
  UserCategoryID INT NOT NULL DEFAULT 0,
  Supervisor INT NOT NULL DEFAULT 0,
  FirstName VARCHAR(50) NOT NULL DEFAULT '',
  MiddleName VARCHAR(30) NOT NULL DEFAULT '',
  LastName VARCHAR(50) NOT NULL DEFAULT '',
  Password VARCHAR(50) NOT NULL DEFAULT '',
  TruckNum VARCHAR(4) NOT NULL DEFAULT '',
  TwoWayNum VARCHAR(7) NOT NULL DEFAULT '',
  EmailAddress VARCHAR(254) NOT NULL DEFAULT '',
  Archived TINYINT NOT NULL DEFAULT 0,
  FirstLog TINYINT NOT NULL DEFAULT 1,
  SystemAccount TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE tbLogin_Computers (
  ComputerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL DEFAULT 0,
  VolumeSerial VARCHAR(100) NOT NULL DEFAULT '',
  DateCreated DATETIME NULL,
  LastLogin DATETIME NULL
);

CREATE TABLE tbLogin_Login (
  LoginID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ComputerID INT NOT NULL,
  UserID INT NOT NULL,
  LoginDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- The integer settings the program reads as Settings(SettingID) after a login.
CREATE TABLE tbAdmin_Settings (
  SettingID INT NOT NULL PRIMARY KEY,
  SettingValue INT NOT NULL DEFAULT 0,
  Description VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE tbAdmin_Announcements (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  StartDate DATETIME NOT NULL,
  EndDate DATETIME NOT NULL,
  Message TEXT NOT NULL,
  UserCategoryID INT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_Holidays (
  HolidayId INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NOT NULL DEFAULT '',
  HolidayDate DATETIME NOT NULL
);

-- Tickets ----------------------------------------------------------------------------------------------------
CREATE TABLE tbCompletions_Assignments (
  AssignmentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentType INT NOT NULL DEFAULT 0,
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  SubRequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  UpdateOf VARCHAR(50) NOT NULL DEFAULT '',
  CurrentLocatorID INT NOT NULL DEFAULT 0,
  CallTypeID INT NOT NULL DEFAULT 0,
  LocateTypeID INT NOT NULL DEFAULT 0,
  LocateStatusID INT NOT NULL DEFAULT 0,
  SubStatusID INT NOT NULL DEFAULT 0,
  RequesterTypeID INT NOT NULL DEFAULT 0,
  RegionID INT NOT NULL DEFAULT 0,
  SubRegionID INT NOT NULL DEFAULT 0,
  AreaID INT NOT NULL DEFAULT 0,
  CustomerID INT NOT NULL DEFAULT 0,
  ExcavatorID INT NOT NULL DEFAULT 0,
  PrimaryReportTypeID INT NOT NULL DEFAULT 0,
  AuxiliaryReportTypeID INT NOT NULL DEFAULT 0,
  DrawingStatusID INT NOT NULL DEFAULT 0,
  EntryDate DATETIME NULL,
  CallDate DATETIME NULL,
  TransmitDate DATETIME NULL,
  OriginalExcavationDate DATETIME NULL,
  ExcavationDate DATETIME NULL,
  EndExcavationDate DATETIME NULL,
  AppointmentDate DATETIME NULL,
  AppointmentArea INT NOT NULL DEFAULT 0,
  MeetLocation VARCHAR(255) NOT NULL DEFAULT '',
  StartHouseNumber VARCHAR(20) NOT NULL DEFAULT '',
  EndHouseNumber VARCHAR(20) NOT NULL DEFAULT '',
  LocateAddress VARCHAR(255) NOT NULL DEFAULT '',
  LocateCrossStreet VARCHAR(255) NOT NULL DEFAULT '',
  LocateSecondCrossStreet VARCHAR(255) NOT NULL DEFAULT '',
  LocateSubRegionName VARCHAR(100) NOT NULL DEFAULT '',
  LocateSubDivision VARCHAR(100) NOT NULL DEFAULT '',
  Township VARCHAR(100) NOT NULL DEFAULT '',
  UnitLot VARCHAR(50) NOT NULL DEFAULT '',
  MapReference VARCHAR(50) NOT NULL DEFAULT '',
  InternalMapRef VARCHAR(50) NOT NULL DEFAULT '',
  QTR_LSD VARCHAR(100) NOT NULL DEFAULT '',
  Latitude DOUBLE NOT NULL DEFAULT 0,
  Longitude DOUBLE NOT NULL DEFAULT 0,
  NoSegments INT NOT NULL DEFAULT 0,
  TypeOfWork VARCHAR(255) NOT NULL DEFAULT '',
  WorkDoneFor VARCHAR(255) NOT NULL DEFAULT '',
  DepthOfWork VARCHAR(50) NOT NULL DEFAULT '',
  ExtentOfWork TEXT NOT NULL DEFAULT '',
  Remarks TEXT NOT NULL DEFAULT '',
  DispatcherRemarks TEXT NULL,
  AutologgedComments TEXT NULL,
  UStatMemo TEXT NULL,
  CallerName VARCHAR(100) NOT NULL DEFAULT '',
  AlternateContact VARCHAR(100) NOT NULL DEFAULT '',
  PhoneNumber VARCHAR(30) NOT NULL DEFAULT '',
  PhoneExtension VARCHAR(10) NOT NULL DEFAULT '',
  AlternativeNumber VARCHAR(30) NOT NULL DEFAULT '',
  CellNumber VARCHAR(30) NOT NULL DEFAULT '',
  FaxNumber VARCHAR(30) NOT NULL DEFAULT '',
  email VARCHAR(254) NOT NULL DEFAULT '',
  AcceptedBy VARCHAR(100) NOT NULL DEFAULT '',
  ProjectNum VARCHAR(50) NOT NULL DEFAULT '',
  PONum VARCHAR(50) NOT NULL DEFAULT '',
  JobNumber VARCHAR(50) NOT NULL DEFAULT '',
  CostCode VARCHAR(50) NOT NULL DEFAULT '',
  Cyvivo VARCHAR(50) NOT NULL DEFAULT '',
  Mileage VARCHAR(20) NOT NULL DEFAULT '',
  bPublicProperty TINYINT NOT NULL DEFAULT 0,
  bPrivateProperty TINYINT NOT NULL DEFAULT 0,
  bAreaNotMarked TINYINT NOT NULL DEFAULT 0,
  bMarkandFax TINYINT NOT NULL DEFAULT 0,
  bSiteMeetRequired TINYINT NOT NULL DEFAULT 0,
  bDirectionalDrilling TINYINT NOT NULL DEFAULT 0,
  bPremarked TINYINT NOT NULL DEFAULT 0,
  bMachineDig TINYINT NOT NULL DEFAULT 0,
  bHandDig TINYINT NOT NULL DEFAULT 0,
  bWorkPlanSubmitted TINYINT NOT NULL DEFAULT 0,
  b3rdPartyLocates TINYINT NOT NULL DEFAULT 0,
  bGoTransitOther TINYINT NOT NULL DEFAULT 0,
  bServiceReq_PowerSweep TINYINT NOT NULL DEFAULT 0,
  bServiceReq_EMLocateMap TINYINT NOT NULL DEFAULT 0,
  bServiceReq_GPS TINYINT NOT NULL DEFAULT 0,
  bServiceReq_GPR TINYINT NOT NULL DEFAULT 0,
  bServiceReq_CameraInspect TINYINT NOT NULL DEFAULT 0,
  bServiceReq_SondeLocate TINYINT NOT NULL DEFAULT 0,
  bServiceReq_InspectMeasure TINYINT NOT NULL DEFAULT 0,
  bServiceReq_FaultLocate TINYINT NOT NULL DEFAULT 0,
  bOutput_PaintAndFlag TINYINT NOT NULL DEFAULT 0,
  bOutput_ElectronicSketch TINYINT NOT NULL DEFAULT 0,
  bOutput_MarkedUpDrawing TINYINT NOT NULL DEFAULT 0,
  bOutput_CADFile TINYINT NOT NULL DEFAULT 0,
  KEY (RequestNumber),
  KEY (CurrentLocatorID),
  KEY (LocateStatusID)
);

CREATE TABLE tbCompletions_Primary (
  PrimaryID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0,
  UserID INT NOT NULL DEFAULT 0,
  CompletingLocatorID INT NOT NULL DEFAULT 0,
  Archived TINYINT NOT NULL DEFAULT 0,
  DateCompleted DATETIME NULL,
  TimeIn DATETIME NULL,
  TimeOut DATETIME NULL,
  ExcavatorCopyStatusID INT NOT NULL DEFAULT 1,
  CommentsToExcavator TEXT NULL,
  CommentsToDispatch TEXT NULL,
  AutologgedComments TEXT NULL,
  From1 VARCHAR(100) NOT NULL DEFAULT '',
  To1 VARCHAR(100) NOT NULL DEFAULT '',
  From2 VARCHAR(100) NOT NULL DEFAULT '',
  To2 VARCHAR(100) NOT NULL DEFAULT '',
  DigAreaAlteredCheckbox TINYINT NOT NULL DEFAULT 0,
  DigAreaAlteredPerson VARCHAR(100) NOT NULL DEFAULT '',
  AtlasPlates VARCHAR(100) NOT NULL DEFAULT '',
  FieldNotes TEXT NULL,
  DatapackNum VARCHAR(50) NOT NULL DEFAULT '',
  NetworkXNum VARCHAR(50) NOT NULL DEFAULT '',
  DiameterOfMain VARCHAR(50) NOT NULL DEFAULT '',
  Other VARCHAR(255) NOT NULL DEFAULT '',
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  KEY (AssignmentID)
);

CREATE TABLE tbCompletions_PrimaryDetails (
  PrimaryDetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  PrimaryDetailsFieldID INT NOT NULL DEFAULT 0,
  FieldValue VARCHAR(255) NOT NULL DEFAULT '',
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  isUpdated TINYINT NOT NULL DEFAULT 0,
  KEY (PrimaryID)
);

CREATE TABLE tbCompletions_CommonDetails (
  CommonDetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  CommonDetailsFieldID INT NOT NULL DEFAULT 0,
  FieldValue VARCHAR(255) NOT NULL DEFAULT '',
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  isUpdated TINYINT NOT NULL DEFAULT 0,
  KEY (PrimaryID)
);

CREATE TABLE tbCompletions_AuxiliaryDetails (
  AuxiliaryDetailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  UtilityID INT NOT NULL DEFAULT 0,
  DrawingStatusID INT NOT NULL DEFAULT 0,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  bFieldRemoved TINYINT NOT NULL DEFAULT 0,
  isInvoiced TINYINT NOT NULL DEFAULT 0,
  hasResponded TINYINT NOT NULL DEFAULT 0,
  KEY (PrimaryID)
);

CREATE TABLE tbCompletions_Billing (
  BillingID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UtilityBillingCatID INT NOT NULL DEFAULT 0,
  AuxiliaryDetailID INT NOT NULL DEFAULT 0,
  FieldValue DOUBLE NOT NULL DEFAULT 0,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  isUpdated TINYINT NOT NULL DEFAULT 0,
  KEY (AuxiliaryDetailID)
);

CREATE TABLE tbCompletions_AssignmentDetailDrawings (
  DrawingID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  AssignmentDrawingCategoryID INT NULL,
  DrawingName VARCHAR(255) NULL,
  FieldValue INT NULL,
  From1 VARCHAR(100) NOT NULL DEFAULT '',
  To1 VARCHAR(100) NOT NULL DEFAULT '',
  From2 VARCHAR(100) NOT NULL DEFAULT '',
  To2 VARCHAR(100) NOT NULL DEFAULT '',
  LocateArea VARCHAR(255) NOT NULL DEFAULT '',
  LocateApprox TINYINT NOT NULL DEFAULT 0,
  NumAddresses INT NOT NULL DEFAULT 0,
  KEY (PrimaryID)
);

CREATE TABLE tbCompletions_AssignmentDetailDrawingsLocatingFor (
  LocatingForID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DrawingID INT NOT NULL DEFAULT 0,
  UtilityCatID INT NOT NULL DEFAULT 0,
  FieldValue INT NOT NULL DEFAULT 0,
  KEY (DrawingID)
);

CREATE TABLE tbCompletions_AssignmentPolygons (
  AssignmentID INT NOT NULL,
  PolygonCode VARCHAR(20) NOT NULL,
  hasResponded TINYINT NOT NULL DEFAULT 0,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  PRIMARY KEY (AssignmentID, PolygonCode)
);

CREATE TABLE tbCompletions_AssignmentGroupings (
  AssignmentGroupingID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Desc` VARCHAR(255) NOT NULL DEFAULT '',
  CreationDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE tbCompletions_Autolog (
  AutologID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0,
  UserID INT NOT NULL DEFAULT 0,
  DescID INT NOT NULL DEFAULT 0,
  Explaination TEXT NULL,
  logDate DATETIME NULL,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  KEY (AssignmentID)
);

CREATE TABLE tbCompletions_AutologToUtility (
  AutologID INT NOT NULL,
  UtilityID INT NOT NULL,
  PRIMARY KEY (AutologID, UtilityID)
);

CREATE TABLE tbCompletions_DamageReports (
  AssignmentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  CallTypeID INT NOT NULL DEFAULT 0,
  LocateStatusID INT NOT NULL DEFAULT 0,
  RegionID INT NOT NULL DEFAULT 0,
  CurrentLocatorID INT NOT NULL DEFAULT 0,
  CallDate DATETIME NULL,
  TransmitDate DATETIME NULL,
  EntryDate DATETIME NULL,
  OriginalExcavationDate DATETIME NULL,
  ExcavationDate DATETIME NULL,
  Latitude DOUBLE NOT NULL DEFAULT 0,
  Longitude DOUBLE NOT NULL DEFAULT 0,
  StartHouseNumber VARCHAR(20) NOT NULL DEFAULT '',
  LocateAddress VARCHAR(255) NOT NULL DEFAULT '',
  LocateSubDivision VARCHAR(100) NOT NULL DEFAULT '',
  MapReference VARCHAR(50) NOT NULL DEFAULT '',
  TypeOfWork VARCHAR(255) NOT NULL DEFAULT '',
  WorkDoneFor VARCHAR(255) NOT NULL DEFAULT '',
  ExtentOfWork TEXT NULL,
  Remarks TEXT NULL,
  DispatcherRemarks TEXT NULL,
  AutologgedComments TEXT NULL
);

CREATE TABLE ProtectedTickets (
  AssignmentID INT NOT NULL PRIMARY KEY,
  UserID INT NOT NULL,
  LastUpdated TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

-- Customers (excavators); a locator's copy keeps bFieldAdded/bFieldEdited for the upload.
CREATE TABLE tbAdmin_Excavators (
  ExcavatorID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ExcavatorName VARCHAR(255) NOT NULL DEFAULT '',
  ExcavatorAddress VARCHAR(255) NOT NULL DEFAULT '',
  ExcavatorCity VARCHAR(100) NOT NULL DEFAULT '',
  Province VARCHAR(50) NOT NULL DEFAULT '',
  ExcavatorPostalCode VARCHAR(20) NOT NULL DEFAULT '',
  PhoneNumber VARCHAR(30) NOT NULL DEFAULT '',
  PhoneExtension VARCHAR(10) NOT NULL DEFAULT '',
  PhoneNumber2 VARCHAR(30) NOT NULL DEFAULT '',
  Phone2Extension VARCHAR(10) NOT NULL DEFAULT '',
  FaxNumber VARCHAR(30) NOT NULL DEFAULT '',
  Email VARCHAR(254) NOT NULL DEFAULT '',
  WebSite VARCHAR(255) NOT NULL DEFAULT '',
  ContactName VARCHAR(100) NOT NULL DEFAULT '',
  NotificationMethod INT NOT NULL DEFAULT 0,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  bFieldEdited TINYINT NOT NULL DEFAULT 0,
  LastChanged DATETIME NULL,
  UpdateNum INT NOT NULL DEFAULT 0,
  isManuallyEntered TINYINT NOT NULL DEFAULT 0,
  Code VARCHAR(50) NOT NULL DEFAULT ''
);

-- Utilities, polygons and billing ----------------------------------------------------------------------------------
CREATE TABLE tbAdmin_Utilities (
  UtilityID INT NOT NULL PRIMARY KEY,
  UtilityName VARCHAR(100) NOT NULL DEFAULT '',
  UtilityDesc VARCHAR(255) NOT NULL DEFAULT '',
  UtilityType INT NOT NULL DEFAULT 0,
  LogoFile VARCHAR(255) NOT NULL DEFAULT '',
  HeaderText TEXT NULL,
  FooterText TEXT NULL,
  Archived TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_UtilityCategories (
  UtilityCatID INT NOT NULL PRIMARY KEY,
  UtilityCatDesc VARCHAR(100) NOT NULL DEFAULT '',
  UtilityID INT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_UtilityPolygons (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PolygonCode VARCHAR(20) NOT NULL,
  UtilityID INT NOT NULL DEFAULT 0,
  LSPID INT NOT NULL DEFAULT 0,
  CallCenterID INT NOT NULL DEFAULT 0,
  occid VARCHAR(50) NOT NULL DEFAULT '',
  CustomerCode VARCHAR(50) NOT NULL DEFAULT '',
  Password360 INT NOT NULL DEFAULT 0,
  KEY (PolygonCode)
);

CREATE TABLE tbAdmin_CallCenters (
  CallCenterID INT NOT NULL PRIMARY KEY,
  Name VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE tbAdmin_LSPSettings (
  LSPID INT NOT NULL PRIMARY KEY,
  Name VARCHAR(100) NOT NULL DEFAULT '',
  isEmail TINYINT NOT NULL DEFAULT 0,
  EmailAddress VARCHAR(254) NOT NULL DEFAULT '',
  BillingCategoryID INT NOT NULL DEFAULT 0,
  ClearIDs VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE tbAdmin_UtilityBillingCategories (
  UtilityBillingCatID INT NOT NULL PRIMARY KEY,
  FieldTypeCat VARCHAR(100) NOT NULL DEFAULT '',
  Description VARCHAR(100) NOT NULL DEFAULT '',
  DataType VARCHAR(20) NOT NULL DEFAULT 'decimal',
  FieldOrder INT NOT NULL DEFAULT 0,
  reasonid VARCHAR(20) NOT NULL DEFAULT ''
);

-- The billing rows an auxiliary (utility) of a ticket gets (modUpload_AddNewAuxilaryBillingRecords).
CREATE TABLE tbAdmin_UtilityBillingDetails (
  UtilityID INT NOT NULL,
  UtilityBillingCatID INT NOT NULL,
  PRIMARY KEY (UtilityID, UtilityBillingCatID)
);

CREATE TABLE tbAdmin_UtilityBillingRates (
  UtilityBillingCatID INT NOT NULL PRIMARY KEY,
  Rate DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_BillingRules (
  BillingRuleID INT NOT NULL,
  UtilityID INT NOT NULL,
  Param VARCHAR(255) NOT NULL DEFAULT '',
  Exceptions VARCHAR(255) NOT NULL DEFAULT '',
  Message VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (BillingRuleID, UtilityID)
);

CREATE TABLE tbAdmin_PrimaryDetailsCategories (
  PrimaryDetailCategoryID INT NOT NULL PRIMARY KEY,
  Title VARCHAR(100) NOT NULL DEFAULT '',
  UtilityType INT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_ReportFieldCategories (
  FieldTypeID INT NOT NULL PRIMARY KEY,
  Description VARCHAR(50) NOT NULL DEFAULT ''
);

CREATE TABLE tbAdmin_PrimaryDetailFields (
  PrimaryDetailsFieldID INT NOT NULL PRIMARY KEY,
  PrimaryDetailCategoryID INT NOT NULL DEFAULT 0,
  FieldTypeID INT NOT NULL DEFAULT 0,
  DisplayText VARCHAR(100) NOT NULL DEFAULT '',
  XSDFieldName VARCHAR(100) NOT NULL DEFAULT '',
  FieldOrder INT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_DetailsBilling (
  PrimaryDetailsFieldID INT NOT NULL PRIMARY KEY,
  BillingCategoryID INT NOT NULL DEFAULT 0
);

CREATE TABLE tbAdmin_ClearOptions (
  ClearOptionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ImageFile VARCHAR(255) NOT NULL DEFAULT '',
  BillingCategoryID INT NOT NULL DEFAULT 0,
  Description VARCHAR(255) NOT NULL DEFAULT '',
  UserCategoryID INT NOT NULL DEFAULT 0
);

CREATE TABLE tbBilling_Rates (
  UtilityID INT NOT NULL,
  Type VARCHAR(20) NOT NULL,
  OneRate DOUBLE NOT NULL DEFAULT 0,
  TwoRate DOUBLE NOT NULL DEFAULT 0,
  ThreeRate DOUBLE NOT NULL DEFAULT 0,
  FourRate DOUBLE NOT NULL DEFAULT 0,
  FiveRate DOUBLE NOT NULL DEFAULT 0,
  SixRate DOUBLE NOT NULL DEFAULT 0,
  OneOtherRate DOUBLE NOT NULL DEFAULT 0,
  CurbStopORBox DOUBLE NOT NULL DEFAULT 0,
  Reassign DOUBLE NOT NULL DEFAULT 0,
  ProjectOneRate DOUBLE NOT NULL DEFAULT 0,
  ProjectTwoRate DOUBLE NOT NULL DEFAULT 0,
  ProjectThreeRate DOUBLE NOT NULL DEFAULT 0,
  ProjectFourRate DOUBLE NOT NULL DEFAULT 0,
  ProjectFiveRate DOUBLE NOT NULL DEFAULT 0,
  ProjectSixRate DOUBLE NOT NULL DEFAULT 0,
  PRIMARY KEY (UtilityID, Type)
);

CREATE TABLE tbBilling_HourlyRates (
  UtilityID INT NOT NULL PRIMARY KEY,
  HourlyRate DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE tbBilling_IncentiveRates (
  UtilityID INT NOT NULL PRIMARY KEY,
  Description VARCHAR(100) NOT NULL DEFAULT '',
  OneRate DOUBLE NOT NULL DEFAULT 0,
  TwoRate DOUBLE NOT NULL DEFAULT 0,
  ThreeRate DOUBLE NOT NULL DEFAULT 0,
  FourRate DOUBLE NOT NULL DEFAULT 0,
  FiveRate DOUBLE NOT NULL DEFAULT 0,
  OfficeClear DOUBLE NOT NULL DEFAULT 0,
  OneRateRural DOUBLE NOT NULL DEFAULT 0,
  TwoRateRural DOUBLE NOT NULL DEFAULT 0,
  ThreeRateRural DOUBLE NOT NULL DEFAULT 0,
  FourRateRural DOUBLE NOT NULL DEFAULT 0,
  FiveRateRural DOUBLE NOT NULL DEFAULT 0,
  OfficeClearRural DOUBLE NOT NULL DEFAULT 0,
  OneRateProject DOUBLE NOT NULL DEFAULT 0,
  TwoRateProject DOUBLE NOT NULL DEFAULT 0,
  ThreeRateProject DOUBLE NOT NULL DEFAULT 0,
  FourRateProject DOUBLE NOT NULL DEFAULT 0,
  FiveRateProject DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE tbBilling_HourlyIncentiveRates (
  UtilityID INT NOT NULL PRIMARY KEY,
  HourlyRate DOUBLE NOT NULL DEFAULT 0
);

-- Lookups (rows at the end) -------------------------------------------------------------------------------------
CREATE TABLE tbAdmin_LocateStatus (LocateStatusID INT NOT NULL PRIMARY KEY, LocateStatusDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_SubStatus (SubStatusID INT NOT NULL PRIMARY KEY, SubStatusDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_CallType (CallTypeID INT NOT NULL PRIMARY KEY, CallTypeDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_LocateType (LocateTypeID INT NOT NULL PRIMARY KEY, LocateTypeDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_RequesterType (RequesterTypeID INT NOT NULL PRIMARY KEY, RequesterTypeDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_ExcavatorCopyStatus (ExcavatorCopyStatusID INT NOT NULL PRIMARY KEY, ExcavatorCopyStatus VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_AutologDesc (AutologDescID INT NOT NULL PRIMARY KEY, AutologDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_RegionList (RegionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY, RegionDesc VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE tbAdmin_SubRegionsList (
  SubRegionID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RegionID INT NOT NULL DEFAULT 0,
  SubRegionDesc VARCHAR(100) NOT NULL DEFAULT ''
);
CREATE TABLE tbAdmin_AssignmentDrawingCategories (
  AssignmentDrawingCategoryID INT NOT NULL PRIMARY KEY,
  DrawingCategory VARCHAR(100) NOT NULL DEFAULT '',
  Filename VARCHAR(255) NOT NULL DEFAULT '',
  DrawingWidth INT NOT NULL DEFAULT 0,
  DrawingHeight INT NOT NULL DEFAULT 0
);
CREATE TABLE tbAdmin_InternalMapReferences (Name VARCHAR(50) NOT NULL PRIMARY KEY);

-- Queues to customers, LSPs and the 360 service ---------------------------------------------------------------------
CREATE TABLE FaxQueue (
  FaxID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  AssignmentID INT NOT NULL DEFAULT 0,
  FaxNumber VARCHAR(30) NOT NULL DEFAULT '',
  RegionID INT NOT NULL DEFAULT 0,
  Priority INT NOT NULL DEFAULT 0,
  StatusID INT NOT NULL DEFAULT 1,
  Attempts INT NOT NULL DEFAULT 0,
  ThirdPartyID INT NOT NULL DEFAULT 1
);

CREATE TABLE FaxStatus (
  StatusID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  FaxID INT NOT NULL,
  Status INT NOT NULL,
  StatusDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE EmailQueue (
  EmailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  AssignmentID INT NOT NULL DEFAULT 0,
  EmailAddress VARCHAR(254) NOT NULL DEFAULT '',
  RegionID INT NOT NULL DEFAULT 0,
  Priority INT NOT NULL DEFAULT 0,
  StatusID INT NOT NULL DEFAULT 1,
  FormatID INT NOT NULL DEFAULT 1
);

CREATE TABLE EmailStatus (
  StatusID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  EmailID INT NOT NULL,
  Status INT NOT NULL,
  ErrorDescription TEXT NULL,
  StatusDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE HazardQueue (
  EmailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PrimaryID INT NOT NULL DEFAULT 0,
  AssignmentID INT NOT NULL DEFAULT 0,
  UtilityID INT NOT NULL DEFAULT 0,
  Priority INT NOT NULL DEFAULT 0,
  StatusID INT NOT NULL DEFAULT 1,
  FaxCreation TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE HazardStatus (
  StatusID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  EmailID INT NOT NULL,
  Status INT NOT NULL,
  ErrorDescription TEXT NULL,
  StatusDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE EmailBlacklist (EmailAddress VARCHAR(254) NOT NULL PRIMARY KEY);
CREATE TABLE FaxBlacklist (FaxNumber VARCHAR(30) NOT NULL PRIMARY KEY);
CREATE TABLE ThirdParty (ID INT NOT NULL PRIMARY KEY, Description VARCHAR(100) NOT NULL DEFAULT '');

CREATE TABLE Emails (
  EmailID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  Subject VARCHAR(255) NOT NULL DEFAULT '',
  Body TEXT NULL,
  EmailAddress VARCHAR(254) NOT NULL DEFAULT '',
  DateReceived DATETIME NULL
);

CREATE TABLE LSP_Queue (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  Status VARCHAR(20) NOT NULL DEFAULT '',
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  DateCreated TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE ThreeSixtyQueue (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0,
  PolygonCode VARCHAR(20) NOT NULL DEFAULT '',
  ThreeSixtyResponseType INT NOT NULL DEFAULT 0,
  Notes TEXT NULL
);

CREATE TABLE PositiveResponse (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DateCreated TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
  AssignmentID INT NOT NULL DEFAULT 0,
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  Status INT NOT NULL DEFAULT 0,
  reasonid VARCHAR(20) NOT NULL DEFAULT ''
);

CREATE TABLE tbError_360 (
  ErrorID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0,
  ErrorDate DATETIME NULL,
  ThreeSixtyResponseType INT NOT NULL DEFAULT 0,
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  NumberOfAttempts INT NOT NULL DEFAULT 0,
  LastAttemptMade DATETIME NULL
);

CREATE TABLE LookupStationCodes (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  DateDiscovered DATETIME NULL
);

CREATE TABLE tbFTPDownload (
  FileID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  DateDownload TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
  Filename VARCHAR(255) NOT NULL DEFAULT '',
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  CallTypeID INT NOT NULL DEFAULT 0,
  Status INT NOT NULL DEFAULT 0,
  FileTypeID INT NOT NULL DEFAULT 0
);

CREATE TABLE tbGoodNightFile (
  FileID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Filename VARCHAR(255) NOT NULL DEFAULT '',
  StationCode VARCHAR(20) NOT NULL DEFAULT '',
  DateFromFile DATETIME NULL
);

CREATE TABLE tbGoodNightRequest (
  SeqNo INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  RequestID INT NOT NULL DEFAULT 0,
  FileID INT NOT NULL DEFAULT 0,
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  FileReceived TINYINT(1) NOT NULL DEFAULT 0,
  FileProcessed TINYINT(1) NOT NULL DEFAULT 0
);

-- Dispatch areas -----------------------------------------------------------------------------------------------
CREATE TABLE DispatchManagerAreas (
  ManagerAreaID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ManagerAreaName VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE DispatchAreas (
  AreaID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AreaNameShort VARCHAR(100) NOT NULL DEFAULT '',
  LocatorID INT NOT NULL DEFAULT 0,
  ManagerAreaID INT NOT NULL DEFAULT 0,
  SolroVia3rdParty VARCHAR(254) NOT NULL DEFAULT ''
);

CREATE TABLE DispatchNNX (
  NNXID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  NNX VARCHAR(50) NOT NULL DEFAULT '',
  AreaID INT NOT NULL DEFAULT 0
);

CREATE TABLE DispatchExcavator (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ExcavatorCode INT NOT NULL DEFAULT 0,
  Description VARCHAR(255) NOT NULL DEFAULT '',
  LocatorID INT NOT NULL DEFAULT 0
);

CREATE TABLE DispatchLookup (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  SubRegion VARCHAR(100) NOT NULL DEFAULT '',
  SubDivision VARCHAR(100) NOT NULL DEFAULT '',
  LeadhandID INT NOT NULL DEFAULT 0,
  IsNew TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE DispatchAreaGPS (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AreaID INT NOT NULL DEFAULT 0,
  Lat DOUBLE NOT NULL DEFAULT 0,
  Lng DOUBLE NOT NULL DEFAULT 0
);

CREATE TABLE DispatchManagerGPS (
  AreaID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL DEFAULT 0
);

CREATE TABLE IncentiveMapReferences (
  MapReferenceID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  MapReference VARCHAR(50) NOT NULL DEFAULT '',
  isRural TINYINT NOT NULL DEFAULT 0
);

-- Time logs, tasks, private work, invoices -----------------------------------------------------------------------
CREATE TABLE TimeLogs (
  TimeLogID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  StartDate DATETIME NULL,
  EndDate DATETIME NULL,
  Address VARCHAR(255) NOT NULL DEFAULT '',
  Title VARCHAR(255) NOT NULL DEFAULT '',
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  Comments TEXT NULL,
  UserID INT NOT NULL DEFAULT 0,
  AssignmentID INT NOT NULL DEFAULT 0,
  PrimaryID INT NOT NULL DEFAULT 0,
  SourceID INT NOT NULL DEFAULT 0
);

CREATE TABLE TimeLog_ServiceItems (
  TimeLogID INT NOT NULL,
  ServiceItemID INT NOT NULL,
  KEY (TimeLogID)
);

CREATE TABLE Tasks (
  TaskID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  StartDate DATETIME NULL,
  EndDate DATETIME NULL,
  ExcavatorName VARCHAR(255) NOT NULL DEFAULT '',
  LocateSubDivision VARCHAR(100) NOT NULL DEFAULT '',
  RequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  AssignmentID INT NOT NULL DEFAULT 0,
  PrimaryID INT NOT NULL DEFAULT 0,
  Comments TEXT NULL,
  UserID INT NOT NULL DEFAULT 0
);

CREATE TABLE PrivateWAP (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0
);

CREATE TABLE PrivateInvoice (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  SubRequestNumber VARCHAR(50) NOT NULL DEFAULT '',
  DataFileID INT NOT NULL DEFAULT 0,
  PDFID INT NOT NULL DEFAULT 0,
  DateCreated TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE InvoiceReports (
  InvoiceID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  File LONGBLOB NULL,
  FileName VARCHAR(255) NOT NULL DEFAULT '',
  InvoiceFile LONGBLOB NULL,
  InvoiceFileName VARCHAR(255) NOT NULL DEFAULT '',
  LACFile LONGBLOB NULL,
  LACFileName VARCHAR(255) NOT NULL DEFAULT '',
  LateFile LONGBLOB NULL,
  LateFileName VARCHAR(255) NOT NULL DEFAULT '',
  PopupFile LONGBLOB NULL,
  PopupFileName VARCHAR(255) NOT NULL DEFAULT '',
  ComplianceFile LONGBLOB NULL,
  ComplianceFileName VARCHAR(255) NOT NULL DEFAULT '',
  DateCreated TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
  UserID INT NOT NULL DEFAULT 0,
  Utilities VARCHAR(255) NOT NULL DEFAULT '',
  EndDate DATETIME NULL,
  isInvoiced TINYINT NOT NULL DEFAULT 0
);

CREATE TABLE LACAreas (
  LACAreaID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ColName VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE LACAreaUtilities (
  LACAreaID INT NOT NULL,
  UtilityID INT NOT NULL,
  PRIMARY KEY (LACAreaID, UtilityID)
);

-- Tracking, errors, updates, activation --------------------------------------------------------------------------
CREATE TABLE tbTracking_Uploads (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,
  UploadDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE tbTracking_Downloads (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL,
  DownloadDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE tbError_Logs (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  PreMessage TEXT NULL,
  UserID INT NOT NULL DEFAULT 0,
  StackTrace TEXT NULL,
  LogTime DATETIME NULL,
  UserComments TEXT NULL
);

CREATE TABLE Syncs (
  SyncTime DATETIME NULL,
  TableName VARCHAR(100) NOT NULL,
  UserID INT NOT NULL DEFAULT 0,
  PRIMARY KEY (TableName, UserID)
);

CREATE TABLE AutoUpdate (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ApplicationId INT NOT NULL DEFAULT 1,
  VersionNumber VARCHAR(50) NOT NULL,
  Patch LONGBLOB NULL
);

CREATE TABLE AutoUpdateLog (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  UserID INT NOT NULL DEFAULT 0,
  ComputerName VARCHAR(100) NOT NULL DEFAULT '',
  Version VARCHAR(50) NOT NULL DEFAULT '',
  ApplicationID INT NOT NULL DEFAULT 0,
  UpdateDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP
);

CREATE TABLE CompanyCodes (
  CompanyID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Code VARCHAR(50) NOT NULL,
  Licenses INT NOT NULL DEFAULT 0
);

CREATE TABLE ActiveComputers (
  ComputerID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CompanyID INT NOT NULL,
  ComputerSignature VARCHAR(255) NOT NULL
);

-- Reports (ReportingModule and the advanced reports) -----------------------------------------------------------------
CREATE TABLE tbAdmin_ReportCategories (
  CategoryID INT NOT NULL PRIMARY KEY,
  CategoryName VARCHAR(100) NOT NULL DEFAULT '',
  Description VARCHAR(255) NOT NULL DEFAULT ''
);

CREATE TABLE tbReports (
  ReportID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NOT NULL,
  Description VARCHAR(255) NOT NULL DEFAULT '',
  Query TEXT NOT NULL,
  QueryName VARCHAR(100) NOT NULL DEFAULT '',
  SubTitle VARCHAR(255) NOT NULL DEFAULT '',
  File VARCHAR(255) NOT NULL DEFAULT '',
  FileBytes LONGBLOB NOT NULL
);

CREATE TABLE tbReport_Categories (
  ReportID INT NOT NULL,
  CategoryID INT NOT NULL,
  AccessLevel INT NOT NULL,
  PRIMARY KEY (ReportID, CategoryID, AccessLevel)
);

CREATE TABLE tbReport_Parameters (
  ParameterID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Type INT NOT NULL,
  Prompt VARCHAR(255) NOT NULL DEFAULT '',
  Name VARCHAR(100) NOT NULL DEFAULT '',
  Query TEXT NULL,
  IDColumn VARCHAR(100) NOT NULL DEFAULT '',
  NameColumn VARCHAR(100) NOT NULL DEFAULT ''
);

CREATE TABLE tbReport_AssociatedParameters (
  ReportID INT NOT NULL,
  ParameterID INT NOT NULL,
  PRIMARY KEY (ReportID, ParameterID)
);

CREATE TABLE tbReports_Advanced (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  LastChanged DATETIME NULL,
  FileName VARCHAR(255) NOT NULL DEFAULT '',
  ReportFile LONGBLOB NULL,
  Name VARCHAR(100) NOT NULL DEFAULT '',
  ButtonName VARCHAR(100) NOT NULL DEFAULT '',
  Description VARCHAR(255) NOT NULL DEFAULT ''
);

-- Lookup rows: the ids are the values of modGV's enums (one row per id; the text is the enum's or the code's name).
INSERT INTO tbLogin_UserCategories (UserCategoyID, Title, AccessLevel, Description) VALUES
 (1, 'Locator', 1, 'Works locally: download, complete, upload'), (2, 'Lead Hand', 1, 'Prepares locator assignments'),
 (3, 'Office', 1, 'Dispatch and office staff'), (4, 'Supervisor', 1, 'Supervisor / dispatcher'),
 (5, 'Administrator', 1, 'System options and local database'), (6, 'Manager', 1, 'Users and holidays'),
 (7, 'Billing', 1, 'Billing and incentive rates');

-- The owner of unassigned tickets (modGV.UnassignedUserID = 0): the queues join tickets to their user. It is a system
-- account of no category, so it can't log in.
SET SESSION sql_mode = CONCAT(@@SESSION.sql_mode, ',NO_AUTO_VALUE_ON_ZERO');
INSERT INTO tbLogin_Users (UserID, UserCategoryID, FirstName, LastName, FirstLog, SystemAccount) VALUES (0, 0, 'Unassigned', '', 0, 1);
-- ExcavatorID 0 is no customer (the code skips it: ExcavatorID <> 0, > 0); the row also gives a first customer added by
-- hand the Max(UpdateNum) and Max(ExcavatorID) that frmCustomers counts on.
INSERT INTO tbAdmin_Excavators (ExcavatorID) VALUES (0);

-- Settings the main menu reads: 12 MD5 passwords (and the change-password button), 34 route sheets, 54 time logger.
INSERT INTO tbAdmin_Settings (SettingID, SettingValue, Description) VALUES
 (12, 1, 'Passwords are stored as MD5'), (34, 1, 'Route sheet button'), (54, 1, 'Time logger');

INSERT INTO tbAdmin_LocateStatus (LocateStatusID, LocateStatusDesc) VALUES
 (12, 'NO SHOW'), (13, 'IN PREP'), (14, 'NOT STARTED'), (15, 'READY FOR DISPATCHING'), (16, 'DISPATCHED TO LEADHAND'),
 (17, 'DISPATCHED TO LOCATOR'), (18, 'DIG COMPLETED'), (19, 'PROJECT FINISHED'), (20, 'LOCATE COMPLETED'), (21, 'ON HOLD'),
 (22, 'IN THE FIELD'), (23, 'PROJECT ON GOING'), (24, 'LOCATE ON GOING'), (25, 'OFFICE CANCELLED'), (26, 'ASSISTANCE NEEDED'),
 (27, 'ARCHIVED'), (28, 'SENT TO LSP'), (29, 'ROC, NOC/ MULTI-SERVE'), (30, 'SENT TO REVIEW'),
 (31, 'PENDING'), (32, 'PROCESSED'), (33, 'AVAILABLE'), (34, 'OUTSOURCED'), (35, 'RETURN TO DISPATCH'),
 (36, 'OOC JEOPARDY'), (37, 'COMPLETED PENDING'), (38, 'KL'), (39, 'CLEAR'), (40, 'CLEAR NO SKETCH'),
 (41, 'COMPLETED WITHOUT PICKUP CONFIRMATION CALL'), (42, 'COMPLETED WITHOUT WASTE DOCUMENTATION'), (43, 'MAINTENANCE ONLY'),
 (44, 'LOCATE ASSIGNED TO RALSARIX'), (45, 'RALSARIX ASSIGN TO LOCATOR'), (46, 'RALSARIX ASSIGN TO LOCATOR SPOTTER'),
 (47, 'RALSARIX SENT TO SUPERVISOR'), (48, 'RALSARIX SENT TO DATA ENTRY'), (49, 'DELETED');

INSERT INTO tbAdmin_SubStatus (SubStatusID, SubStatusDesc) VALUES
 (0, 'NONE'), (1, 'EMERGENCY'), (2, 'PRIVATE CALL'), (3, 'SSI ESCALATION'), (4, 'LOOKUP REQUIRED'), (5, 'TELRELIA NNX'),
 (11, 'OUT OF BOUNDS');

INSERT INTO tbAdmin_CallType (CallTypeID, CallTypeDesc) VALUES
 (1, 'EMERGENCY'), (2, 'PRIORITY 1 HR'), (3, 'PRIORITY 2 HR'), (4, 'PRIORITY 3 HR'), (5, 'PRIORITY 4 HR'), (6, 'PRIORITY 5 HR'),
 (7, 'STANDARD'), (8, 'PROJECT'), (9, 'PRIVATE'), (10, 'PLANNING'), (11, 'EVENING SHIFT'), (12, 'SEWER LATERAL'),
 (13, 'MAINTENANCE'), (14, 'W'), (15, 'REBEL WG'), (16, 'NEW TICKETS'), (17, 'UPDATES'), (18, 'UTILIMAP/ACCUMAP/SKETCHMAP');

INSERT INTO tbAdmin_LocateType (LocateTypeID, LocateTypeDesc) VALUES
 (1, 'LOCATE'), (2, 'GPS MAPPING'), (3, 'HOUSEHOLD SEWER'), (8, 'PROJECT'), (11, 'SEWER INSPECTION'), (12, 'PRIVATE'),
 (13, 'CANCELLED'), (14, 'WORK ORDER');

INSERT INTO tbAdmin_RequesterType (RequesterTypeID, RequesterTypeDesc) VALUES
 (1, 'CONTRACTOR'), (2, 'HOMEOWNER'), (3, 'MUNICIPALITY'), (4, 'OTHER'), (5, 'UTILITY'), (6, 'UNKNOWN');

INSERT INTO tbAdmin_ExcavatorCopyStatus (ExcavatorCopyStatusID, ExcavatorCopyStatus) VALUES
 (1, 'NONE'), (2, 'LEFT ON SITE'), (3, 'COMING'), (4, 'IN MAILBOX');

-- The program's own faxes are construction locates (ConstructionType.Construction_Locate, FaxQueue's default).
INSERT INTO ThirdParty (ID, Description) VALUES (1, 'Construction Locate');

INSERT INTO tbAdmin_AutologDesc (AutologDescID, AutologDesc) VALUES
 (1, 'Start date revised'), (4, 'Document added'), (6, 'Assigned'), (9, 'Status changed'), (11, 'Call type changed'),
 (18, 'Override'), (19, 'Ticket loaded'), (20, 'Field cleared'), (22, 'Uploaded'), (23, 'Printed'), (24, 'Fax completed'),
 (27, 'Faxed manually'), (28, 'No fax found'), (29, 'E-mail completed'), (32, 'E-mail address added'),
 (33, 'Call centre notified'), (36, 'Uncompleted'), (40, 'Cleared'), (42, 'Queued to LSP'), (43, 'Assigned to LSP'),
 (44, 'User added'), (45, 'User archived'), (46, 'User unarchived'), (47, 'Sub-status changed'), (48, 'Comment'),
 (49, 'Billing changed'), (53, 'Detail changed'), (56, 'Ticket ownership'), (59, 'Billing changed automatically'),
 (60, 'Detail entered'), (61, 'Times entered'), (63, 'Document removed'), (64, 'Ticket info changed'), (65, 'Log from other'),
 (66, 'Private ticket created'), (67, 'Auto-dispatched'), (68, 'E-mail failed'), (69, 'In-the-field e-mail sent'),
 (70, 'Utility added'), (71, 'Utility deleted'), (72, 'Appointment set'), (73, 'Appointment cancelled');

INSERT INTO tbAdmin_UtilityBillingCategories (UtilityBillingCatID, FieldTypeCat, DataType, FieldOrder) VALUES
 (1, 'MARKED', 'boolean', 1), (2, 'S', 'decimal', 2), (3, 'P', 'decimal', 3), (4, 'NOT APPLICABLE', 'boolean', 4),
 (5, 'CLEARED', 'boolean', 5), (6, 'OFFICE CLEAR', 'boolean', 6), (7, 'FIELD CLEAR', 'boolean', 7),
 (8, 'PREVIOUSLY CHARGED', 'boolean', 8), (9, 'CB', 'decimal', 9), (10, 'V', 'decimal', 10), (11, 'UNMARKED CLEAR', 'boolean', 11),
 (12, 'STREET', 'decimal', 12), (13, 'LOOKUP CLEARED', 'boolean', 13), (14, 'REASSIGN', 'boolean', 14),
 (15, 'HALTON STREET', 'decimal', 15), (16, 'UNASSUMED FC', 'boolean', 16), (17, 'MAIN FLUSH', 'boolean', 17),
 (18, 'MITATOR STREET', 'decimal', 18);

-- Filename is the report template (Reports\<Filename>) the completions screen fills for the category; pages are 700 x 500.
INSERT INTO tbAdmin_AssignmentDrawingCategories (AssignmentDrawingCategoryID, DrawingCategory, Filename, DrawingWidth, DrawingHeight) VALUES
 (1, 'Primary Paper Map', 'PrimarySheet.rpt', 700, 500), (2, 'Auxiliary Locate Report', 'AuxiliarySheet.rpt', 700, 500),
 (3, 'Geographic Background', 'AuxiliarySheet.rpt', 700, 500), (4, 'Primary With Disclaimer', 'PrimarySheet.rpt', 700, 500),
 (5, 'Primary Paper Map RP', 'PrimarySheet.rpt', 700, 500), (7, 'Proceed Primary Sewer', 'PrimarySheet.rpt', 700, 500),
 (8, 'Primary Field Verified Map', 'PrimarySheet.rpt', 700, 500), (9, 'Private With Disclaimer', 'PrimarySheet.rpt', 700, 500),
 (10, 'Stop Primary Sewer', 'PrimarySheet.rpt', 700, 500), (11, 'Aux Sewer', 'AuxiliarySheet.rpt', 700, 500),
 (13, 'Internal', 'AuxiliarySheet.rpt', 700, 500),
 (14, 'Sketch Basic', 'PrimarySheet.rpt', 700, 500), (15, 'Sketch Expanded', 'PrimarySheet.rpt', 700, 500),
 (16, 'UtiliMap AccuMap SketchMap', 'PrimarySheet.rpt', 700, 500), (21, 'Line', 'PrimarySheet.rpt', 700, 500);

INSERT INTO tbAdmin_Utilities (UtilityID, UtilityName) VALUES
 (1, 'CalvilixGas'), (2, 'BellCanada'), (3, 'BellAliant'), (4, 'BellHourly'), (5, 'Cogeco'), (6, 'BellToronto'),
 (7, 'BellFibreToTheHome'), (8, 'Bell'), (9, 'AlreTia'), (10, 'SyreRex'), (11, 'EnbridgePipeline'),
 (12, 'MiltonHydro'), (13, 'BlinkCommunications'), (14, 'WellandHydro'), (15, 'UnionGas'), (16, 'UnionGasALACritical'),
 (17, 'TownofNOTL'), (18, 'SyroRen'), (19, 'StCatharinesHydroElectricCommission'),
 (20, 'StCatharinesCityWatersDepartment'), (21, 'Rogers'), (22, 'PelhamWater'), (23, 'BobMelritor'),
 (24, 'NiagaraFallsHydro'), (25, 'NRBN'), (26, 'SoldaliaHydro'), (27, 'MountainCable'), (28, 'HydroOneHaldimand'),
 (29, 'HydroOne'), (30, 'HydroNOTL'), (31, 'HamiltonHydro'), (32, 'CityOfThorold'), (33, 'CalvilixGasToronto'),
 (34, 'VinelandPower'), (35, 'TownOfSoldaliaTraffic'), (36, 'TownOfSoldaliaStorm'), (37, 'TownOfSoldaliaBus'),
 (38, 'HaltonRegionWater'), (39, 'HaltonRegionWaste'), (40, 'HaltonRegionTraffic_Oakvile'),
 (41, 'HaltonRegionTraffic_HaltonHills'), (42, 'HaltonRegionTraffic_Burlington'), (43, 'HaltonRegionStreet_Soldalia'),
 (44, 'HaltonRegionStreet_HaltonHills'), (45, 'HaltonRegionStreet_Burlington'), (46, 'HaltonRegionStorm_Soldalia'),
 (47, 'HaltonRegionStorm_HaltonHills'), (48, 'HaltonRegionStorm_Burlington'), (49, 'HaltonRegionFibre_HaltonHills'),
 (50, 'HaltonRegionFibre_Burlington'), (56, 'BurlingtonTraffic'), (57, 'BurlingtonStreet'), (58, 'BurlingtonStorm'),
 (59, 'BurlingtonFibre'), (60, 'TorontoHydro'), (61, 'SolroVia'), (62, 'NiagaraWasteWaterManagement'),
 (63, 'MeltaLioHaldimand'), (64, 'MeltaLio'), (65, 'LorvaLio'), (66, 'GrimsbyPower'), (67, 'BURLINGTONHYDRO'),
 (96, 'AlreTiaGas'), (97, 'BellTelephone');
-- Every utility gets the marked, S and cleared billing rows.
INSERT INTO tbAdmin_UtilityBillingDetails (UtilityID, UtilityBillingCatID)
  SELECT UtilityID, UtilityBillingCatID FROM tbAdmin_Utilities, tbAdmin_UtilityBillingCategories WHERE UtilityBillingCatID IN (1, 2, 5);
-- Every utility's rate rows, at 0: the four rate screens edit these rows and add none (the rate types of frmBillingRates).
INSERT INTO tbBilling_Rates (UtilityID, Type) SELECT UtilityID, RateType FROM tbAdmin_Utilities,
  (SELECT 'AE' AS RateType UNION SELECT 'E' UNION SELECT 'STANDARD' UNION SELECT 'PRIORITY') AS RateTypes;
INSERT INTO tbBilling_HourlyRates (UtilityID) SELECT UtilityID FROM tbAdmin_Utilities;
INSERT INTO tbBilling_IncentiveRates (UtilityID) SELECT UtilityID FROM tbAdmin_Utilities;
INSERT INTO tbBilling_HourlyIncentiveRates (UtilityID) SELECT UtilityID FROM tbAdmin_Utilities;

-- Stored procedures ------------------------------------------------------------------------------------------------
DELIMITER //

-- One ticket and one of its primaries for frmCompletions (Assignment.LoadRecordProcedure, Primary.LoadRecord), as seven
-- result sets in the order the loaders read them: 0 assignment, 1 primary, 2 primary details, 3 common details,
-- 4 auxiliary details, 5 their billing rows, 6 the primary's drawings.
CREATE PROCEDURE LoadRecord(IN aID INT, IN pID INT)
BEGIN
  SELECT tbCompletions_Assignments.AssignmentID AS ID, tbCompletions_Assignments.*, tbAdmin_LocateStatus.LocateStatusDesc,
         tbAdmin_CallType.CallTypeDesc, tbAdmin_LocateType.LocateTypeDesc, tbAdmin_SubStatus.SubStatusID,
         tbAdmin_RequesterType.RequesterTypeDesc, tbAdmin_SubRegionsList.SubRegionDesc, tbAdmin_Excavators.ExcavatorName,
         tbAdmin_Excavators.ExcavatorAddress, tbAdmin_Excavators.ExcavatorCity
    FROM tbCompletions_Assignments JOIN tbAdmin_SubStatus USING (SubStatusID)
    INNER JOIN tbAdmin_RequesterType ON tbAdmin_RequesterType.RequesterTypeID = tbCompletions_Assignments.RequesterTypeID
    INNER JOIN tbAdmin_LocateType ON tbAdmin_LocateType.LocateTypeID = tbCompletions_Assignments.LocateTypeID
    INNER JOIN tbAdmin_LocateStatus ON tbAdmin_LocateStatus.LocateStatusID = tbCompletions_Assignments.LocateStatusID
    INNER JOIN tbAdmin_CallType ON tbCompletions_Assignments.CallTypeID = tbAdmin_CallType.CallTypeID
    INNER JOIN tbAdmin_SubRegionsList ON tbCompletions_Assignments.SubRegionID = tbAdmin_SubRegionsList.SubRegionID
    INNER JOIN tbAdmin_Excavators ON tbCompletions_Assignments.ExcavatorID = tbAdmin_Excavators.ExcavatorID
   WHERE tbCompletions_Assignments.AssignmentID = aID;

  SELECT tbCompletions_Primary.*, tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatus, tbLogin_Users.LastName AS CompletedBy
    FROM tbCompletions_Primary
    INNER JOIN tbAdmin_ExcavatorCopyStatus ON tbCompletions_Primary.ExcavatorCopyStatusID = tbAdmin_ExcavatorCopyStatus.ExcavatorCopyStatusID
    LEFT JOIN tbLogin_Users ON tbCompletions_Primary.CompletingLocatorID = tbLogin_Users.UserID
   WHERE tbCompletions_Primary.PrimaryID = pID;

  SELECT DISTINCT tbAdmin_Utilities.UtilityName AS UtilityDesc, tbAdmin_PrimaryDetailsCategories.Title AS Title,
         tbAdmin_PrimaryDetailFields.FieldOrder AS FieldOrder, tbAdmin_PrimaryDetailFields.DisplayText AS Text,
         tbAdmin_PrimaryDetailFields.XSDFieldName AS XSDFieldName, tbCompletions_PrimaryDetails.FieldValue AS FieldValue,
         tbAdmin_ReportFieldCategories.Description AS Description, tbCompletions_PrimaryDetails.PrimaryDetailID AS PrimaryDetailID,
         tbCompletions_PrimaryDetails.PrimaryDetailsFieldID AS PrimaryDetailsFieldID
    FROM tbAdmin_Utilities
    INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_Utilities.UtilityType = tbAdmin_PrimaryDetailsCategories.UtilityType
    INNER JOIN tbAdmin_PrimaryDetailFields ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID
    INNER JOIN tbCompletions_PrimaryDetails ON tbCompletions_PrimaryDetails.PrimaryDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID
    INNER JOIN tbAdmin_ReportFieldCategories ON tbAdmin_ReportFieldCategories.FieldTypeID = tbAdmin_PrimaryDetailFields.FieldTypeID
   WHERE tbCompletions_PrimaryDetails.PrimaryID = pID
   ORDER BY tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID, tbAdmin_PrimaryDetailFields.FieldOrder ASC;

  SELECT tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID AS PrimaryDetailsFieldID, tbAdmin_PrimaryDetailsCategories.Title AS Title,
         tbCompletions_CommonDetails.CommonDetailID AS CommonDetailID, tbAdmin_PrimaryDetailFields.DisplayText AS Text,
         tbAdmin_PrimaryDetailFields.XSDFieldName AS XSDFieldName, tbCompletions_CommonDetails.FieldValue AS FieldValue,
         tbAdmin_ReportFieldCategories.Description AS Description
    FROM tbAdmin_ReportFieldCategories
    INNER JOIN tbAdmin_PrimaryDetailFields ON tbAdmin_ReportFieldCategories.FieldTypeID = tbAdmin_PrimaryDetailFields.FieldTypeID
    INNER JOIN tbAdmin_PrimaryDetailsCategories ON tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID = tbAdmin_PrimaryDetailFields.PrimaryDetailCategoryID
    INNER JOIN tbCompletions_CommonDetails ON tbCompletions_CommonDetails.CommonDetailsFieldID = tbAdmin_PrimaryDetailFields.PrimaryDetailsFieldID
   WHERE tbCompletions_CommonDetails.PrimaryID = pID
   ORDER BY tbAdmin_PrimaryDetailsCategories.PrimaryDetailCategoryID, tbAdmin_PrimaryDetailFields.FieldOrder ASC;

  SELECT * FROM tbCompletions_AuxiliaryDetails WHERE PrimaryID = pID;

  SELECT * FROM tbCompletions_AuxiliaryDetails
    INNER JOIN tbCompletions_Primary ON tbCompletions_AuxiliaryDetails.PrimaryID = tbCompletions_Primary.PrimaryID
    INNER JOIN tbCompletions_Billing ON tbCompletions_AuxiliaryDetails.AuxiliaryDetailID = tbCompletions_Billing.AuxiliaryDetailID
    INNER JOIN tbAdmin_Utilities ON tbCompletions_AuxiliaryDetails.UtilityID = tbAdmin_Utilities.UtilityID
    INNER JOIN tbAdmin_UtilityBillingCategories ON tbCompletions_Billing.UtilityBillingCatID = tbAdmin_UtilityBillingCategories.UtilityBillingCatID
   WHERE tbCompletions_Primary.PrimaryID = pID AND bFieldRemoved = 0;

  SELECT DrawingID FROM tbCompletions_AssignmentDetailDrawings WHERE PrimaryID = pID;
END //

-- Takes or refreshes User_ID's lock on a ticket unless another user's lock was refreshed within the last 2 minutes.
-- One row: returnValue = the user who holds the ticket now, ticketOwnership = 1 when that is User_ID.
CREATE PROCEDURE UpdateProtectedTickets(IN AssignID INT, IN User_ID INT)
BEGIN
  DECLARE holder INT DEFAULT NULL;
  SELECT UserID INTO holder FROM ProtectedTickets
   WHERE AssignmentID = AssignID AND LastUpdated > NOW() - INTERVAL 2 MINUTE;
  IF holder IS NULL OR holder = User_ID THEN
    REPLACE INTO ProtectedTickets (AssignmentID, UserID, LastUpdated) VALUES (AssignID, User_ID, NOW());
    SELECT User_ID AS returnValue, 1 AS ticketOwnership;
  ELSE
    SELECT holder AS returnValue, 0 AS ticketOwnership;
  END IF;
END //

DELIMITER ;
