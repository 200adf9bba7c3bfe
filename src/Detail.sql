-- The Detail database as MariaDB holds it for the SQL Server stand-in (stubs/TdsServer).
-- LINQ to SQL names the tables [dbo].[Article] and [dbo].[StockMag], so the database is dbo.
CREATE DATABASE IF NOT EXISTS dbo;

CREATE TABLE IF NOT EXISTS dbo.Article (
    id BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
    idMod INT NOT NULL,
    idCoul INT NOT NULL,
    idTail INT NOT NULL,
    idLong INT NULL,
    dernierPA DECIMAL(19,2) NOT NULL,
    codeB_EAN VARCHAR(15) NULL,
    visible BIT NULL
);

CREATE TABLE IF NOT EXISTS dbo.StockMag (
    idMag INT NOT NULL,
    idArt BIGINT NOT NULL,
    quantite INT NOT NULL,
    prixVente DECIMAL(19,2) NOT NULL,
    PVSolde DECIMAL(19,2) NULL,
    PRIMARY KEY (idMag, idArt)
);
