-- Tabella ELENCO di db.s3db nella cartella dei dati: il nominativo come Cognome_Nome (indice 1),
-- il codice ditta (indice 3) e la categoria (indice 4) sono letti per posizione.
CREATE TABLE ELENCO ([Codice] VARCHAR(6) NOT NULL PRIMARY KEY, [Nominativo] VARCHAR(100), [Note] VARCHAR(100), [CodiceDitta] VARCHAR(20), [Categoria] VARCHAR(20), [Opzionale] VARCHAR(50));
