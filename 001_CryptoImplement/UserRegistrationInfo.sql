-- Schema of 001's database datasql/etds.mdb (a SQLite file). Column order follows the
-- INSERT of ACode_FrmUserRegistration.vb (CDKey, SerialKey, ActKey, then FName to EMail).
CREATE TABLE IF NOT EXISTS UserRegistrationInfo (
  CDKey TEXT, SerialKey TEXT, ActKey TEXT, FName TEXT, LName TEXT, Designation TEXT, CompName TEXT,
  Address1 TEXT, Address2 TEXT, City TEXT, PinCode TEXT, State TEXT, Country TEXT, Telephone TEXT,
  Fax TEXT, EMail TEXT);
