-- Database of the petty cash page, with the few rows it needs to start.
-- Load as root: mysql < db/schema.sql (drops and recreates the database).
DROP DATABASE IF EXISTS pettycash;
CREATE DATABASE pettycash CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'pettycash'@'localhost' IDENTIFIED BY 'pettycash';
CREATE USER IF NOT EXISTS 'pettycash'@'127.0.0.1' IDENTIFIED BY 'pettycash';
GRANT ALL PRIVILEGES ON pettycash.* TO 'pettycash'@'localhost';
GRANT ALL PRIVILEGES ON pettycash.* TO 'pettycash'@'127.0.0.1';
USE pettycash;

CREATE TABLE hospital (
  Hp_Code VARCHAR(10) PRIMARY KEY,
  Hp_Name VARCHAR(100) NOT NULL,
  Hp_Decimal INT NOT NULL
);

CREATE TABLE financial_year (
  Fy_Code VARCHAR(10) PRIMARY KEY,
  Fy_From DATE NOT NULL,
  Fy_To DATE NOT NULL
);

-- Each outlet's current work date, per head office.
CREATE TABLE outlet (
  Ou_Code VARCHAR(10) NOT NULL,
  Ou_Mhcode VARCHAR(10) NOT NULL,
  Ou_WorkDate DATE NOT NULL,
  PRIMARY KEY (Ou_Code, Ou_Mhcode)
);

CREATE TABLE bill_petty_cash (
  Pcc_Slno VARCHAR(30) PRIMARY KEY,
  Pc_No INT NOT NULL,
  Pcd_Date DATE NOT NULL,
  Pcc_Type CHAR(1) NOT NULL,
  Pcn_Amount DECIMAL(16,4) NOT NULL,
  Pcc_Desc VARCHAR(200) NOT NULL,
  Pcc_Cancel VARCHAR(4) NULL,
  Us_Code VARCHAR(10) NOT NULL,
  Cn_Code VARCHAR(10) NOT NULL,
  Ou_Code VARCHAR(10) NOT NULL,
  Pcc_Mhcode VARCHAR(10) NOT NULL
);

CREATE TABLE app_log (
  APN_ID INT AUTO_INCREMENT PRIMARY KEY,
  APC_MODULE VARCHAR(10),
  APC_DOCNO VARCHAR(30),
  APD_DOCDATE DATETIME,
  APC_TYPE VARCHAR(30),
  APC_BEFORE VARCHAR(300),
  APC_ACTION CHAR(1),
  APC_AFTER VARCHAR(300),
  PT_NO VARCHAR(30),
  US_CODE VARCHAR(10),
  CREATED_US_CODE VARCHAR(10),
  APC_MHCODE VARCHAR(10),
  APC_REASON VARCHAR(200),
  APD_CREATED DATETIME DEFAULT CURRENT_TIMESTAMP
);

-- Day-close records, written by the cashier's day close in another part of the program.
CREATE TABLE day_close (
  Dc_Date DATE NOT NULL,
  Cn_Code VARCHAR(10) NOT NULL,
  Ou_Code VARCHAR(10) NOT NULL,
  Us_Code VARCHAR(10) NOT NULL
);

INSERT INTO hospital VALUES ('H1', 'General Hospital', 2);
INSERT INTO financial_year VALUES (CONCAT(YEAR(CURDATE())), MAKEDATE(YEAR(CURDATE()), 1), LAST_DAY(MAKEDATE(YEAR(CURDATE()), 365)));
INSERT INTO outlet VALUES ('OU1', 'HO1', CURDATE()), ('OU2', 'HO1', CURDATE());
