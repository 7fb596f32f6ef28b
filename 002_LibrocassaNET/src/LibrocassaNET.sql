-- LibrocassaNET database template: the tables that the table adapters read and write, and the
-- user admin (administrator type, empty password) that the first login needs.
-- The build makes LibrocassaNET.mdb beside the exe from this file; on the first start
-- ModMain.MakeDB copies it into DB\. Dates are kept as text, yyyy-MM-dd or yyyy-MM-dd HH:mm:ss.

CREATE TABLE Utenti (
    Utente TEXT(50) NOT NULL PRIMARY KEY,
    [Password] TEXT(50),
    NomeCompleto TEXT(255),
    IndTipologia SMALLINT,
    TS DATETIME
);

CREATE TABLE Parametri (
    Utente TEXT(50) NOT NULL,
    Parametro TEXT(255) NOT NULL,
    Valore TEXT(255),
    TS DATETIME,
    PRIMARY KEY (Utente, Parametro)
);

CREATE TABLE Sottoconti (
    Sottoconto TEXT(20) NOT NULL PRIMARY KEY,
    Descrizione TEXT(255),
    TS DATETIME
);

CREATE TABLE CodiciIVA (
    CodiceIVA TEXT(10) NOT NULL PRIMARY KEY,
    DescrizioneIVA TEXT(255),
    AliquotaIVA CURRENCY,
    TS DATETIME
);

CREATE TABLE FlussiCassa (
    ID INT NOT NULL PRIMARY KEY,
    DataReg DATETIME,
    Sottoconto TEXT(20),
    Operazione TEXT(255),
    Entrate CURRENCY,
    Uscite CURRENCY,
    NumeroDoc TEXT(50),
    DataDoc DATETIME,
    Imponibile CURRENCY,
    CodiceIVA TEXT(10),
    Contropartita TEXT(20),
    Utente TEXT(50),
    TS DATETIME
);

CREATE TABLE ParametriGriglie (
    Utente TEXT(50) NOT NULL,
    NomeGriglia TEXT(255) NOT NULL,
    NomeColonna TEXT(255) NOT NULL,
    Posizione INT,
    EtichettaPersonalizzata TEXT(255),
    SolaLettura YESNO,
    Visibile YESNO,
    Larghezza INT,
    Formula TEXT(255),
    TS DATETIME,
    PRIMARY KEY (Utente, NomeGriglia, NomeColonna)
);

INSERT INTO Utenti (Utente, [Password], NomeCompleto, IndTipologia, TS)
VALUES ('admin', '', 'Amministratore', 1, '2026-01-01 00:00:00');

-- Where "Scarica aggiornamenti" and "Avvia software di teleassistenza" download from: the download
-- site's stand-in on this machine (stubs/LicenceServer).
INSERT INTO Parametri (Utente, Parametro, Valore, TS)
VALUES ('UtenteGlobale', 'Comando download aggiornamenti', 'http://127.0.0.1:8731/LicenceServer/download/SetupLibrocassaNET.exe', '2026-01-01 00:00:00');
INSERT INTO Parametri (Utente, Parametro, Valore, TS)
VALUES ('UtenteGlobale', 'Comando teleassistenza', 'http://127.0.0.1:8731/LicenceServer/download/Teleassistenza.exe', '2026-01-01 00:00:00');
