-- Archivio TorreNex, versione 1 (Jet SQL).
-- The empty archive as the installer ships it: every base table, its keys and foreign keys,
-- the views that version 1 holds, Versione = 1 and the template project (ModelloBase).
-- At first start MainWindow.CheckVersione runs VersioneDataSetDA.AggiornaVersione, whose
-- steps 2 to 12 bring this archive to version 12. Therefore:
--  * a column that a step adds is missing here (OSM.CUMODCalcoloOreStandard, step 3;
--    OSM.ACWPPersonale/ACWPMateriali/ACWPMacchine, step 7), a column that a step drops is
--    here (OSM.Valore, step 7), and the table that step 5 creates (SILCredito) is missing;
--  * every view that a step drops exists here, in an earlier form that only uses version-1
--    tables and columns; the step then creates its later form;
--  * no view here reads ViewSpalmaturaSIL, which step 6 drops for good, so no view refers
--    to a missing object when step 7 drops OSM.Valore;
--  * the views that no step creates are here in their final form. Views are read by name
--    when they are queried, so ViewSummary and ViewDettaglioSummary read the later forms
--    of the step views as soon as a step has created them.
-- Each base table holds exactly the stored columns of its typed table in 007 (saving builds
-- its commands from SELECT * FROM the table); the columns that 001 computes in its SELECTs
-- are not stored. Deleting a project removes everything under it (ON DELETE CASCADE).
-- Booleans are stored as 1/0 and dates as text yyyy-MM-dd HH:mm:ss.

-- ============================================================================
-- Tables
-- ============================================================================

CREATE TABLE Progetto (
IDProgetto AutoIncrement CONSTRAINT PK_Progetto PRIMARY KEY,
ModelloBase YESNO,
CodiceCommessa TEXT(50),
Intestazione TEXT(50),
Progetto TEXT(50),
Luogo TEXT(50),
Redattore TEXT(50),
Cantiere TEXT(50),
AggiornatoIl DATETIME,
ApprovazioneBudget DATETIME,
IndicizzazioneBudget DOUBLE,
ConcessioneEdilizia DATETIME,
InizioLavori DATETIME,
Agibilita DATETIME,
Consegna DATETIME,
KCalcoloOreStandard DOUBLE,
ModCalcoloOreStandard DOUBLE,
CUModCalcoloOreStandard DOUBLE,
ModificaMacroAttivita YESNO,
DataControllo DATETIME,
Logo LONGBINARY,
PercentualeUtileLordo DOUBLE,
PercentualeCostiIndiretti DOUBLE
);

CREATE TABLE Item (
IDItem AutoIncrement CONSTRAINT PK_Item PRIMARY KEY,
IDProgetto LONG,
Codice TEXT(20),
CodiceCliente TEXT(20),
Descrizione TEXT(255),
Ordine LONG,
[IDTipoAttività] LONG,
DataInizio DATETIME,
DataFine DATETIME,
ColoreBarreR BYTE,
ColoreBarreG BYTE,
ColoreBarreB BYTE,
Notes TEXT(250),
Durata LONG,
CONSTRAINT FK_Item_Progetto FOREIGN KEY (IDProgetto) REFERENCES Progetto (IDProgetto) ON DELETE CASCADE
);

CREATE TABLE Subitem1 (
IDSubitem1 AutoIncrement CONSTRAINT PK_Subitem1 PRIMARY KEY,
IDItem LONG,
Codice TEXT(20),
CodiceCliente TEXT(20),
Descrizione TEXT(50),
Ordine LONG,
CostoPrevisto DOUBLE,
CostoImprevisto DOUBLE,
NoteImprevisto TEXT(255),
OrdiniEsauriti YESNO,
NonOrdinato DOUBLE,
KCalcoloOreStandard DOUBLE,
ModCalcoloOreStandard DOUBLE,
CUModCalcoloOreStandard DOUBLE,
[IDTipoAttività] LONG,
DataInizio DATETIME,
DataFine DATETIME,
ColoreBarreR BYTE,
ColoreBarreG BYTE,
ColoreBarreB BYTE,
Notes TEXT(250),
Durata LONG,
PercentualeUtileLordo DOUBLE,
PercentualeCostiIndiretti DOUBLE,
CONSTRAINT FK_Subitem1_Item FOREIGN KEY (IDItem) REFERENCES Item (IDItem) ON DELETE CASCADE
);

CREATE TABLE Subitem2 (
IDSubitem2 AutoIncrement CONSTRAINT PK_Subitem2 PRIMARY KEY,
IDSubitem1 LONG,
Codice TEXT(20),
CodiceCliente TEXT(20),
Descrizione TEXT(50),
Ordine LONG,
CostoPrevisto DOUBLE,
CostoImprevisto DOUBLE,
NoteImprevisto TEXT(255),
OrdiniEsauriti YESNO,
NonOrdinato DOUBLE,
KCalcoloOreStandard DOUBLE,
ModCalcoloOreStandard DOUBLE,
CUModCalcoloOreStandard DOUBLE,
[IDTipoAttività] LONG,
DataInizio DATETIME,
DataFine DATETIME,
ColoreBarreR BYTE,
ColoreBarreG BYTE,
ColoreBarreB BYTE,
Notes TEXT(250),
Durata LONG,
PercentualeUtileLordo DOUBLE,
PercentualeCostiIndiretti DOUBLE,
CONSTRAINT FK_Subitem2_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE
);

