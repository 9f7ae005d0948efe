-- FTPADB.mdb: the lookups of the electronic invoice (FatturaPA) forms, in SQLite (the Jet stand-in
-- opens this file): countries (ISO 3166-1 alpha-2, with the Italian name matched against the shop's
-- Stato), currencies (ISO 4217), the payment reasons of the withholding tax (Modello 770), and
-- DatiRiepilogoLinee, the scratch table of the VAT summary that the forms empty and refill.
-- FattureElettronicheCorpoSalvaDatiGeneraliCP is created by the forms themselves.
-- Load with: sqlite3 FTPADB.mdb < FTPADB.sql

CREATE TABLE [ISO31661ALPHA2] (
  [codice] TEXT COLLATE NOCASE,
  [stato] TEXT COLLATE NOCASE
);

CREATE TABLE [ISO4217ALPHA3] (
  [codice] TEXT COLLATE NOCASE
);

CREATE TABLE [Modello770S] (
  [CODICE] TEXT COLLATE NOCASE,
  [DESCRIZIONE] TEXT COLLATE NOCASE
);

CREATE TABLE [DatiRiepilogoLinee] (
  [ID_Riga] INTEGER,
  [ID_Fattura] INTEGER,
  [NumLinea] INTEGER,
  [IVA] DOUBLE,
  [Natura] TEXT COLLATE NOCASE,
  [SpeseAccessorie] DOUBLE,
  [Arrotondamento] DOUBLE,
  [Imponibile] DOUBLE,
  [Imposta] DOUBLE,
  [EsigibilitaIVA] TEXT COLLATE NOCASE,
  [RifNormativa] TEXT COLLATE NOCASE
);

INSERT INTO ISO31661ALPHA2 (codice, stato) VALUES
  ('AL', 'Albania'),
  ('AR', 'Argentina'),
  ('AT', 'Austria'),
  ('AU', 'Australia'),
  ('BE', 'Belgio'),
  ('BG', 'Bulgaria'),
  ('BR', 'Brasile'),
  ('CA', 'Canada'),
  ('CH', 'Svizzera'),
  ('CN', 'Cina'),
  ('CY', 'Cipro'),
  ('CZ', 'Repubblica Ceca'),
  ('DE', 'Germania'),
  ('DK', 'Danimarca'),
  ('EE', 'Estonia'),
  ('EG', 'Egitto'),
  ('ES', 'Spagna'),
  ('FI', 'Finlandia'),
  ('FR', 'Francia'),
  ('GB', 'Regno Unito'),
  ('GR', 'Grecia'),
  ('HR', 'Croazia'),
  ('HU', 'Ungheria'),
  ('IE', 'Irlanda'),
  ('IN', 'India'),
  ('IS', 'Islanda'),
  ('IT', 'Italia'),
  ('JP', 'Giappone'),
  ('LI', 'Liechtenstein'),
  ('LT', 'Lituania'),
  ('LU', 'Lussemburgo'),
  ('LV', 'Lettonia'),
  ('MA', 'Marocco'),
  ('MC', 'Monaco'),
  ('MT', 'Malta'),
  ('NL', 'Paesi Bassi'),
  ('NO', 'Norvegia'),
  ('PL', 'Polonia'),
  ('PT', 'Portogallo'),
  ('RO', 'Romania'),
  ('RU', 'Russia'),
  ('SE', 'Svezia'),
  ('SI', 'Slovenia'),
  ('SK', 'Slovacchia'),
  ('SM', 'San Marino'),
  ('TN', 'Tunisia'),
  ('TR', 'Turchia'),
  ('US', 'Stati Uniti'),
  ('VA', 'Città del Vaticano');

