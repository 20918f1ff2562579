-- Example data for the import: Bauhof West carries SAP number 2000, so the unassigned SAP
-- projects 2000001 and 2000002 are matched to it.
update t_liegenschaft set sapnr = 'S100003;2000' where liegid = '100003';
