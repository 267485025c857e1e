-- IDs of the stamps already sent (Salvati.s3db); [Foto] is created by Form1_Load.
CREATE TABLE [Salvati] ([ID] INTEGER NULL);
