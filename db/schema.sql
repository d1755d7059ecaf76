-- The tables and columns the page reads, with sample rows. Loading it again starts afresh.
CREATE DATABASE IF NOT EXISTS pos;
CREATE USER IF NOT EXISTS 'pos'@'localhost' IDENTIFIED BY 'pos';
GRANT SELECT ON pos.* TO 'pos'@'localhost';
USE pos;
DROP TABLE IF EXISTS productLevel, productgroup, productdept, products, ordertransaction, orderdetail;

CREATE TABLE productLevel (ProductLevelID INT PRIMARY KEY, ProductLevelName VARCHAR(50) NOT NULL, Deleted TINYINT NOT NULL DEFAULT 0);
CREATE TABLE productgroup (ProductGroupID INT PRIMARY KEY, ProductGroupName VARCHAR(50) NOT NULL, ProductLevelID INT NOT NULL, Deleted TINYINT NOT NULL DEFAULT 0);
CREATE TABLE productdept (ProductDeptID INT PRIMARY KEY, ProductGroupID INT NOT NULL, ProductDeptCode VARCHAR(20) NOT NULL, ProductDeptName VARCHAR(50) NOT NULL, Deleted TINYINT NOT NULL DEFAULT 0);
CREATE TABLE products (ProductID INT PRIMARY KEY, ProductDeptID INT NOT NULL, ProductCode VARCHAR(20) NOT NULL, ProductName VARCHAR(50) NOT NULL, Deleted TINYINT NOT NULL DEFAULT 0);
CREATE TABLE ordertransaction (ComputerID INT, TransactionID INT, ShopID INT NOT NULL, SaleDate DATE NOT NULL, TransactionStatusID INT NOT NULL, PRIMARY KEY (ComputerID, TransactionID));
CREATE TABLE orderdetail (ComputerID INT, TransactionID INT, OrderDetailID INT, ProductID INT NOT NULL, OrderStatusID INT NOT NULL, PRIMARY KEY (ComputerID, TransactionID, OrderDetailID));

INSERT INTO productLevel VALUES (1, 'Head Office', 0), (2, 'Main Shop', 0), (3, 'Second Shop', 0), (4, 'Closed Shop', 1);
INSERT INTO productgroup VALUES (1, 'Drinks', 2, 0), (2, 'Food', 2, 0), (3, 'Old Stock', 2, 1), (4, 'Snacks', 3, 0);
INSERT INTO productdept VALUES (1, 1, 'HOT', 'Hot Drinks', 0), (2, 1, 'COLD', 'Cold Drinks', 0), (3, 2, 'BAKE', 'Bakery', 0),
  (4, 2, 'GONE', 'Closed Counter', 1), (5, 3, 'OLD', 'Old Stock', 0), (6, 4, 'SNK', 'Snacks', 0);
INSERT INTO products VALUES (1, 1, 'D01', 'Coffee', 0), (2, 1, 'D02', 'Tea', 0), (3, 2, 'D03', 'Cola', 0), (4, 2, 'D04', 'Juice', 0),
  (5, 3, 'F01', 'Bread', 0), (6, 3, 'F02', 'Cake', 0), (7, 3, 'F03', 'Pie', 1), (8, 4, 'F04', 'Muffin', 0), (9, 5, 'X01', 'Biscuit', 0),
  (10, 3, 'F05', 'Bun', 0), (11, 6, 'S01', 'Crisps', 0), (12, 6, 'S02', 'Nuts', 0);

-- Today, at the Main Shop (shop 2): Coffee and Cake count as sold; Cola (transaction status 3),
-- Bun (order status 2) and Juice (shop 3) do not. At the Second Shop (shop 3): Crisps. Last year:
-- Tea on 30 June, Bread on 1 July.
SET @lastyear = MAKEDATE(YEAR(CURDATE()) - 1, 1);
INSERT INTO ordertransaction VALUES (1, 1, 2, CURDATE(), 2), (1, 2, 2, CURDATE(), 11), (1, 3, 2, CURDATE(), 3), (1, 4, 3, CURDATE(), 2),
  (1, 5, 2, @lastyear + INTERVAL 6 MONTH - INTERVAL 1 DAY, 2), (1, 6, 2, @lastyear + INTERVAL 6 MONTH, 2);
INSERT INTO orderdetail VALUES (1, 1, 1, 1, 1), (1, 1, 2, 10, 2), (1, 2, 1, 6, 5), (1, 3, 1, 3, 1), (1, 4, 1, 4, 1), (1, 4, 2, 11, 1),
  (1, 5, 1, 2, 1), (1, 6, 1, 5, 5);
