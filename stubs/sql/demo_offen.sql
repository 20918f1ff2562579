-- Example data for Offene Projekte: the host's Bearbeiter, open and finished to-dos per property
-- and the reminder of the open one that has a reminder date.
insert into atb_bearbeiter (uid, kurzzeichen) values (1, 'ADM'), (7, 'BAU');
insert into t_baup_offene_projekte (liegid, beschreibung, gemeldetvon, bearbeitetvon, meldedatum, erinnerung, erledigtam, erledigtvon) values
 ('100001', 'Dachrinne prüfen', 'Hausmeister', '0000007', '2024-03-01', '2024-04-01', null, null),
 ('100002', 'Heizung entlüften', 'Schulleitung', '0000001', '2024-02-10', null, null, null),
 ('100001', 'Schloss tauschen', 'Hausmeister', '0000007', '2024-01-05', null, '2024-01-20', 'BAU');
insert into t_termine (prog, area, refid, zuidtext, text, datum, userid, status, chdat) values
 ('Projektmanagement', 'Offene Projekte', 1, '100001', 'Erinnerung an offenes Projekt Dachrinne prüfen', '2024-04-01', 1, 'offen', '2024-03-01');
