-- Tables of the expense-group page (MariaDB). Loading this file again keeps existing data.
CREATE TABLE IF NOT EXISTS expensegroupname (
  PMGroupID INT NOT NULL PRIMARY KEY,
  PMGroupName VARCHAR(100) NOT NULL,
  OtherProduct SMALLINT NOT NULL DEFAULT 0,
  Ordering INT NOT NULL
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS materialgroup (
  MaterialGroupID INT NOT NULL PRIMARY KEY,
  MaterialGroupName VARCHAR(100) NOT NULL
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS productgroup (
  ProductGroupCode VARCHAR(20) NOT NULL PRIMARY KEY,
  ProductGroupName VARCHAR(100) NOT NULL
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS expensematerialgroup (
  PMGroupID INT NOT NULL,
  MaterialGroupID INT NOT NULL,
  PRIMARY KEY (PMGroupID, MaterialGroupID)
) DEFAULT CHARSET = utf8mb4;

CREATE TABLE IF NOT EXISTS expenseproductgroup (
  PMGroupID INT NOT NULL,
  ProductGroupCode VARCHAR(20) NOT NULL,
  PRIMARY KEY (PMGroupID, ProductGroupCode)
) DEFAULT CHARSET = utf8mb4;

-- Material groups and product groups are kept by other parts of the program; a few to start with.
INSERT IGNORE INTO materialgroup (MaterialGroupID, MaterialGroupName) VALUES
  (1, 'เนื้อสัตว์'), (2, 'ผัก'), (3, 'เครื่องปรุง');
INSERT IGNORE INTO productgroup (ProductGroupCode, ProductGroupName) VALUES
  ('P01', 'อาหาร'), ('P02', 'เครื่องดื่ม'), ('P03', 'ของหวาน');
