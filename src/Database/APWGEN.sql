-- Schema del catalogo APWGEN (dati generali della procedura): solo le tabelle e le colonne
-- che Galrira legge, scrive o lega ai controlli.

-- Utenti della procedura: startConnection legge il database di lavoro, il form principale il nome.
CREATE TABLE A_Utenti (
    IDUtente int NOT NULL PRIMARY KEY,
    UserName varchar(50) NULL,
    DBLavoro varchar(20) NULL
)
GO

-- Abilitazioni per programma: il form principale legge il Nominativo del programma 100.
CREATE TABLE A_Abilitazioni (
    IDProgramma int NOT NULL PRIMARY KEY,
    Nominativo varchar(100) NULL
)
GO

-- Opzioni di configurazione (Chiave 'SCEsteso' abilita le voci fino a 9999).
CREATE TABLE A_TBConf (
    Chiave varchar(50) NOT NULL PRIMARY KEY,
    Valore varchar(255) NULL
)
GO

-- Tabelle di decodifica della testata voce. Le righe di T_TabSCTipo sono lette senza ordinamento:
-- GestioneFormule disabilita INPS, IRPEF e TFR per le posizioni 2 e 4 (Intermedia e Neutra).
CREATE TABLE T_TabSCTipo (
    Codice varchar(1) NOT NULL,
    Cod_Desc varchar(50) NULL
)
GO
CREATE TABLE T_TabSCINPS (
    Codice varchar(1) NOT NULL,
    Cod_Desc varchar(50) NULL
)
GO
CREATE TABLE T_TabSCIRPEF (
    Codice varchar(1) NOT NULL,
    Cod_Desc varchar(50) NULL
)
GO
CREATE TABLE T_TabSCTFR (
    Codice varchar(1) NOT NULL,
    Cod_Desc varchar(50) NULL
)
GO

-- Segni dei totalizzatori DP1201-DP1210 della testata.
CREATE TABLE tipiTot (
    valore varchar(1) NOT NULL
)
GO

INSERT INTO T_TabSCTipo (Codice, Cod_Desc) VALUES ('C', 'C - Competenza')
INSERT INTO T_TabSCTipo (Codice, Cod_Desc) VALUES ('T', 'T - Trattenuta')
INSERT INTO T_TabSCTipo (Codice, Cod_Desc) VALUES ('I', 'I - Intermedia')
INSERT INTO T_TabSCTipo (Codice, Cod_Desc) VALUES ('R', 'R - Componente retribuzione')
INSERT INTO T_TabSCTipo (Codice, Cod_Desc) VALUES ('N', 'N - Neutra')
INSERT INTO T_TabSCINPS (Codice, Cod_Desc) VALUES ('', '')
INSERT INTO T_TabSCINPS (Codice, Cod_Desc) VALUES ('S', 'S - Imponibile INPS')
INSERT INTO T_TabSCINPS (Codice, Cod_Desc) VALUES ('N', 'N - Non imponibile INPS')
INSERT INTO T_TabSCIRPEF (Codice, Cod_Desc) VALUES ('', '')
INSERT INTO T_TabSCIRPEF (Codice, Cod_Desc) VALUES ('S', 'S - Imponibile IRPEF')
INSERT INTO T_TabSCIRPEF (Codice, Cod_Desc) VALUES ('N', 'N - Non imponibile IRPEF')
INSERT INTO T_TabSCTFR (Codice, Cod_Desc) VALUES ('', '')
INSERT INTO T_TabSCTFR (Codice, Cod_Desc) VALUES ('S', 'S - Utile ai fini TFR')
INSERT INTO T_TabSCTFR (Codice, Cod_Desc) VALUES ('N', 'N - Non utile ai fini TFR')
INSERT INTO tipiTot (valore) VALUES ('')
INSERT INTO tipiTot (valore) VALUES ('+')
INSERT INTO tipiTot (valore) VALUES ('-')
GO