INSERT INTO ISO4217ALPHA3 (codice) VALUES
  ('AUD'),
  ('BGN'),
  ('BRL'),
  ('CAD'),
  ('CHF'),
  ('CNY'),
  ('CZK'),
  ('DKK'),
  ('EUR'),
  ('GBP'),
  ('HUF'),
  ('INR'),
  ('JPY'),
  ('NOK'),
  ('PLN'),
  ('RON'),
  ('RUB'),
  ('SEK'),
  ('TRY'),
  ('USD');

INSERT INTO Modello770S (CODICE, DESCRIZIONE) VALUES
  ('A', 'Prestazioni di lavoro autonomo rientranti nell''esercizio di arte o professione abituale'),
  ('B', 'Utilizzazione economica, da parte dell''autore o dell''inventore, di opere dell''ingegno, di brevetti industriali e di processi, formule o informazioni'),
  ('C', 'Utili derivanti da contratti di associazione in partecipazione e di cointeressenza, con apporto costituito esclusivamente dalla prestazione di lavoro'),
  ('D', 'Utili spettanti ai soci promotori e ai soci fondatori delle società di capitali'),
  ('E', 'Levata di protesti cambiari da parte dei segretari comunali'),
  ('G', 'Indennità corrisposte per la cessazione di attività sportiva professionale'),
  ('H', 'Indennità corrisposte per la cessazione dei rapporti di agenzia'),
  ('I', 'Indennità corrisposte per la cessazione da funzioni notarili'),
  ('L', 'Redditi derivanti dall''utilizzazione economica di opere dell''ingegno, di brevetti industriali e di processi, formule e informazioni, percepiti dagli aventi causa a titolo gratuito'),
  ('L1', 'Redditi derivanti dall''utilizzazione economica di opere dell''ingegno, di brevetti industriali e di processi, formule e informazioni, percepiti da chi ne ha acquistato i diritti a titolo oneroso'),
  ('M', 'Prestazioni di lavoro autonomo non esercitate abitualmente'),
  ('M1', 'Redditi derivanti dall''assunzione di obblighi di fare, di non fare o permettere'),
  ('M2', 'Prestazioni di lavoro autonomo non esercitate abitualmente con obbligo di iscrizione alla Gestione Separata ENPAPI'),
  ('N', 'Indennità di trasferta, rimborso forfetario di spese, premi e compensi erogati nell''esercizio diretto di attività sportive dilettantistiche'),
  ('O', 'Prestazioni di lavoro autonomo non esercitate abitualmente, senza obbligo di iscrizione alla gestione separata'),
  ('O1', 'Redditi derivanti dall''assunzione di obblighi di fare, di non fare o permettere, senza obbligo di iscrizione alla gestione separata'),
  ('P', 'Compensi a soggetti non residenti privi di stabile organizzazione per l''uso o la concessione in uso di attrezzature industriali, commerciali o scientifiche'),
  ('Q', 'Provvigioni corrisposte ad agente o rappresentante di commercio monomandatario'),
  ('R', 'Provvigioni corrisposte ad agente o rappresentante di commercio plurimandatario'),
  ('S', 'Provvigioni corrisposte a commissionario'),
  ('T', 'Provvigioni corrisposte a mediatore'),
  ('U', 'Provvigioni corrisposte a procacciatore di affari'),
  ('V', 'Provvigioni corrisposte a incaricato per le vendite a domicilio e per la vendita porta a porta'),
  ('V1', 'Redditi derivanti da attività commerciali non esercitate abitualmente'),
  ('V2', 'Redditi derivanti dalle prestazioni non esercitate abitualmente rese dagli incaricati alla vendita diretta a domicilio'),
  ('W', 'Corrispettivi per prestazioni relative a contratti d''appalto (art. 25-ter D.P.R. 600/1973)'),
  ('X', 'Canoni corrisposti da società o enti residenti o da stabili organizzazioni di società estere (art. 26-quater D.P.R. 600/1973)'),
  ('Y', 'Canoni corrisposti da società o enti residenti o da stabili organizzazioni di società estere, in periodi diversi da quelli della causale X'),
  ('ZO', 'Titolo diverso dai precedenti');
