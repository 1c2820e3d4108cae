-- The SMS Express database (smsExpress.dat, SQLite behind stubs/OleDb): tables from the code, and the rows it needs to start.
-- Id = autonumber; timestamp = when the row was made; flags are 0/1; text compares without case, as in Jet.
CREATE TABLE GSMOutbox (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), msgIdx INTEGER DEFAULT 0,
  content_id INTEGER DEFAULT 0, receiverno TEXT COLLATE NOCASE DEFAULT '', userdata TEXT COLLATE NOCASE DEFAULT '', Status_id INTEGER DEFAULT 0,
  errmsg TEXT COLLATE NOCASE DEFAULT '', sender TEXT COLLATE NOCASE DEFAULT '', folder INTEGER DEFAULT 0, smsTime TEXT COLLATE NOCASE DEFAULT '',
  sentTime TEXT COLLATE NOCASE DEFAULT '', deleted INTEGER DEFAULT 0, Hide INTEGER DEFAULT 0);
CREATE TABLE GSMInbox (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), sender TEXT COLLATE NOCASE DEFAULT '',
  message TEXT COLLATE NOCASE DEFAULT '', status_id INTEGER DEFAULT 0, smstime DATETIME, receiver TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE contentType (id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), octet1 INTEGER DEFAULT 0,
  octet12 INTEGER DEFAULT 0, description TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE smsFolder (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), FolderName TEXT COLLATE NOCASE DEFAULT '',
  type INTEGER DEFAULT 0, reserve TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE PhoneBook (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), FirstName TEXT COLLATE NOCASE DEFAULT '',
  LastName TEXT COLLATE NOCASE DEFAULT '', QuickName TEXT COLLATE NOCASE DEFAULT '', CompanyName TEXT COLLATE NOCASE DEFAULT '',
  EmailPersonal TEXT COLLATE NOCASE DEFAULT '', EmailWork TEXT COLLATE NOCASE DEFAULT '', EmailOther TEXT COLLATE NOCASE DEFAULT '',
  Website TEXT COLLATE NOCASE DEFAULT '', PhonePersonal TEXT COLLATE NOCASE DEFAULT '', PhoneWork TEXT COLLATE NOCASE DEFAULT '',
  PhoneMobile TEXT COLLATE NOCASE DEFAULT '', PhonePager TEXT COLLATE NOCASE DEFAULT '', PhoneFax TEXT COLLATE NOCASE DEFAULT '',
  PhoneOther TEXT COLLATE NOCASE DEFAULT '', Street TEXT COLLATE NOCASE DEFAULT '', City TEXT COLLATE NOCASE DEFAULT '', State TEXT COLLATE NOCASE DEFAULT '',
  ZipCode TEXT COLLATE NOCASE DEFAULT '', Country TEXT COLLATE NOCASE DEFAULT '', DOB DATETIME, phonebook_folder INTEGER DEFAULT 0,
  Note TEXT COLLATE NOCASE DEFAULT '', points INTEGER DEFAULT 0);
CREATE TABLE phonebook_folder (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')),
  folderName TEXT COLLATE NOCASE DEFAULT '', type INTEGER DEFAULT 0);
CREATE TABLE phonebook_group (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')),
  group_contact TEXT COLLATE NOCASE DEFAULT '', Name TEXT COLLATE NOCASE DEFAULT '', phonebook_folder INTEGER DEFAULT 0);
CREATE TABLE Rules (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), sender TEXT COLLATE NOCASE DEFAULT '',
  InStr TEXT COLLATE NOCASE DEFAULT '', useIncomingMsg INTEGER DEFAULT 0, reply TEXT COLLATE NOCASE DEFAULT '', replyToSender INTEGER DEFAULT 0,
  receiverno TEXT COLLATE NOCASE DEFAULT '', status INTEGER DEFAULT 0, contentType INTEGER DEFAULT 0, directdisplay INTEGER DEFAULT 0,
  AutoSaveFolder TEXT COLLATE NOCASE DEFAULT '', IncreasePoint INTEGER DEFAULT 0, DecreasePoint INTEGER DEFAULT 0, EnablePointSystem INTEGER DEFAULT 0,
  MatchWholeString INTEGER DEFAULT 0, SimCard TEXT COLLATE NOCASE DEFAULT '', SetInactive INTEGER DEFAULT 0, comm TEXT COLLATE NOCASE DEFAULT '',
  appStyle INTEGER DEFAULT 0, folder_Id INTEGER DEFAULT 0);
