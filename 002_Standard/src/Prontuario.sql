-- Prontuario.mdb: the eye doctor's list of medicines (Farmaci), in SQLite (the Jet stand-in opens this
-- file). The patient record lists 1 (Farmaco) and adds new ones itself.
-- Load with: sqlite3 Prontuario.mdb < Prontuario.sql

CREATE TABLE [Farmaci] (
  [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
  [Farmaco] TEXT COLLATE NOCASE,
  [PrezzoA] TEXT COLLATE NOCASE,
  [PrezzoV] TEXT COLLATE NOCASE,
  [Produttore] TEXT COLLATE NOCASE,
  [Immagine] TEXT COLLATE NOCASE,
  [Note] TEXT COLLATE NOCASE
);
