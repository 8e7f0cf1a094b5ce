-- Back end of Kassenbuch (MDB\BackEnd.mdb), written for this project from the columns the code
-- reads and writes. The replacement of Jet/OleDb (stubs/Jet) opens it as a SQLite database.
-- Types as Jet knows them: INTEGER = Long/AutoNumber, DOUBLE = Double, BOOLEAN = Yes/No,
-- DATETIME = Date/Time, TEXT = Text/Memo.
CREATE TABLE Gliederungsebenen (EbeneID INTEGER PRIMARY KEY, Ebene TEXT);
CREATE TABLE Länder (LKZ TEXT PRIMARY KEY, Land TEXT);
CREATE TABLE Login (Passwort TEXT);
CREATE TABLE Mandant (MandantID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Gliederungsname TEXT,
  EbeneID INTEGER REFERENCES Gliederungsebenen, Gliederungsnummer TEXT, Jahr INTEGER, Strasse TEXT, PLZ TEXT,
  Ort TEXT, Kassierer TEXT, Vorsitzender TEXT, Revisor1 TEXT, Revisor2 TEXT, Revisor3 TEXT, Unterzeichner TEXT,
  Quittungsdruck BOOLEAN NOT NULL DEFAULT 0, abgeschlossen BOOLEAN NOT NULL DEFAULT 0, stamp DATETIME);
CREATE TABLE KtMa (KtMaID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Konto TEXT, Kontonummer TEXT,
  Marker TEXT, aktiv BOOLEAN NOT NULL DEFAULT 0, deaktiviert BOOLEAN NOT NULL DEFAULT 0,
  liste BOOLEAN NOT NULL DEFAULT 0, Gruppierung INTEGER, Anfangsbestand DOUBLE, stamp DATETIME);
CREATE TABLE Projekt (PID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Name TEXT, Beschreibung TEXT,
  aktiv BOOLEAN NOT NULL DEFAULT 1, mehrjaehrig BOOLEAN NOT NULL DEFAULT 0, stamp DATETIME);
CREATE TABLE Adressen (AID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Anrede TEXT, Vorname TEXT,
  Nachname TEXT, Firma TEXT, Geburtsdatum DATETIME, Mitglied TEXT, Mitgliedsnummer TEXT, Adressart TEXT,
  LKZ TEXT REFERENCES Länder, Strasse TEXT, Ort TEXT, PLZ TEXT, PPLZ TEXT, Postfach TEXT, Bezirk TEXT,
  Mavis BOOLEAN NOT NULL DEFAULT 0, MavisID INTEGER, stamp DATETIME);
CREATE TABLE BuchungsAdressen (AID INTEGER PRIMARY KEY AUTOINCREMENT, AdrID INTEGER, MaID INTEGER, Anrede TEXT,
  Vorname TEXT, Nachname TEXT, Firma TEXT, Geburtsdatum DATETIME, Mitglied TEXT, Mitgliedsnummer TEXT,
  Adressart TEXT, LKZ TEXT, Strasse TEXT, Ort TEXT, PLZ TEXT, PPLZ TEXT, Postfach TEXT, Bezirk TEXT,
  Mavis BOOLEAN NOT NULL DEFAULT 0, MavisID INTEGER, gedruckt BOOLEAN NOT NULL DEFAULT 0, QuittungsNr INTEGER,
  stamp DATETIME);
CREATE TABLE Buchungen (BID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Jahr INTEGER, Belegnummer INTEGER,
  Belegnummer2 TEXT, Datum DATETIME, BText TEXT, Betrag DOUBLE, Gesamt DOUBLE, parentID INTEGER, Konto1 TEXT,
  Konto2 TEXT, Steuer TEXT, Zuwendungsart TEXT, AID INTEGER, PID INTEGER, gebucht BOOLEAN NOT NULL DEFAULT 0,
  korrektur BOOLEAN NOT NULL DEFAULT 0, storniert INTEGER, stamp DATETIME);
CREATE TABLE StandardBuchungen (BID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Belegnummer2 TEXT,
  BText TEXT, Betrag DOUBLE, Gesamt DOUBLE, parentID INTEGER, Konto1 TEXT, Konto2 TEXT, Steuer TEXT,
  Zuwendungsart TEXT, AID INTEGER, PID INTEGER, StdName TEXT, stamp DATETIME);
CREATE TABLE Anlagen (AnID INTEGER PRIMARY KEY AUTOINCREMENT, MaID INTEGER, Anlage TEXT, Anschaffungsdatum DATETIME,
  Anschaffungswert DOUBLE, Abschreibungsjahre INTEGER, Kontonummer TEXT, BID INTEGER, BJahr INTEGER,
  abgeschrieben BOOLEAN NOT NULL DEFAULT 0, stamp DATETIME);
CREATE INDEX BuchungenMaIDJahr ON Buchungen (MaID, Jahr);
CREATE INDEX KtMaMaID ON KtMa (MaID, Kontonummer);

-- The levels Client and Navigation name, and the countries the address form lists.
INSERT INTO Gliederungsebenen VALUES (1, 'LV/Bezirk'), (2, 'UB/KV'), (3, 'Stadverband'), (4, 'Ortsverein'),
  (5, 'Ortsteil/Abteilung');
INSERT INTO Länder VALUES ('D', 'Deutschland'), ('A', 'Österreich'), ('CH', 'Schweiz'), ('B', 'Belgien'),
  ('DK', 'Dänemark'), ('F', 'Frankreich'), ('L', 'Luxemburg'), ('NL', 'Niederlande'), ('PL', 'Polen'),
  ('CZ', 'Tschechien');
