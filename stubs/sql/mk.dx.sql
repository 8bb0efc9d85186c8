-- Seed of the SQL Server stand-in's database mk.dx (for the backup rules).
CREATE TABLE Info (Name NVARCHAR(50));
INSERT INTO Info VALUES ('mk.dx');