-- A link is held at one level (IDItem, IDSubitem1 or IDSubitem2); the unused ids stay NULL.
CREATE TABLE Predecessore (
IDPredecessore AutoIncrement CONSTRAINT PK_Predecessore PRIMARY KEY,
IDItem LONG,
IDSubitem1 LONG,
IDSubitem2 LONG,
IDItemPredecessore LONG,
IDSubitem1Predecessore LONG,
IDSubitem2Predecessore LONG,
Relazione LONG,
Ritardo LONG,
CONSTRAINT FK_Predecessore_Item FOREIGN KEY (IDItem) REFERENCES Item (IDItem) ON DELETE CASCADE,
CONSTRAINT FK_Predecessore_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_Predecessore_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE,
CONSTRAINT FK_Predecessore_ItemPred FOREIGN KEY (IDItemPredecessore) REFERENCES Item (IDItem) ON DELETE CASCADE,
CONSTRAINT FK_Predecessore_Subitem1Pred FOREIGN KEY (IDSubitem1Predecessore) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_Predecessore_Subitem2Pred FOREIGN KEY (IDSubitem2Predecessore) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE Festivo (
IDFestivo AutoIncrement CONSTRAINT PK_Festivo PRIMARY KEY,
Data DATETIME,
IDProgetto LONG,
CONSTRAINT FK_Festivo_Progetto FOREIGN KEY (IDProgetto) REFERENCES Progetto (IDProgetto) ON DELETE CASCADE
);

CREATE TABLE MacroOrdine (
IDMacroOrdine AutoIncrement CONSTRAINT PK_MacroOrdine PRIMARY KEY,
IDProgetto LONG,
NumeroOrdine TEXT(50),
DataOrdine DATETIME,
Fornitore TEXT(255),
Descrizione TEXT(255),
MesiPagamento SHORT,
Acconto DOUBLE,
Garanzia LONG,
TotaleOrdine DOUBLE,
DataGaranzia DATETIME,
SvincoloGaranzia YESNO,
RapportoSALSIL DOUBLE,
CONSTRAINT FK_MacroOrdine_Progetto FOREIGN KEY (IDProgetto) REFERENCES Progetto (IDProgetto) ON DELETE CASCADE
);

-- Every order line carries IDSubitem1; a line on a second-level subitem also carries IDSubitem2.
CREATE TABLE Ordine (
IDOrdine AutoIncrement CONSTRAINT PK_Ordine PRIMARY KEY,
IDMacroOrdine LONG,
IDSubitem1 LONG,
IDSubitem2 LONG,
Descrizione TEXT(255),
ValoreOrdine DOUBLE,
ValoreVariante DOUBLE,
ValoreScorporo DOUBLE,
SALPrecedente DOUBLE,
RitAccPrecedente DOUBLE,
PenalePrecedente DOUBLE,
MesiRitardo LONG,
Critica YESNO,
CONSTRAINT FK_Ordine_MacroOrdine FOREIGN KEY (IDMacroOrdine) REFERENCES MacroOrdine (IDMacroOrdine) ON DELETE CASCADE,
CONSTRAINT FK_Ordine_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_Ordine_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE AvanzamentoOrdine (
IDAvanzamentoOrdine AutoIncrement CONSTRAINT PK_AvanzamentoOrdine PRIMARY KEY,
IDOrdine LONG,
Data DATETIME,
Descrizione TEXT(255),
Valore DOUBLE,
CONSTRAINT FK_AvanzamentoOrdine_Ordine FOREIGN KEY (IDOrdine) REFERENCES Ordine (IDOrdine) ON DELETE CASCADE
);

CREATE TABLE Certificato (
IDCertificato AutoIncrement CONSTRAINT PK_Certificato PRIMARY KEY,
IDMacroOrdine LONG,
Codice LONG,
Data DATETIME,
Percentuale LONG,
Chiuso YESNO,
Notes TEXT(255),
NoteCP TEXT(255),
PenalePrecedente DOUBLE,
PenaleAttuale DOUBLE,
Detrazioni DOUBLE,
NoteDetrazioni TEXT(255),
SvincoloGaranzia YESNO,
TotalePrecedente DOUBLE,
CONSTRAINT FK_Certificato_MacroOrdine FOREIGN KEY (IDMacroOrdine) REFERENCES MacroOrdine (IDMacroOrdine) ON DELETE CASCADE
);

-- SALAttuale and RitAccAttuale are cumulative for the order up to this certificate;
-- SALPrecedente and RitAccPrecedente repeat the previous certificate's values.
CREATE TABLE Misurato (
IDMisurato AutoIncrement CONSTRAINT PK_Misurato PRIMARY KEY,
IDCertificato LONG,
IDOrdine LONG,
SALPrecedente DOUBLE,
RitAccPrecedente DOUBLE,
SALAttuale DOUBLE,
RitGaranzia DOUBLE,
RitAccAttuale DOUBLE,
Deprezzamento DOUBLE,
CONSTRAINT FK_Misurato_Certificato FOREIGN KEY (IDCertificato) REFERENCES Certificato (IDCertificato) ON DELETE CASCADE,
CONSTRAINT FK_Misurato_Ordine FOREIGN KEY (IDOrdine) REFERENCES Ordine (IDOrdine) ON DELETE CASCADE
);

-- A SIL row with an IDOrdine is an order's (external) production; in version 1 a row without
-- one is internal production. Step 5 deletes those rows; from then on internal production
-- is kept in SILCredito, which step 5 creates.
CREATE TABLE SIL (
IDSIL AutoIncrement CONSTRAINT PK_SIL PRIMARY KEY,
Data DATETIME,
IDSubitem1 LONG,
IDSubitem2 LONG,
Valore DOUBLE,
IDOrdine LONG,
CONSTRAINT FK_SIL_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_SIL_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE,
CONSTRAINT FK_SIL_Ordine FOREIGN KEY (IDOrdine) REFERENCES Ordine (IDOrdine) ON DELETE CASCADE
);

-- Version 1: Valore holds the hours worked. Step 3 adds CUMODCalcoloOreStandard, step 7 adds
-- ACWPPersonale, ACWPMateriali and ACWPMacchine and drops Valore.
CREATE TABLE OSM (
IDOSM AutoIncrement CONSTRAINT PK_OSM PRIMARY KEY,
Data DATETIME,
IDSubitem1 LONG,
IDSubitem2 LONG,
Valore DOUBLE,
CONSTRAINT FK_OSM_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_OSM_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE Budget (
IDBudget AutoIncrement CONSTRAINT PK_Budget PRIMARY KEY,
Giorno DATETIME,
IDSubitem1 LONG,
IDSubitem2 LONG,
Valore DOUBLE,
CONSTRAINT FK_Budget_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_Budget_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE NonOrdinato (
IDNonOrdinato AutoIncrement CONSTRAINT PK_NonOrdinato PRIMARY KEY,
Giorno DATETIME,
IDSubitem1 LONG,
IDSubitem2 LONG,
Valore DOUBLE,
CONSTRAINT FK_NonOrdinato_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_NonOrdinato_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE Finanziario (
IDFinanziario AutoIncrement CONSTRAINT PK_Finanziario PRIMARY KEY,
IDOrdine LONG,
IDSubitem1 LONG,
IDSubitem2 LONG,
Data DATETIME,
Valore DOUBLE,
CONSTRAINT FK_Finanziario_Ordine FOREIGN KEY (IDOrdine) REFERENCES Ordine (IDOrdine) ON DELETE CASCADE,
CONSTRAINT FK_Finanziario_Subitem1 FOREIGN KEY (IDSubitem1) REFERENCES Subitem1 (IDSubitem1) ON DELETE CASCADE,
CONSTRAINT FK_Finanziario_Subitem2 FOREIGN KEY (IDSubitem2) REFERENCES Subitem2 (IDSubitem2) ON DELETE CASCADE
);

CREATE TABLE Incasso (
IDIncasso AutoIncrement CONSTRAINT PK_Incasso PRIMARY KEY,
IDProgetto LONG,
Data DATETIME,
ValorePrevisto DOUBLE,
ValoreEffettivo DOUBLE,
CONSTRAINT FK_Incasso_Progetto FOREIGN KEY (IDProgetto) REFERENCES Progetto (IDProgetto) ON DELETE CASCADE
);

CREATE TABLE Impostazioni (
IDImpostazioni AutoIncrement CONSTRAINT PK_Impostazioni PRIMARY KEY,
ModificaMacroAttivita YESNO
);

-- A single row, rewritten by every upgrade step.
CREATE TABLE Versione (
NumeroVersione LONG CONSTRAINT PK_Versione PRIMARY KEY
);

-- Written by DataSetDataAccess when LogEnabled is set (its own INSERT, one row per error).
CREATE TABLE FrameworkErrorLog (
IDFrameworkErrorLog AutoIncrement CONSTRAINT PK_FrameworkErrorLog PRIMARY KEY,
[DateTime] DATETIME NOT NULL,
UserName TEXT(255),
IP TEXT(45),
RequestForm MEMO,
QueryString MEMO,
Message MEMO,
Source MEMO,
StackTrace MEMO,
DataSetXML MEMO,
SQLLineNumber LONG,
SQLErrorNumber LONG,
SQLProcedure MEMO,
SQLState BYTE,
SQLServer MEMO,
SQLErrors MEMO,
SQLParameters MEMO,
UserAgent MEMO,
Referrer MEMO
);

-- ============================================================================
-- Initial rows
-- ============================================================================

INSERT INTO Versione (NumeroVersione) VALUES (1);

-- The template project: ItemTableDA and Subitem2TableDA find it with ModelloBase = True
-- (exactly one must exist), and a new project copies its items and subitems.
-- Its macro-activities are fixed (ModificaMacroAttivita False) and fill the ranges SummaryControl
-- sums: Ordine 2 to 17 (construction costs) and 2 to 19 (costs); codes as StrutturaWindow renumbers.
INSERT INTO Progetto (IDProgetto, ModelloBase, Progetto, ModificaMacroAttivita, KCalcoloOreStandard, ModCalcoloOreStandard, CUModCalcoloOreStandard) VALUES (1, True, 'Modello base', False, 0, 0, 0);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (1, 1, 'A', 'Macroattività A', 1);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (2, 1, 'B', 'Macroattività B', 2);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (3, 1, 'C', 'Macroattività C', 3);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (4, 1, 'D', 'Macroattività D', 4);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (5, 1, 'E', 'Macroattività E', 5);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (6, 1, 'F', 'Macroattività F', 6);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (7, 1, 'G', 'Macroattività G', 7);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (8, 1, 'H', 'Macroattività H', 8);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (9, 1, 'I', 'Macroattività I', 9);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (10, 1, 'J', 'Macroattività J', 10);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (11, 1, 'K', 'Macroattività K', 11);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (12, 1, 'L', 'Macroattività L', 12);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (13, 1, 'M', 'Macroattività M', 13);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (14, 1, 'N', 'Macroattività N', 14);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (15, 1, 'O', 'Macroattività O', 15);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (16, 1, 'P', 'Macroattività P', 16);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (17, 1, 'Q', 'Macroattività Q', 17);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (18, 1, 'R', 'Macroattività R', 18);
INSERT INTO Item (IDItem, IDProgetto, Codice, Descrizione, Ordine) VALUES (19, 1, 'S', 'Macroattività S', 19);
INSERT INTO Subitem1 (IDSubitem1, IDItem, Codice, Descrizione, Ordine, CostoPrevisto, CostoImprevisto, NoteImprevisto, OrdiniEsauriti, NonOrdinato) VALUES (1, 1, '01', 'Attività', 1, 0, 0, '', False, 0);
INSERT INTO Subitem2 (IDSubitem2, IDSubitem1, Codice, Descrizione, Ordine, CostoPrevisto, CostoImprevisto, NoteImprevisto, OrdiniEsauriti, NonOrdinato) VALUES (1, 1, '01', 'Fase', 1, 0, 0, '', False, 0);

-- ============================================================================
-- Views that step 2 drops and creates again (same form as the step's)
-- ============================================================================

CREATE VIEW ViewListSubItem1 AS
SELECT Item.IDProgetto, Subitem1.IDItem, Subitem1.IDSubitem1, 0 AS IdSubItem2, Subitem1.CostoPrevisto, Subitem1.NonOrdinato
FROM Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem;

CREATE VIEW ViewListSubItem2 AS
SELECT Item.IDProgetto, Subitem1.IDItem, Subitem2.IDSubitem1, Subitem2.IDSubitem2, Subitem2.CostoPrevisto, Subitem2.NonOrdinato
FROM (Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1;

-- Every subitem of both levels, one row each; a first-level row has IdSubItem2 = 0.
-- No step creates it; step 2's ViewListNonOrdinato and ViewListTotali read it. The two views
-- have the same column layout (step 2 gives ViewListSubItem1 the constant IdSubItem2 for it).
CREATE VIEW ViewListSubItem AS
SELECT * FROM ViewListSubItem1
UNION ALL
SELECT * FROM ViewListSubItem2;

CREATE VIEW ViewListNonOrdinato AS
SELECT ViewListSubItem.IDSubitem1, ViewListSubItem.IDSubitem2, ViewListSubItem.NonOrdinato AS ValoreNonOrdinato
FROM ViewListSubItem;

-- ============================================================================
-- Views of the SIL (production) by date
-- ============================================================================

-- Version 1 only: step 6 drops it and nothing creates it again (no other view reads it).
CREATE VIEW ViewSpalmaturaSIL AS
SELECT SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2, SUM(SIL.Valore) AS ValoreSIL
FROM SIL
GROUP BY SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2;

-- Version-1 form: internal production is the SIL without an order. Step 6 creates the later
-- form from SILCredito (same columns).
CREATE VIEW ViewSpalmaturaSILInterno AS
SELECT SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2, SUM(SIL.Valore) AS ValoreSIL
FROM SIL
WHERE SIL.IDOrdine IS NULL
GROUP BY SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2;

-- Final form (no step creates it): the orders' production by date and subitem.
-- Read by the plan (LavoriFinanziario) and by the step 6 and step 8 views.
CREATE VIEW ViewSpalmaturaSILSoloEsterno AS
SELECT SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2, SUM(SIL.Valore) AS ValoreSIL
FROM SIL
WHERE SIL.IDOrdine IS NOT NULL
GROUP BY SIL.Data, SIL.IDSubitem1, SIL.IDSubitem2;

-- ============================================================================
-- Views that later steps drop and create again (version-1 forms)
-- ============================================================================

-- Project SIL up to the control date (step 6: orders' SIL; step 10: internal SIL, the BCWP).
CREATE VIEW ViewSILProgetto AS
SELECT Progetto.IDProgetto, SUM(SIL.Valore) AS ValoreSIL
FROM ((SIL INNER JOIN Subitem1 ON SIL.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto
WHERE SIL.Data <= Progetto.DataControllo
GROUP BY Progetto.IDProgetto;

-- Project hours worked up to the control date (step 8: hours from OSM costs and orders' SIL).
CREATE VIEW ViewOSMProgetto AS
SELECT Progetto.IDProgetto, SUM(OSM.Valore) AS TotaleOSM
FROM ((OSM INNER JOIN Subitem1 ON OSM.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto
WHERE OSM.Data <= Progetto.DataControllo
GROUP BY Progetto.IDProgetto;

-- Project internal actual cost up to the control date (steps 4, 8 and 12 create it again).
CREATE VIEW ViewACWPProgetto AS
SELECT Progetto.IDProgetto, SUM(OSM.Valore * Progetto.CUModCalcoloOreStandard) AS TotaleACWP
FROM ((OSM INNER JOIN Subitem1 ON OSM.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto
WHERE OSM.Data <= Progetto.DataControllo
GROUP BY Progetto.IDProgetto;

-- Item internal costs (step 8 creates it again from the ACWP columns).
CREATE VIEW ViewItemCostiInterni AS
SELECT Item.IDItem, SUM(OSM.Valore * Progetto.CUModCalcoloOreStandard) AS CostiInterni
FROM ((OSM INNER JOIN Subitem1 ON OSM.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto
GROUP BY Item.IDItem;

-- Item cumulative production up to the control date (steps 11 and 12 create it again, adding
-- the OSM costs to the orders' SIL).
CREATE VIEW ViewItemSILCumulato AS
SELECT Item.IDItem, SUM(SIL.Valore) AS SILCumulato
FROM ((SIL INNER JOIN Subitem1 ON SIL.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto
WHERE SIL.Data <= Progetto.DataControllo
GROUP BY Item.IDItem;

-- ============================================================================
-- Views that no step creates (final form)
-- ============================================================================

-- Plan (LavoriFinanziario, PianoControl/GridSubItemControl, GraficoWindow): one row per
-- subitem (IdSubItem2 = 0 on a first-level row) with its planned cost, its ordered amount
-- (order lines at that level) and its not-yet-ordered amount; null amounts read 0.
CREATE VIEW ViewListTotali AS
SELECT ViewListSubItem.IDProgetto, ViewListSubItem.IDItem, ViewListSubItem.IDSubitem1, ViewListSubItem.IdSubItem2,
IIf(ViewListSubItem.CostoPrevisto IS NULL, 0, ViewListSubItem.CostoPrevisto) AS CostoPrevisto,
IIf((SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = ViewListSubItem.IDSubitem1 AND IIf(Ordine.IDSubitem2 IS NULL, 0, Ordine.IDSubitem2) = ViewListSubItem.IdSubItem2) IS NULL, 0,
(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = ViewListSubItem.IDSubitem1 AND IIf(Ordine.IDSubitem2 IS NULL, 0, Ordine.IDSubitem2) = ViewListSubItem.IdSubItem2)) AS Ordine,
IIf(ViewListSubItem.NonOrdinato IS NULL, 0, ViewListSubItem.NonOrdinato) AS NonOrdinato
FROM ViewListSubItem;

-- Plan: the certified SAL of each certificate (its SALAttuale less its SALPrecedente) by
-- certificate date and subitem.
CREATE VIEW ViewSAL AS
SELECT MacroOrdine.IDProgetto, Certificato.Data, Ordine.IDSubitem1, Ordine.IDSubitem2,
SUM(IIf(Misurato.SALAttuale IS NULL, 0, Misurato.SALAttuale) - IIf(Misurato.SALPrecedente IS NULL, 0, Misurato.SALPrecedente)) AS SAL
FROM ((Misurato INNER JOIN Certificato ON Misurato.IDCertificato = Certificato.IDCertificato) INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine
GROUP BY MacroOrdine.IDProgetto, Certificato.Data, Ordine.IDSubitem1, Ordine.IDSubitem2;

-- Plan: the orders' progress steps (AvanzamentoOrdine) by date and subitem.
CREATE VIEW ViewSpalmaturaOrdinato AS
SELECT MacroOrdine.IDProgetto, Ordine.IDSubitem1, Ordine.IDSubitem2, AvanzamentoOrdine.Data, SUM(AvanzamentoOrdine.Valore) AS Ordinato
FROM (AvanzamentoOrdine INNER JOIN Ordine ON AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine
GROUP BY MacroOrdine.IDProgetto, Ordine.IDSubitem1, Ordine.IDSubitem2, AvanzamentoOrdine.Data;

-- New certificate (NuovoCertificatoWindow): the project's suppliers, once each.
CREATE VIEW ViewFornitori AS
SELECT DISTINCT MacroOrdine.Fornitore, MacroOrdine.IDProgetto
FROM MacroOrdine
WHERE MacroOrdine.Fornitore IS NOT NULL;

-- Summary (SummaryControl): the project header and its figures at the control date.
--  BCWS  budget spread (Budget) up to DataControllo
--  BCWP  internal SIL up to DataControllo (ViewSILProgetto as step 10 makes it; NULL when none)
--  ACWP  internal costs (ViewACWPProgetto as step 12 makes it) plus the orders' SIL up to
--        DataControllo
--  SPI   BCWS / BCWP and CPI  BCWP / ACWP, as the plan computes them (NULL on a zero divisor)
--  OSB   standard hours of the whole planned cost, CostoPrevisto / K * (Mod / 100) / CUMod per
--        subitem, each factor from the subitem or else the project (a subitem with K or CUMod
--        of 0 counts 0, as the plan's "Non calcolabile")
--  OSM   hours worked up to DataControllo (ViewOSMProgetto as step 8 makes it)
--  PercentualeFisica  OSM / OSB * 100
--  PercentoE  BCWP / planned cost, as SummaryControl computes it again
--  PercentoF  ACWP / planned cost
CREATE VIEW ViewSummary AS
SELECT T.IDProgetto, T.ModelloBase, T.CodiceCommessa, T.Intestazione, T.DescrizioneProgetto, T.Logo, T.Luogo, T.Redattore, T.Cantiere,
T.AggiornatoIl, T.ApprovazioneBudget, T.IndicizzazioneBudget, T.ConcessioneEdilizia, T.InizioLavori, T.Agibilita, T.Consegna,
T.KCalcoloOreStandard, T.ModCalcoloOreStandard, T.CUModCalcoloOreStandard, T.ModificaMacroAttivita, T.DataControllo,
T.OSB, T.OSM, IIf(T.OSB = 0, NULL, T.OSM / T.OSB * 100) AS PercentualeFisica,
T.BCWS, T.BCWP, IIf(T.BCWP IS NULL OR T.BCWP = 0, NULL, T.BCWS / T.BCWP) AS SPI,
T.ACWP, IIf(T.ACWP = 0, NULL, T.BCWP / T.ACWP) AS CPI,
IIf(T.CostoTotale = 0, NULL, T.BCWP / T.CostoTotale) AS PercentoE,
IIf(T.CostoTotale = 0, NULL, T.ACWP / T.CostoTotale) AS PercentoF
FROM (SELECT R.IDProgetto, R.ModelloBase, R.CodiceCommessa, R.Intestazione, R.DescrizioneProgetto, R.Logo, R.Luogo, R.Redattore, R.Cantiere,
R.AggiornatoIl, R.ApprovazioneBudget, R.IndicizzazioneBudget, R.ConcessioneEdilizia, R.InizioLavori, R.Agibilita, R.Consegna,
R.KCalcoloOreStandard, R.ModCalcoloOreStandard, R.CUModCalcoloOreStandard, R.ModificaMacroAttivita, R.DataControllo,
IIf(R.OSB1 IS NULL, 0, R.OSB1) + IIf(R.OSB2 IS NULL, 0, R.OSB2) AS OSB,
IIf(R.OreOSM IS NULL, 0, R.OreOSM) AS OSM,
IIf(R.Pianificato IS NULL, 0, R.Pianificato) AS BCWS,
R.SILInterno AS BCWP,
IIf(R.CostiInterni IS NULL, 0, R.CostiInterni) + IIf(R.SILEsterno IS NULL, 0, R.SILEsterno) AS ACWP,
IIf(R.Costo1 IS NULL, 0, R.Costo1) + IIf(R.Costo2 IS NULL, 0, R.Costo2) AS CostoTotale
FROM (SELECT Progetto.IDProgetto, Progetto.ModelloBase, Progetto.CodiceCommessa, Progetto.Intestazione, Progetto.Progetto AS DescrizioneProgetto, Progetto.Logo,
Progetto.Luogo, Progetto.Redattore, Progetto.Cantiere, Progetto.AggiornatoIl, Progetto.ApprovazioneBudget, Progetto.IndicizzazioneBudget,
Progetto.ConcessioneEdilizia, Progetto.InizioLavori, Progetto.Agibilita, Progetto.Consegna,
Progetto.KCalcoloOreStandard, Progetto.ModCalcoloOreStandard, Progetto.CUModCalcoloOreStandard, Progetto.ModificaMacroAttivita, Progetto.DataControllo,
(SELECT SUM(Subitem1.CostoPrevisto / IIf(Subitem1.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard, Subitem1.KCalcoloOreStandard) * IIf(Subitem1.ModCalcoloOreStandard IS NULL, Progetto.ModCalcoloOreStandard, Subitem1.ModCalcoloOreStandard) / 100 / IIf(Subitem1.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard, Subitem1.CUModCalcoloOreStandard))
 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem
 WHERE Item.IDProgetto = Progetto.IDProgetto
 AND IIf(Subitem1.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard, Subitem1.KCalcoloOreStandard) <> 0
 AND IIf(Subitem1.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard, Subitem1.CUModCalcoloOreStandard) <> 0) AS OSB1,
(SELECT SUM(Subitem2.CostoPrevisto / IIf(Subitem2.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard, Subitem2.KCalcoloOreStandard) * IIf(Subitem2.ModCalcoloOreStandard IS NULL, Progetto.ModCalcoloOreStandard, Subitem2.ModCalcoloOreStandard) / 100 / IIf(Subitem2.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard, Subitem2.CUModCalcoloOreStandard))
 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem
 WHERE Item.IDProgetto = Progetto.IDProgetto
 AND IIf(Subitem2.KCalcoloOreStandard IS NULL, Progetto.KCalcoloOreStandard, Subitem2.KCalcoloOreStandard) <> 0
 AND IIf(Subitem2.CUModCalcoloOreStandard IS NULL, Progetto.CUModCalcoloOreStandard, Subitem2.CUModCalcoloOreStandard) <> 0) AS OSB2,
ViewOSMProgetto.TotaleOSM AS OreOSM,
(SELECT SUM(Budget.Valore)
 FROM (Budget INNER JOIN Subitem1 ON Budget.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem
 WHERE Item.IDProgetto = Progetto.IDProgetto AND Budget.Giorno <= Progetto.DataControllo) AS Pianificato,
ViewSILProgetto.ValoreSIL AS SILInterno,
ViewACWPProgetto.TotaleACWP AS CostiInterni,
(SELECT SUM(ViewSpalmaturaSILSoloEsterno.ValoreSIL)
 FROM (ViewSpalmaturaSILSoloEsterno INNER JOIN Subitem1 ON ViewSpalmaturaSILSoloEsterno.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem
 WHERE Item.IDProgetto = Progetto.IDProgetto AND ViewSpalmaturaSILSoloEsterno.Data <= Progetto.DataControllo) AS SILEsterno,
(SELECT SUM(Subitem1.CostoPrevisto) FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = Progetto.IDProgetto) AS Costo1,
(SELECT SUM(Subitem2.CostoPrevisto) FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = Progetto.IDProgetto) AS Costo2
FROM ((Progetto LEFT JOIN ViewOSMProgetto ON Progetto.IDProgetto = ViewOSMProgetto.IDProgetto)
LEFT JOIN ViewSILProgetto ON Progetto.IDProgetto = ViewSILProgetto.IDProgetto)
LEFT JOIN ViewACWPProgetto ON Progetto.IDProgetto = ViewACWPProgetto.IDProgetto) AS R) AS T;

-- Summary rows (SummaryControl.CaricaTotali, RigaSummaryControl): one row per item, its
-- subitems of both levels summed; the amounts never NULL (SummaryControl sums them unguarded).
--  Budget_A  planned cost (CostoPrevisto)
--  BudgetIndicizzato_A1  Budget_A raised by the project's IndicizzazioneBudget per cent
--  Ordini_B, Varianti_C, Scorpori_D  order lines' ValoreOrdine, ValoreVariante, ValoreScorporo
--  app_CostiInterni_D1  internal costs (ViewItemCostiInterni as step 8 makes it), NULL when
--  none; CostiInterni_D1
--  the same with NULL read as 0
--  DaOrdinare_E  not yet ordered (NonOrdinato); Imprevisti_F  contingencies (CostoImprevisto)
--  SALAttuale_I  cumulative production at the control date (ViewItemSILCumulato as step 12
--  makes it: internal costs plus the orders' SIL)
--  BCWPPR_I  internal SIL up to DataControllo (ViewSpalmaturaSILInterno)
--  ProduzioneAFinire_L  B + C - D + D1 + E + F - I
CREATE VIEW ViewDettaglioSummary AS
SELECT T.IDItem, T.IDProgetto, T.Ordine, T.Codice, T.CodiceCliente, T.Descrizione,
T.Budget_A,
IIf(T.IndicizzazioneBudget IS NULL, T.Budget_A, T.Budget_A * (1 + T.IndicizzazioneBudget / 100)) AS BudgetIndicizzato_A1,
T.Ordini_B, T.Varianti_C, T.Scorpori_D, T.app_CostiInterni_D1, T.CostiInterni_D1, T.DaOrdinare_E, T.Imprevisti_F, T.SALAttuale_I, T.BCWPPR_I,
T.Ordini_B + T.Varianti_C - T.Scorpori_D + T.CostiInterni_D1 + T.DaOrdinare_E + T.Imprevisti_F - IIf(T.SALAttuale_I IS NULL, 0, T.SALAttuale_I) AS ProduzioneAFinire_L
FROM (SELECT R.IDItem, R.IDProgetto, R.Ordine, R.Codice, R.CodiceCliente, R.Descrizione, R.IndicizzazioneBudget,
IIf(R.Costo1 IS NULL, 0, R.Costo1) + IIf(R.Costo2 IS NULL, 0, R.Costo2) AS Budget_A,
IIf(R.Ordinato IS NULL, 0, R.Ordinato) AS Ordini_B,
IIf(R.Variato IS NULL, 0, R.Variato) AS Varianti_C,
IIf(R.Scorporato IS NULL, 0, R.Scorporato) AS Scorpori_D,
R.CostiInterni AS app_CostiInterni_D1,
IIf(R.CostiInterni IS NULL, 0, R.CostiInterni) AS CostiInterni_D1,
IIf(R.NonOrdinato1 IS NULL, 0, R.NonOrdinato1) + IIf(R.NonOrdinato2 IS NULL, 0, R.NonOrdinato2) AS DaOrdinare_E,
IIf(R.Imprevisto1 IS NULL, 0, R.Imprevisto1) + IIf(R.Imprevisto2 IS NULL, 0, R.Imprevisto2) AS Imprevisti_F,
IIf(R.SILCumulato IS NULL, 0, R.SILCumulato) AS SALAttuale_I,
IIf(R.SILInterno IS NULL, 0, R.SILInterno) AS BCWPPR_I
FROM (SELECT Item.IDItem, Item.IDProgetto, Item.Ordine, Item.Codice, Item.CodiceCliente, Item.Descrizione, Progetto.IndicizzazioneBudget,
(SELECT SUM(Subitem1.CostoPrevisto) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Costo1,
(SELECT SUM(Subitem2.CostoPrevisto) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Costo2,
(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Ordinato,
(SELECT SUM(Ordine.ValoreVariante) FROM Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Variato,
(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Scorporato,
ViewItemCostiInterni.CostiInterni,
(SELECT SUM(Subitem1.NonOrdinato) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS NonOrdinato1,
(SELECT SUM(Subitem2.NonOrdinato) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS NonOrdinato2,
(SELECT SUM(Subitem1.CostoImprevisto) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Imprevisto1,
(SELECT SUM(Subitem2.CostoImprevisto) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS Imprevisto2,
ViewItemSILCumulato.SILCumulato,
(SELECT SUM(ViewSpalmaturaSILInterno.ValoreSIL) FROM ViewSpalmaturaSILInterno INNER JOIN Subitem1 ON ViewSpalmaturaSILInterno.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem AND ViewSpalmaturaSILInterno.Data <= Progetto.DataControllo) AS SILInterno
FROM ((Item INNER JOIN Progetto ON Item.IDProgetto = Progetto.IDProgetto)
LEFT JOIN ViewItemCostiInterni ON Item.IDItem = ViewItemCostiInterni.IDItem)
LEFT JOIN ViewItemSILCumulato ON Item.IDItem = ViewItemSILCumulato.IDItem) AS R) AS T;

-- Certificate report (ReportCertificatoBusiness, ReportForm): one row per certificate with
-- its order, project and the sums of its measured lines (NULL sums read 0).
--  TotAttuale  somSALAttuale - somRitGaranzia - somRitAccAttuale - PenaleAttuale
--  TotPrecedente  the certificate's TotalePrecedente
--  CP  the amount of this certificate, TotAttuale - TotPrecedente - somDeprezzamento -
--      Detrazioni (as CertificatoWindow shows it)
--  IDCP  the certificate's number (Codice)
--  TotaleOrdine  the order's lines, ValoreOrdine + ValoreVariante - ValoreScorporo (as MacroOrdineTableDA's Totale)
CREATE VIEW ViewReportCertificato AS
SELECT T.IDCertificato, T.Intestazione, T.Cantiere, T.NumeroOrdine, T.DataOrdine, T.Fornitore, T.MesiPagamento, T.Acconto, T.Garanzia, T.TotaleOrdine,
T.CodiceCommessa, T.IDCP, T.somSALPrecedente, T.somRitAccPrecedente, T.PenalePrecedente, T.somSALAttuale, T.somRitGaranzia, T.somRitAccAttuale, T.PenaleAttuale,
T.somSALAttuale - T.somRitGaranzia - T.somRitAccAttuale - IIf(T.PenaleAttuale IS NULL, 0, T.PenaleAttuale) AS TotAttuale,
T.TotPrecedente, T.somDeprezzamento, T.Detrazioni,
T.somSALAttuale - T.somRitGaranzia - T.somRitAccAttuale - IIf(T.PenaleAttuale IS NULL, 0, T.PenaleAttuale) - T.TotPrecedente - T.somDeprezzamento - IIf(T.Detrazioni IS NULL, 0, T.Detrazioni) AS CP,
T.Codice, T.IDprogetto, T.IDMacroOrdine, T.Data, T.Percentuale, T.Chiuso, T.Notes, T.Descrizione, T.NoteCP, T.Progetto, T.NoteDetrazioni, T.SvincoloGaranzia
FROM (SELECT Certificato.IDCertificato, Progetto.Intestazione, Progetto.Cantiere, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, MacroOrdine.Fornitore,
MacroOrdine.MesiPagamento, MacroOrdine.Acconto, MacroOrdine.Garanzia,
(SELECT SUM(IIf(Ordine.ValoreOrdine IS NULL, 0, Ordine.ValoreOrdine) + IIf(Ordine.ValoreVariante IS NULL, 0, Ordine.ValoreVariante) - IIf(Ordine.ValoreScorporo IS NULL, 0, Ordine.ValoreScorporo)) FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleOrdine,
Progetto.CodiceCommessa, Certificato.Codice AS IDCP,
IIf(M.SALPrec IS NULL, 0, M.SALPrec) AS somSALPrecedente,
IIf(M.RitAccPrec IS NULL, 0, M.RitAccPrec) AS somRitAccPrecedente,
Certificato.PenalePrecedente,
IIf(M.SALAtt IS NULL, 0, M.SALAtt) AS somSALAttuale,
IIf(M.RitGar IS NULL, 0, M.RitGar) AS somRitGaranzia,
IIf(M.RitAccAtt IS NULL, 0, M.RitAccAtt) AS somRitAccAttuale,
Certificato.PenaleAttuale,
IIf(Certificato.TotalePrecedente IS NULL, 0, Certificato.TotalePrecedente) AS TotPrecedente,
IIf(M.Deprez IS NULL, 0, M.Deprez) AS somDeprezzamento,
Certificato.Detrazioni, Certificato.Codice, MacroOrdine.IDProgetto AS IDprogetto, Certificato.IDMacroOrdine, Certificato.Data, Certificato.Percentuale,
Certificato.Chiuso, Certificato.Notes, MacroOrdine.Descrizione, Certificato.NoteCP, Progetto.Progetto, Certificato.NoteDetrazioni, Certificato.SvincoloGaranzia
FROM ((Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine)
INNER JOIN Progetto ON MacroOrdine.IDProgetto = Progetto.IDProgetto)
LEFT JOIN (SELECT Misurato.IDCertificato, SUM(Misurato.SALPrecedente) AS SALPrec, SUM(Misurato.RitAccPrecedente) AS RitAccPrec, SUM(Misurato.SALAttuale) AS SALAtt,
SUM(Misurato.RitGaranzia) AS RitGar, SUM(Misurato.RitAccAttuale) AS RitAccAtt, SUM(Misurato.Deprezzamento) AS Deprez
FROM Misurato GROUP BY Misurato.IDCertificato) AS M ON Certificato.IDCertificato = M.IDCertificato) AS T;
