-- Schema of the invoice numbering shared by a circuit of shops (Principale.TextBoxFOL = 1): every
-- invoice a shop of the circuit inserts, modifies or deletes is written here too, with the shop's
-- number in its own NegozioN column and '0' in the others, so the other shops can catch up.
-- TABBloccoFatture holds one row per circuit: Blocco is the number of the shop that holds the
-- numbering ('0' when free) and MaxNegozi how many NegozioN columns the shops write (at most 10
-- with this schema).
-- Loading is repeatable: every table is created only when it is missing.

CREATE TABLE IF NOT EXISTS `TABBloccoFatture` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Circuito`  VARCHAR(255),
  `Blocco`    VARCHAR(255) DEFAULT '0',
  `MaxNegozi` INT DEFAULT 0
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Fatture` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Numero`      INT,
  `Giorno`      INT,
  `Mese`        INT,
  `Anno`        INT,
  `Pagamento`   VARCHAR(255),
  `ST`          VARCHAR(255),
  `SIN`         VARCHAR(255),
  `SIM`         VARCHAR(255),
  `ARTIVA`      VARCHAR(50),
  `Numerazione` VARCHAR(50),
  `Circuito`    VARCHAR(255),
  `Operazione`  VARCHAR(3),
  `Negozio1`    VARCHAR(255) DEFAULT '0',
  `Negozio2`    VARCHAR(255) DEFAULT '0',
  `Negozio3`    VARCHAR(255) DEFAULT '0',
  `Negozio4`    VARCHAR(255) DEFAULT '0',
  `Negozio5`    VARCHAR(255) DEFAULT '0',
  `Negozio6`    VARCHAR(255) DEFAULT '0',
  `Negozio7`    VARCHAR(255) DEFAULT '0',
  `Negozio8`    VARCHAR(255) DEFAULT '0',
  `Negozio9`    VARCHAR(255) DEFAULT '0',
  `Negozio10`   VARCHAR(255) DEFAULT '0',
  `iva1`        INT,
  `iva2`        INT,
  `iva3`        INT,
  `iva4`        INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ClienteFattura` (
  `Fattura`      INT,
  `RagSociale`   VARCHAR(255),
  `Cognome`      VARCHAR(255),
  `Nome`         VARCHAR(255),
  `Città`        VARCHAR(255),
  `Via`          VARCHAR(255),
  `N`            VARCHAR(255),
  `CAP`          VARCHAR(255),
  `Piva`         VARCHAR(255),
  `CF`           VARCHAR(255),
  `Stato`        VARCHAR(255),
  `Provincia`    VARCHAR(255),
  `Intestazione` VARCHAR(255),
  `Circuito`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ContenutoFattura` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Fattura`     INT,
  `Descrizione` VARCHAR(255),
  `Un`          VARCHAR(255),
  `Quantità`    INT,
  `PrezzoUni`   DOUBLE,
  `AliquotaIVA` DOUBLE,
  `Sconto`      DOUBLE,
  `CODICE`      VARCHAR(255),
  `Circuito`    VARCHAR(255),
  `Prez3`       DOUBLE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Table01` (
  `ID`       INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `CampoA1`  VARCHAR(255),
  `CampoA2`  VARCHAR(255),
  `Circuito` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Table03` (
  `ID`       INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Codice`   VARCHAR(255),
  `CampoA1`  VARCHAR(255),
  `Note1`    VARCHAR(255),
  `Circuito` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
