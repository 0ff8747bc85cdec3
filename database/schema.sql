-- Schema of the product's SQL Server database, rebuilt for PostgreSQL 15 from the SQL and the
-- properties of 002 ClsDLTransaction and the ETdsLiveUpdate SQL of 007/010. Idempotent: load with
--   psql -h 127.0.0.1 -U postgres -d etds -f database/schema.sql
-- IsNotFiledThreePreceeding is text (written as "", "No", "Yes", "True"). Other flags are boolean; the given SQL writes them as '1', 'True', 1 or -1. PostgreSQL casts integer to
-- boolean only explicitly, so in this database the cast is made an assignment cast (as SQL Server's
-- bit takes integers). Needs a superuser (postgres).
SET client_min_messages = warning;
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;

-- T-SQL ISNULL(x, y) as used by ClsDLTransaction.ImportRevised.vb: ISNULL(MAX(...),0)
CREATE OR REPLACE FUNCTION isnull(anyelement, anyelement) RETURNS anyelement
  LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';

CREATE TABLE IF NOT EXISTS DeducteeTransactions (
  RecordFlag varchar(255),
  FormCode varchar(255),
  OldTransactionID varchar(255),
  Transactionid varchar(255) PRIMARY KEY,
  Orgid varchar(255),
  DeducteeID varchar(255),
  Challanid varchar(255),
  SectionCode varchar(255),
  Finyear integer,
  RecordType integer,
  Month integer,
  posted varchar(255),
  DatePosted timestamp,
  Option1 varchar(255),
  PaymentAmount double precision,
  DateTaxDeducted timestamp,
  DateAmountPaid timestamp,
  BookEntry boolean,
  SurchargeCheck boolean,
  TDSRateOriginal double precision,
  SurchargeRateOriginal double precision,
  ECRateOriginal double precision,
  SHECRateOriginal double precision,
  TDSRateUser double precision,
  SurchargeRateUser double precision,
  SHECRateUser double precision,
  ECRateUser double precision,
  TDSAmtOriginal double precision,
  SurchargeAmtOriginal double precision,
  ECAmtOriginal double precision,
  SHECAmtOriginal double precision,
  TotalAmtOriginal double precision,
  TDSAmtUser double precision,
  IsNotFiledThreePreceeding varchar(10),
  AmtPaidExeedOneCrore double precision,
  AmtPaidExeedTwentyLakh double precision,
  SurchargeAmtUser double precision,
  ECAmtUser double precision,
  SHECAmtUser double precision,
  Reliefreturn integer,
  TotalAmtUser double precision,
  Interest double precision,
  PaymentDesc varchar(255),
  ExpenseCapitalOutgo double precision,
  IsTDSliable27EQ boolean,
  AmtTaxDeductedPresRate double precision,
  AmtTaxDeductedLessPresRate double precision,
  TotalTaxDeductedorCollected double precision,
  TotalTaxdeposited double precision,
  ReasonforNonDeduction varchar(255),
  TotalValueofPurchase double precision,
  TDSRateUserLessPres double precision,
  SurRateUserLessPres double precision,
  EcessRateUserLessPres double precision,
  SHECRateUserLessPres double precision,
  TDSRateOrgLessPres double precision,
  SurRateOrgLessPres double precision,
  EcessRateOrgLessPres double precision,
  SHECRateOrgLessPres double precision,
  TDSAmtUserLessPres double precision,
  SurAmtUserLessPres double precision,
  EcessAmtUserLessPres double precision,
  SHECAmtUserLessPres double precision,
  SurAmtOrgLessPres double precision,
  EcessAmtOrgLessPres double precision,
  SHECAmtOrgLessPres double precision,
  FlagRevised integer,
  Flagtype integer,
  CreatedBy varchar(255),
  Createdon timestamp,
  LastUpdatedBy varchar(255),
  LastUpdatedOn timestamp,
  TOrgRate double precision,
  SurCheck2 boolean,
  SurCheck3 boolean,
  SurCheck4 boolean,
  SurCheck5 boolean,
  NonFiler206AB_CCA boolean,
  IsThreshHold integer,
  IsTotalAmountDeposited varchar(255),
  TaxCollectible206C boolean,
  TaxDeductible206C boolean,
  LRSRemittance boolean,
  CertificateNo varchar(255),
  TDSDTAARate varchar(255),
  Natureofremittance varchar(255),
  UNIACKNO varchar(255),
  CountryMade varchar(255),
  IsNewRegime boolean,
  IsGrossedUp boolean,
  DefaultDPNRates integer,
  DDQtr integer,
  DDTypeT varchar(255),
  DDNameT varchar(255),
  PanNoRv varchar(255),
  DD_FVU_CH_Sequenceno integer,
  DD_FVU_dd_sequenceno integer
);

