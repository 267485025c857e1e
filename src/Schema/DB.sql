-- Tables of DB.s3db that the program reads and that no code creates; the columns added later
-- (Categoria, Opzionale...) are added by Form1_Load.
CREATE TABLE [Elenco] ([Codice] vARCHAR(6) NULL PRIMARY KEY, [Nominativo] vARCHAR(26) NULL, [Password] vARCHAR(6) NULL, [CodiceFiscale] vARCHAR(16) NULL);
CREATE TABLE [Orari] ([ID] INTEGER PRIMARY KEY NOT NULL, [Giorno] vARCHAR(3) NULL, [Ora] INTEGER NULL, [Minuto] INTEGER NULL, [Rele] vARCHAR(10) NULL, [Secondi] INTEGER NULL);
