CREATE DATABASE IF NOT EXISTS posbackoffice CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'posweb'@'localhost' IDENTIFIED BY 'posweb';
GRANT ALL ON posbackoffice.* TO 'posweb'@'localhost';
USE posbackoffice;

CREATE TABLE IF NOT EXISTS ProductLevel (
    ProductLevelID INT NOT NULL PRIMARY KEY,
    ProductLevelCode VARCHAR(20) NOT NULL,
    ProductLevelName VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS BuzzeBeeShopConfig (
    ProductLevelID INT NOT NULL PRIMARY KEY,
    BuzzeBee_BranchID VARCHAR(50) NOT NULL,
    UpdateDate DATETIME,
    UpdateStaffID INT
);
