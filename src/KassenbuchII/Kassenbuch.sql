-- Schema and seed of Kassenbuch.sdf (a SQLite file for the SQL Server Compact replacement in
-- stubs/SqlServerCe), written for this project from the columns and keys the code uses.
-- Dates are stored as 'yyyy-MM-dd HH:mm:ss'; BIT columns read back as Boolean.
CREATE TABLE Kassenbuch (
  KBNummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL,
  Anfangsdatum DATETIME NOT NULL,
  Enddatum DATETIME NOT NULL,
  Anfangsbestand FLOAT NOT NULL,
  Startnummer INT NOT NULL,
  Belegformat TEXT,
  LaengeBelegnummer INT NOT NULL);

CREATE TABLE Kostenstelle (
  KStNummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL,
  IDNummer TEXT NOT NULL);

CREATE TABLE Konto (
  Kontonummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Bezeichnung TEXT,
  Steuersatz FLOAT NOT NULL,
  BuchungskontoNr TEXT,
  KStNummer INT REFERENCES Kostenstelle (KStNummer));

CREATE TABLE Beleg (
  Belegnummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Belegdatum DATETIME,
  KBNummer INT NOT NULL REFERENCES Kassenbuch (KBNummer),
  KBBelegnummer INT,
  Abgeschlossen BIT NOT NULL DEFAULT 0);

-- Kontonummer 0 is a booking without a stored account, so it has no foreign key; the trigger
-- below refuses to delete an account that bookings still use.
CREATE TABLE Buchung (
  Buchungsnummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Belegnummer INT NOT NULL REFERENCES Beleg (Belegnummer),
  Kontonummer INT NOT NULL DEFAULT 0,
  BuchungskontoNr TEXT,
  Steuersatz FLOAT NOT NULL,
  Bezeichnung TEXT,
  Buchungsdatum DATETIME NOT NULL,
  Einnahme FLOAT,
  Ausgabe FLOAT,
  KStNummer INT NOT NULL DEFAULT 1 REFERENCES Kostenstelle (KStNummer),
  Geloescht BIT NOT NULL DEFAULT 0);

CREATE TRIGGER KontoHatBuchungen BEFORE DELETE ON Konto
  WHEN EXISTS (SELECT 1 FROM Buchung WHERE Kontonummer = OLD.Kontonummer)
BEGIN SELECT RAISE(ABORT, 'FOREIGN KEY constraint failed'); END;

CREATE TABLE Geschaeftsdaten (
  Nummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL,
  ChecksumName TEXT NOT NULL,
  Lizenz TEXT NOT NULL,
  Strasse TEXT,
  Ort TEXT,
  Geschaeftsfuehrer TEXT,
  Steuernummer TEXT,
  UmsatzsteuerID TEXT,
  Telefon TEXT,
  AutoSaveInterval INT,
  Passwort TEXT);

CREATE TABLE Export (
  Nummer INTEGER PRIMARY KEY AUTOINCREMENT,
  Name TEXT NOT NULL,
  Datum DATETIME NOT NULL,
  Bemerkungen TEXT,
  Passwort TEXT NOT NULL DEFAULT '');

-- The default cost centre (Kostenstelle.KStNummerOfDefaultKSt, DefaultKSt).
INSERT INTO Kostenstelle (KStNummer, Name, IDNummer) VALUES (1, 'Keine', 'Keine');

-- The trial state the code defines: Geschäftsdaten.NameOfTestversion, LicKeyForTestversion and
-- getChecksumFromEntity(NameOfTestversion).
INSERT INTO Geschaeftsdaten (Name, ChecksumName, Lizenz) VALUES ('Max Muster GmbH', 'd7d0',
  'F364-DAC5-CCF1-1B9B-DA29-026C-9D2C-55B3-A8FF-96B6-AF5E-E9E4-D82D-A6A8-27CF-032A');
