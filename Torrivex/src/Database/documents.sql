-- Torrivex documents database (MariaDB/MySQL): the files the program stores compressed (VelviDex.DBFile) and reads back.
-- Load into an empty database:  mariadb torrivex_docs < documents.sql
-- A locator's local copy of tbCompletions_Documents takes the first nine columns in this order and File last (not Date).
CREATE TABLE tbCompletions_Documents (
  DocumentID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  AssignmentID INT NOT NULL DEFAULT 0,
  CreationDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
  Description VARCHAR(255) NOT NULL DEFAULT '',
  FileName VARCHAR(255) NOT NULL DEFAULT '',
  DocumentTypeID INT NOT NULL DEFAULT 0,
  RequestNumber VARCHAR(50) NULL,
  bFieldAdded TINYINT NOT NULL DEFAULT 0,
  isSendable TINYINT NOT NULL DEFAULT 0,
  Date DATETIME NULL,
  File LONGBLOB NULL,
  KEY (AssignmentID)
);

CREATE TABLE LocatorDatabases (
  FileID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  CreationDate TIMESTAMP NOT NULL DEFAULT CURRENT_TIMESTAMP,
  LocatorID INT NOT NULL DEFAULT 0,
  FileName VARCHAR(255) NOT NULL DEFAULT '',
  File LONGBLOB NULL
);
