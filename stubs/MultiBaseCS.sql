-- Replaces a MultiBaseCS database (SQL Server, not available here): a PostgreSQL stand-in with the tables
-- the program's SQL and the stubs' reset functions read and write, a few rows each.
-- Load into an empty database owned by role mbcs:  psql -h localhost -U mbcs -d mbcs -f MultiBaseCS.sql
-- Flags are integers (0/1) as the program compares them with numbers (Flag_Deleted=0, Flag_Service=1).
-- Flag_CloudUpload = 1: row uploaded to the cloud (reset upload sets 0).

DROP TABLE IF EXISTS tblArten, tblDeletedArten, tblHerkunft, tblBeobachter, tblGeometrie, tblDaten, tblDatenGeometrie, tblGeometrieGeometrie, tblDatenRegionen, tblParameter, tblWerbeoLastWork, tblTransferBeobachtungen CASCADE;

CREATE TABLE tblArten (
    ID_Art integer PRIMARY KEY,
    Art_Deutsch varchar(255),
    Art_Wissenschaftlich varchar(255),
    Art_Subgenus varchar(255),
    Autor varchar(255)
);
INSERT INTO tblArten VALUES
    (101, 'Kohlmeise', 'Parus major', NULL, 'Linnaeus, 1758'),
    (102, 'Blaumeise', 'Cyanistes caeruleus', NULL, '(Linnaeus, 1758)'),
    (103, 'Amsel', 'Turdus merula', NULL, 'Linnaeus, 1758'),
    (104, 'Buchfink', 'Fringilla coelebs', NULL, 'Linnaeus, 1758'),
    (105, 'Erdkröte', 'Bufo bufo', NULL, '(Linnaeus, 1758)'),
    (199, 'Alte Meise', 'Parus caeruleus', NULL, 'Linnaeus, 1758'),
    (9999998, 'nicht kartiert', 'nicht kartiert', NULL, NULL),
    (9999999, 'Negativnachweis', 'Negativnachweis', NULL, NULL);

CREATE TABLE tblDeletedArten (
    ID_Art_Old integer PRIMARY KEY,
    ID_Art_New integer
);
INSERT INTO tblDeletedArten VALUES (199, 102);

CREATE TABLE tblHerkunft (
    GUID_Herkunft uuid PRIMARY KEY,
    Herkunft varchar(255) NOT NULL,
    Flag_Deleted integer NOT NULL DEFAULT 0,
    Flag_Service integer NOT NULL DEFAULT 0,
    Flag_CloudUpload integer NOT NULL DEFAULT 0
);
INSERT INTO tblHerkunft VALUES
    ('6f1c2a10-0000-4000-8000-000000000001', 'Eigene Beobachtung', 0, 1, 1),
    ('6f1c2a10-0000-4000-8000-000000000002', 'Werbeo', 0, 0, 1),
    ('6f1c2a10-0000-4000-8000-000000000003', 'Kartierung 2020', 0, 1, 0),
    ('6f1c2a10-0000-4000-8000-000000000004', 'Gelöschte Herkunft', 1, 0, 0);

CREATE TABLE tblBeobachter (
    GUID_Beobachter uuid PRIMARY KEY,
    Name varchar(255) NOT NULL,
    Flag_Deleted integer NOT NULL DEFAULT 0,
    Flag_Service integer NOT NULL DEFAULT 0,
    Flag_CloudUpload integer NOT NULL DEFAULT 0
);
INSERT INTO tblBeobachter VALUES
    ('7a2b3c40-0000-4000-8000-000000000001', 'Anna Muster', 0, 1, 1),
    ('7a2b3c40-0000-4000-8000-000000000002', 'Bernd Beispiel', 0, 0, 1),
    ('7a2b3c40-0000-4000-8000-000000000003', 'Carla Test', 1, 0, 0);

CREATE TABLE tblGeometrie (
    GUID_Geometrie uuid PRIMARY KEY,
    Name varchar(255) NOT NULL,
    Flag_Service integer NOT NULL DEFAULT 0,
    Flag_CloudUpload integer NOT NULL DEFAULT 0,
    -- attribute fields of a place (clsEnums.eDataTransferFieldTransponiert; counts and years come from tblDaten)
    ID_Geometrie serial UNIQUE,
    Gebiet varchar(255), Gemeinde varchar(255), Landkreis varchar(255), Bundesland varchar(100), TK25 varchar(10),
    Flaeche double precision, Hoehe integer, Bemerkung varchar(1000)
);
INSERT INTO tblGeometrie VALUES
    ('8b3c4d50-0000-4000-8000-000000000001', 'Stadtpark', 1, 1),
    ('8b3c4d50-0000-4000-8000-000000000002', 'Teich am Waldrand', 0, 1),
    ('8b3c4d50-0000-4000-8000-000000000003', 'Kiesgrube Nord', 0, 0);

