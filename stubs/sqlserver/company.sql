-- Stand-in for Microsoft SQL Server: tables of one company database, applied to schemas gt_firma and gt_wzor (psql variable :schema).
CREATE TABLE pd_Uzytkownik (uz_Id integer PRIMARY KEY, uz_Nazwisko varchar(51), uz_Imie varchar(51), uz_Status integer NOT NULL DEFAULT 1,
  uz_IdKasy integer NULL, uz_IdMagazynu integer NULL, uz_IdGrupy integer NULL);
CREATE TABLE pd_Uprawnienie (upr_Id integer PRIMARY KEY, upr_Modul varchar(50), upr_Nazwa varchar(255), upr_Program integer NOT NULL DEFAULT 0);
CREATE TABLE pd_UzytkUpraw (uzup_Id integer PRIMARY KEY, uzup_UzytkId integer NOT NULL, uzup_UprawId integer NOT NULL);
CREATE TABLE ins_ident (ido_Nazwa varchar(100) PRIMARY KEY, ido_Wartosc integer NOT NULL);
CREATE TABLE ins_blokada (obid integer, obextra integer, obtype integer, workstation varchar(255), username varchar(255), PRIMARY KEY (obid, obextra, obtype));
CREATE TABLE pd_sesja (ss_spid integer, ss_hid varchar(255), ss_uid integer, ss_apid integer, ss_data timestamp);
CREATE TABLE gr__Konfiguracja (cg_Section varchar(255), cg_User integer, cg_Version varchar(50), cg_BinListInfo bytea, cg_BinColumns bytea,
  cg_BinTables bytea, cg_BinVisibility bytea);
CREATE TABLE vw__Konfiguracja (vwcg_Section varchar(255), vwcg_User integer, vwcg_Service integer, vwcg_Data bytea, vwcg_FiltersData bytea);
CREATE TABLE gr__KonfiguracjaEx (cge_Section varchar(255), cge_User integer, cge_Service integer, cge_Version varchar(50), cge_BinListInfo bytea,
  cge_BinColumns bytea, cge_BinTables bytea, cge_BinVisibility bytea, cge_Sql text, cge_LastUpdateVersion varchar(50));
CREATE TABLE zst_Ewid (zst_Id integer PRIMARY KEY, zst_Nazwa varchar(255), zst_Program integer NOT NULL DEFAULT 0);
CREATE TABLE sl_Magazyn (mag_Id integer PRIMARY KEY, mag_Symbol varchar(10), mag_Nazwa varchar(100));
CREATE TABLE dks_Kasa (ks_Id integer PRIMARY KEY, ks_Symbol varchar(10), ks_Nazwa varchar(100));
CREATE TABLE gt_Transformacja (tr_Id integer PRIMARY KEY, tr_Nazwa varchar(255));
CREATE TABLE sl__Slownik (sl_Id integer PRIMARY KEY, sl_Nazwa varchar(255));
CREATE TABLE uf_Sterownik (ust_Id integer PRIMARY KEY, ust_Typ integer);
CREATE TABLE uf_Urzadzenie (uur_Id integer PRIMARY KEY, uur_Nazwa varchar(100), uur_IdSterownik integer);
CREATE TABLE uf_Konfiguracja (uko_Id integer PRIMARY KEY, uko_Nazwa varchar(100), uko_Komputer varchar(100), uko_Usunieta boolean NOT NULL DEFAULT false,
  uko_IdUrzadzenie integer);
CREATE TABLE zst_EwidProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE sl_MagazynProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE dks_KasaProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE gt_TransformacjaProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE sl__SlownikProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE sl_MagazynPrzesunieciaProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE dks_KasaTransferProfil (pf_idObiektu integer, pf_idUzytkownika integer);
CREATE TABLE uf_KonfiguracjaProfil (ukp_UzytkId integer, ukp_KonfiguracjaId integer, ukp_Domyslna boolean NOT NULL DEFAULT false);
CREATE TABLE sl_Oddzialy (so_Id integer PRIMARY KEY, so_Symbol varchar(20), so_Nazwa varchar(100), so_Opis varchar(255), so_Aktywny boolean NOT NULL DEFAULT true);
CREATE TABLE sl_OddzialMagazyn (som_Id integer PRIMARY KEY, som_IdOddzial integer, som_IdMagazyn integer);
CREATE TABLE sl_OddzialKasa (sok_Id integer PRIMARY KEY, sok_IdOddzial integer, sok_IdKasa integer);
CREATE TABLE pd_UzytkownikOddzial (pduo_Id integer PRIMARY KEY, pduo_IdOddzial integer, pduo_IdUzytkownik integer);
CREATE TABLE adr__Ewid (adr_Id integer PRIMARY KEY, adr_IdObiektu integer, adr_TypAdresu integer, adr_Nazwa varchar(255), adr_NazwaPelna varchar(255));
CREATE TABLE sl_GrupaUz (ug_Id integer PRIMARY KEY, ug_Nazwa varchar(100));
-- sys.extended_properties and sysobjects (user tables) of this database
CREATE TABLE extended_properties (class_desc varchar(60), name varchar(128), value text);
CREATE VIEW sysobjects AS SELECT coalesce(s.canonical, c.relname)::varchar(128) AS name, 'U'::varchar(2) COLLATE compat.ci AS xtype
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace LEFT JOIN compat.spelling s ON s.lname = c.relname
  WHERE n.nspname = :'schema' AND c.relkind = 'r';
