CREATE TABLE Users (id INT IDENTITY(1,1) PRIMARY KEY, user_name NVARCHAR(50), password NVARCHAR(50), user_type NVARCHAR(20))#
CREATE TABLE User_Lockbox (id INT IDENTITY(1,1) PRIMARY KEY, user_id NVARCHAR(50), Lockboxes NVARCHAR(50))#
CREATE TABLE User_Accounts (id INT IDENTITY(1,1) PRIMARY KEY, user_id NVARCHAR(50), accounts NVARCHAR(50))#
CREATE TABLE Item (id BIGINT IDENTITY(1,1) PRIMARY KEY, trans_id NVARCHAR(50), doc_type NVARCHAR(20), sequence INT, date_processed DATETIME, front_file IMAGE, rear_file IMAGE, cd_no INT)#
CREATE TABLE Data (id BIGINT IDENTITY(1,1) PRIMARY KEY, trans_id NVARCHAR(50), field_name NVARCHAR(100), field_value NVARCHAR(255), doc_id BIGINT, number_value FLOAT)#
CREATE TABLE ARP_Item (id BIGINT IDENTITY(1,1) PRIMARY KEY, trans_id NVARCHAR(50), doc_type NVARCHAR(20), sequence INT, date_processed DATETIME, front_file IMAGE, rear_file IMAGE, cd_no INT)#
CREATE TABLE ARP_Data (id BIGINT IDENTITY(1,1) PRIMARY KEY, trans_id NVARCHAR(50), field_name NVARCHAR(100), field_value NVARCHAR(255), doc_id BIGINT, doc_type INT, number_value FLOAT)#
CREATE INDEX IX_Item_cd_no ON Item (cd_no)#
CREATE INDEX IX_Data_doc_id ON Data (doc_id)#
CREATE INDEX IX_ARP_Item_cd_no ON ARP_Item (cd_no)#
CREATE INDEX IX_ARP_Data_doc_id ON ARP_Data (doc_id)#
CREATE TABLE Verification (id INT IDENTITY(1,1) PRIMARY KEY, created DATETIME)#
