-- Stands in for the Minifaktura invoicing database: the customer table with the columns that
-- Rainbow.Data.Synchronization.Handler reads. scripts/start-servers.sh creates the database and runs this.
CREATE TABLE BAS_CUSTOMERS (ID INTEGER NOT NULL PRIMARY KEY, CUSTNO VARCHAR(20), CUSTCATEGORY INTEGER,
  NAME1 VARCHAR(100), NAME2 VARCHAR(100), STREET VARCHAR(100), COUNTRY VARCHAR(60), ZIPCODE VARCHAR(20),
  CITY VARCHAR(60), PHONE1 VARCHAR(40), FAX VARCHAR(40), EMAIL VARCHAR(100));
COMMIT;
