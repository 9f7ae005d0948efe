-- Schema of the shops' network ("Rete On Line"). TABRete holds the logins: one row per shop of a
-- network, all rows of a network sharing its IDRete. The stock that the shops of network n share
-- is in TABn (one row per barcode and shop); TAB1 below serves network 1, and another network n
-- needs a TABn of the same layout. The per-shop copies <Table>OL<n> (Anagrafica, Occhiali,
-- Table20, CaricoPerRemoto, ...) are created by the program itself when it first sends that table.
-- Loading is repeatable: every table is created only when it is missing.

CREATE TABLE IF NOT EXISTS `TABRete` (
  `ID`         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome`       VARCHAR(255),
  `PasswordX`  VARCHAR(255),
  `NomeLocale` VARCHAR(255),
  `IDRete`     INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `TAB1` (
  `ID`         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Qt`         DOUBLE,
  `CodBar`     VARCHAR(255),
  `Descr`      VARCHAR(255),
  `NomeLocale` VARCHAR(255),
  `Data`       DATE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
