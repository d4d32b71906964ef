-- Dati di esempio del catalogo APWGEN: l'utente 1 lavora su APWCORRENTE, le voci arrivano a 9999.
INSERT INTO A_Utenti (IDUtente, UserName, DBLavoro) VALUES (1, 'Mario Rossi', 'APWCORRENTE')
INSERT INTO A_Abilitazioni (IDProgramma, Nominativo) VALUES (100, 'Studio Paghe Esempio')
INSERT INTO A_TBConf (Chiave, Valore) VALUES ('SCEsteso', '1')
GO
