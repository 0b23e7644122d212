-- =====================================================================
-- Boekjaar template  (AppData\DataNieuw\Boekjaar.sdf, copied to AppData\Data\<yyyy>.sdf)
-- SQLite reconstruction. Column ORDER is significant (by-index reads).
-- All tables start EMPTY in the template: DialogBoekjaar fills Prolongatie and GBRekeningen.
-- =====================================================================
PRAGMA journal_mode = DELETE;

-- Bank (and savings) statement lines. Cells(0..8) by index (FormBankafschriften.vb:230-249,2112-2120,1178-1226).
CREATE TABLE Bankafschriften (
    Boekstuk        INTEGER PRIMARY KEY AUTOINCREMENT,  -- 0 (INSERT omits it: FormBankafschriften.vb:457,2403)
    Datum           TEXT COLLATE NOCASE,                -- 1 'dd-MM-yyyy' (Sorteer built from it :1226)
    Afschriftnummer TEXT COLLATE NOCASE,                -- 2
    Tegenrekening   TEXT COLLATE NOCASE,                -- 3 'NNNN - naam'
    Omschrijving    TEXT COLLATE NOCASE,                -- 4 up to 500 chars (import), 100 (manual)
    Af              NUMERIC DEFAULT 0,                  -- 5
    Bij             NUMERIC DEFAULT 0,                  -- 6
    Status          TEXT COLLATE NOCASE,                -- 7 'Ingelezen'|'Opgeslagen'|'Verwerkt'|'Geannuleerd'
    Referentie      TEXT COLLATE NOCASE DEFAULT '',     -- 8 '' or 'IF: <Inkoopfacturen.Boekstuk>'
    GBR             TEXT COLLATE NOCASE                 -- 9 bank ledger account (gbrB)
);

-- Periodic budget lines. ONLY evidence: insert_update_begroting parameter order (ModuleQueries.vb:668-674).
CREATE TABLE Begroting (
    Begrotingspost TEXT COLLATE NOCASE,                -- 0
    Bedrag         NUMERIC DEFAULT 0,                  -- 1
    Verdeelsleutel TEXT COLLATE NOCASE,                -- 2
    ID             INTEGER PRIMARY KEY AUTOINCREMENT   -- 3
);

-- One-off budget lines. ONLY evidence: insert_update_begrotingem parameter order (ModuleQueries.vb:689-695).
CREATE TABLE BegrotingEM (
    Begrotingspost TEXT COLLATE NOCASE,                -- 0
    Bedrag         NUMERIC DEFAULT 0,                  -- 1
    Verdeelsleutel TEXT COLLATE NOCASE,                -- 2
    Betaaldatum    TEXT COLLATE NOCASE,                -- 3
    ID             INTEGER PRIMARY KEY AUTOINCREMENT   -- 4
);

-- One-off contribution per apartment. Item(1),(2) by index (FormEenmaligebijdrage.vb:123,127).
CREATE TABLE Eenmaligebijdrage (
    Appartement TEXT COLLATE NOCASE,                -- 0
    Eigenaar    TEXT COLLATE NOCASE,                -- 1 Relaties.CompositNaam
    Bijdrage    NUMERIC DEFAULT 0,                  -- 2
    Betaaldatum TEXT COLLATE NOCASE,                -- 3 = Begrotingen.Boekjaar of the one-off budget
    ID          INTEGER PRIMARY KEY AUTOINCREMENT   -- 4
);

-- Ledger cards (postings). Item(0) = RefBoekstuk (DialogGrootboekrekeningen.vb:105-178),
-- (3),(4),(5) = Debet, Credit, Rekeningnummer (FormInstellingen.vb:190-194), Columns(6) = Sorteer hidden (DialogGrootboekrekeningen.vb:186).
-- No key: RefBoekstuk is deleted by value; an extra ID column, if any, is unknown.
CREATE TABLE GBKaarten (
    RefBoekstuk    TEXT COLLATE NOCASE,  -- 0 e.g. 'BK1:42','BK1-42','MEMO;7','VF-12','VF;12.3','BB:1'
    Datum          TEXT COLLATE NOCASE,  -- 1 'dd-MM-yyyy'
    Omschrijving   TEXT COLLATE NOCASE,  -- 2
    Debet          NUMERIC DEFAULT 0,    -- 3
    Credit         NUMERIC DEFAULT 0,    -- 4
    Rekeningnummer TEXT COLLATE NOCASE,  -- 5
    Sorteer        TEXT COLLATE NOCASE   -- 6 'MMdd'; NULL when inserted by FormEenmaligebijdrage.vb:211-213,240-242
);

-- Accounts of this year, generated from VVE.Grootboekschema (DialogBoekjaar.vb:212-216).
-- Positions 0..5 by index (FormInstellingen.vb:271-274,319-367,558-560; FormBankrekeningen.vb:675; FormServicekosten.vb:541-568).
CREATE TABLE GBRekeningen (
    Rekeningnummer TEXT COLLATE NOCASE PRIMARY KEY,  -- 0 TEXT with leading zero ('0800'); dup insert -> Err 5 -> skipped (DialogBoekjaar.vb:217)
    Omschrijving   TEXT COLLATE NOCASE,              -- 1 'NNNN - naam' (= Grootboekschema.RekeningNaam)
    TotaalDebet    NUMERIC DEFAULT 0,                -- 2
    TotaalCredit   NUMERIC DEFAULT 0,                -- 3
    SoortRekening  TEXT COLLATE NOCASE,              -- 4 (= Grootboekschema.RekeningSoort)
    Saldo          NUMERIC DEFAULT 0                 -- 5 = TotaalDebet - TotaalCredit
);