CREATE TABLE IF NOT EXISTS DeducteeTransactions2013 (LIKE DeducteeTransactions INCLUDING ALL);

CREATE TABLE IF NOT EXISTS DeducteeTransactionsRevised (LIKE DeducteeTransactions INCLUDING ALL);

CREATE TABLE IF NOT EXISTS headentrytaxdeposit (
  challanid varchar(255) PRIMARY KEY, Orgid varchar(255), FinYear integer, FormCode varchar(20),
  challanmonth integer, OldChallanID varchar(255)
);

CREATE TABLE IF NOT EXISTS headentrytaxdeposit2013 (LIKE headentrytaxdeposit INCLUDING ALL);

CREATE TABLE IF NOT EXISTS headentrytaxdepositRevised (LIKE headentrytaxdeposit INCLUDING ALL);

CREATE TABLE IF NOT EXISTS ChallanSerial (ChallnID varchar(255), Serialnumber integer);

CREATE TABLE IF NOT EXISTS ChallanSerialRevised (LIKE ChallanSerial INCLUDING ALL);

CREATE TABLE IF NOT EXISTS ChallanTranSerial (ChallanID varchar(255), ChallanSerial integer, TransactionID varchar(255));

CREATE TABLE IF NOT EXISTS ChallanTranSerialRevised (LIKE ChallanTranSerial INCLUDING ALL);

CREATE TABLE IF NOT EXISTS DeducteeMaster (
  Orgid varchar(255), DeducteeId varchar(255), DeducteeCode varchar(255), LastName varchar(255), FirstName varchar(255), MiddleName varchar(255),
  FlatNo varchar(255), Premises varchar(255), Road varchar(255), Area varchar(255), City varchar(255), State varchar(255), PinCode varchar(20), Pan varchar(20),
  DateofJoining timestamp, RetirementDate timestamp, DateofBirth timestamp, Gender varchar(10), FatherName varchar(255), EmailId varchar(255),
  Designation varchar(255), Occupation varchar(255), Recpttype varchar(50), CreatedBy varchar(255), CreatedOn timestamp,
  LastUpdatedBy varchar(255), LastUpdatedOn timestamp, RecState varchar(50), DeducteeType varchar(50)
);

CREATE TABLE IF NOT EXISTS DeducteeMasterRevised (LIKE DeducteeMaster INCLUDING ALL, RecordFlag varchar(5), Quarter integer);

-- 007 FrmNewDownloader / Form_LiveUpdateSt1 and 010 Form1 (types as 010 creates it on SQL Server)
CREATE TABLE IF NOT EXISTS ETdsLiveUpdate (LiveUpdateNo varchar(50), Description varchar(255), DateOfLiveUpdate varchar(50));
-- The installed update that 010 Form1 seeds when it creates the table on SQL Server (its T-SQL does not run here).
INSERT INTO ETdsLiveUpdate (LiveUpdateNo, Description, DateOfLiveUpdate)
  SELECT '2600', 'As on Jan 15, 2025', '15/01/2025' WHERE NOT EXISTS (SELECT 1 FROM ETdsLiveUpdate);