CREATE TABLE tblDaten (
    GUID_Daten uuid PRIMARY KEY,
    ID_Art integer NOT NULL REFERENCES tblArten (ID_Art),
    GUID_Geometrie uuid REFERENCES tblGeometrie (GUID_Geometrie),
    GUID_Beobachter uuid REFERENCES tblBeobachter (GUID_Beobachter),
    GUID_Herkunft uuid REFERENCES tblHerkunft (GUID_Herkunft),
    Datum date,
    Anzahl integer,
    Flag_Service integer NOT NULL DEFAULT 0,
    Flag_CloudUpload integer NOT NULL DEFAULT 0,
    -- attribute fields of an observation (clsEnums.eDataTransferField; art, observer, origin and place come from the tables referred to)
    ID_Daten serial UNIQUE,
    Einheit varchar(50), Geschlecht varchar(50), Alter varchar(50), Verhalten varchar(100), Status varchar(100),
    Bemerkung varchar(1000), Genauigkeit integer, Rechtswert double precision, Hochwert double precision,
    Erstellt timestamp DEFAULT now(), Geaendert timestamp
);
INSERT INTO tblDaten VALUES
    ('9c4d5e60-0000-4000-8000-000000000001', 101, '8b3c4d50-0000-4000-8000-000000000001', '7a2b3c40-0000-4000-8000-000000000001', '6f1c2a10-0000-4000-8000-000000000001', '2024-04-12', 2, 1, 1),
    ('9c4d5e60-0000-4000-8000-000000000002', 102, '8b3c4d50-0000-4000-8000-000000000001', '7a2b3c40-0000-4000-8000-000000000001', '6f1c2a10-0000-4000-8000-000000000001', '2024-04-12', 1, 1, 1),
    ('9c4d5e60-0000-4000-8000-000000000003', 103, '8b3c4d50-0000-4000-8000-000000000002', '7a2b3c40-0000-4000-8000-000000000002', '6f1c2a10-0000-4000-8000-000000000003', '2024-05-03', 4, 0, 1),
    ('9c4d5e60-0000-4000-8000-000000000004', 105, '8b3c4d50-0000-4000-8000-000000000003', '7a2b3c40-0000-4000-8000-000000000002', '6f1c2a10-0000-4000-8000-000000000003', '2024-03-20', 30, 0, 0),
    ('9c4d5e60-0000-4000-8000-000000000005', 9999999, '8b3c4d50-0000-4000-8000-000000000003', '7a2b3c40-0000-4000-8000-000000000002', '6f1c2a10-0000-4000-8000-000000000003', '2024-03-21', 0, 0, 0);

-- Geofeatures: geometries computed per reference system (EPSG); the reset deletes those of one EPSG.
CREATE TABLE tblDatenGeometrie (
    GUID_Daten uuid NOT NULL REFERENCES tblDaten (GUID_Daten),
    EPSG integer NOT NULL,
    Geometrie text,
    PRIMARY KEY (GUID_Daten, EPSG)
);
INSERT INTO tblDatenGeometrie VALUES
    ('9c4d5e60-0000-4000-8000-000000000001', 25832, 'POINT (385000 5820000)'),
    ('9c4d5e60-0000-4000-8000-000000000001', 4326, 'POINT (13.4 52.5)'),
    ('9c4d5e60-0000-4000-8000-000000000003', 25832, 'POINT (386100 5821500)');

CREATE TABLE tblGeometrieGeometrie (
    GUID_Geometrie uuid NOT NULL REFERENCES tblGeometrie (GUID_Geometrie),
    EPSG integer NOT NULL,
    Geometrie text,
    PRIMARY KEY (GUID_Geometrie, EPSG)
);
INSERT INTO tblGeometrieGeometrie VALUES
    ('8b3c4d50-0000-4000-8000-000000000001', 25832, 'POINT (385000 5820000)'),
    ('8b3c4d50-0000-4000-8000-000000000002', 25832, 'POINT (386100 5821500)'),
    ('8b3c4d50-0000-4000-8000-000000000002', 4326, 'POINT (13.42 52.51)');

-- Regionen: region found for each observation; the reset empties the table.
CREATE TABLE tblDatenRegionen (
    GUID_Daten uuid NOT NULL REFERENCES tblDaten (GUID_Daten),
    Region varchar(255) NOT NULL,
    PRIMARY KEY (GUID_Daten, Region)
);
INSERT INTO tblDatenRegionen VALUES
    ('9c4d5e60-0000-4000-8000-000000000001', 'Berlin'),
    ('9c4d5e60-0000-4000-8000-000000000003', 'Brandenburg');

-- Parameters; the cloud keeps its last download time per cloud table here (reset download sets Wert NULL).
CREATE TABLE tblParameter (
    ID_Parameter integer PRIMARY KEY,
    Parameter varchar(255) NOT NULL,
    Wert varchar(255)
);
INSERT INTO tblParameter VALUES
    (1001, 'Cloud_Download tblDaten', '2024-06-01 10:00:00'),
    (1002, 'Cloud_Download tblGeometrie', '2024-06-01 10:00:00'),
    (1003, 'Cloud_Download tblBeobachter', '2024-06-01 10:00:00'),
    (1004, 'Cloud_Download tblHerkunft', '2024-06-01 10:00:00');

-- Werbeo: last work date of an export (Export=1) or import per portal, survey and user.
CREATE TABLE tblWerbeoLastWork (
    Export integer NOT NULL,
    ID_Portal integer NOT NULL,
    ID_Survey integer NOT NULL,
    Username varchar(255) NOT NULL,
    LastWorkDate timestamp NOT NULL,
    PRIMARY KEY (Export, ID_Portal, ID_Survey, Username)
);
INSERT INTO tblWerbeoLastWork VALUES
    (1, 1, 10, 'werbeo-user', '2024-06-15 08:30:00'),
    (0, 1, 10, 'werbeo-user', '2024-06-14 08:30:00');

-- Datentransfer: a target table written by a data transfer (the reset drops it).
CREATE TABLE tblTransferBeobachtungen (
    GUID_Daten uuid PRIMARY KEY,
    Art varchar(255),
    Datum date,
    Anzahl integer
);
INSERT INTO tblTransferBeobachtungen VALUES
    ('9c4d5e60-0000-4000-8000-000000000001', 'Parus major', '2024-04-12', 2);
