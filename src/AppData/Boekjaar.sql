-- =====================================================================
-- Boekjaar template  (AppData\DataNieuw\Boekjaar.sdf, copied to AppData\Data\<yyyy>.sdf)
-- Column ORDER is significant: the VB code reads many columns by index.
-- All tables start EMPTY in the template: DialogBoekjaar fills Prolongatie and GBRekeningen.
-- =====================================================================
PRAGMA journal_mode = DELETE;

-- Bank (and savings) statement lines. Cells(0..8) by index.
CREATE TABLE Bankafschriften (
    Boekstuk        INTEGER PRIMARY KEY AUTOINCREMENT,  -- 0 (the INSERT omits it)
    Datum           TEXT COLLATE NOCASE,                -- 1 'dd-MM-yyyy' (Sorteer is built from it)
    Afschriftnummer TEXT COLLATE NOCASE,                -- 2
    Tegenrekening   TEXT COLLATE NOCASE,                -- 3 'NNNN - naam'
    Omschrijving    TEXT COLLATE NOCASE,                -- 4 up to 500 chars (import), 100 (manual)
    Af              NUMERIC DEFAULT 0,                  -- 5
    Bij             NUMERIC DEFAULT 0,                  -- 6
    Status          TEXT COLLATE NOCASE,                -- 7 'Ingelezen'|'Opgeslagen'|'Verwerkt'|'Geannuleerd'
    Referentie      TEXT COLLATE NOCASE DEFAULT '',     -- 8 '' or 'IF: <Inkoopfacturen.Boekstuk>'
    GBR             TEXT COLLATE NOCASE                 -- 9 bank ledger account (gbrB)
);

-- Periodic budget lines, in the parameter order of insert_update_begroting.
CREATE TABLE Begroting (
    Begrotingspost TEXT COLLATE NOCASE,                -- 0
    Bedrag         NUMERIC DEFAULT 0,                  -- 1
    Verdeelsleutel TEXT COLLATE NOCASE,                -- 2
    ID             INTEGER PRIMARY KEY AUTOINCREMENT   -- 3
);

-- One-off budget lines, in the parameter order of insert_update_begrotingem.
CREATE TABLE BegrotingEM (
    Begrotingspost TEXT COLLATE NOCASE,                -- 0
    Bedrag         NUMERIC DEFAULT 0,                  -- 1
    Verdeelsleutel TEXT COLLATE NOCASE,                -- 2
    Betaaldatum    TEXT COLLATE NOCASE,                -- 3
    ID             INTEGER PRIMARY KEY AUTOINCREMENT   -- 4
);

-- One-off contribution per apartment. Item(1),(2) by index.
CREATE TABLE Eenmaligebijdrage (
    Appartement TEXT COLLATE NOCASE,                -- 0
    Eigenaar    TEXT COLLATE NOCASE,                -- 1 Relaties.CompositNaam
    Bijdrage    NUMERIC DEFAULT 0,                  -- 2
    Betaaldatum TEXT COLLATE NOCASE,                -- 3 = Begrotingen.Boekjaar of the one-off budget
    ID          INTEGER PRIMARY KEY AUTOINCREMENT   -- 4
);

-- Ledger cards (postings). Item(0) = RefBoekstuk, (3),(4),(5) = Debet, Credit, Rekeningnummer,
-- Columns(6) = Sorteer, hidden on the ledger card. No key: RefBoekstuk is deleted by value.
CREATE TABLE GBKaarten (
    RefBoekstuk    TEXT COLLATE NOCASE,  -- 0 e.g. 'BK1:42','BK1-42','MEMO;7','VF-12','VF;12.3','BB:1'
    Datum          TEXT COLLATE NOCASE,  -- 1 'dd-MM-yyyy'
    Omschrijving   TEXT COLLATE NOCASE,  -- 2
    Debet          NUMERIC DEFAULT 0,    -- 3
    Credit         NUMERIC DEFAULT 0,    -- 4
    Rekeningnummer TEXT COLLATE NOCASE,  -- 5
    Sorteer        TEXT COLLATE NOCASE   -- 6 'MMdd'; NULL when inserted by FormEenmaligebijdrage
);

-- Accounts of this year, generated from VVE.Grootboekschema. Positions 0..5 by index.
CREATE TABLE GBRekeningen (
    Rekeningnummer TEXT COLLATE NOCASE PRIMARY KEY,  -- 0 TEXT with leading zero ('0800')
    Omschrijving   TEXT COLLATE NOCASE,              -- 1 'NNNN - naam' (= Grootboekschema.RekeningNaam)
    TotaalDebet    NUMERIC DEFAULT 0,                -- 2
    TotaalCredit   NUMERIC DEFAULT 0,                -- 3
    SoortRekening  TEXT COLLATE NOCASE,              -- 4 (= Grootboekschema.RekeningSoort)
    Saldo          NUMERIC DEFAULT 0                 -- 5 = TotaalDebet - TotaalCredit
);

