-- Schema of the accounting database on the MySQL server (the twin of Database.mdb that the z forms
-- use when the station works on the remote server: Opzioni > Server Remoto). The forms read every
-- column by position, often after SELECT *, so the columns stand in the order the code reads them.
--
-- Left out on purpose: the tables and columns that the program's own upgrade of the remote
-- database (Principale.AggiornaDBINTERNET, the iTab... steps) creates with statements the server
-- accepts. They are made when a station is switched to the remote server and at each start in
-- that mode.
-- Shipped here too, though the upgrade makes them as well: the e-invoice tables of iTabFtPa,
-- DateListini, BAdvisor (with the row iTabBAdvisor inserts) and Manuale.
-- Loading is repeatable: every table is created only when it is missing.

CREATE TABLE IF NOT EXISTS `Anagrafica` (
  `ID`             INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `RagioneSociale` VARCHAR(255),
  `Cognome`        VARCHAR(255),
  `Nome`           VARCHAR(255),
  `CodiceFiscale`  VARCHAR(255),
  `DataNascita`    DATE,
  `Sesso`          VARCHAR(255),
  `ResCitta`       VARCHAR(255),
  `ResVia`         VARCHAR(255),
  `ResN`           VARCHAR(255),
  `ResCap`         VARCHAR(255),
  `ResStato`       VARCHAR(255),
  `DomCitta`       VARCHAR(255),
  `DomVia`         VARCHAR(255),
  `DomN`           VARCHAR(255),
  `DomCap`         VARCHAR(255),
  `DomStato`       VARCHAR(255),
  `Piva`           VARCHAR(255),
  `Mail1`          VARCHAR(255),
  `Mail2`          VARCHAR(255),
  `Tel1`           VARCHAR(255),
  `Tel2`           VARCHAR(255),
  `Fax1`           VARCHAR(255),
  `Fax2`           VARCHAR(255),
  `Cell1`          VARCHAR(255),
  `Cell2`          VARCHAR(255),
  `Nota1`          VARCHAR(255),
  `Nota2`          VARCHAR(255),
  `Nota3`          VARCHAR(255),
  `Nota4`          VARCHAR(255),
  `Data`           DATE,
  `ResProvincia`   VARCHAR(255),
  `DomProvincia`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ARTIVA` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `ARTIVA`    VARCHAR(50),
  `CONTENUTO` TEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ClienteDDT` (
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
  `Intestazione` VARCHAR(255)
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
  `Intestazione` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ClienteOrdinazione` (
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
  `Intestazione` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ClientePreventivo` (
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
  `Intestazione` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Comuni` (
  `Codice`      VARCHAR(255),
  `Descrizione` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ContattiFornitori` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Tipologia`   VARCHAR(255),
  `Data`        DATE,
  `Nota1`       VARCHAR(255),
  `Nota2`       VARCHAR(255),
  `Nota3`       VARCHAR(255),
  `Nota4`       VARCHAR(255),
  `FornitoreID` INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ContenutoDDT` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Fattura`     INT,
  `Descrizione` VARCHAR(255),
  `Un`          VARCHAR(255),
  `Quantità`    INT,
  `PrezzoUni`   DOUBLE,
  `AliquotaIVA` DOUBLE,
  `Sconto`      DOUBLE,
  `CODICE`      VARCHAR(255)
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
  `CODICE`      VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Position 10 (Prez3, added by the upgrade) is read as the net price: one column stands before it that no statement names.
CREATE TABLE IF NOT EXISTS `ContenutoOrdinazione` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Fattura`     INT,
  `Descrizione` VARCHAR(255),
  `Un`          VARCHAR(255),
  `Quantità`    INT,
  `PrezzoUni`   DOUBLE,
  `AliquotaIVA` DOUBLE,
  `Sconto`      DOUBLE,
  `CODICE`      VARCHAR(255),
  `Nota`        VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Position 10 (Prez3, added by the upgrade) is read as the net price: one column stands before it that no statement names.
CREATE TABLE IF NOT EXISTS `ContenutoPreventivo` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Fattura`     INT,
  `Descrizione` VARCHAR(255),
  `Un`          VARCHAR(255),
  `Quantità`    INT,
  `PrezzoUni`   DOUBLE,
  `AliquotaIVA` DOUBLE,
  `Sconto`      DOUBLE,
  `CODICE`      VARCHAR(255),
  `Nota`        VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiDDT` (
  `ID`    INT,
  `Nome`  VARCHAR(255),
  `Via`   VARCHAR(255),
  `N`     VARCHAR(255),
  `CAP`   VARCHAR(255),
  `Citta` VARCHAR(255),
  `Stato` VARCHAR(255),
  `Piva`  VARCHAR(255),
  `CF`    VARCHAR(255),
  `Reg`   VARCHAR(255),
  `Logo`  VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiFatture` (
  `ID`                   INT,
  `Nome`                 VARCHAR(255),
  `Via`                  VARCHAR(255),
  `N`                    VARCHAR(255),
  `CAP`                  VARCHAR(255),
  `Citta`                VARCHAR(255),
  `Stato`                VARCHAR(255),
  `Piva`                 VARCHAR(255),
  `CF`                   VARCHAR(255),
  `Reg`                  VARCHAR(255),
  `Logo`                 VARCHAR(255),
  `Telefono`             VARCHAR(255),
  `Provincia`            VARCHAR(255),
  `Comune`               VARCHAR(255),
  `REAUfficio`           VARCHAR(2),
  `REANumero`            VARCHAR(20),
  `REAStatoLiquidazione` VARCHAR(2),
  `ProgressivoInvio`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiHardware` (
  `ID`       INT,
  `CodiceHD` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiMail` (
  `ID`       INT,
  `Mail`     VARCHAR(255),
  `Mittente` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiOrdinazione` (
  `ID`    INT,
  `Nome`  VARCHAR(255),
  `Via`   VARCHAR(255),
  `N`     VARCHAR(255),
  `CAP`   VARCHAR(255),
  `Citta` VARCHAR(255),
  `Stato` VARCHAR(255),
  `Piva`  VARCHAR(255),
  `CF`    VARCHAR(255),
  `Reg`   VARCHAR(255),
  `Logo`  VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiPreventivi` (
  `ID`    INT,
  `Nome`  VARCHAR(255),
  `Via`   VARCHAR(255),
  `N`     VARCHAR(255),
  `CAP`   VARCHAR(255),
  `Citta` VARCHAR(255),
  `Stato` VARCHAR(255),
  `Piva`  VARCHAR(255),
  `CF`    VARCHAR(255),
  `Reg`   VARCHAR(255),
  `Logo`  VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DatiSoftware` (
  `ID`          INT,
  `DataInstall` DATE,
  `CodiceHD`    VARCHAR(255),
  `Sblocco`     VARCHAR(255),
  `Licenza`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DDT` (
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
  `nota01`      TEXT,
  `Numerazione` VARCHAR(50) DEFAULT ' '
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DettaglioLenteDX` (
  `ID`           INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Lente`        INT,
  `TipoLente`    VARCHAR(255),
  `Fornitore`    VARCHAR(255),
  `TipoIndice`   VARCHAR(255),
  `Trattamento`  VARCHAR(255),
  `Colorazione`  VARCHAR(255),
  `Lotto`        VARCHAR(255),
  `Sfero`        VARCHAR(255),
  `Cyl`          VARCHAR(255),
  `Asse`         VARCHAR(255),
  `Addd`         VARCHAR(255),
  `Dp`           VARCHAR(255),
  `TI`           VARCHAR(255),
  `Diametri`     VARCHAR(255),
  `ClesseFiltro` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DettaglioLenteSX` (
  `ID`           INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Lente`        INT,
  `TipoLente`    VARCHAR(255),
  `Fornitore`    VARCHAR(255),
  `TipoIndice`   VARCHAR(255),
  `Trattamento`  VARCHAR(255),
  `Colorazione`  VARCHAR(255),
  `Lotto`        VARCHAR(255),
  `Sfero`        VARCHAR(255),
  `Cyl`          VARCHAR(255),
  `Asse`         VARCHAR(255),
  `Addd`         VARCHAR(255),
  `Dp`           VARCHAR(255),
  `TI`           VARCHAR(255),
  `Diametri`     VARCHAR(255),
  `ClesseFiltro` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `DettaglioMontatura` (
  `ID`                  INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Occhiale`            INT,
  `Radio1`              VARCHAR(255),
  `Prescrizione`        DATE,
  `di`                  VARCHAR(255),
  `check1`              VARCHAR(255),
  `Testo1`              VARCHAR(255),
  `check2`              VARCHAR(255),
  `Testo2`              VARCHAR(255),
  `check3`              VARCHAR(255),
  `check4`              VARCHAR(255),
  `Testo4`              VARCHAR(255),
  `check5`              VARCHAR(255),
  `Testo5`              VARCHAR(255),
  `Radio2`              VARCHAR(255),
  `Radio3`              VARCHAR(255),
  `Radio4`              VARCHAR(255),
  `Dil`                 VARCHAR(255),
  `Div`                 VARCHAR(255),
  `AltezzaCentroL`      VARCHAR(255),
  `AltezzaCentroV`      VARCHAR(255),
  `AltezzaBifocale`     VARCHAR(255),
  `AltezzaMultifocale`  VARCHAR(255),
  `Radio5`              VARCHAR(255),
  `DilS`                VARCHAR(255),
  `DivS`                VARCHAR(255),
  `AltezzaCentroLS`     VARCHAR(255),
  `AltezzaCentroVS`     VARCHAR(255),
  `AltezzaBifocaleS`    VARCHAR(255),
  `AltezzaMultifocaleS` VARCHAR(255),
  `DAL`                 VARCHAR(255),
  `AngPanto`            VARCHAR(255),
  `AvvolgMontatura`     VARCHAR(255),
  `AltMontaggioD`       VARCHAR(255),
  `AltMontaggioS`       VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Dipendenti` (
  `ID`             INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `RagioneSociale` VARCHAR(255),
  `Cognome`        VARCHAR(255),
  `Nome`           VARCHAR(255),
  `CodiceFiscale`  VARCHAR(255),
  `DataNascita`    DATE,
  `Sesso`          VARCHAR(255),
  `ResCitta`       VARCHAR(255),
  `ResVia`         VARCHAR(255),
  `ResN`           VARCHAR(255),
  `ResCap`         VARCHAR(255),
  `ResStato`       VARCHAR(255),
  `DomCitta`       VARCHAR(255),
  `DomVia`         VARCHAR(255),
  `DomN`           VARCHAR(255),
  `DomCap`         VARCHAR(255),
  `DomStato`       VARCHAR(255),
  `Piva`           VARCHAR(255),
  `Mail1`          VARCHAR(255),
  `Mail2`          VARCHAR(255),
  `Tel1`           VARCHAR(255),
  `Tel2`           VARCHAR(255),
  `Fax1`           VARCHAR(255),
  `Fax2`           VARCHAR(255),
  `Cell1`          VARCHAR(255),
  `Cell2`          VARCHAR(255),
  `Nota1`          VARCHAR(255),
  `Nota2`          VARCHAR(255),
  `Nota3`          VARCHAR(255),
  `Nota4`          VARCHAR(255),
  `Data`           DATE,
  `ResProvincia`   VARCHAR(255),
  `DomProvincia`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Fatture` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Numero`    INT,
  `Giorno`    INT,
  `Mese`      INT,
  `Anno`      INT,
  `Pagamento` VARCHAR(255),
  `ST`        VARCHAR(255),
  `SIN`       VARCHAR(255),
  `SIM`       VARCHAR(255),
  `ARTIVA`    VARCHAR(50)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Fornitori` (
  `ID`             INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `RagioneSociale` VARCHAR(255),
  `Cognome`        VARCHAR(255),
  `Nome`           VARCHAR(255),
  `CodiceFiscale`  VARCHAR(255),
  `DataNascita`    DATE,
  `Sesso`          VARCHAR(255),
  `ResCitta`       VARCHAR(255),
  `ResVia`         VARCHAR(255),
  `ResN`           VARCHAR(255),
  `ResCap`         VARCHAR(255),
  `ResStato`       VARCHAR(255),
  `DomCitta`       VARCHAR(255),
  `DomVia`         VARCHAR(255),
  `DomN`           VARCHAR(255),
  `DomCap`         VARCHAR(255),
  `DomStato`       VARCHAR(255),
  `Piva`           VARCHAR(255),
  `Mail1`          VARCHAR(255),
  `Mail2`          VARCHAR(255),
  `Tel1`           VARCHAR(255),
  `Tel2`           VARCHAR(255),
  `Fax1`           VARCHAR(255),
  `Fax2`           VARCHAR(255),
  `Cell1`          VARCHAR(255),
  `Cell2`          VARCHAR(255),
  `Nota1`          VARCHAR(255),
  `Nota2`          VARCHAR(255),
  `Nota3`          VARCHAR(255),
  `Nota4`          VARCHAR(255),
  `Data`           DATE,
  `ResProvincia`   VARCHAR(255),
  `DomProvincia`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `IntestazioneDDT` (
  `Fattura` INT,
  `Nome`    VARCHAR(255),
  `Via`     VARCHAR(255),
  `N`       VARCHAR(255),
  `CAP`     VARCHAR(255),
  `Citta`   VARCHAR(255),
  `Stato`   VARCHAR(255),
  `Piva`    VARCHAR(255),
  `CF`      VARCHAR(255),
  `Reg`     VARCHAR(255),
  `Logo`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `IntestazioneFattura` (
  `Fattura`              INT,
  `Nome`                 VARCHAR(255),
  `Via`                  VARCHAR(255),
  `N`                    VARCHAR(255),
  `CAP`                  VARCHAR(255),
  `Citta`                VARCHAR(255),
  `Stato`                VARCHAR(255),
  `Piva`                 VARCHAR(255),
  `CF`                   VARCHAR(255),
  `Reg`                  VARCHAR(255),
  `Logo`                 VARCHAR(255),
  `Telefono`             VARCHAR(255),
  `Provincia`            VARCHAR(255),
  `Comune`               VARCHAR(255),
  `REAUfficio`           VARCHAR(2),
  `REANumero`            VARCHAR(20),
  `REAStatoLiquidazione` VARCHAR(2)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `IntestazioneOrdinazione` (
  `Fattura` INT,
  `Nome`    VARCHAR(255),
  `Via`     VARCHAR(255),
  `N`       VARCHAR(255),
  `CAP`     VARCHAR(255),
  `Citta`   VARCHAR(255),
  `Stato`   VARCHAR(255),
  `Piva`    VARCHAR(255),
  `CF`      VARCHAR(255),
  `Reg`     VARCHAR(255),
  `Logo`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `IntestazionePreventivi` (
  `Fattura` INT,
  `Nome`    VARCHAR(255),
  `Via`     VARCHAR(255),
  `N`       VARCHAR(255),
  `CAP`     VARCHAR(255),
  `Citta`   VARCHAR(255),
  `Stato`   VARCHAR(255),
  `Piva`    VARCHAR(255),
  `CF`      VARCHAR(255),
  `Reg`     VARCHAR(255),
  `Logo`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- With the columns the Access upgrade adds after NOTE4, in its order (zSchedaCliente writes them).
CREATE TABLE IF NOT EXISTS `LentineScheda` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Cliente`     INT,
  `Acquisto`    DATE,
  `Scadenza`    DATE,
  `ProduttoreD` VARCHAR(255),
  `ModelloD`    VARCHAR(255),
  `SperaD`      VARCHAR(255),
  `CilindroD`   VARCHAR(255),
  `AsseD`       VARCHAR(255),
  `RBaseD`      VARCHAR(255),
  `DiametroD`   VARCHAR(255),
  `ProduttoreS` VARCHAR(255),
  `ModelloS`    VARCHAR(255),
  `SperaS`      VARCHAR(255),
  `CilindroS`   VARCHAR(255),
  `AsseS`       VARCHAR(255),
  `RBaseS`      VARCHAR(255),
  `DiametroS`   VARCHAR(255),
  `NOTE1`       VARCHAR(255),
  `NOTE2`       VARCHAR(255),
  `NOTE3`       VARCHAR(255),
  `NOTE4`       VARCHAR(255),
  `MaterialeD`  VARCHAR(255) DEFAULT '',
  `MaterialeS`  VARCHAR(255) DEFAULT '',
  `ADDizionaleD` VARCHAR(255),
  `ADDizionaleS` VARCHAR(255),
  `BarcodeDX`   VARCHAR(255),
  `BarcodeSX`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `LentiOcchialiDX` (
  `ID`       INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Occhiale` INT,
  `Data`     DATE,
  `Note1`    VARCHAR(255),
  `Note2`    VARCHAR(255),
  `Note3`    VARCHAR(255),
  `Note4`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `LentiOcchialiSX` (
  `ID`       INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Occhiale` INT,
  `Data`     DATE,
  `Note1`    VARCHAR(255),
  `Note2`    VARCHAR(255),
  `Note3`    VARCHAR(255),
  `Note4`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Listini` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `CODBAR`    VARCHAR(255),
  `Linea`     VARCHAR(255),
  `Modello`   VARCHAR(255),
  `Calibro`   VARCHAR(255),
  `Ponte`     VARCHAR(255),
  `Asta`      VARCHAR(255),
  `Colore`    VARCHAR(255),
  `Tipologia` VARCHAR(255),
  `CODEST`    VARCHAR(255),
  `PrezzoA`   DOUBLE,
  `PrezzoV`   DOUBLE,
  `Fornitore` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Magazzino` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome`      VARCHAR(255),
  `Citta`     VARCHAR(255),
  `Via`       VARCHAR(255),
  `N`         VARCHAR(255),
  `Cap`       VARCHAR(255),
  `Provincia` VARCHAR(255),
  `Stato`     VARCHAR(255),
  `Tel`       VARCHAR(255),
  `Fax`       VARCHAR(255),
  `Cel`       VARCHAR(255),
  `Mail`      VARCHAR(255),
  `Nota1`     VARCHAR(255),
  `Nota2`     VARCHAR(255),
  `Nota3`     VARCHAR(255),
  `Nota4`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Materiale` (
  `ID`         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome`       VARCHAR(255),
  `CodInterno` VARCHAR(255),
  `PrezzoV`    DOUBLE,
  `PrezzoA`    DOUBLE,
  `CodEsterno` VARCHAR(255),
  `Merce`      INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Merce` (
  `ID`            INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `CODBAR`        VARCHAR(255),
  `CODINT`        VARCHAR(255),
  `Campo1`        VARCHAR(255),
  `Campo2`        VARCHAR(255),
  `Campo3`        VARCHAR(255),
  `Campo4`        VARCHAR(255),
  `Campo5`        VARCHAR(255),
  `Campo6`        VARCHAR(255),
  `Campo7`        VARCHAR(255),
  `Campo8`        VARCHAR(255),
  `Campo9`        VARCHAR(255),
  `Campo10`       VARCHAR(255),
  `Nota1`         VARCHAR(255),
  `Nota2`         VARCHAR(255),
  `Nota3`         VARCHAR(255),
  `Nota4`         VARCHAR(255),
  `FornitoreNome` VARCHAR(255),
  `FornitoreID`   INT,
  `MarchioCE`     VARCHAR(255),
  `Potere`        VARCHAR(255),
  `Durata`        INT,
  `TipoPM`        VARCHAR(255),
  `Immagine`      LONGTEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Misura` (
  `ID`   INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Montature` (
  `ID`      INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Linea`   VARCHAR(255),
  `Modello` VARCHAR(255),
  `Fornitore` VARCHAR(255),
  `Calibro` VARCHAR(255),
  `Ponte`   VARCHAR(255),
  `Colore`  VARCHAR(255),
  `Asta`    VARCHAR(255),
  `CodBar`  VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Movimenti` (
  `ID`         INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Merce`      INT,
  `Data`       DATE,
  `Tipologia`  VARCHAR(255),
  `Quantita`   INT,
  `Magazzino1` INT,
  `Magazzino2` INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Occhiali` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Cliente`   INT,
  `Montatura` INT,
  `Data`      DATE,
  `Ora`       VARCHAR(255),
  `Note1`     VARCHAR(255),
  `Note2`     VARCHAR(255),
  `Note3`     VARCHAR(255),
  `Note4`     VARCHAR(255),
  `Venduto`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Operazioni` (
  `ID`     INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Data`   DATE,
  `Ora`    VARCHAR(255),
  `Testo`  TEXT,
  `Utente` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Ordinazioni` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Numero`    INT,
  `Giorno`    INT,
  `Mese`      INT,
  `Anno`      INT,
  `Pagamento` VARCHAR(255),
  `ST`        VARCHAR(255),
  `SIN`       VARCHAR(255),
  `SIM`       VARCHAR(255),
  `ARTIVA`    VARCHAR(50),
  `Validita`  INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Pagamento` (
  `ID`   INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Preventivi` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Numero`    INT,
  `Giorno`    INT,
  `Mese`      INT,
  `Anno`      INT,
  `Pagamento` VARCHAR(255),
  `ST`        VARCHAR(255),
  `SIN`       VARCHAR(255),
  `SIM`       VARCHAR(255),
  `ARTIVA`    VARCHAR(50)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Privacy` (
  `ID`      INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Cliente` INT,
  `Data`    DATE
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Sales agents of a supplier: zSchedaFornitore reads 1 supplier, 2-3 name, 10-13 notes, 24-25 mobiles.
CREATE TABLE IF NOT EXISTS `Rappresentanti` (
  `ID`             INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `FornitoreID`    INT,
  `Cognome`        VARCHAR(255),
  `Nome`           VARCHAR(255),
  `RagioneSociale` VARCHAR(255),
  `Tel1`           VARCHAR(255),
  `Tel2`           VARCHAR(255),
  `Fax1`           VARCHAR(255),
  `Mail1`          VARCHAR(255),
  `Mail2`          VARCHAR(255),
  `Nota1`          VARCHAR(255),
  `Nota2`          VARCHAR(255),
  `Nota3`          VARCHAR(255),
  `Nota4`          VARCHAR(255),
  `ResCitta`       VARCHAR(255),
  `ResVia`         VARCHAR(255),
  `ResN`           VARCHAR(255),
  `ResCap`         VARCHAR(255),
  `ResProvincia`   VARCHAR(255),
  `ResStato`       VARCHAR(255),
  `CodiceFiscale`  VARCHAR(255),
  `Piva`           VARCHAR(255),
  `DataNascita`    DATE,
  `Data`           DATE,
  `Cell1`          VARCHAR(255),
  `Cell2`          VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Read by position: 11 Fatto (S/N), 12 Datafatto, 13-15 Campo4-6, 17 Cliente; 16 is named by no statement.
CREATE TABLE IF NOT EXISTS `Scadenzario` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Data`            DATE,
  `Orario`          VARCHAR(255),
  `Campo1`          VARCHAR(255),
  `Campo2`          VARCHAR(255),
  `Campo3`          VARCHAR(255),
  `Nota1`           VARCHAR(255),
  `Nota2`           VARCHAR(255),
  `Nota3`           VARCHAR(255),
  `Nota4`           VARCHAR(255),
  `Datainserimento` DATE,
  `Fatto`           VARCHAR(2) DEFAULT 'N',
  `Datafatto`       DATE,
  `Campo4`          VARCHAR(255),
  `Campo5`          VARCHAR(255),
  `Campo6`          VARCHAR(255),
  `Campo7`          VARCHAR(255),
  `Cliente`         INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Dropped and refilled by the remote import (ImportDB); no statement names a column of it.
CREATE TABLE IF NOT EXISTS `ScontiFornitori` (
  `ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `SMTP` (
  `ID`   INT,
  `SMTP` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Table01-Table20 share one layout: 0 ID, 1 CODICE, 2-21 CampoA1-20, 22-24 CampoV1-3, 25-29 CampoN1-5, 30-34 CampoD1-5,
-- 35-38 Note1-4, 39-42 Data01-04 (Table20 and Table09 are read by position up to 38 and 39).
-- The sales history (zStoricoListaVendite) with the columns the Access upgrade adds after the first
-- ten (payment mode, receipt number, client, health card, expense type, cash register), which the
-- remote upgrade does not add.
CREATE TABLE IF NOT EXISTS `StoricoListaVendite` (
  `ID`               INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDLista`          INT,
  `IDMerce`          INT,
  `Descrizione`      VARCHAR(255),
  `Qta`              INT,
  `PrezzoUnitario`   DOUBLE,
  `CodiceInterno`    VARCHAR(255),
  `CH`               TEXT,
  `IVA`              TEXT,
  `DataLista`        DATE,
  `ModPag`           VARCHAR(255),
  `NumScontrino`     VARCHAR(255),
  `IDCliente`        INT,
  `TesseraSanitaria` VARCHAR(255),
  `TipoSpesa`        VARCHAR(255),
  `NumeroCassa`      VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Table01` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table02` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table03` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table04` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table05` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table06` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table07` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table08` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table09` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table10` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table11` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table12` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table13` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table14` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table15` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table16` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table17` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table18` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table19` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Table20` (`ID` INT NOT NULL AUTO_INCREMENT PRIMARY KEY, `CODICE` VARCHAR(255), `CampoA1` VARCHAR(255), `CampoA2` VARCHAR(255), `CampoA3` VARCHAR(255), `CampoA4` VARCHAR(255), `CampoA5` VARCHAR(255), `CampoA6` VARCHAR(255), `CampoA7` VARCHAR(255), `CampoA8` VARCHAR(255), `CampoA9` VARCHAR(255), `CampoA10` VARCHAR(255), `CampoA11` VARCHAR(255), `CampoA12` VARCHAR(255), `CampoA13` VARCHAR(255), `CampoA14` VARCHAR(255), `CampoA15` VARCHAR(255), `CampoA16` VARCHAR(255), `CampoA17` VARCHAR(255), `CampoA18` VARCHAR(255), `CampoA19` VARCHAR(255), `CampoA20` VARCHAR(255), `CampoV1` DOUBLE, `CampoV2` DOUBLE, `CampoV3` DOUBLE, `CampoN1` INT, `CampoN2` INT, `CampoN3` INT, `CampoN4` INT, `CampoN5` INT, `CampoD1` DOUBLE, `CampoD2` DOUBLE, `CampoD3` DOUBLE, `CampoD4` DOUBLE, `CampoD5` DOUBLE, `Note1` VARCHAR(255), `Note2` VARCHAR(255), `Note3` VARCHAR(255), `Note4` VARCHAR(255), `Data01` DATE, `Data02` DATE, `Data03` DATE, `Data04` DATE) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
CREATE TABLE IF NOT EXISTS `Utente` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Nome`      VARCHAR(255),
  `Cognome`   VARCHAR(255),
  `Password`  VARCHAR(255),
  `Ruolo`     VARCHAR(255),
  `Indirizzo` VARCHAR(255),
  `Telefono`  VARCHAR(255),
  `Cellulare` VARCHAR(255),
  `Attivo`    VARCHAR(2)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `Utente2` (
  `ID`   INT,
  `Nome` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Read by position (SchedaCliente, zSchedaCliente): 9-23 and 24-38 the two eyes (rows L, M, V of five), 39-42
-- notes, 60 DataControllo, 61 Sistema, 62 OcchioDominante (the Access upgrade's columns, in its order).
CREATE TABLE IF NOT EXISTS `Visite` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Cliente`     INT,
  `Data`        DATE,
  `Oculista`    VARCHAR(255),
  `ODX`         VARCHAR(255),
  `ODY`         VARCHAR(255),
  `OSX`         VARCHAR(255),
  `OSY`         VARCHAR(255),
  `Dominante`   VARCHAR(255),
  `SferaDL`     VARCHAR(255),
  `CilindroDL`  VARCHAR(255),
  `AsseDL`      VARCHAR(255),
  `PrismaDL`    VARCHAR(255),
  `BaseDL`      VARCHAR(255),
  `SferaDM`     VARCHAR(255),
  `CilindroDM`  VARCHAR(255),
  `AsseDM`      VARCHAR(255),
  `PrismaDM`    VARCHAR(255),
  `BaseDM`      VARCHAR(255),
  `SferaDV`     VARCHAR(255),
  `CilindroDV`  VARCHAR(255),
  `AsseDV`      VARCHAR(255),
  `PrismaDV`    VARCHAR(255),
  `BaseDV`      VARCHAR(255),
  `SferaSL`     VARCHAR(255),
  `CilindroSL`  VARCHAR(255),
  `AsseSL`      VARCHAR(255),
  `PrismaSL`    VARCHAR(255),
  `BaseSL`      VARCHAR(255),
  `SferaSM`     VARCHAR(255),
  `CilindroSM`  VARCHAR(255),
  `AsseSM`      VARCHAR(255),
  `PrismaSM`    VARCHAR(255),
  `BaseSM`      VARCHAR(255),
  `SferaSV`     VARCHAR(255),
  `CilindroSV`  VARCHAR(255),
  `AsseSV`      VARCHAR(255),
  `PrismaSV`    VARCHAR(255),
  `BaseSV`      VARCHAR(255),
  `Note1`       VARCHAR(255),
  `Note2`       VARCHAR(255),
  `Note3`       VARCHAR(255),
  `Note4`       VARCHAR(255),
  `ora`         VARCHAR(255),
  `Dottore`     VARCHAR(255),
  `VisusND`     VARCHAR(255),
  `VisusMD`     VARCHAR(255),
  `VisusLD`     VARCHAR(255),
  `VisusNS`     VARCHAR(255),
  `VisusMS`     VARCHAR(255),
  `VisusLS`     VARCHAR(255),
  `Lang`        VARCHAR(255),
  `Ishihara`    VARCHAR(255),
  `Convergenza` VARCHAR(255),
  `DIDL`        VARCHAR(255),
  `DIDM`        VARCHAR(255),
  `DIDV`        VARCHAR(255),
  `DISL`        VARCHAR(255),
  `DISM`        VARCHAR(255),
  `DISV`        VARCHAR(255),
  `DataControllo` DATE,
  `Sistema`     VARCHAR(255),
  `OcchioDominante` INT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- Volantini offers: the forms read all 23 columns by position; the server-side upgrade has no step for it.

CREATE TABLE IF NOT EXISTS `OfferteVolantini` (
  `ID`            INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `CodiceOfferta` VARCHAR(255),
  `Titolo`        VARCHAR(255),
  `Titolo1`       VARCHAR(255),
  `Codice1`       VARCHAR(255),
  `riga11`        VARCHAR(255),
  `riga12`        VARCHAR(255),
  `riga13`        VARCHAR(255),
  `prezz1`        double,
  `Titolo2`       VARCHAR(255),
  `Codice2`       VARCHAR(255),
  `riga21`        VARCHAR(255),
  `riga22`        VARCHAR(255),
  `riga23`        VARCHAR(255),
  `prezz2`        double,
  `Titolo3`       VARCHAR(255),
  `Codice3`       VARCHAR(255),
  `riga31`        VARCHAR(255),
  `riga32`        VARCHAR(255),
  `riga33`        VARCHAR(255),
  `prezz3`        double,
  `imgO`          LONGTEXT,
  `noteO`         LONGTEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- The flyers of Gestione Volantini (zNuovoVolantino), as Principale's TabVolantiniTot and
-- TabContenutoVolantini create them in Database.mdb.

CREATE TABLE IF NOT EXISTS `VolantiniTot` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Protocollo`  VARCHAR(255),
  `nome`        VARCHAR(255),
  `codice`      VARCHAR(255),
  `Titolo`      VARCHAR(255),
  `Data1`       DATE,
  `Validità`    DATE,
  `noteO`       LONGTEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `ContenutoVolantini` (
  `ID`            INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `CodiceOfferta` VARCHAR(255),
  `Titolo`        VARCHAR(255),
  `Titolo1`       VARCHAR(255),
  `Codice1`       VARCHAR(255),
  `riga11`        VARCHAR(255),
  `riga12`        VARCHAR(255),
  `riga13`        VARCHAR(255),
  `prezz1`        double,
  `Titolo2`       VARCHAR(255),
  `Codice2`       VARCHAR(255),
  `riga21`        VARCHAR(255),
  `riga22`        VARCHAR(255),
  `riga23`        VARCHAR(255),
  `prezz2`        double,
  `Titolo3`       VARCHAR(255),
  `Codice3`       VARCHAR(255),
  `riga31`        VARCHAR(255),
  `riga32`        VARCHAR(255),
  `riga33`        VARCHAR(255),
  `prezz3`        double,
  `img`           LONGTEXT,
  `noteO`         LONGTEXT,
  `Protocollo`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- iTabFtPa (e-invoices).

CREATE TABLE IF NOT EXISTS `DocFtPA` (
  `ID`     INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Numero` int,
  `Anno`   int
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettroniche` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `FattID`      int,
  `Numero`      int,
  `Anno`        int,
  `Mese`        int,
  `Giorno`      int,
  `Numerazione` VARCHAR(255),
  `Generata`    VARCHAR(255),
  `Firmata`     VARCHAR(255),
  `Spedita`     VARCHAR(255),
  `Archiviata`  VARCHAR(255),
  `DOC`         int,
  `ModChiaro`   LONGTEXT,
  `ModXML`      LONGTEXT,
  `NomeFile`    VARCHAR(255),
  `FileFirmato` LONGTEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheIntestazioneSalvaDT` (
  `ID`                  INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`           int,
  `IDPaese`             VARCHAR(255),
  `IDCodice`            VARCHAR(255),
  `ProgressivoInvio`    VARCHAR(255),
  `FormatoTrasmissione` VARCHAR(255),
  `CodiceDestinatario`  VARCHAR(255),
  `Telefono`            VARCHAR(255),
  `Mail`                VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheIntestazioneSalvaCP` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`       int,
  `IDPaeseCP`       VARCHAR(255),
  `IDCodiceCP`      VARCHAR(255),
  `CodiceFiscaleCP` VARCHAR(255),
  `PGCP`            VARCHAR(255),
  `DenominazioneCP` VARCHAR(255),
  `NomeCP`          VARCHAR(255),
  `CognomeCP`       VARCHAR(255),
  `TitoloCP`        VARCHAR(255),
  `EoriCP`          VARCHAR(255),
  `AlboProf`        VARCHAR(255),
  `ProvProf`        VARCHAR(255),
  `NumProf`         VARCHAR(255),
  `DataProf`        VARCHAR(255),
  `RegFisc`         VARCHAR(255),
  `IndirizzoCP`     VARCHAR(255),
  `CivicoCP`        VARCHAR(255),
  `CAPCP`           VARCHAR(255),
  `ComuneCP`        VARCHAR(255),
  `ProvinciaCP`     VARCHAR(255),
  `NazioneCP`       VARCHAR(255),
  `SO`              VARCHAR(255),
  `IndirizzoSO`     VARCHAR(255),
  `CivicoSO`        VARCHAR(255),
  `CAPSO`           VARCHAR(255),
  `ComuneSO`        VARCHAR(255),
  `ProvSO`          VARCHAR(255),
  `REA`             VARCHAR(255),
  `UfficioREA`      VARCHAR(255),
  `NumREA`          VARCHAR(255),
  `SpA`             VARCHAR(255),
  `SApA`            VARCHAR(255),
  `Srl`             VARCHAR(255),
  `Capitale`        VARCHAR(255),
  `SU`              VARCHAR(255),
  `SL`              VARCHAR(255),
  `TelCP`           VARCHAR(255),
  `FaxCP`           VARCHAR(255),
  `MailCP`          VARCHAR(255),
  `RifAmCP`         VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheIntestazioneSalvaRF` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`       int,
  `RF`              VARCHAR(255),
  `IDPaeseRF`       VARCHAR(255),
  `IDCodiceRF`      VARCHAR(255),
  `CodiceFiscaleRF` VARCHAR(255),
  `PGRF`            VARCHAR(255),
  `DenominazioneRF` VARCHAR(255),
  `NomeRF`          VARCHAR(255),
  `CognomeRF`       VARCHAR(255),
  `TitoloRF`        VARCHAR(255),
  `EoriRF`          VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheIntestazioneSalvaCC` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`       int,
  `IDPaeseCC`       VARCHAR(255),
  `IDCodiceCC`      VARCHAR(255),
  `CodiceFiscaleCC` VARCHAR(255),
  `PGCC`            VARCHAR(255),
  `DenominazioneCC` VARCHAR(255),
  `NomeCC`          VARCHAR(255),
  `CognomeCC`       VARCHAR(255),
  `TitoloCC`        VARCHAR(255),
  `EoriCC`          VARCHAR(255),
  `IndirizzoCC`     VARCHAR(255),
  `CivicoCC`        VARCHAR(255),
  `CAPCC`           VARCHAR(255),
  `ComuneCC`        VARCHAR(255),
  `ProvCC`          VARCHAR(255),
  `NazioneCC`       VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheIntestazioneSalvaTI` (
  `ID`                INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`         int,
  `TI`                VARCHAR(255),
  `IDPaeseTI`         VARCHAR(255),
  `IDCodiceTI`        VARCHAR(255),
  `CodiceFiscaleTI`   VARCHAR(255),
  `PGTI`              VARCHAR(255),
  `DenominazioneTI`   VARCHAR(255),
  `NomeTI`            VARCHAR(255),
  `CognomeTI`         VARCHAR(255),
  `TitoloTI`          VARCHAR(255),
  `EoriTI`            VARCHAR(255),
  `SoggettoEmittente` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiGeneraliDG` (
  `ID`                  INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`           int,
  `IDFatt`              int,
  `TipoDocumento`       VARCHAR(255),
  `Divisa`              VARCHAR(255),
  `Data`                VARCHAR(255),
  `Numero`              VARCHAR(255),
  `Numerazione`         VARCHAR(255),
  `Ritenuta`            VARCHAR(255),
  `ImportoRitenuta`     VARCHAR(255),
  `AliquotaRitenuta`    VARCHAR(255),
  `CausaleRitenuta`     VARCHAR(255),
  `Bollo`               VARCHAR(255),
  `ImportoTotDocumento` VARCHAR(255),
  `Arrotondamento`      VARCHAR(255),
  `Causale`             VARCHAR(255),
  `Art73`               VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiGeneraliSM` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`   int,
  `IDFatt`      int,
  `Tipo`        VARCHAR(255),
  `Percentuale` VARCHAR(255),
  `Importo`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiGeneraliCP` (
  `ID`                 INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`          int,
  `IDFatt`             int,
  `Tipo`               VARCHAR(255),
  `Importo`            VARCHAR(255),
  `Aliquota`           VARCHAR(255),
  `Imponibile`         VARCHAR(255),
  `AliquotaIVA`        VARCHAR(255),
  `Ritenuta`           VARCHAR(255),
  `Natura`             VARCHAR(255),
  `RifAmministrazione` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiBeniServiziDL` (
  `ID`                 INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`          int,
  `IDFatt`             int,
  `LineaID`            VARCHAR(255),
  `NumLinea`           VARCHAR(255),
  `Tipo`               VARCHAR(255),
  `Descrizione`        VARCHAR(255),
  `Qta`                VARCHAR(255),
  `UnMisura`           VARCHAR(255),
  `DataInizioPeriodo`  VARCHAR(255),
  `DataFinePeriodo`    VARCHAR(255),
  `PrezzoUnitario`     VARCHAR(255),
  `PrezzoTotale`       VARCHAR(255),
  `AliqIva`            VARCHAR(255),
  `Ritenuta`           VARCHAR(255),
  `Natura`             VARCHAR(255),
  `RifAmministrazione` VARCHAR(255),
  `AliquotaIVA`        VARCHAR(255),
  `Natura2`            VARCHAR(255),
  `SpeseAccessorie`    VARCHAR(255),
  `Arrotondamento`     VARCHAR(255),
  `ImponibileImporto`  VARCHAR(255),
  `Imposta`            VARCHAR(255),
  `EsigibilitaIVA`     VARCHAR(255),
  `RifNormativo`       VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiBeniServiziCA` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `IDLinea`   VARCHAR(255),
  `Tipo`      VARCHAR(255),
  `Valore`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiBeniServiziSM` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`   int,
  `IDFatt`      int,
  `IDLinea`     VARCHAR(255),
  `Tipo`        VARCHAR(255),
  `Percentuale` VARCHAR(255),
  `Importo`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiBeniServiziDG` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `IDLinea`   VARCHAR(255),
  `Tipo`      VARCHAR(255),
  `RifTesto`  VARCHAR(255),
  `RifNumero` VARCHAR(255),
  `RifData`   VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoOA` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `NumLinea`  int,
  `IDDoc`     VARCHAR(255),
  `Data`      VARCHAR(255),
  `NumItem`   VARCHAR(255),
  `CodCUP`    VARCHAR(255),
  `CodCIG`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDCO` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `NumLinea`  int,
  `IDDoc`     VARCHAR(255),
  `Data`      VARCHAR(255),
  `NumItem`   VARCHAR(255),
  `CodCUP`    VARCHAR(255),
  `CodCIG`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDCE` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `NumLinea`  int,
  `IDDoc`     VARCHAR(255),
  `Data`      VARCHAR(255),
  `NumItem`   VARCHAR(255),
  `CodCUP`    VARCHAR(255),
  `CodCIG`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDR` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `NumLinea`  int,
  `IDDoc`     VARCHAR(255),
  `Data`      VARCHAR(255),
  `NumItem`   VARCHAR(255),
  `CodCUP`    VARCHAR(255),
  `CodCIG`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDFC` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `NumLinea`  int,
  `IDDoc`     VARCHAR(255),
  `Data`      VARCHAR(255),
  `NumItem`   VARCHAR(255),
  `CodCUP`    VARCHAR(255),
  `CodCIG`    VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDSAL` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`       int,
  `IDFatt`          int,
  `RiferimentoFase` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiRiferimentoDV` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`   int,
  `IDFatt`      int,
  `Data`        VARCHAR(255),
  `TotPercorso` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiDDTDDT` (
  `ID`          INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`   int,
  `IDFatt`      int,
  `DDTID`       int,
  `NumDDT`      VARCHAR(255),
  `Data`        VARCHAR(255),
  `RifNumLinea` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiDDTDT` (
  `ID`                  INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`           int,
  `IDFatt`              int,
  `IDDDT`               int,
  `IDPaese`             VARCHAR(255),
  `IDCodice`            VARCHAR(255),
  `CodiceFiscale`       VARCHAR(255),
  `Denominazione`       VARCHAR(255),
  `Nome`                VARCHAR(255),
  `Cognome`             VARCHAR(255),
  `Titolo`              VARCHAR(255),
  `CodEORI`             VARCHAR(255),
  `NumLicenzaGuida`     VARCHAR(255),
  `MezzoTrasporto`      VARCHAR(255),
  `CausaleTrasporto`    VARCHAR(255),
  `Numcolli`            VARCHAR(255),
  `Descriz`             VARCHAR(255),
  `PesoUM`              VARCHAR(255),
  `PesoLordo`           VARCHAR(255),
  `PesoNetto`           VARCHAR(255),
  `DataOraRitiro`       VARCHAR(255),
  `DataInizioTrasporto` VARCHAR(255),
  `Resa`                VARCHAR(255),
  `Indirizzo`           VARCHAR(255),
  `Civico`              VARCHAR(255),
  `CAP`                 VARCHAR(255),
  `Comune`              VARCHAR(255),
  `Provincia`           VARCHAR(255),
  `Nazione`             VARCHAR(255),
  `DataOraConsegna`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiDDTFP` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura` int,
  `IDFatt`    int,
  `Numero`    VARCHAR(255),
  `Data`      VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaDatiPagamento` (
  `ID`                            INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`                     int,
  `IDFatt`                        int,
  `CondizioniPagamento`           VARCHAR(255),
  `Beneficiario`                  VARCHAR(255),
  `ModalitaPagamento`             VARCHAR(255),
  `DataRifTerminiPagamento`       VARCHAR(255),
  `GiorniTerminiPagamento`        VARCHAR(255),
  `DataScadenzaPagamento`         VARCHAR(255),
  `OmportoPagamento`              VARCHAR(255),
  `CodUfficioPostale`             VARCHAR(255),
  `CognomeQuietanza`              VARCHAR(255),
  `NomeQuietanza`                 VARCHAR(255),
  `CFQuietanza`                   VARCHAR(255),
  `TitoloQuietanza`               VARCHAR(255),
  `IstitutoFinanziario`           VARCHAR(255),
  `IBAN`                          VARCHAR(255),
  `ABI`                           VARCHAR(255),
  `CAB`                           VARCHAR(255),
  `BIC`                           VARCHAR(255),
  `ScontoPagamentoAnticipato`     VARCHAR(255),
  `DataLimitePagamentoAnticipato` VARCHAR(255),
  `PenalitaPagamentoRitardato`    VARCHAR(255),
  `DataDecorrenzaPenale`          VARCHAR(255),
  `CodicePagamento`               VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

CREATE TABLE IF NOT EXISTS `FattureElettronicheCorpoSalvaAllegati` (
  `ID`                      INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `IDFattura`               int,
  `IDFatt`                  int,
  `Allegato`                LONGTEXT,
  `NomeAllegato`            VARCHAR(255),
  `AlgoritmoDiCompressione` VARCHAR(255),
  `FormatoAllegato`         VARCHAR(255),
  `DescrizioneAllegato`     VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- iTabDateListini.

CREATE TABLE IF NOT EXISTS `DateListini` (
  `ID`              INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Listino`         VARCHAR(255),
  `Data`            VARCHAR(255),
  `UserNameListino` VARCHAR(255),
  `PasswordListino` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

-- iTabBAdvisor, with the row it inserts when it creates the table.

CREATE TABLE IF NOT EXISTS `BAdvisor` (
  `ID`   INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Bsso` VARCHAR(255),
  `BTot` VARCHAR(255),
  `Bica` VARCHAR(255),
  `Bino` VARCHAR(255),
  `Boni` VARCHAR(255),
  `Bita` VARCHAR(255),
  `Brio` VARCHAR(255),
  `Bunt` VARCHAR(255),
  `Bnet` VARCHAR(255)
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;

INSERT INTO `BAdvisor` (`Bsso`,`BTot`,`Bica`,`Bino`,`Boni`,`Bita`,`Brio`,`Bunt`,`Bnet`)
  SELECT '002','091','268','343','433','945','609','687','843' FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM `BAdvisor`);

-- iTabManuale.

CREATE TABLE IF NOT EXISTS `Manuale` (
  `ID`        INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  `Argomento` VARCHAR(255),
  `Testo`     LONGTEXT,
  `Img1`      LONGTEXT,
  `Img2`      LONGTEXT,
  `Audio`     LONGTEXT
) ENGINE=InnoDB DEFAULT CHARSET=utf8mb4;
