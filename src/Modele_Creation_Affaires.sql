-- Schema of the template Modele_Creation_Affaires.mddx (sqlite3 Modele_Creation_Affaires.mddx < Modele_Creation_Affaires.sql)
CREATE TABLE Articles (ID INTEGER PRIMARY KEY, Pere INTEGER NOT NULL, EnTete TEXT, Corps TEXT, Numero TEXT,
    Id_Prefixe INTEGER NOT NULL DEFAULT 0, Id_Suffixe INTEGER NOT NULL DEFAULT 0, Mise_A_Jour INTEGER NOT NULL DEFAULT 0,
    Id_Description INTEGER REFERENCES Descriptions(ID), Id_Localisation INTEGER REFERENCES Localisations(ID));
CREATE TABLE Descriptions (ID INTEGER PRIMARY KEY, Rtf TEXT);
CREATE TABLE Localisations (ID INTEGER PRIMARY KEY, Rtf TEXT);
CREATE TABLE Prefixes (ID INTEGER PRIMARY KEY, Texte TEXT NOT NULL);
CREATE TABLE Suffixes (ID INTEGER PRIMARY KEY, Texte TEXT NOT NULL);
-- The root article that top-level articles point to.
INSERT INTO Articles (ID, Pere, EnTete, Corps) VALUES (2, 0, '', 'Articles');
