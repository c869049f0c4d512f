-- The ERP's company database, on PostgreSQL in place of the ERP's SQL Server, in its plainest
-- working form: only the tables and columns that the program's queries and the stand-in for the
-- ERP's API read or write, and a few sample payments marked under one selection GUID.
CREATE SCHEMA cdn;
CREATE TABLE cdn.BnkRachunki (BRa_BRaID int PRIMARY KEY, BRa_Symbol varchar(20));
CREATE TABLE cdn.FormyPlatnosci (FPl_FPlId int PRIMARY KEY, FPl_Typ int);
CREATE TABLE cdn.PodmiotyView (Pod_PodId int, Pod_PodmiotTyp int, Pod_Kod varchar(50), Pod_Nazwa1 varchar(255));
CREATE TABLE cdn.BnkZdarzenia (BZd_BZdID int PRIMARY KEY, BZd_BRaID int, BZd_PodmiotID int, BZd_PodmiotTyp int,
  BZd_FPlId int, BZd_Stan int, BZd_Kierunek int, BZd_KwotaSys numeric(15, 2), BZd_KwotaRozSys numeric(15, 2),
  BZd_Numer varchar(50), BZd_NumerObcy varchar(50), BZd_Termin date, BZd_DataReal date);
CREATE TABLE cdn.RptZaznaczenia2 (RpZ2_GUID text, RpZ2_GIDNumer int);
CREATE TABLE cdn.DefAtrybuty (DeA_DeAId int PRIMARY KEY, DeA_Kod varchar(50));
CREATE TABLE cdn.KntAtrybuty (KnA_PodmiotId int, KnA_PodmiotTyp int, KnA_DeAId int, KnA_WartoscTxt varchar(255));

INSERT INTO cdn.BnkRachunki VALUES (1, 'BANK');
INSERT INTO cdn.FormyPlatnosci VALUES (1, 1), (2, 2);
INSERT INTO cdn.DefAtrybuty VALUES (1, 'PLATNOSC_TYDZIEN'), (2, 'PLATNOSC_MIESIAC');
INSERT INTO cdn.PodmiotyView VALUES (1, 1, 'ALFA', 'Alfa Sp. z o.o.'), (2, 1, 'BETA', 'Beta S.A.'), (3, 1, 'GAMMA', 'Gamma s.c.');
INSERT INTO cdn.KntAtrybuty VALUES (1, 1, 1, '5'), (2, 1, 2, '15');
INSERT INTO cdn.BnkZdarzenia VALUES
  (1, 1, 1, 1, 2, 0, -1, 1230.50, 0, 'FZ/1/2026', 'F/101/2026', '2026-12-01', '2026-12-01'),
  (2, 1, 2, 1, 2, 1, -1, 480.00, 80.00, 'FZ/2/2026', 'B/77/2026', '2026-12-04', '2026-12-04'),
  (3, 1, 3, 1, 2, 0, 1, 15000.00, 0, 'FS/5/2026', '', '2026-12-10', '2026-12-10');
INSERT INTO cdn.RptZaznaczenia2 VALUES
  ('6F9619FF-8B86-D011-B42D-00C04FC964FF', 1), ('6F9619FF-8B86-D011-B42D-00C04FC964FF', 2),
  ('6F9619FF-8B86-D011-B42D-00C04FC964FF', 3);
