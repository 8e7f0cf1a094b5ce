-- Front end of Kassenbuch (mdb\TelnoLix.mdb), written for this project: the account templates
-- that Account.CopyAccounts copies into a new client, and the saved queries the code names.
-- The back end's tables are linked in by DBConnect.LinkTables on the first start.
-- A saved query is a view whose parameters are declared in a comment, as in Jet:
-- /* PARAMETERS name Type, ...; */. The replacement of Jet/OleDb (stubs/Jet) puts the query's SQL
-- in place of its name and fills the parameters by position from the command's parameters.
-- Amounts: a booking moves Betrag from Konto1 (a cash/bank account, Marker B, or an asset
-- account for amortisation and sale) against Konto2: into Konto1 when Konto2 is an income or
-- donation account (Marker E, Z), out of it otherwise; a Konto2 of Marker B receives it.

CREATE TABLE Konten (KtID INTEGER PRIMARY KEY, Konto TEXT, Kontonummer TEXT, Marker TEXT, Gruppierung INTEGER,
  aktiv BOOLEAN NOT NULL DEFAULT 1, deaktiviert BOOLEAN NOT NULL DEFAULT 0, liste BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE KtGl (KtID INTEGER REFERENCES Konten, EbeneID INTEGER, PRIMARY KEY (KtID, EbeneID));

-- Template accounts: Marker B cash and bank (the receipts and the cash check look for 101x; liste:
-- shown in the balance list),
-- V assets (0100 sums all assets), E income, Z donations (21xx Mandatsträger, 22xx/23xx donations,
-- 2220 collections), A expenses (4100/4110 amortisation, 2900/4900 corrections, 2700/4700 grants,
-- whose single bookings the annual report lists: liste).
INSERT INTO Konten (KtID, Kontonummer, Konto, Marker, Gruppierung, liste) VALUES
  (1, '0100', 'Gegenstände des Anlagevermögens', 'V', 1, 0),
  (2, '0200', 'Betriebs- und Geschäftsausstattung', 'V', 1, 0),
  (3, '1010', 'Kasse', 'B', 2, 1),
  (4, '1020', 'Girokonten', 'B', 2, 1),
  (5, '1030', 'Sparkonten', 'B', 2, 1),
  (6, '2000', 'Mitgliedsbeiträge', 'E', 3, 0),
  (7, '2100', 'Mandatsträgerbeiträge', 'Z', 4, 0),
  (8, '2210', 'Spenden von natürlichen Personen', 'Z', 4, 0),
  (9, '2220', 'Spendensammlungen', 'Z', 4, 0),
  (10, '2300', 'Spenden von juristischen Personen', 'Z', 4, 0),
  (11, '2500', 'Einnahmen aus Veranstaltungen', 'E', 3, 0),
  (12, '2700', 'Zuschüsse von Gliederungen', 'E', 3, 1),
  (13, '2900', 'Sonstige Einnahmen', 'E', 3, 0),
  (14, '4100', 'Abschreibungen', 'A', 5, 0),
  (15, '4110', 'Abschreibungen', 'A', 5, 0),
  (16, '4200', 'Verwaltungsausgaben', 'A', 5, 0),
  (17, '4500', 'Ausgaben für Veranstaltungen', 'A', 5, 0),
  (18, '4700', 'Zuschüsse an Gliederungen', 'A', 5, 1),
  (19, '4900', 'Sonstige Ausgaben', 'A', 5, 0);
-- Every level gets every account but the amortisation account of the other levels
-- (4110 for LV/Bezirk and UB/KV, 4100 for the others; Asset.BookingAmortisation).
INSERT INTO KtGl (KtID, EbeneID)
  SELECT KtID, EbeneID FROM Konten, (SELECT 1 AS EbeneID UNION SELECT 2 UNION SELECT 3 UNION SELECT 4 UNION SELECT 5)
  WHERE NOT (Kontonummer = '4100' AND EbeneID <= 2) AND NOT (Kontonummer = '4110' AND EbeneID > 2);

-- Helpers

-- Every movement of a cash/bank or asset account of the client: Ein into it, Aus out of it.
CREATE VIEW vKontoBewegungen AS /* PARAMETERS parMaID Long; */
SELECT b.Konto1 AS Kontonummer, b.BID, b.Jahr, b.gebucht, b.Datum, b.Belegnummer, b.BText,
  CASE WHEN g.Marker IN ('E', 'Z') THEN b.Betrag ELSE 0.0 END AS Ein,
  CASE WHEN g.Marker IN ('E', 'Z') THEN 0.0 ELSE b.Betrag END AS Aus
FROM Buchungen b LEFT JOIN KtMa g ON g.MaID = b.MaID AND g.Kontonummer = b.Konto2
WHERE b.MaID = parMaID
UNION ALL
SELECT b.Konto2, b.BID, b.Jahr, b.gebucht, b.Datum, b.Belegnummer, b.BText, b.Betrag, 0.0
FROM Buchungen b INNER JOIN KtMa k ON k.MaID = b.MaID AND k.Kontonummer = b.Konto2 AND k.Marker = 'B'
WHERE b.MaID = parMaID;

-- Cash/bank accounts with the balance carried into the year (opening balance of the first year
-- plus all earlier years) and the year's movements, of all and of posted bookings.
CREATE VIEW vBestand AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT k.Kontonummer, k.Konto, k.Gruppierung, k.aktiv, k.deaktiviert, k.liste,
  (SELECT h.Konto FROM KtMa h WHERE h.MaID = k.MaID AND h.Kontonummer = substr(k.Kontonummer, 1, 4)) AS Kontenart,
  ifnull(k.Anfangsbestand, 0.0) + ifnull(sum(CASE WHEN m.Jahr < parJahr THEN m.Ein - m.Aus END), 0.0) AS Vortrag,
  ifnull(k.Anfangsbestand, 0.0) + ifnull(sum(CASE WHEN m.Jahr < parJahr AND m.gebucht THEN m.Ein - m.Aus END), 0.0) AS VortragGebucht,
  ifnull(sum(CASE WHEN m.Jahr = parJahr THEN m.Ein END), 0.0) AS Ein,
  ifnull(sum(CASE WHEN m.Jahr = parJahr THEN m.Aus END), 0.0) AS Aus,
  ifnull(sum(CASE WHEN m.Jahr = parJahr AND m.gebucht THEN m.Ein END), 0.0) AS EinGebucht,
  ifnull(sum(CASE WHEN m.Jahr = parJahr AND m.gebucht THEN m.Aus END), 0.0) AS AusGebucht,
  count(CASE WHEN m.Jahr = parJahr THEN 1 END) AS Anzahl
FROM KtMa k LEFT JOIN vKontoBewegungen m ON m.Kontonummer = k.Kontonummer
WHERE k.MaID = parMaID AND k.Marker = 'B'
GROUP BY k.KtMaID
ORDER BY k.Kontonummer;

CREATE VIEW vBestandGebucht AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT Kontonummer, Konto, Kontenart, Gruppierung, aktiv, deaktiviert, liste, round(VortragGebucht, 2) AS Anfangsbestand,
  round(EinGebucht, 2) AS Einnahmen, round(AusGebucht, 2) AS Ausgaben,
  round(VortragGebucht + EinGebucht - AusGebucht, 2) AS Summe, Anzahl
FROM vBestand;

-- The year's bookings of the client with project name and the kind (Marker) of the counter account.
CREATE VIEW vJournal AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT b.BID, b.Datum, b.Belegnummer, b.Belegnummer2, b.BText, b.Konto1, b.Konto2, b.Betrag, b.Gesamt, b.Steuer,
  b.Zuwendungsart, b.AID, b.PID, p.Name AS Projekt, b.storniert, b.gebucht, b.korrektur, k.Marker,
  k.Konto AS Kontobezeichnung, k.liste AS Kontoliste
FROM Buchungen b LEFT JOIN Projekt p ON p.PID = b.PID
  LEFT JOIN KtMa k ON k.MaID = b.MaID AND k.Kontonummer = b.Konto2
WHERE b.MaID = parMaID AND b.Jahr = parJahr;

-- Income and expense accounts' sums of the year, of all and of posted bookings.
CREATE VIEW vEASummen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT Konto2, sum(Betrag) AS Summe, sum(CASE WHEN gebucht THEN Betrag END) AS SummeGebucht, count(*) AS Anzahl
FROM vJournal GROUP BY Konto2;

-- Journals

CREATE VIEW vBuchungenAlle AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vJournal WHERE NOT korrektur;

CREATE VIEW vProjektjournal AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vJournal WHERE NOT korrektur AND PID IS NOT NULL;

CREATE VIEW vKorrekturbuchungen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vJournal WHERE korrektur;

-- Tax list: bookings with a tax rate, the tax contained in the gross amount.
CREATE VIEW vSteuern AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT *, round(Betrag * CAST(Steuer AS REAL) / (100 + CAST(Steuer AS REAL)), 2) AS Steuerbetrag,
  round(Betrag * 100 / (100 + CAST(Steuer AS REAL)), 2) AS Netto
FROM vJournal WHERE ifnull(Steuer, '') <> '' AND storniert IS NULL;

-- Bookings split into income, expense and transfer amounts.
CREATE VIEW vBuchungen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT *, CASE WHEN Marker IN ('E', 'Z') THEN Betrag ELSE 0.0 END AS Einnahme,
  CASE WHEN Marker IN ('E', 'Z', 'B') THEN 0.0 ELSE Betrag END AS Ausgabe,
  CASE WHEN Marker = 'B' THEN Betrag ELSE 0.0 END AS Transfer
FROM vJournal WHERE NOT korrektur;

-- Single posted bookings of the income/expense accounts marked for the list (liste).
CREATE VIEW vRBBuchungenEAKonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vBuchungen WHERE gebucht AND Kontoliste AND Marker IN ('E', 'Z', 'A');

-- Single posted transfers between cash/bank accounts.
CREATE VIEW vRBBuchungenBKonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vBuchungen WHERE gebucht AND Marker = 'B';

CREATE VIEW vBuchungenEAKontenEinzeln AS
/* PARAMETERS parMaID Long, parJahr Short, parKontoVon Text, parKontoBis Text, parDatumVon DateTime, parDatumBis DateTime; */
SELECT * FROM vBuchungen WHERE Marker IN ('E', 'Z', 'A') AND Konto2 >= parKontoVon AND Konto2 <= parKontoBis
  AND Datum >= parDatumVon AND Datum <= parDatumBis;

-- Balances

-- Bookings of one cash/bank account with its signed amount; the first row is the balance carried
-- in (Vorsaldo, dated 1 January).
CREATE VIEW vBuchungenSalden AS /* PARAMETERS parMaID Long, parJahr Short, parKonto Text; */
SELECT Datum, Belegnummer, BText, Ein - Aus AS Saldo, BID FROM vKontoBewegungen
WHERE Kontonummer = parKonto AND Jahr = parJahr
UNION ALL
SELECT parJahr || '-01-01 00:00:00', NULL, 'Vorsaldo', round(Vortrag, 2), NULL FROM vBestand WHERE Kontonummer = parKonto;

CREATE VIEW vRBBestandskonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT Kontonummer, Konto, Kontenart, Gruppierung, aktiv, deaktiviert, liste, round(Vortrag, 2) AS Anfangsbestand,
  round(Ein, 2) AS Einnahmen, round(Aus, 2) AS Ausgaben, round(Vortrag + Ein - Aus, 2) AS Summe, Anzahl
FROM vBestand;

CREATE VIEW vBKonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vRBBestandskonten;

CREATE VIEW vRBBestandskontenGebucht AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vBestandGebucht WHERE NOT deaktiviert OR Summe <> 0 OR Anfangsbestand <> 0;

CREATE VIEW vÜbersichtBKontenGebucht AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vBestandGebucht;

CREATE VIEW vSummenBKonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT Kontonummer, Konto, aktiv, Anfangsbestand, Summe, Anzahl, deaktiviert, liste FROM vRBBestandskonten;

CREATE VIEW vSummenBKontenFormatiert AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT Kontonummer, Konto, aktiv, Format(Anfangsbestand, '#,##0.00') AS Anfangsbestand,
  Format(Summe, '#,##0.00') AS Summe, Anzahl, deaktiviert, liste FROM vRBBestandskonten;

-- Income, expense and asset accounts for the annual report (posted bookings)

CREATE VIEW vRBEinnahmekonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT k.Kontonummer AS eKontonummer, k.Konto AS eKonto, k.Gruppierung,
  CASE WHEN length(k.Kontonummer) = 4 THEN round(ifnull(s.SummeGebucht, 0.0), 2) END AS HPKSumme,
  CASE WHEN length(k.Kontonummer) > 4 THEN round(ifnull(s.SummeGebucht, 0.0), 2) END AS UKSumme
FROM KtMa k LEFT JOIN vEASummen s ON s.Konto2 = k.Kontonummer
WHERE k.MaID = parMaID AND k.Marker IN ('E', 'Z') AND (k.aktiv OR s.Anzahl > 0)
ORDER BY k.Kontonummer;

CREATE VIEW vRBAusgabekonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT k.Kontonummer AS aKontonummer, k.Konto AS aKonto, k.Gruppierung, round(ifnull(s.SummeGebucht, 0.0), 2) AS Summe
FROM KtMa k LEFT JOIN vEASummen s ON s.Konto2 = k.Kontonummer
WHERE k.MaID = parMaID AND k.Marker = 'A' AND (k.aktiv OR s.Anzahl > 0)
ORDER BY k.Kontonummer;

CREATE VIEW vÜbersichtEAKonten AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT k.Kontonummer, k.Konto, k.Marker, k.aktiv, round(ifnull(s.Summe, 0.0), 2) AS Summe, ifnull(s.Anzahl, 0) AS Anzahl,
  k.deaktiviert, k.liste
FROM KtMa k LEFT JOIN vEASummen s ON s.Konto2 = k.Kontonummer
WHERE k.MaID = parMaID AND k.Marker IN ('E', 'Z', 'A')
ORDER BY k.Kontonummer;

-- Asset register: purchase value, sales and amortisation (booked on the asset account as Konto1)
-- up to and in the year, and the book values at the start and at the end of the year.
CREATE VIEW vAnlagen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT a.AnID, substr(a.Kontonummer, 1, 4) AS Anlagekonto,
  (SELECT k.Konto FROM KtMa k WHERE k.MaID = a.MaID AND k.Kontonummer = substr(a.Kontonummer, 1, 4)) AS Kontobezeichnung,
  a.Kontonummer AS Kaufkonto, a.Anlage, a.Anschaffungsdatum, a.Abschreibungsjahre,
  a.Anschaffungswert AS Kaufbetrag,
  CASE WHEN a.BJahr = parJahr THEN a.Anschaffungswert ELSE 0.0 END AS KaufbetragAktuell,
  round(ifnull(sum(CASE WHEN b.BText LIKE 'Verkauf%' THEN b.Betrag END), 0.0), 2) AS Verkaufbetrag,
  round(ifnull(sum(CASE WHEN b.BText LIKE 'Verkauf%' AND b.Jahr = parJahr THEN b.Betrag END), 0.0), 2) AS VerkaufbetragAktuell,
  round(ifnull(sum(CASE WHEN b.BText LIKE 'Abschreibung%' THEN b.Betrag END), 0.0), 2) AS Abschreibung,
  round(ifnull(sum(CASE WHEN b.BText LIKE 'Abschreibung%' AND b.Jahr = parJahr THEN b.Betrag END), 0.0), 2) AS AbschreibungAktuell,
  round(CASE WHEN a.BJahr < parJahr THEN a.Anschaffungswert ELSE 0.0 END
    - ifnull(sum(CASE WHEN b.Jahr < parJahr THEN b.Betrag END), 0.0), 2) AS WertAlt,
  round(a.Anschaffungswert - ifnull(sum(b.Betrag), 0.0), 2) AS Wert
FROM Anlagen a LEFT JOIN Buchungen b ON b.MaID = a.MaID AND b.Konto1 = a.Kontonummer AND b.Jahr <= parJahr
WHERE a.MaID = parMaID AND a.BJahr <= parJahr
GROUP BY a.AnID
ORDER BY a.Kontonummer;

CREATE VIEW vRBAnlagenVerdichtet AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT round(sum(Wert), 2) AS Wert, round(sum(WertAlt), 2) AS WertAlt, round(sum(AbschreibungAktuell), 2) AS Abschreibungen,
  round(sum(VerkaufbetragAktuell), 2) AS Verkauf, round(sum(KaufbetragAktuell), 2) AS Zugang
FROM vAnlagen;

CREATE VIEW vRBMandant AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT m.*, g.Ebene FROM Mandant m LEFT JOIN Gliederungsebenen g ON g.EbeneID = m.EbeneID
WHERE m.MaID = parMaID AND m.Jahr = parJahr;

-- Donations: posted, not cancelled bookings on donation accounts (Marker Z) with the donor's address
-- (none for collections, 2220).

CREATE VIEW vZuwendungen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT j.BID, j.Datum, j.Belegnummer, j.Belegnummer2, j.BText, j.Betrag, j.Konto1, j.Konto2, j.Zuwendungsart,
  a.AdrID, a.Anrede, a.Vorname, a.Nachname, a.Firma, a.Strasse, a.PLZ, a.Ort, a.LKZ, a.Bezirk, a.Mitglied,
  a.Mitgliedsnummer, a.Adressart AS AdressArt, a.QuittungsNr, a.gedruckt
FROM vJournal j LEFT JOIN BuchungsAdressen a ON a.AID = j.AID
WHERE j.gebucht AND j.Marker = 'Z' AND j.storniert IS NULL;

CREATE VIEW vSpendenNatPersonen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vZuwendungen WHERE substr(Konto2, 1, 2) IN ('22', '23') AND substr(Konto2, 1, 4) <> '2220'
  AND AdressArt LIKE '%natürlich%';

CREATE VIEW vSpendenJurPersonen AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vZuwendungen WHERE substr(Konto2, 1, 2) IN ('22', '23') AND substr(Konto2, 1, 4) <> '2220'
  AND AdressArt LIKE '%juristisch%';

CREATE VIEW vSpendensammlung AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vZuwendungen WHERE substr(Konto2, 1, 4) = '2220';

CREATE VIEW vMandatsträgerbeiträge AS /* PARAMETERS parMaID Long, parJahr Short; */
SELECT * FROM vZuwendungen WHERE substr(Konto2, 1, 2) = '21';
