-- Stand-in for Microsoft SQL Server: demo data of the template company database gt_wzor.
INSERT INTO extended_properties (class_desc, name, value) VALUES
  ('DATABASE', 'inspdm', 'true'), ('DATABASE', 'nazwa', 'Firma Wzorcowa'), ('DATABASE', 'wer', '6.2.1');
INSERT INTO sl_GrupaUz (ug_Id, ug_Nazwa) VALUES (1, 'Wzorcowa grupa');
INSERT INTO sl_Magazyn (mag_Id, mag_Symbol, mag_Nazwa) VALUES (1, 'WZ1', 'Magazyn wzorcowy'), (2, 'WZ2', 'Magazyn wzorcowy 2');
INSERT INTO dks_Kasa (ks_Id, ks_Symbol, ks_Nazwa) VALUES (1, 'KWZ', 'Kasa wzorcowa');
INSERT INTO pd_Uzytkownik (uz_Id, uz_Nazwisko, uz_Imie, uz_Status, uz_IdKasy, uz_IdMagazynu, uz_IdGrupy) VALUES
  (1, 'Szef', '', 1, NULL, NULL, NULL), (2, 'Wzorcowy', 'Adam', 1, 1, 1, 1), (3, 'Przykładowa', 'Beata', 1, NULL, 2, NULL),
  (4, 'Nieaktywny', 'Cezary', 0, NULL, NULL, NULL);
INSERT INTO pd_Uprawnienie (upr_Id, upr_Modul, upr_Nazwa, upr_Program) VALUES (1001, 'Sprzedaż', 'Wystawianie faktur', 1),
  (1025, 'Magazyn', 'Zmiana magazynu', 1), (1219, 'Kasa', 'Zmiana kasy', 3), (2001, 'Księgowość', 'Dekretacja', 8), (3001, 'Kadry', 'Listy płac', 16);
INSERT INTO pd_UzytkUpraw (uzup_Id, uzup_UzytkId, uzup_UprawId) VALUES (101, 2, 1001), (102, 2, 1219), (103, 2, 2001), (104, 3, 1025), (105, 3, 1025);
INSERT INTO zst_Ewid (zst_Id, zst_Nazwa, zst_Program) VALUES (1, 'Wzorcowe zestawienie', 1), (2, 'Wzorcowy rejestr', 8), (3, 'Wzorcowa lista', 16);
INSERT INTO gt_Transformacja (tr_Id, tr_Nazwa) VALUES (1, 'Wzorcowy eksport');
INSERT INTO sl__Slownik (sl_Id, sl_Nazwa) VALUES (1, 'Wzorcowy słownik'), (2, 'Wzorcowe regiony');
INSERT INTO uf_Sterownik (ust_Id, ust_Typ) VALUES (1, 2), (2, 32);
INSERT INTO uf_Urzadzenie (uur_Id, uur_Nazwa, uur_IdSterownik) VALUES (1, 'Drukarka wzorcowa', 1), (2, 'Terminal wzorcowy', 2);
INSERT INTO uf_Konfiguracja (uko_Id, uko_Nazwa, uko_Komputer, uko_Usunieta, uko_IdUrzadzenie) VALUES (1, 'Wzorcowa drukarka', 'WZOR1', false, 1),
  (2, 'Wzorcowy terminal', 'WZOR1', false, 2);
INSERT INTO zst_EwidProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 2), (3, 3);
INSERT INTO sl_MagazynProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 3);
INSERT INTO dks_KasaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2);
INSERT INTO gt_TransformacjaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2);
INSERT INTO sl__SlownikProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 3);
INSERT INTO sl_MagazynPrzesunieciaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (2, 2);
INSERT INTO dks_KasaTransferProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 3);
INSERT INTO uf_KonfiguracjaProfil (ukp_UzytkId, ukp_KonfiguracjaId, ukp_Domyslna) VALUES (2, 1, true), (2, 2, false);
INSERT INTO gr__Konfiguracja (cg_Section, cg_User, cg_Version, cg_BinListInfo, cg_BinColumns, cg_BinTables, cg_BinVisibility) VALUES
  ('Wzor.Kontrahenci', 2, '1.0', '\x5152', '\x53', NULL, NULL), ('Wzor.Towary', 3, '1.0', '\x54', NULL, NULL, '\x55');
INSERT INTO vw__Konfiguracja (vwcg_Section, vwcg_User, vwcg_Service, vwcg_Data, vwcg_FiltersData) VALUES ('Wzor.Widok', 2, 1, '\x61', '\x62');
INSERT INTO gr__KonfiguracjaEx (cge_Section, cge_User, cge_Service, cge_Version, cge_BinListInfo, cge_BinColumns, cge_BinTables, cge_BinVisibility, cge_Sql, cge_LastUpdateVersion) VALUES
  ('WzorEx.Kontrahenci', 2, 1, '2.0', '\x71', '\x72', NULL, NULL, 'SELECT 2', '6.2.1');
INSERT INTO sl_Oddzialy (so_Id, so_Symbol, so_Nazwa, so_Opis, so_Aktywny) VALUES (1, 'WZC', 'Centrala wzorcowa', 'Oddział domyślny', true);
INSERT INTO sl_OddzialMagazyn (som_Id, som_IdOddzial, som_IdMagazyn) VALUES (1, 1, 1);
INSERT INTO sl_OddzialKasa (sok_Id, sok_IdOddzial, sok_IdKasa) VALUES (1, 1, 1);
INSERT INTO pd_UzytkownikOddzial (pduo_Id, pduo_IdOddzial, pduo_IdUzytkownik) VALUES (1, 1, 2);
INSERT INTO ins_ident (ido_Nazwa, ido_Wartosc) VALUES ('pd_UzytkUpraw', 105), ('gr__KonfiguracjaEx', 1), ('sl_Oddzialy', 1), ('sl_GrupaUz', 1),
  ('sl_OddzialMagazyn', 1), ('sl_OddzialKasa', 1), ('pd_UzytkownikOddzial', 1), ('adr__Ewid', 1);
