-- Stamps table of InOut.s3db; locale, Note, Foto and Caricato are added by Form1_Load.
CREATE TABLE [Timbrature] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL, [CodDip] vARCHAR(6) NULL, [Nome] vARCHAR(26) NULL, [GMT] vARCHAR(5) NULL, [IO] vARCHAR(1) NULL, [Dataora] vARCHAR(26) NULL);
