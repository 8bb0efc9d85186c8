-- Seed of the SQL Server stand-in's database SrBig.db (for the backup rules).
CREATE TABLE Info (Name NVARCHAR(50));
INSERT INTO Info VALUES ('SrBig.db');
