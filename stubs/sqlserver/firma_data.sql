-- Stand-in for Microsoft SQL Server: demo data of the company database gt_firma.
INSERT INTO extended_properties (class_desc, name, value) VALUES
  ('DATABASE', 'inspdm', 'true'), ('DATABASE', 'nazwa', 'Firma Demo sp. z o.o.'), ('DATABASE', 'wer', '6.2.1');
INSERT INTO sl_GrupaUz (ug_Id, ug_Nazwa) VALUES (1, 'Handlowcy'), (2, 'Magazynierzy'), (3, 'Księgowość');
INSERT INTO sl_Magazyn (mag_Id, mag_Symbol, mag_Nazwa) VALUES (1, 'MAG', 'Magazyn główny'), (2, 'MAG2', 'Magazyn Kraków'),
  (3, 'HURT', 'Magazyn hurtowy'), (4, 'ZWR', 'Magazyn zwrotów');
INSERT INTO dks_Kasa (ks_Id, ks_Symbol, ks_Nazwa) VALUES (1, 'KG', 'Kasa główna'), (2, 'KK', 'Kasa Kraków'), (3, 'KW', 'Kasa walutowa');
INSERT INTO pd_Uzytkownik (uz_Id, uz_Nazwisko, uz_Imie, uz_Status, uz_IdKasy, uz_IdMagazynu, uz_IdGrupy) VALUES
  (1, 'Szef', '', 1, NULL, NULL, NULL),
  (2, 'Kowalski', 'Jan', 1, 1, 1, 1),
  (3, 'Nowak', 'Anna', 1, 2, 2, 2),
  (4, 'Wiśniewski', 'Piotr', 1, NULL, 3, 1),
  (5, 'Wójcik', 'Ewa', 1, 3, NULL, 3),
  (6, 'Zając', 'Tomasz', 0, NULL, NULL, NULL);
INSERT INTO pd_Uprawnienie (upr_Id, upr_Modul, upr_Nazwa, upr_Program) VALUES
  (1001, 'Sprzedaż', 'Wystawianie faktur', 1),
  (1002, 'Sprzedaż', 'Korekty faktur', 257),
  (1003, 'Sprzedaż', 'Rabaty powyżej limitu', 256),
  (1025, 'Magazyn', 'Zmiana magazynu', 1),
  (1026, 'Magazyn', 'Inwentaryzacja', 1),
  (1100, 'Kasa', 'Raporty kasowe', 3),
  (1219, 'Kasa', 'Zmiana kasy', 3),
  (2001, 'Księgowość', 'Dekretacja', 8),
  (2002, 'Księgowość', 'Zamykanie okresu', 10),
  (3001, 'Kadry', 'Listy płac', 16),
  (3002, 'Kadry', 'Umowy pracowników', 20),
  (4001, 'Gestor', 'Kontakty z klientami', 32);
INSERT INTO pd_UzytkUpraw (uzup_Id, uzup_UzytkId, uzup_UprawId) VALUES
  (1, 2, 1001), (2, 2, 1002), (3, 2, 1025), (4, 2, 1100),
  (7, 3, 1001), (8, 3, 1026), (9, 3, 1219), (10, 3, 1026),
  (11, 4, 2001), (12, 4, 2002), (13, 4, 3001),
  (14, 5, 1100), (15, 5, 1219), (16, 5, 4001), (17, 5, 4001),
  (18, 6, 1001);
INSERT INTO zst_Ewid (zst_Id, zst_Nazwa, zst_Program) VALUES (1, 'Zestawienie sprzedaży', 1), (2, 'Obroty magazynowe', 257),
  (3, 'Raport kasowy', 3), (4, 'Rejestr VAT', 8), (5, 'Lista płac', 16), (6, 'Kontakty CRM', 32);
INSERT INTO gt_Transformacja (tr_Id, tr_Nazwa) VALUES (1, 'Eksport do Excela'), (2, 'Wydruk etykiet'), (3, 'Import zamówień');
INSERT INTO sl__Slownik (sl_Id, sl_Nazwa) VALUES (1, 'Rodzaje kontaktów'), (2, 'Kategorie towarów'), (3, 'Regiony'), (4, 'Przyczyny zwrotów');
INSERT INTO uf_Sterownik (ust_Id, ust_Typ) VALUES (1, 1), (2, 2), (3, 8), (5, 32);
INSERT INTO uf_Urzadzenie (uur_Id, uur_Nazwa, uur_IdSterownik) VALUES (1, 'Elzab Mera', 1), (2, 'Posnet Thermal', 2), (3, 'Posnet Temo', 2),
  (4, 'Waga CAS', 3), (6, 'Ingenico', 5);