-- Purchase invoices. Item(0),(1),(2),(6) by index (DialogSelectFactuur.vb:42; FormBankafschriften.vb:377-380,2338-2341);
-- remaining order from insert_update_inkoopfacturen (ModuleQueries.vb:791-798). The INSERT itself is not in the repository.
CREATE TABLE Inkoopfacturen (
    Boekstuk          INTEGER PRIMARY KEY AUTOINCREMENT, -- 0 (identity assumed)
    Leverancier       TEXT COLLATE NOCASE,               -- 1
    Factuurnummer     TEXT COLLATE NOCASE DEFAULT '',    -- 2
    Factuurdatum      TEXT COLLATE NOCASE,               -- 3
    Betaaldatum       TEXT COLLATE NOCASE,               -- 4
    Omschrijving      TEXT COLLATE NOCASE,               -- 5
    Bedrag            NUMERIC DEFAULT 0,                 -- 6
    Grootboekrekening TEXT COLLATE NOCASE,               -- 7
    Status            TEXT COLLATE NOCASE                -- 8 'Geboekt'|'In betaling'|'Betaald'
);

-- Cash book. ONLY evidence: insert_update_kasboek parameter order (ModuleQueries.vb:813-820) + GBR/Boekstuk names (FormOverzichten.vb:311).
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

-- Journal entries. Cells(0..6) by index (FormMemoriaal.vb:36-40,178-200,394-397,412-417,454,472).
CREATE TABLE Memoriaal (
    Boekstuk     INTEGER PRIMARY KEY AUTOINCREMENT, -- 0 (last row = newest: FormInstellingen.vb:679-685)
    Datum        TEXT COLLATE NOCASE,               -- 1 'dd-MM-yyyy'
    Omschrijving TEXT COLLATE NOCASE,               -- 2
    Bedrag       NUMERIC DEFAULT 0,                 -- 3
    Status       TEXT COLLATE NOCASE,               -- 4 'Opgeslagen'|'Geboekt'|'Geannuleerd'
    GBRvan       TEXT COLLATE NOCASE,               -- 5 'NNNN - naam'
    GBRnaar      TEXT COLLATE NOCASE                -- 6 'NNNN - naam'
);

-- Months of the year for service-cost runs. Cells(0),(1) by index (FormServicekosten.vb:75-77).
CREATE TABLE Prolongatie (
    Maand  TEXT COLLATE NOCASE,  -- 0 'januari'..'december' (lower case)
    Status TEXT COLLATE NOCASE   -- 1 'Open' | 'Uitgevoerd'
);

-- Periodic contribution per apartment. Item/row(0),(1),(2) by index
-- (FormServicekosten.vb:351-352; FormCorrespondentie.BetalingsregelingNotaris.vb:263-267; FormCorrespondentie.WelkomReservefonds.vb:89-92).
CREATE TABLE Servicekosten (
    Appartement TEXT COLLATE NOCASE,                -- 0 starts with the Indexnummer (LIKE 'A01%': FormEigendomsoverdracht.vb:716)
    Eigenaar    TEXT COLLATE NOCASE,                -- 1 Relaties.CompositNaam
    Bijdrage    NUMERIC DEFAULT 0,                  -- 2 per month
    ID          INTEGER PRIMARY KEY AUTOINCREMENT   -- 3 (position from parameter order ModuleQueries.vb:873-879)
);

-- Savings statements (legacy?). ONLY evidence: insert_update_spaarafschriften parameter order (ModuleQueries.vb:891-899).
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

-- Sales invoices. Item(0),(1),(3),(4) by index (FormServicekosten.vb:409,447-450; FormEenmaligebijdrage.vb:178,218-223);
-- 5..7 from INSERT list + parameter order (FormServicekosten.vb:378; ModuleQueries.vb:914-921).
CREATE TABLE Verkoopfacturen (
    Boekstuk     INTEGER PRIMARY KEY AUTOINCREMENT, -- 0 (INSERT omits it; re-read afterwards)
    Debiteur     TEXT COLLATE NOCASE,               -- 1 Relaties.CompositNaam
    Factuurmaand TEXT COLLATE NOCASE,               -- 2 'maart' or one-off budget key 'dd-MM-yyyy'
    Omschrijving TEXT COLLATE NOCASE,               -- 3
    Bedrag       NUMERIC DEFAULT 0,                 -- 4
    Relatienumer INTEGER,                           -- 5 (sic! spelled 'Relatienumer' in the SQL)
    AutoIncasso  TEXT COLLATE NOCASE,               -- 6
    Bankrekening TEXT COLLATE NOCASE                -- 7
);

-- Extra advances per owner. Item(0..4) by index (FormServicekosten.vb:291-318,368-372,508-514; FormCorrespondentie.vb:126-127).
CREATE TABLE Voorschot (
    Relatie      TEXT COLLATE NOCASE,                -- 0 Relaties.CompositNaam
    Bedrag       NUMERIC DEFAULT 0,                  -- 1
    Omschrijving TEXT COLLATE NOCASE,                -- 2
    GBR          TEXT COLLATE NOCASE,                -- 3 account credited
    ID           INTEGER PRIMARY KEY AUTOINCREMENT   -- 4 used as RefBoekstuk suffix 'VF;<bkst>.<ID>' (FormServicekosten.vb:509)
);

-- No initial rows in the template.
