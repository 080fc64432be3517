-- The tables and the view that the program's literal SQL names, in the plainest form that its
-- readers accept. Columns are in the order the readers take them by position: phy as
-- Database.DataQueries.ReadRecord reads it, 支出流水 as App.Data4.DataAccess5.ReadRecord reads it.
SET NAMES utf8mb4;

-- phyCode is the inquiry's entry number, which the add-inquiry screen's insert and edit write
-- into city and its other SQL (the number generator, the exists check, read, update, delete) keys
-- on phyCode.
CREATE TABLE phy (
  phyCode BIGINT NOT NULL,
  phyDateTime DATETIME,
  city VARCHAR(255),
  province VARCHAR(255),
  country VARCHAR(255),
  phyOrderNo DOUBLE,
  phyBillno VARCHAR(255),
  YSBillNo VARCHAR(255),
  clientCode VARCHAR(255),
  subject VARCHAR(255),
  unit VARCHAR(255),
  Amount1 VARCHAR(255),
  field1 DOUBLE,
  field2 DOUBLE,
  field3 DOUBLE,
  field4 DOUBLE,
  Amount2 VARCHAR(255),
  ClientPrice DOUBLE,
  KLPrice DOUBLE,
  LMPrice DOUBLE,
  OtherPrice VARCHAR(255)
);

CREATE TRIGGER phy_entryNumber BEFORE INSERT ON phy FOR EACH ROW SET NEW.phyCode = NEW.city;
CREATE TRIGGER phy_entryNumberEdited BEFORE UPDATE ON phy FOR EACH ROW SET NEW.phyCode = NEW.city;

-- The inquiry lists (the add-inquiry screen, the inquiry record): the screen's twenty columns in
-- the order it writes and reads them, the entry number first and the day second, so that a date
-- range's end day counts whole.
CREATE VIEW phy_allOnly AS SELECT city, DATE(phyDateTime) phyDateTime, province, country, phyOrderNo,
  phyBillno, YSBillNo, clientCode, subject, unit, Amount1, field1, field2, field3, field4, Amount2,
  ClientPrice, KLPrice, LMPrice, OtherPrice FROM phy;

-- ID is a shipment's code: the add-shipment screen looks a row up in ID by the code that its
-- insert stores in 酒店编号, so an insert without an ID takes that code as its ID.
CREATE TABLE 支出流水 (
  ID VARCHAR(255),
  日期 DATETIME,
  酒店编号 VARCHAR(255),
  供应商ID VARCHAR(255),
  帐户ID VARCHAR(255),
  索取费用 DOUBLE,
  重量 VARCHAR(255),
  合计 VARCHAR(255),
  易腐费用 VARCHAR(255),
  配送费用 VARCHAR(255),
  运费 VARCHAR(255),
  其他费用 VARCHAR(255),
  现金支付 DOUBLE,
  每件金额 DOUBLE,
  出库重量 DOUBLE,
  国际运费 DOUBLE,
  备注 VARCHAR(255),
  领用人 DOUBLE,
  开始时间 DOUBLE,
  结束时间 DOUBLE,
  单号 VARCHAR(255),
  已结算 INT NOT NULL DEFAULT 0
);
CREATE TRIGGER 支出流水编号 BEFORE INSERT ON 支出流水 FOR EACH ROW SET NEW.ID = IFNULL(NEW.ID, NEW.酒店编号);

CREATE TABLE Account (id BIGINT PRIMARY KEY, AccountName VARCHAR(255), BankID BIGINT);
CREATE TABLE 银行开户行 (ID BIGINT PRIMARY KEY);
CREATE TABLE 物流公司 (ID VARCHAR(255) PRIMARY KEY);
CREATE TABLE 供应商 (ID VARCHAR(255) PRIMARY KEY);

-- The product picker (App.Views.MainForm) puts its filler row's "" in the first column and hands
-- back the first cell as the goods name: the name comes first.
CREATE TABLE product (
  P_name VARCHAR(255),
  P_id INT AUTO_INCREMENT PRIMARY KEY,
  P_weight DOUBLE,
  P_tpye VARCHAR(255)
);

-- DataAccess4.MySqlGateway reads a TransCustomer row as (ID, second column).
CREATE TABLE TransCustomer (ID BIGINT PRIMARY KEY, Name VARCHAR(255) NOT NULL DEFAULT '');
CREATE TABLE TransOffice_Route_Rule (TransOfficeID BIGINT, GColID BIGINT);
CREATE TABLE Receipt_Merchants (ID BIGINT PRIMARY KEY);
CREATE TABLE Merchant (Get_Prize_ps VARCHAR(255));
CREATE TABLE sys (CK_CY_DefaultValueChange VARCHAR(255));

-- The rate table: one row per App.State2.FormState, its columns in the order of that record's
-- fields. Store.Data.DataAccess5 lists it by page, reads a row by its six text keys and finds the
-- rate that a screen's condition picks.
CREATE TABLE rate (
  Number BIGINT AUTO_INCREMENT PRIMARY KEY,
  Title VARCHAR(255) NOT NULL DEFAULT '',
  Owner VARCHAR(255) NOT NULL DEFAULT '',
  Rating DOUBLE NOT NULL DEFAULT 0,
  Note VARCHAR(255) NOT NULL DEFAULT '',
  Label VARCHAR(255) NOT NULL DEFAULT '',
  Source VARCHAR(255) NOT NULL DEFAULT '',
  Description VARCHAR(255) NOT NULL DEFAULT '',
  Weight DOUBLE NOT NULL DEFAULT 0,
  Width DOUBLE NOT NULL DEFAULT 0,
  Height DOUBLE NOT NULL DEFAULT 0
);
