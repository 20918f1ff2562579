-- Example project groups: two groups, the first with one project assigned.
insert into t_baup_projektgruppen (projektgruppenname) values ('Sanierungen'), ('Schulbau');
insert into t_baup_projektgruppen_zuw (projektid, projektgruppenid, chuid, chdat) values (1, 1, 1, '2024-02-01');
