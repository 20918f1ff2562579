-- Example data for the project master data: companies with contacts, cost-group templates, the
-- symbols, estimated costs and invoices of project 1000001, an invoice of project 1000002, and
-- PSP elements with two levels below SAP project 2000001.
insert into t_firmenverwaltung (firma, projekt) values
 ('Gerüstbau Lang GmbH', true),
 ('Sanitär Vogel KG', true),
 ('Architekturbüro Stein', false);
insert into t_firmenverwaltung_ansprechpartner (firmenid, ansprechperson, funktion, email, telefon, ansprechtyp)
select autoid, p, f, e, t, 1 from t_firmenverwaltung join (values
 ('Gerüstbau Lang GmbH', 'Lang, Lukas', 'Inhaber', 'lang@geruest.example', '0711 400'),
 ('Gerüstbau Lang GmbH', 'Berg, Bea', 'Disposition', 'berg@geruest.example', '0711 401'),
 ('Sanitär Vogel KG', 'Vogel, Viktor', 'Meister', 'vogel@sanitaer.example', '0711 500')) v(firma, p, f, e, t) using (firma);
insert into t_baup_vorlagen (ebene1, ebene1bez, ebene2, ebene2bez, beschreibung1, beschreibung2) values
 ('300', 'Rohbau', null, null, 'Kostengruppe 300', null),
 ('300', 'Rohbau', '310', 'Mauerwerk', 'Kostengruppe 300', 'Wände'),
 ('300', 'Rohbau', '320', 'Beton', 'Kostengruppe 300', 'Decken'),
 ('400', 'Technik', null, null, 'Kostengruppe 400', null),
 ('400', 'Technik', '410', 'Heizung', 'Kostengruppe 400', 'Wärme');
insert into t_baup_projektstammdaten (projektnr, symbol, beschreibung, auftragssumme, auftragssumme2, bewilligtesumme, bewilligungdurch, firma, ansprechpartner, firma2, ansprechpartner2, cruid, crdat)
select '1000001', s, b, a, a2, bw, bd,
 (select autoid from t_firmenverwaltung where firma = f1),
 (select string_agg(autoid::text || ';', '' order by autoid) from t_firmenverwaltung_ansprechpartner where ansprechperson = any(string_to_array(p1, '|'))),
 (select autoid from t_firmenverwaltung where firma = f2),
 (select string_agg(autoid::text || ';', '' order by autoid) from t_firmenverwaltung_ansprechpartner where ansprechperson = any(string_to_array(p2, '|'))),
 1, '2024-02-01'
from (values
 ('A01', 'Gerüst', 12000.00, 500.00, 13000.00, 'Referent', 'Gerüstbau Lang GmbH', 'Lang, Lukas|Berg, Bea', null, null),
 ('A02', 'Sanitär', 8000.00, null, 8000.00, 'Referent', 'Sanitär Vogel KG', 'Vogel, Viktor', 'Gerüstbau Lang GmbH', 'Berg, Bea')) v(s, b, a, a2, bw, bd, f1, p1, f2, p2);
insert into t_baup_projektstammdaten_kosten (projektnr, schaetzkosten) values ('1000001', 150000);
insert into t_rv_rechnungen (projektnr, rechnungsnr, rechnungstext, nettobetrag, firmenid, bereich)
select n, r, t, b, autoid, s from t_firmenverwaltung join (values
 ('1000001', 'R-101', 'Gerüst Abschlag', 6000.00, 'Gerüstbau Lang GmbH', 'A01'),
 ('1000002', 'R-201', 'Sanitär Fenster', 1500.00, 'Sanitär Vogel KG', null)) v(n, r, t, b, firma, s) using (firma);
insert into t_baup_sap_projekte (projektdefinition, projektbezeichnung, gruppierung, veranw_pnr, veranw_bezeichnung, psp_element_identifikation, psp_bezeichnung, budget, jahr, systemstatus, vondate, beginn, ende) values
 ('LH.2000001', 'Parkplatz Bauhof', 'G3', '00000071', 'Bauleiter, Berta', 'LH.2000001.300', 'Rohbau Parkplatz', 20000, 2024, 'FREI', '', '20240601', '20241130'),
 ('LH.2000001', 'Parkplatz Bauhof', 'G3', '00000071', 'Bauleiter, Berta', 'LH.2000001.300.310', 'Pflaster', 12000, 2024, 'FREI', '', '20240601', '20241130'),
 ('LH.2000001', 'Parkplatz Bauhof', 'G4', '00000061', 'Betreuer, Carl', 'LH.2000001.300.320', 'Randsteine', 8000, 2024, 'FREI', '', '20240601', '20241130'),
 ('LH.2000001', 'Parkplatz Bauhof', 'G3', '00000071', 'Bauleiter, Berta', 'LH.2000001.400', 'Beleuchtung', 10000, 2024, 'FREI', '', '20240601', '20241130');
