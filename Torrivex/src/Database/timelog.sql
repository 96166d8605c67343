-- Tables of the locator's time-log file <StartupPath>\Databases\timelog2.db (SQLite), which nothing else creates.
-- Safe to run at every start. TimeLogs mirrors the server's TimeLogs: LocalID is the local key, ServerID the server's
-- TimeLogID once uploaded; TimeLogs_Tomb keeps deleted logs until the next sync removes them on the server.
CREATE TABLE IF NOT EXISTS TimeLogs (
  LocalID INTEGER PRIMARY KEY AUTOINCREMENT,
  ServerID INTEGER,
  StartDate DATETIME,
  EndDate DATETIME,
  Address TEXT,
  Title TEXT,
  RequestNumber TEXT,
  Comments TEXT,
  UserID INTEGER,
  AssignmentID INTEGER,
  PrimaryID INTEGER,
  isFieldCreated INTEGER NOT NULL DEFAULT 0,
  isFieldChanged INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS TimeLogs_Tomb (
  LocalID INTEGER,
  ServerID INTEGER,
  StartDate DATETIME,
  EndDate DATETIME,
  Address TEXT,
  Title TEXT,
  RequestNumber TEXT,
  Comments TEXT,
  UserID INTEGER,
  AssignmentID INTEGER,
  PrimaryID INTEGER,
  isFieldCreated INTEGER,
  isFieldChanged INTEGER
);
CREATE TABLE IF NOT EXISTS TimeLog_ServiceItems (
  LocalID INTEGER NOT NULL,
  ServiceItemID INTEGER NOT NULL
);
-- A copy of the server's Tasks rows of this user.
CREATE TABLE IF NOT EXISTS Tasks (
  TaskID INTEGER PRIMARY KEY,
  StartDate DATETIME,
  EndDate DATETIME,
  ExcavatorName TEXT,
  LocateSubDivision TEXT,
  RequestNumber TEXT,
  AssignmentID INTEGER,
  PrimaryID INTEGER,
  Comments TEXT,
  UserID INTEGER
);
