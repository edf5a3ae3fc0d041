-- Stand-in schema (see Company.vb): the tables of a company database that rateClick and the
-- SAPbobsCOM stand-in use. A company is a database made from this file.
Create Table OADM (CompnyName varchar(100), MainCurncy varchar(3));
Create Table OCRN (CurrCode varchar(3) Primary Key, CurrName varchar(20));
Create Table OUSR (USER_CODE varchar(25) Primary Key, PASSWORD varchar(254));
Create Table ORTT (RateDate date, Currency varchar(3), Rate numeric(19, 6), Primary Key (RateDate, Currency));
Create Table OUTB (TableName varchar(50) Primary Key, Descr varchar(100));
Create Table CUFD (TableID varchar(51), AliasID varchar(50), Descr varchar(100), Primary Key (TableID, AliasID));
Create Table OUDO (Code varchar(50) Primary Key, Name varchar(100), TableName varchar(50));