INSERT INTO uf_Konfiguracja (uko_Id, uko_Nazwa, uko_Komputer, uko_Usunieta, uko_IdUrzadzenie) VALUES
  (1, 'Drukarka sklep', 'KASA1', false, 2), (2, 'Drukarka biuro', 'BIURO', false, 3), (3, 'Terminal sklep', 'KASA1', false, 6),
  (4, 'Stara drukarka', 'KASA2', true, 2), (5, 'Kasa Mera', 'KASA2', false, 1), (6, 'Waga sklep', 'KASA1', false, 4);
INSERT INTO zst_EwidProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 2), (3, 3), (4, 4), (1, 5);
INSERT INTO sl_MagazynProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 2), (2, 3), (3, 4);
INSERT INTO dks_KasaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 3), (3, 5);
INSERT INTO gt_TransformacjaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 3), (3, 3);
INSERT INTO sl__SlownikProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 2), (3, 4);
INSERT INTO sl_MagazynPrzesunieciaProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (4, 3);
INSERT INTO dks_KasaTransferProfil (pf_idObiektu, pf_idUzytkownika) VALUES (1, 2), (2, 5);
INSERT INTO uf_KonfiguracjaProfil (ukp_UzytkId, ukp_KonfiguracjaId, ukp_Domyslna) VALUES (2, 1, true), (2, 3, false), (3, 2, false), (5, 5, false);
INSERT INTO gr__Konfiguracja (cg_Section, cg_User, cg_Version, cg_BinListInfo, cg_BinColumns, cg_BinTables, cg_BinVisibility) VALUES
  ('Lista.Kontrahenci', 2, '1.0', '\x0102', '\x0a0b0c', NULL, '\x01'), ('Lista.Towary', 2, '1.0', '\x03', '\x0d0e', '\xff', NULL),
  ('Lista.Dokumenty', 3, '1.1', '\x04', '\x0f', NULL, NULL);
INSERT INTO vw__Konfiguracja (vwcg_Section, vwcg_User, vwcg_Service, vwcg_Data, vwcg_FiltersData) VALUES
  ('Widok.Kontrahenci', 2, 1, '\x1112', '\x13'), ('Widok.Towary', 3, 2, '\x14', NULL);
INSERT INTO gr__KonfiguracjaEx (cge_Section, cge_User, cge_Service, cge_Version, cge_BinListInfo, cge_BinColumns, cge_BinTables, cge_BinVisibility, cge_Sql, cge_LastUpdateVersion) VALUES
  ('ListaEx.Kontrahenci', 2, 1, '2.0', '\x21', '\x2223', NULL, '\x24', 'SELECT 1', '6.2.1'), ('ListaEx.Zamowienia', 3, 2, '2.0', '\x25', NULL, NULL, NULL, NULL, '6.2.0');
INSERT INTO sl_Oddzialy (so_Id, so_Symbol, so_Nazwa, so_Opis, so_Aktywny) VALUES (1, 'CEN', 'Centrala', 'Oddział domyślny', true),
  (2, 'KRK', 'Oddział Kraków', 'Sklep w Krakowie', true);
INSERT INTO sl_OddzialMagazyn (som_Id, som_IdOddzial, som_IdMagazyn) VALUES (1, 1, 1), (2, 1, 3), (3, 2, 2);
INSERT INTO sl_OddzialKasa (sok_Id, sok_IdOddzial, sok_IdKasa) VALUES (1, 1, 1), (2, 2, 2);
INSERT INTO pd_UzytkownikOddzial (pduo_Id, pduo_IdOddzial, pduo_IdUzytkownik) VALUES (1, 1, 1), (2, 1, 2), (3, 2, 3), (4, 1, 4);
INSERT INTO ins_ident (ido_Nazwa, ido_Wartosc) VALUES ('pd_UzytkUpraw', 18), ('gr__KonfiguracjaEx', 2), ('sl_Oddzialy', 2), ('sl_GrupaUz', 3),
  ('sl_OddzialMagazyn', 3), ('sl_OddzialKasa', 2), ('pd_UzytkownikOddzial', 4), ('adr__Ewid', 2);
