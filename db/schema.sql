-- The database of the sale report: shops (product levels), products, bills and their payments.
CREATE TABLE IF NOT EXISTS productlevel (
    ProductLevelID INT NOT NULL PRIMARY KEY,
    ProductLevelName VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS productgroup (
    ProductGroupID INT NOT NULL PRIMARY KEY,
    ProductGroupName VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS products (
    ProductID INT NOT NULL PRIMARY KEY,
    ProductCode VARCHAR(50) NOT NULL,
    ProductName VARCHAR(200) NOT NULL,
    ProductGroupID INT NOT NULL
);

CREATE TABLE IF NOT EXISTS ordertransaction (
    TransactionID INT NOT NULL PRIMARY KEY,
    ProductLevelID INT NOT NULL,
    SaleDate DATETIME NOT NULL,
    NoCustomer INT NOT NULL DEFAULT 1,
    IsVoid TINYINT(1) NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS orderdetail (
    TransactionID INT NOT NULL,
    ProductID INT NOT NULL,
    Qty INT NOT NULL,
    UnitPrice DECIMAL(18, 2) NOT NULL,
    Discount DECIMAL(18, 2) NOT NULL DEFAULT 0,
    DiscountTypeID INT NULL
);

CREATE TABLE IF NOT EXISTS discounttype (
    DiscountTypeID INT NOT NULL PRIMARY KEY,
    DiscountTypeName VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS paytype (
    PayTypeID INT NOT NULL PRIMARY KEY,
    PayTypeName VARCHAR(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS paydetail (
    TransactionID INT NOT NULL,
    PayTypeID INT NOT NULL,
    PayAmount DECIMAL(18, 2) NOT NULL
);
