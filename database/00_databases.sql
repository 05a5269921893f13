-- Databases of the SQL Server stand-in (stubs/SqlServer).
-- The stand-in keeps each database (Initial Catalog) as one SQLite file, <name>.sqlite, in its data folder, and
-- creates a database the first time a login or a USE statement names it: no CREATE DATABASE is needed.
-- The scripts in this folder run in name order (`--load-dir database`); each starts with USE <database>.
-- Databases named by lorvavex.sys: ZalrevikSys (SystemConnectionString), Estuder (EstuderConnectionString),
-- Pass (PassConnectionString), Minetra (DbMinetraConnectionString).
USE ZalrevikSys;
USE Estuder;
USE Pass;
USE Minetra;
