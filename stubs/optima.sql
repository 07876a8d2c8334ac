-- Stand-in for the Optima company database (PostgreSQL): only the tables, columns and rows that
-- the program, its library and the Optima API stand-in read or write. Loaded by start_baza.sh.
SET client_min_messages = warning;
DROP SCHEMA IF EXISTS cdn CASCADE;
CREATE SCHEMA cdn;
-- The given T-SQL joins texts with +.
DROP OPERATOR IF EXISTS + (text, text);
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

CREATE TABLE cdn.WalKursy (WKu_WKuID serial PRIMARY KEY, WKu_Symbol text NOT NULL, WKu_Nazwa text NOT NULL,
  WKu_NieAktywny int NOT NULL DEFAULT 0);
INSERT INTO cdn.WalKursy (WKu_Symbol, WKu_Nazwa, WKu_NieAktywny) VALUES
  ('<-->', 'Kurs ręczny', 0), ('<NIE>', 'Bez kursu', 0), ('NBP', 'Średni kurs NBP', 0),
  ('BANK', 'Kurs banku', 0), ('STARY', 'Kurs wycofany', 1);

CREATE TABLE cdn.WalNazwy (WNa_WNaID serial PRIMARY KEY, WNa_Symbol text NOT NULL);
INSERT INTO cdn.WalNazwy (WNa_Symbol) VALUES ('PLN'), ('EUR'), ('USD');

CREATE TABLE cdn.FormPlatn (FPl_FPlId serial PRIMARY KEY, FPl_Nazwa text NOT NULL);
INSERT INTO cdn.FormPlatn (FPl_Nazwa) VALUES ('Gotówka'), ('Przelew'), ('Karta'), ('PayU');

CREATE TABLE cdn.Kategorie (Kat_KatID serial PRIMARY KEY, Kat_KodSzczegol text NOT NULL);
INSERT INTO cdn.Kategorie (Kat_KodSzczegol) VALUES ('731-01'), ('TOWARY'), ('USŁUGI');

-- Gru_Typ: 1 purchase registers, 2 sales registers.
CREATE TABLE cdn.Grupy (Gru_GruID serial PRIMARY KEY, Gru_Typ int NOT NULL, Gru_Nazwa text NOT NULL);
INSERT INTO cdn.Grupy (Gru_Typ, Gru_Nazwa) VALUES (1, 'ZAKUP'), (1, 'ZAK'), (2, 'SPRZEDAŻ'), (2, 'SPR');

CREATE TABLE cdn.Kontrahenci (Knt_KntId serial PRIMARY KEY, Knt_Kod text NOT NULL, Knt_Nazwa text,
  Knt_NipE text, Knt_PodatekVAT int NOT NULL DEFAULT 0, Knt_Grupa text, Knt_KontoOdb text, Knt_KontoDost text);
INSERT INTO cdn.Kontrahenci (Knt_Kod, Knt_Nazwa, Knt_NipE, Knt_Grupa) VALUES
  ('!NIEOKRESLONY!', 'Kontrahent nieokreślony', '', ''),
  ('ALFA', 'Alfa Sp. z o.o.', '5260001111', 'Dostawca'),
  ('BETA', 'Beta S.A.', '7790002222', 'Odbiorca');

CREATE TABLE cdn.VatNag (VaN_VaNID serial PRIMARY KEY, VaN_Lp int NOT NULL, VaN_Typ int NOT NULL,
  VaN_Rejestr text, VaN_Dokument text NOT NULL, VaN_PodID int REFERENCES cdn.Kontrahenci, VaN_KntNazwa text,
  VaN_KntNipE text, VaN_FPlID int, VaN_Termin date, VaN_DataZap date, VaN_DataOpe date, VaN_DataWys date,
  VaN_Export int, VaN_WNaID int, VaN_TrybNettoVAT int, VaN_WKuID int, VaN_DataKur date,
  VaN_KursL numeric(18,4), VaN_KursM numeric(18,4), VaN_KatID int, VaN_KategoriaOpis text,
  VaN_Korekta int, VaN_KorektaDo text, VaN_JPK_FA int);

CREATE TABLE cdn.VatTab (VaT_VaTID serial PRIMARY KEY,
  VaT_VaNID int NOT NULL REFERENCES cdn.VatNag ON DELETE CASCADE, VaT_KatID int, VaT_Kat2ID int,
  VaT_Stawka numeric(5,2), VaT_Flaga int, VaT_Odliczenia int, VaT_RodzajZakupu int,
  VaT_Netto numeric(18,2), VaT_VAT numeric(18,2), VaT_NettoSys numeric(18,2), VaT_VATSys numeric(18,2));

CREATE TABLE cdn.VatJPK (VaJ_VaNID int NOT NULL REFERENCES cdn.VatNag ON DELETE CASCADE, VaJ_Kod text NOT NULL);
