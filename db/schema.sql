-- Tables and columns that the View Documents component reads (MariaDB).
CREATE TABLE adusers (userid VARCHAR(20) NOT NULL PRIMARY KEY);
CREATE TABLE adbranches (
  brancode INT NOT NULL PRIMARY KEY, brandesc VARCHAR(60), trancurr VARCHAR(10), basecurr VARCHAR(10),
  defaexrate DECIMAL(15,6), address VARCHAR(200), city VARCHAR(60), country VARCHAR(60),
  ntnno VARCHAR(30), gstno VARCHAR(30), emailid VARCHAR(100), telno VARCHAR(40));
CREATE TABLE aduserbrans (userid VARCHAR(20) NOT NULL, brancode INT NOT NULL, PRIMARY KEY (userid, brancode));
CREATE TABLE ADYears (yearid INT NOT NULL PRIMARY KEY);
CREATE TABLE adcompany (compcode INT NOT NULL PRIMARY KEY);
CREATE TABLE adconfig (brancode INT NOT NULL, propname VARCHAR(60) NOT NULL, propvalue VARCHAR(200), PRIMARY KEY (brancode, propname));
CREATE TABLE DMMast (
  brancode INT NOT NULL, vochtype VARCHAR(10) NOT NULL, vochno VARCHAR(20) NOT NULL, vochdate DATE,
  remarks VARCHAR(200), docname VARCHAR(255), iscancel INT, PRIMARY KEY (brancode, vochtype, vochno));
