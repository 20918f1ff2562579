-- Example data for a project's assignments: companies with contacts, graphic elements of the
-- drawing, the milestone catalogue, and for project 1 a company, a milestone and a group.
insert into t_firmenverwaltung (firma, gewerk, adresse, projekt) values
 ('Dachbau Meier GmbH', 'Dach', 'Ziegelweg 2', true),
 ('Elektro Schmidt KG', 'Elektro', 'Am Strom 7', true),
 ('Fensterbau Huber', 'Fenster', 'Glasgasse 4', true);
insert into t_firmenverwaltung_ansprechpartner (firmenid, ansprechperson, funktion, email, telefon, mobil, fax, anmerkung, ansprechtyp)
select autoid, p, f, e, t, '', '', '', 1 from t_firmenverwaltung join (values
 ('Dachbau Meier GmbH', 'Meier, Max', 'Geschäftsführer', 'meier@dachbau.example', '0711 100'),
 ('Dachbau Meier GmbH', 'Kurz, Klara', 'Bauleitung', 'kurz@dachbau.example', '0711 101'),
 ('Elektro Schmidt KG', 'Schmidt, Sven', 'Inhaber', 'schmidt@elektro.example', '0711 200'),
 ('Fensterbau Huber', 'Huber, Hanna', 'Vertrieb', 'huber@fenster.example', '0711 300')) v(firma, p, f, e, t) using (firma);
insert into t_baup_firmenzuw (firmenid, projektid, chuid, chdat)
select autoid, 1, 1, '2024-02-01' from t_firmenverwaltung where firma = 'Dachbau Meier GmbH';
insert into t_items_area (rkv_id, gewerk_id) values ('100001001001', 10), ('100001001002', 10), ('100001002001', 10);
insert into t_milestones (uid, parent_uid, milestone, input_assistance, condition, min, max, description) values
 ('a0000000-0000-0000-0000-000000000001', null, 'Baubeginn', '', 'Baugenehmigung liegt vor', 0, 0, 'Beginn der Arbeiten'),
 ('a0000000-0000-0000-0000-000000000011', 'a0000000-0000-0000-0000-000000000001', '', 'Baustelleneinrichtung', '', -14, -7, 'Kran und Container'),
 ('a0000000-0000-0000-0000-000000000012', 'a0000000-0000-0000-0000-000000000001', '', 'Bauschild aufstellen', '', -7, 0, ''),
 ('a0000000-0000-0000-0000-000000000002', null, 'Abnahme', '', 'Mängel behoben', 0, 0, 'Förmliche Abnahme'),
 ('a0000000-0000-0000-0000-000000000021', 'a0000000-0000-0000-0000-000000000002', '', 'Vorbegehung', '', -10, -5, '');
insert into t_milestones_projekt (projektid, milestone_uid, due_date) values
 (1, 'a0000000-0000-0000-0000-000000000002', '2024-12-01');
insert into t_projekt_gruppen (group_uid, project_id, name, crdat, chuid, chdat) values
 ('b0000000-0000-0000-0000-000000000001', 1, 'Dachdecker', '2024-02-01', 1, '2024-02-01');
insert into t_projekt_zuweisungen (project_id, group_uid, assign_type, value)
select 1, 'b0000000-0000-0000-0000-000000000001', 'Firmen', autoid::text from t_firmenverwaltung where firma = 'Dachbau Meier GmbH';
insert into ixuser (id, "user", name, status, pnr) values
 (6, 'ccarl', 'Betreuer, Carl', '10', '0000006'),
 (9, 'oalt', 'Alt, Otto', '20', '');