-- Righe temporanee delle stampe. L'ordine delle colonne è quello che clsStampeTemporanee.Addnew
-- presuppone: 0-6 numeri (Livello1 riceve "0"), 7-211 testi, 212 e seguenti flag, numeri e logo.
CREATE TABLE W_TmpStampa (
    IDUtente int NOT NULL,
    CodErogante int NULL,
    CodDipendente int NULL,
    Pagina int NULL,
    Modello int NULL,
    Quadro int NULL,
    Livello1 nvarchar(100) NULL,
    Livello2 nvarchar(100) NULL,
    Livello3 nvarchar(100) NULL,
    TipoOrdinamento nvarchar(100) NULL,
    Ordinamento nvarchar(100) NULL,
    TMP001 nvarchar(100) NULL,
    TMP002 nvarchar(100) NULL,
    TMP003 nvarchar(100) NULL,
    TMP004 nvarchar(100) NULL,
    TMP005 nvarchar(100) NULL,
    TMP006 nvarchar(100) NULL,
    TMP007 nvarchar(100) NULL,
    TMP008 nvarchar(100) NULL,
    TMP009 nvarchar(100) NULL,
    TMP010 nvarchar(100) NULL,
    TMP011 nvarchar(100) NULL,
    TMP012 nvarchar(100) NULL,
    TMP013 nvarchar(100) NULL,
    TMP014 nvarchar(100) NULL,
    TMP015 nvarchar(100) NULL,
    TMP016 nvarchar(100) NULL,
    TMP017 nvarchar(100) NULL,
    TMP018 nvarchar(100) NULL,
    TMP019 nvarchar(100) NULL,
    TMP020 nvarchar(100) NULL,
    TMP021 nvarchar(100) NULL,
    TMP022 nvarchar(100) NULL,
    TMP023 nvarchar(100) NULL,
    TMP024 nvarchar(100) NULL,
    TMP025 nvarchar(100) NULL,
    TMP026 nvarchar(100) NULL,
    TMP027 nvarchar(100) NULL,
    TMP028 nvarchar(100) NULL,
    TMP029 nvarchar(100) NULL,
    TMP030 nvarchar(100) NULL,
    TMP031 nvarchar(100) NULL,
    TMP032 nvarchar(100) NULL,
    TMP033 nvarchar(100) NULL,
    TMP034 nvarchar(100) NULL,
    TMP035 nvarchar(100) NULL,
    TMP036 nvarchar(100) NULL,
    TMP037 nvarchar(100) NULL,
    TMP038 nvarchar(100) NULL,
    TMP039 nvarchar(100) NULL,
    TMP040 nvarchar(100) NULL,
    TMP041 nvarchar(100) NULL,
    TMP042 nvarchar(100) NULL,
    TMP043 nvarchar(100) NULL,
    TMP044 nvarchar(100) NULL,
    TMP045 nvarchar(100) NULL,
    TMP046 nvarchar(100) NULL,
    TMP047 nvarchar(100) NULL,
    TMP048 nvarchar(100) NULL,
    TMP049 nvarchar(100) NULL,
    TMP050 nvarchar(100) NULL,
    TMP051 nvarchar(100) NULL,
    TMP052 nvarchar(100) NULL,
    TMP053 nvarchar(100) NULL,
    TMP054 nvarchar(100) NULL,
    TMP055 nvarchar(100) NULL,
    TMP056 nvarchar(100) NULL,
    TMP057 nvarchar(100) NULL,
    TMP058 nvarchar(100) NULL,
    TMP059 nvarchar(100) NULL,
    TMP060 nvarchar(100) NULL,
    TMP061 nvarchar(100) NULL,
    TMP062 nvarchar(100) NULL,
    TMP063 nvarchar(100) NULL,
    TMP064 nvarchar(100) NULL,
    TMP065 nvarchar(100) NULL,
    TMP066 nvarchar(100) NULL,
    TMP067 nvarchar(100) NULL,
    TMP068 nvarchar(100) NULL,
    TMP069 nvarchar(100) NULL,
    TMP070 nvarchar(100) NULL,
    TMP071 nvarchar(100) NULL,
    TMP072 nvarchar(100) NULL,
    TMP073 nvarchar(100) NULL,
    TMP074 nvarchar(100) NULL,
    TMP075 nvarchar(100) NULL,
    TMP076 nvarchar(100) NULL,
    TMP077 nvarchar(100) NULL,
    TMP078 nvarchar(100) NULL,
    TMP079 nvarchar(100) NULL,
    TMP080 nvarchar(100) NULL,
    TMP081 nvarchar(100) NULL,
    TMP082 nvarchar(100) NULL,
    TMP083 nvarchar(100) NULL,
    TMP084 nvarchar(100) NULL,
    TMP085 nvarchar(100) NULL,
    TMP086 nvarchar(100) NULL,
    TMP087 nvarchar(100) NULL,
    TMP088 nvarchar(100) NULL,
    TMP089 nvarchar(100) NULL,
    TMP090 nvarchar(100) NULL,
    TMP091 nvarchar(100) NULL,
    TMP092 nvarchar(100) NULL,
    TMP093 nvarchar(100) NULL,
    TMP094 nvarchar(100) NULL,
    TMP095 nvarchar(100) NULL,
    TMP096 nvarchar(100) NULL,
    TMP097 nvarchar(100) NULL,
    TMP098 nvarchar(100) NULL,
    TMP099 nvarchar(100) NULL,
    TMP100 nvarchar(100) NULL,
    TMP101 nvarchar(100) NULL,
    TMP102 nvarchar(100) NULL,
    TMP103 nvarchar(100) NULL,
    TMP104 nvarchar(100) NULL,
    TMP105 nvarchar(100) NULL,
    TMP106 nvarchar(100) NULL,
    TMP107 nvarchar(100) NULL,
    TMP108 nvarchar(100) NULL,
    TMP109 nvarchar(100) NULL,
    TMP110 nvarchar(100) NULL,
    TMP111 nvarchar(100) NULL,
    TMP112 nvarchar(100) NULL,
    TMP113 nvarchar(100) NULL,
    TMP114 nvarchar(100) NULL,
    TMP115 nvarchar(100) NULL,
    TMP116 nvarchar(100) NULL,
    TMP117 nvarchar(100) NULL,
    TMP118 nvarchar(100) NULL,
    TMP119 nvarchar(100) NULL,
    TMP120 nvarchar(100) NULL,
    TMP121 nvarchar(100) NULL,
    TMP122 nvarchar(100) NULL,
    TMP123 nvarchar(100) NULL,
    TMP124 nvarchar(100) NULL,
    TMP125 nvarchar(100) NULL,
    TMP126 nvarchar(100) NULL,
    TMP127 nvarchar(100) NULL,
    TMP128 nvarchar(100) NULL,
    TMP129 nvarchar(100) NULL,
    TMP130 nvarchar(100) NULL,
    TMP131 nvarchar(100) NULL,
    TMP132 nvarchar(100) NULL,
    TMP133 nvarchar(100) NULL,
    TMP134 nvarchar(100) NULL,
    TMP135 nvarchar(100) NULL,
    TMP136 nvarchar(100) NULL,
    TMP137 nvarchar(100) NULL,
    TMP138 nvarchar(100) NULL,
    TMP139 nvarchar(100) NULL,
    TMP140 nvarchar(100) NULL,
    TMP141 nvarchar(100) NULL,
    TMP142 nvarchar(100) NULL,
    TMP143 nvarchar(100) NULL,
    TMP144 nvarchar(100) NULL,
    TMP145 nvarchar(100) NULL,
    TMP146 nvarchar(100) NULL,
    TMP147 nvarchar(100) NULL,
    TMP148 nvarchar(100) NULL,
    TMP149 nvarchar(100) NULL,
    TMP150 nvarchar(100) NULL,
    TMP151 nvarchar(100) NULL,
    TMP152 nvarchar(100) NULL,
    TMP153 nvarchar(100) NULL,
    TMP154 nvarchar(100) NULL,
    TMP155 nvarchar(100) NULL,
    TMP156 nvarchar(100) NULL,
    TMP157 nvarchar(100) NULL,
    TMP158 nvarchar(100) NULL,
    TMP159 nvarchar(100) NULL,
    TMP160 nvarchar(100) NULL,
    TMP161 nvarchar(100) NULL,
    TMP162 nvarchar(100) NULL,
    TMP163 nvarchar(100) NULL,
    TMP164 nvarchar(100) NULL,
    TMP165 nvarchar(100) NULL,
    TMP166 nvarchar(100) NULL,
    TMP167 nvarchar(100) NULL,
    TMP168 nvarchar(100) NULL,
    TMP169 nvarchar(100) NULL,
    TMP170 nvarchar(100) NULL,
    TMP171 nvarchar(100) NULL,
    TMP172 nvarchar(100) NULL,
    TMP173 nvarchar(100) NULL,
    TMP174 nvarchar(100) NULL,
    TMP175 nvarchar(100) NULL,
    TMP176 nvarchar(100) NULL,
    TMP177 nvarchar(100) NULL,
    TMP178 nvarchar(100) NULL,
    TMP179 nvarchar(100) NULL,
    TMP180 nvarchar(100) NULL,
    TMP181 nvarchar(100) NULL,
    TMP182 nvarchar(100) NULL,
    TMP183 nvarchar(100) NULL,
    TMP184 nvarchar(100) NULL,
    TMP185 nvarchar(100) NULL,
    TMP186 nvarchar(100) NULL,
    TMP187 nvarchar(100) NULL,
    TMP188 nvarchar(100) NULL,
    TMP189 nvarchar(100) NULL,
    TMP190 nvarchar(100) NULL,
    TMP191 nvarchar(100) NULL,
    TMP192 nvarchar(100) NULL,
    TMP193 nvarchar(100) NULL,
    TMP194 nvarchar(100) NULL,
    TMP195 nvarchar(100) NULL,
    TMP196 nvarchar(100) NULL,
    TMP197 nvarchar(100) NULL,
    TMP198 nvarchar(100) NULL,
    TMP199 nvarchar(100) NULL,
    TMP200 nvarchar(100) NULL,
    Note ntext NULL,
    t01 bit NULL,
    t02 bit NULL,
    t03 bit NULL,
    t04 bit NULL,
    t05 bit NULL,
    t06 bit NULL,
    t07 bit NULL,
    t08 bit NULL,
    t09 bit NULL,
    t10 bit NULL,
    t11 bit NULL,
    t12 bit NULL,
    t13 bit NULL,
    t14 bit NULL,
    t15 bit NULL,
    t16 bit NULL,
    t17 bit NULL,
    t18 bit NULL,
    t19 bit NULL,
    t20 bit NULL,
    t21 bit NULL,
    t22 bit NULL,
    t23 bit NULL,
    t24 bit NULL,
    t25 bit NULL,
    t26 bit NULL,
    t27 bit NULL,
    t28 bit NULL,
    t29 bit NULL,
    t30 bit NULL,
    n01 float NULL,
    n02 float NULL,
    n03 float NULL,
    n04 float NULL,
    n05 float NULL,
    n06 float NULL,
    n07 float NULL,
    n08 float NULL,
    n09 float NULL,
    n10 float NULL,
    n11 float NULL,
    n12 float NULL,
    n13 float NULL,
    n14 float NULL,
    n15 float NULL,
    Logo image NULL
)
GO

-- Registro eventi della procedura, scritto solo attraverso IN_RegistroEventi.
CREATE TABLE A_RegistroEventi (
    IDEvento int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DataOra datetime NULL,
    IDUtente int NULL,
    Operazione int NULL,
    Descrizione varchar(255) NULL,
    IDProgramma int NULL,
    Dettaglio varchar(4000) NULL,
    Errore int NULL,
    DBLavoro int NULL
)
GO

-- RegistraEvento passa 7 argomenti per posizione; l'ultimo (0 APWCORRENTE, 1 APWTMP, 2 APWCUD)
-- manca quando il database di lavoro ha un altro nome.
CREATE PROCEDURE IN_RegistroEventi
    @IDUtente int,
    @Operazione int,
    @Descrizione varchar(255),
    @IDProgramma int,
    @Dettaglio varchar(4000),
    @Errore int,
    @DBLavoro int = NULL
AS
INSERT INTO A_RegistroEventi (DataOra, IDUtente, Operazione, Descrizione, IDProgramma, Dettaglio, Errore, DBLavoro)
VALUES (GETDATE(), @IDUtente, @Operazione, @Descrizione, @IDProgramma, @Dettaglio, @Errore, @DBLavoro)
GO
