-- Malliyrityksen tilikauden tietokanta: tilikartta, ALV-kannat ja päiväkirjat pk_<nimi>.
-- Tietokanta tehdään komennolla: sqlite3 tk2026.db < tk2026.sql
CREATE TABLE Tilikartta (Tilinumero TEXT PRIMARY KEY, ALVtunnus TEXT, Tilinnimi TEXT);
CREATE TABLE ALVkannat (Koodi TEXT PRIMARY KEY, Prosentti REAL);
CREATE TABLE pk_Tammikuu (Tositenumero INTEGER, Paivamaara TEXT, Tositelaji TEXT, Laskunnumero TEXT, Kustannuspaikka TEXT, Selite1 TEXT, Selite2 TEXT, Debet TEXT, Kredit TEXT, Summa REAL);
CREATE TABLE pk_Helmikuu (Tositenumero INTEGER, Paivamaara TEXT, Tositelaji TEXT, Laskunnumero TEXT, Kustannuspaikka TEXT, Selite1 TEXT, Selite2 TEXT, Debet TEXT, Kredit TEXT, Summa REAL);
CREATE TABLE pk_Maaliskuu (Tositenumero INTEGER, Paivamaara TEXT, Tositelaji TEXT, Laskunnumero TEXT, Kustannuspaikka TEXT, Selite1 TEXT, Selite2 TEXT, Debet TEXT, Kredit TEXT, Summa REAL);

-- ALVtunnuksen kolmas merkki B: brutto-tili, jonka saldo sisältää veron; merkit 4-5: ALV-kannan koodi.
INSERT INTO Tilikartta VALUES ('1910', '', 'Pankkitili');
INSERT INTO Tilikartta VALUES ('3000', 'MYB24', 'Myynti 24 %');
INSERT INTO Tilikartta VALUES ('3100', 'MYN24', 'Palvelumyynti');
INSERT INTO Tilikartta VALUES ('4000', 'OSB24', 'Ostot 24 %');
INSERT INTO Tilikartta VALUES ('5000', '', 'Palkat');
INSERT INTO Tilikartta VALUES ('7000', '', 'Vuokrat');

INSERT INTO ALVkannat VALUES ('24', 24);
INSERT INTO ALVkannat VALUES ('14', 14);
INSERT INTO ALVkannat VALUES ('10', 10);

INSERT INTO pk_Tammikuu VALUES (1, '2026-01-05', 'MY', 'L100', 'HKI01', 'Myynti', 'Asiakas A', '1910', '3000', 1240.00);
INSERT INTO pk_Tammikuu VALUES (2, '2026-01-10', 'MY', 'L101', 'TRE01', 'Myynti', 'Asiakas B', '1910', '3000', 620.00);
INSERT INTO pk_Tammikuu VALUES (3, '2026-01-15', 'MY', 'L102', 'HKI02', 'Palvelu', 'Asiakas C', '1910', '3100', 500.00);
INSERT INTO pk_Tammikuu VALUES (4, '2026-01-20', 'OS', 'O200', 'HKI01', 'Ostot', 'Tukku', '4000', '1910', 372.00);
INSERT INTO pk_Tammikuu VALUES (5, '2026-01-31', 'PA', '', 'HKI01', 'Palkat', '', '5000', '1910', 800.00);
INSERT INTO pk_Tammikuu VALUES (6, '2026-01-31', 'MU', '', 'TRE01', 'Vuokra', '', '7000', '1910', 300.00);

INSERT INTO pk_Helmikuu VALUES (7, '2026-02-03', 'MY', 'L103', 'HKI01', 'Myynti', 'Asiakas A', '1910', '3000', 2480.00);
INSERT INTO pk_Helmikuu VALUES (8, '2026-02-12', 'MY', 'L104', 'HKI02', 'Palvelu', 'Asiakas D', '1910', '3100', 750.00);
INSERT INTO pk_Helmikuu VALUES (9, '2026-02-18', 'OS', 'O201', 'TRE01', 'Ostot', 'Tukku', '4000', '1910', 620.00);
INSERT INTO pk_Helmikuu VALUES (10, '2026-02-28', 'PA', '', 'HKI01', 'Palkat', '', '5000', '1910', 800.00);
INSERT INTO pk_Helmikuu VALUES (11, '2026-02-28', 'MU', '', 'TRE01', 'Vuokra', '', '7000', '1910', 300.00);

INSERT INTO pk_Maaliskuu VALUES (12, '2026-03-09', 'MY', 'L105', 'TRE01', 'Myynti', 'Asiakas B', '1910', '3000', 1860.00);
INSERT INTO pk_Maaliskuu VALUES (13, '2026-03-16', 'HY', 'L103', 'HKI01', 'Hyvitys', 'Asiakas A', '3000', '1910', 124.00);
INSERT INTO pk_Maaliskuu VALUES (14, '2026-03-31', 'PA', '', 'HKI01', 'Palkat', '', '5000', '1910', 900.00);
INSERT INTO pk_Maaliskuu VALUES (15, '2026-03-31', 'MU', '', 'TRE01', 'Vuokra', '', '7000', '1910', 300.00);