-- Purchase invoices. Item(0),(1),(2),(6) by index; the rest in the parameter order of
-- insert_update_inkoopfacturen.
CREATE TABLE Inkoopfacturen (
    Boekstuk          INTEGER PRIMARY KEY AUTOINCREMENT, -- 0
    Leverancier       TEXT COLLATE NOCASE,               -- 1
    Factuurnummer     TEXT COLLATE NOCASE DEFAULT '',    -- 2
    Factuurdatum      TEXT COLLATE NOCASE,               -- 3
    Betaaldatum       TEXT COLLATE NOCASE,               -- 4
    Omschrijving      TEXT COLLATE NOCASE,               -- 5
    Bedrag            NUMERIC DEFAULT 0,                 -- 6
    Grootboekrekening TEXT COLLATE NOCASE,               -- 7
    Status            TEXT COLLATE NOCASE                -- 8 'Geboekt'|'In betaling'|'Betaald'
);

-- Cash book, in the parameter order of insert_update_kasboek.
CREATE TABLE Kasboek (
    Boekstuk      INTEGER PRIMARY KEY AUTOINCREMENT, -- 0
    Datum         TEXT COLLATE NOCASE,               -- 1
    Omschrijving  TEXT COLLATE NOCASE,               -- 2
    Tegenrekening TEXT COLLATE NOCASE,               -- 3
    Uitgegeven    NUMERIC DEFAULT 0,                 -- 4
    Ontvangen     NUMERIC DEFAULT 0,                 -- 5
    Status        TEXT COLLATE NOCASE,               -- 6
    GBR           TEXT COLLATE NOCASE                -- 7 '1100'..'1109'
);

-- Journal entries. Cells(0..6) by index.
CREATE TABLE Memoriaal (
    Boekstuk     INTEGER PRIMARY KEY AUTOINCREMENT, -- 0 (last row = newest)
    Datum        TEXT COLLATE NOCASE,               -- 1 'dd-MM-yyyy'
    Omschrijving TEXT COLLATE NOCASE,               -- 2
    Bedrag       NUMERIC DEFAULT 0,                 -- 3
    Status       TEXT COLLATE NOCASE,               -- 4 'Opgeslagen'|'Geboekt'|'Geannuleerd'
    GBRvan       TEXT COLLATE NOCASE,               -- 5 'NNNN - naam'
    GBRnaar      TEXT COLLATE NOCASE                -- 6 'NNNN - naam'
);

-- Months of the year for service-cost runs. Cells(0),(1) by index.
CREATE TABLE Prolongatie (
    Maand  TEXT COLLATE NOCASE,  -- 0 'januari'..'december' (lower case)
    Status TEXT COLLATE NOCASE   -- 1 'Open' | 'Uitgevoerd'
);

-- Periodic contribution per apartment. Item/row(0),(1),(2) by index.
CREATE TABLE Servicekosten (
    Appartement TEXT COLLATE NOCASE,                -- 0 starts with the Indexnummer (LIKE 'A01%')
    Eigenaar    TEXT COLLATE NOCASE,                -- 1 Relaties.CompositNaam
    Bijdrage    NUMERIC DEFAULT 0,                  -- 2 per month
    ID          INTEGER PRIMARY KEY AUTOINCREMENT   -- 3
);

-- Savings statements, in the parameter order of insert_update_spaarafschriften.
CREATE TABLE Spaarafschriften (
    Boekstuk        INTEGER PRIMARY KEY AUTOINCREMENT, -- 0
    Datum           TEXT COLLATE NOCASE,               -- 1
    Afschriftnummer TEXT COLLATE NOCASE,               -- 2
    Tegenrekening   TEXT COLLATE NOCASE,               -- 3
    Omschrijving    TEXT COLLATE NOCASE,               -- 4
    Af              NUMERIC DEFAULT 0,                 -- 5
    Bij             NUMERIC DEFAULT 0,                 -- 6
    Status          TEXT COLLATE NOCASE                -- 7
);

-- Sales invoices. Item(0),(1),(3),(4) by index; 5..7 in the order of the INSERT's column list.
CREATE TABLE Verkoopfacturen (
    Boekstuk     INTEGER PRIMARY KEY AUTOINCREMENT, -- 0 (the INSERT omits it; read back afterwards)
    Debiteur     TEXT COLLATE NOCASE,               -- 1 Relaties.CompositNaam
    Factuurmaand TEXT COLLATE NOCASE,               -- 2 'maart' or one-off budget key 'dd-MM-yyyy'
    Omschrijving TEXT COLLATE NOCASE,               -- 3
    Bedrag       NUMERIC DEFAULT 0,                 -- 4
    Relatienumer INTEGER,                           -- 5 spelled 'Relatienumer', as in the program's SQL
    AutoIncasso  TEXT COLLATE NOCASE,               -- 6
    Bankrekening TEXT COLLATE NOCASE                -- 7
);

-- Extra advances per owner. Item(0..4) by index.
CREATE TABLE Voorschot (
    Relatie      TEXT COLLATE NOCASE,                -- 0 Relaties.CompositNaam
    Bedrag       NUMERIC DEFAULT 0,                  -- 1
    Omschrijving TEXT COLLATE NOCASE,                -- 2
    GBR          TEXT COLLATE NOCASE,                -- 3 account credited
    ID           INTEGER PRIMARY KEY AUTOINCREMENT   -- 4 used as RefBoekstuk suffix 'VF;<bkst>.<ID>'
);

-- No initial rows in the template.
