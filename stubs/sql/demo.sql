-- Example data of the host stand-in: a small property tree with projects, persons, SAP rows and
-- master data, loaded by the start (stubs/start) and by the tests.
insert into fmsproject (id, parentid, classid, name, namesort, rkv_key) values
 (1, 0, 30, 'Land', '1', '000000'),
 (2, 1, 31, 'Region Nord', '2', '000001'),
 (10, 2, 2, 'Rathaus Nord', '3', '100001'),
 (11, 2, 2, 'Schule Süd', '4', '100002'),
 (12, 2, 2, 'Bauhof West', '5', '100003'),
 (13, 2, 2, 'Gesperrt', '6', '999999');
insert into t_liegenschaft (liegid, sapnr, wirtschaftskoerper, adresse, objekttyp) values
 ('100001', 'S100001', 'Rathaus Nord', 'Hauptstraße 1', 'Verwaltung'),
 ('100002', 'S100002', 'Schule Süd', 'Schulweg 5', 'Schule'),
 ('100003', 'S100003', 'Bauhof West', 'Am Hof 9', 'Betrieb');
insert into t_objekt (objid, liegid, cafm_betr) values
 ('001', '100001', '0000006;'),
 ('001', '100002', '0000007;');
insert into t_fms_person (pnr, ident, dstnrzk, name) values
 ('0000001', 'ADM', 'D1', 'Admin, Anna'),
 ('0000005', 'REF', 'D2', 'Referent, Rolf'),
 ('0000006', 'CAF', 'D3', 'Betreuer, Carl'),
 ('0000007', 'BAU', 'D4', 'Bauleiter, Berta');
insert into ixuser (id, "user", name, status, pnr) values
 (1, 'admin', 'Admin, Anna', '10', '0000001'),
 (7, 'bberta', 'Bauleiter, Berta', '10', '0000007');
insert into t_baup_projektdaten (projektnr, projektname, rkv_id, projektbeginn, projektende, projektleiter, beteiligte, manuelleanlage) values
 ('1000001', 'Dachsanierung Rathaus', '100001', '20240115', '20241220', '0000007;', '0000006;', false),
 ('1000002', 'Fenster Rathaus', '100001', '20240301', '20240930', '0000006;', '', false),
 ('1000003', 'Turnhalle Schule', '100002', '20230501', '20250630', '0000007;', '', true),
 ('1000009', 'Gesperrtes Projekt', '999999', '20240101', '20241231', '0000001;', '', true);
insert into t_baup_sap_projekte (projektdefinition, projektbezeichnung, gruppierung, veranw_pnr, veranw_bezeichnung, psp_element_identifikation, psp_bezeichnung, budget, schaetzkosten, auftragsstand, obligo, zu_vergeben, abg_sachkosten, abg_gesamt, jahr, systemstatus, vondate, beginn, ende) values
 ('LH.1000001', 'Dachsanierung Rathaus', 'G1', '00000071', 'Bauleiter, Berta', 'LH.1000001', 'Dachsanierung', 100000, 95000, 80000, 5000, 10000, 40000, 45000, 2024, 'FREI', '', '20240115', '20241220'),
 ('LH.1000001', 'Dachsanierung Rathaus', 'G1', '00000071', 'Bauleiter, Berta', 'LH.1000001.100', 'Dach', 60000, 55000, 50000, 2000, 5000, 30000, 32000, 2024, 'FREI', '', '20240115', '20241220'),
 ('UH.1000001', 'Dachsanierung Rathaus', 'G1', '00000071', 'Bauleiter, Berta', 'UH.1000001', 'Unterhalt Dach', 20000, 18000, 15000, 1000, 2000, 9000, 10000, 2024, 'FREI', '', '20240115', '20241220'),
 ('LH.1000002', 'Fenster Rathaus', 'G2', '00000061', 'Betreuer, Carl', 'LH.1000002', 'Fenster', 50000, 50000, 20000, 0, 30000, 10000, 10000, 2024, ' TABG', '', '20240301', '20240930'),
 ('LH.2000001', 'Parkplatz Bauhof', 'G3', '00000071', 'Bauleiter, Berta', 'LH.2000001', 'Parkplatz', 30000, 30000, 0, 0, 30000, 0, 0, 2024, 'FREI', '', '20240601', '20241130'),
 ('LH.2000002', 'Heizung Schule', 'G3', '00000071', 'Bauleiter, Berta', 'LH.2000002', 'Heizung', 70000, 65000, 0, 0, 65000, 0, 0, 2024, 'FREI', '', '20240701', '20250331');
insert into t_baup_kategorien (prioritaet, kurztext, langtext, beschreibung, lookuptyp) values
 (1, 'SAN', 'Sanierung', 'Sanierungsprojekte', 'Kategorie'),
 (2, 'NEU', 'Neubau', 'Neubauprojekte', 'Kategorie');
insert into t_baup_lookup (pautoid, lookuptyp, lookupeintrag, prioritaet) values
 (1, 'Kategorie', 'Dach', 1),
 (1, 'Kategorie', 'Fassade', 2),
 (2, 'Kategorie', 'Halle', 1),
 (0, 'Bezug', 'Bruttogrundfläche', 1);
insert into t_baup_kategorieprojekt (projektid, kategorieid, lookupid) values (1, 1, 1), (3, 2, 3);
insert into t_baup_index (jahr, monat, baukostenindex) values (2024, 1, 110.5), (2024, 2, 111.2);
insert into t_baup_referatsleiter (referatsleiterpnr) values ('0000005');
insert into t_baup_referatszuweisungen (referatsleiterid, bauleiterpnr) values (1, '0000007');
