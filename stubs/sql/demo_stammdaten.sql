-- Example data for the master data: a complete index year and a base year of the index.
insert into t_baup_index (jahr, monat, baukostenindex) select 2023, m, 100 + m from generate_series(1, 12) m;
insert into t_baup_index_grunddaten (bezeichnung, jahr, faktor) values ('Basis 2020', 2020, 1);
