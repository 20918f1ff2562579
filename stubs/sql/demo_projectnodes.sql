-- Example data of a project's nodes: SAP rows of two years for the manually created
-- project 1000003 (technically completed), the two reference quantities the program computes
-- (110 net area from qrr_raum, 111 gross area from t_items_area) with the areas of property
-- 100001, and the documents and plan data of project 1000001. The files sit in stubs/example
-- (copied to /tmp/garlaren by stubs/start).
insert into t_baup_sap_projekte (projektdefinition, projektbezeichnung, gruppierung, veranw_pnr, veranw_bezeichnung, psp_element_identifikation, psp_bezeichnung, budget, schaetzkosten, auftragsstand, obligo, zu_vergeben, abg_sachkosten, abg_gesamt, jahr, systemstatus, vondate, beginn, ende) values
 ('LH.1000003', 'Turnhalle Schule', 'G4', '00000071', 'Bauleiter, Berta', 'LH.1000003', 'Turnhalle', 200000, 190000, 150000, 10000, 30000, 90000, 95000, 2023, ' TABG', '', '20230501', '20250630'),
 ('UH.1000003', 'Turnhalle Schule', 'G4', '00000071', 'Bauleiter, Berta', 'UH.1000003', 'Unterhalt Halle', 10000, 9000, 8000, 0, 1000, 4000, 4500, 2023, ' TABG', '', '20230501', '20250630'),
 ('LH.1000003', 'Turnhalle Schule', 'G4', '00000071', 'Bauleiter, Berta', 'LH.1000003', 'Turnhalle', 120000, 110000, 100000, 5000, 10000, 60000, 62000, 2024, ' TABG', '', '20230501', '20250630'),
 ('LH.1000003', 'Turnhalle Schule', 'G4', '00000071', 'Bauleiter, Berta', 'LH.1000003.100', 'Hallenboden', 50000, 48000, 40000, 0, 8000, 30000, 31000, 2024, ' TABG', '', '20240101', '20241231'),
 ('UH.1000003', 'Turnhalle Schule', 'G4', '00000071', 'Bauleiter, Berta', 'UH.1000003', 'Unterhalt Halle', 6000, 5000, 5000, 0, 0, 2000, 2500, 2024, ' TABG', '', '20230501', '20250630');
insert into t_baup_lookup (autoid, pautoid, lookuptyp, lookupeintrag, prioritaet) values
 (110, 0, 'Bezug', 'Nettoraumfläche', 2),
 (111, 0, 'Bezug', 'Bruttogeschossfläche', 3);
insert into t_baup_bezugsgroessen_lookup (lookupid, projektautoid, wert)
 select 110, autoid, 640 from t_baup_projektdaten where projektnr = '1000001';
insert into t_items_area (rkv_id, gewerk_id, end_date, attributes, bruttoflaeche) values
 ('100001-001-0001', 61, null, '', 600.25),
 ('100001-001-0002', 61, null, '', 400.5),
 ('100001-001-0003', 61, '2020-01-01', '', 999),
 ('100002-001-0001', 61, null, '', 1500);
insert into qrr_raum (rkv_id, flaeche) values
 ('100001-001-0001', 350.5),
 ('100001-001-0002', 300);
insert into ixdoc (name, path, ext, tooltip, label) values
 ('Bauvertrag.pdf', '/tmp/garlaren/dokumente', 'pdf', 'Bauvertrag', 'Bauvertrag'),
 ('Leistungsverzeichnis.txt', '/tmp/garlaren/dokumente', 'txt', 'Leistungsverzeichnis', 'Leistungsverzeichnis');
insert into t_doc_ext (categoryid, wid, docid, az, bezeichnung, datum_vertrag, rkv_id)
 select 900, 901, id, 'AZ-' || id, tooltip, '2024-01-10', '100001-000-1000001' from ixdoc where path = '/tmp/garlaren/dokumente';
insert into t_baup_plandaten (projektid, datum, bezeichnung, bemerkung)
 select autoid, d, b, m from t_baup_projektdaten,
  (values ('2024-02-01'::timestamp, 'Bestandspläne Dach', 'vom Architekten'), ('2024-03-15'::timestamp, 'Ausführungsplan Dach', '')) v(d, b, m)
 where projektnr = '1000001';