CREATE TABLE Rules_folder (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), foldername TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE Tasks (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), Note TEXT COLLATE NOCASE DEFAULT '',
  taskCategory INTEGER DEFAULT 0, myMinute INTEGER DEFAULT 0, myHour INTEGER DEFAULT 0, myDay INTEGER DEFAULT 0, myWeekDay INTEGER DEFAULT 0,
  myMonth INTEGER DEFAULT 0, myYear INTEGER DEFAULT 0, raiseDate DATETIME, message TEXT COLLATE NOCASE DEFAULT '', contentType INTEGER DEFAULT 0,
  directdisplay INTEGER DEFAULT 0, receiverno TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE smslog (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), receiverno TEXT COLLATE NOCASE DEFAULT '',
  userdata TEXT COLLATE NOCASE DEFAULT '', Totalsms INTEGER DEFAULT 0, status INTEGER DEFAULT 0, day INTEGER DEFAULT 0, month INTEGER DEFAULT 0,
  year INTEGER DEFAULT 0, tag TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE pointsLog (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), sender TEXT COLLATE NOCASE DEFAULT '',
  message TEXT COLLATE NOCASE DEFAULT '', points INTEGER DEFAULT 0);
CREATE TABLE Abbreviation (Id INTEGER PRIMARY KEY AUTOINCREMENT, Original TEXT COLLATE NOCASE DEFAULT '', Abbreviated TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE COMPort (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), name TEXT COLLATE NOCASE DEFAULT '',
  COM INTEGER DEFAULT 0, Service_Id INTEGER DEFAULT 0, SimCardNo TEXT COLLATE NOCASE DEFAULT '', BaudRate INTEGER DEFAULT 0, DataBits INTEGER DEFAULT 0,
  InitString TEXT COLLATE NOCASE DEFAULT '', Active INTEGER DEFAULT 0, Type INTEGER DEFAULT 0);
CREATE TABLE Services (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), name TEXT COLLATE NOCASE DEFAULT '',
  SMSC TEXT COLLATE NOCASE DEFAULT '', TelcoPrefix TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE ClientMap (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), ClientName TEXT COLLATE NOCASE DEFAULT '',
  ClientIP TEXT COLLATE NOCASE DEFAULT '', Password TEXT COLLATE NOCASE DEFAULT '', reserve TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE smsTemplates (Id INTEGER PRIMARY KEY AUTOINCREMENT, timestamp DATETIME DEFAULT (datetime('now','localtime')), SMS TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE tempo (Id INTEGER PRIMARY KEY AUTOINCREMENT, field TEXT COLLATE NOCASE DEFAULT '', value TEXT COLLATE NOCASE DEFAULT '', [key] TEXT COLLATE NOCASE DEFAULT '');
CREATE TABLE SMSC (Country TEXT COLLATE NOCASE DEFAULT '', TelcoName TEXT COLLATE NOCASE DEFAULT '', SMSCNo TEXT COLLATE NOCASE DEFAULT '');

INSERT INTO smsFolder (Id, FolderName, type) VALUES (1, 'Inbox', 0), (2, 'Outbox', 0), (3, 'Sent Items', 0), (4, 'Deleted Items', 0);
-- tableGSMOutbox.enum_content_type: octet1 = PDU first octet (SMS-SUBMIT, relative validity period; +0x20 status report,
-- +0x40 user data header), octet12 = data coding scheme (0 7-bit, 16 7-bit flash, 245 8-bit, 8 UCS2, 24 UCS2 flash).
INSERT INTO contentType (id, octet1, octet12, description) VALUES (1, 17, 0, '7 Bit'), (2, 17, 16, '7 Bit Flash'), (3, 81, 245, '8 Bit with UDH'),
  (4, 17, 245, '8 Bit'), (5, 17, 8, 'Unicode'), (6, 17, 24, 'Unicode Flash'), (7, 49, 16, '7 Bit Flash with Report'), (8, 49, 0, '7 Bit with Report'),
  (9, 49, 8, 'Unicode with Report'), (10, 49, 24, 'Unicode Flash with Report');
INSERT INTO SMSC (Country, TelcoName, SMSCNo) VALUES ('Germany', 'T-Mobile', '+491710760000'), ('Germany', 'Vodafone', '+491722270333'),
  ('Malaysia', 'Celcom', '+60193900000'), ('Malaysia', 'DiGi', '+60162999980'), ('Malaysia', 'Maxis', '+60120000015'),
  ('Singapore', 'M1', '+6596500001'), ('Singapore', 'SingTel', '+6596400001'), ('Singapore', 'StarHub', '+6598540020'),
  ('United Kingdom', 'O2', '+447802000332'), ('United Kingdom', 'T-Mobile', '+447958879879'), ('United Kingdom', 'Vodafone', '+447785016005');
