-- Schema di ogni database di lavoro (APWCORRENTE, APWTMP, APWCUD): solo le tabelle e le colonne
-- che Galrira legge, scrive o lega ai controlli.

-- Anagrafica eroganti.
CREATE TABLE G_AnaErog (
    CodErogante int NOT NULL PRIMARY KEY,
    debr varchar(60) NULL
)
GO

-- Testata della voce di calcolo. Qual e Inib sono maschere di bit (9 qualifiche, 4 inibizioni);
-- T_Modifica vale 0 manuale, 1 duplica, 2 sostituzione; Origine è l'erogante di provenienza.
CREATE TABLE Z_SCaTe (
    CodErogante int NOT NULL,
    Covo smallint NOT NULL,
    Devo varchar(60) NULL,
    Tipo varchar(1) NULL,
    INPS varchar(1) NULL,
    IRPE varchar(1) NULL,
    TFRA varchar(1) NULL,
    D201 varchar(1) NULL,
    D202 varchar(1) NULL,
    D203 varchar(1) NULL,
    D204 varchar(1) NULL,
    D205 varchar(1) NULL,
    D206 varchar(1) NULL,
    D207 varchar(1) NULL,
    D208 varchar(1) NULL,
    D209 varchar(1) NULL,
    D210 varchar(1) NULL,
    Qual int NULL,
    Inib int NULL,
    Stdc bit NULL,
    Prot bit NULL,
    STCe bit NULL,
    STBo bit NULL,
    Modificata datetime NULL,
    Utente varchar(50) NULL,
    T_Modifica tinyint NULL,
    Origine smallint NULL,
    Protezione varchar(255) NULL,
    Annotazioni varchar(2000) NULL,
    PRIMARY KEY (CodErogante, Covo)
)
GO

-- Righe di codice della voce, lette per posizione da db2txt.ConvertR e frmEliminaVoce:
-- destinazione (DePa, Dein), primo operando (OpP1, OpI1), operatore (OpIn), secondo operando
-- (OpP2, OpI2), salto (Salt: riga a tre cifre, OUT o REP) e commento (Comm).
CREATE TABLE Z_SCaRi (
    CodErogante int NOT NULL,
    CoVo smallint NOT NULL,
    Nuri smallint NOT NULL,
    DePa varchar(2) NULL,
    Dein varchar(10) NULL,
    OpP1 varchar(2) NULL,
    OpI1 varchar(20) NULL,
    OpIn varchar(5) NULL,
    OpP2 varchar(2) NULL,
    OpI2 varchar(20) NULL,
    Salt varchar(5) NULL,
    Comm varchar(255) NULL,
    PRIMARY KEY (CodErogante, CoVo, Nuri)
)
GO

-- Tabelle di descrizione lette per posizione (SELECT *) da CaricamentoTabelle, Legenda e Checker.
-- Z_CampiDP: campo DP, descrizione e tipo (D data, C caratteri, N numero).
CREATE TABLE Z_CampiDP (
    CodErogante int NOT NULL,
    Campo smallint NOT NULL,
    Descrizione varchar(60) NULL,
    Tipo varchar(1) NULL
)
GO
CREATE TABLE Z_TabCatDes (
    CodErogante int NOT NULL,
    Indice smallint NOT NULL,
    Descrizione varchar(60) NULL
)
GO
CREATE TABLE Z_TabDate (
    CodErogante int NOT NULL,
    Indice smallint NOT NULL,
    Descrizione varchar(60) NULL
)
GO
CREATE TABLE Z_TabSerRiga (
    CodErogante int NOT NULL,
    Riga smallint NOT NULL,
    Descrizione varchar(60) NULL
)
GO
CREATE TABLE Z_TabSerDati (
    CodErogante int NOT NULL,
    Riga smallint NOT NULL,
    Dato smallint NOT NULL,
    Descrizione varchar(60) NULL
)
GO
-- Legenda legge la riga n per AM(n): le righe vanno inserite in ordine a partire da 0.
CREATE TABLE Z_AusMeseDes (
    CodErogante int NOT NULL,
    Indice smallint NOT NULL,
    Descrizione varchar(60) NULL
)
GO

-- Testate delle voci per i report.
CREATE VIEW vw_SC_ElencoTestate AS
SELECT CodErogante, CoVo, Devo, Tipo, INPS, IRPE, TFRA, Qual, Inib, Modificata, Utente
FROM Z_SCaTe
GO
