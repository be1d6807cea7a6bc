-- A small demo property A12345 with two floors and eight rooms, two norms and two versions of area 3.
insert into QRR_RAUM values
 ('A12345-000-100-001', 'Büro', 18.5, 18.5, null), ('A12345-000-100-002', 'Büro', 21.0, 21.0, null),
 ('A12345-000-100-003', 'Besprechung', 30.0, 0, null), ('A12345-000-100-004', 'Flur', 42.0, 0, null),
 ('A12345-000-200-001', 'Büro', 55.0, 0, null), ('A12345-000-200-002', 'Lager', 12.5, 0, null),
 ('A12345-000-200-003', 'WC', 8.0, 0, null), ('A12345-000-200-004', 'Flur', 40.0, 0, null);
insert into T_FLNORM values (1, 'DIN 277', 1), (2, 'GIF', 0);
insert into T_FLNUTZKAT values
 ('NF', 'Nutzungsfläche', 1, null), ('NF2', 'Büroarbeit', 1, 'NF'), ('NF2.1', 'Büroräume', 1, 'NF2'),
 ('NF4', 'Lagern', 1, 'NF'), ('VF', 'Verkehrsfläche', 1, null),
 ('G1', 'Mietfläche', 2, null), ('G2', 'Keine Mietfläche', 2, null);
insert into T_FLNUTZ values
 (1, 'Büroraum', 'NF2.1', 1, '2', '1'), (2, 'Großraumbüro', 'NF2.1', 1, '2', '2'), (3, 'Besprechungsraum', 'NF2', 1, '2', '5'),
 (4, 'Lagerraum', 'NF4', 1, '4', '1'), (5, 'Flur', 'VF', 1, '9', '1'),
 (11, 'Büro', 'G1', 2, null, null), (12, 'Lager', 'G1', 2, null, null), (13, 'Verkehr', 'G2', 2, null, null);
insert into T_FM_VERSION values
 (1, 'Bestand 2026', 'Ist-Stand', 3, 'A12345', 1), (2, 'Planung 2027', 'Umbau', 3, 'A12345', 0),
 (10, 'Gebäude 2026', 'Ist-Stand Gebäude', 1, 'A12345', 1);
insert into T_FM_VERSION_RELATION values (1, 10);
insert into T_FM_BELEGFLAECHE values
 ('A12345-000-100-001', 3, 1, 1, 1, '2026-11-02 09:15:00'), ('A12345-000-100-002', 3, 1, 1, 1, '2026-11-02 09:15:00'),
 ('A12345-000-100-003', 3, 3, 1, 1, '2026-11-03 10:00:00'), ('A12345-000-100-004', 3, 5, 1, 1, '2026-11-03 10:05:00'),
 ('A12345-000-200-001', 3, 2, 1, 1, '2026-11-04 14:30:00'), ('A12345-000-200-002', 3, -1, 1, 1, '2026-11-05 08:00:00'),
 ('A12345-000-100-001', 3, 2, 2, 1, '2026-12-01 11:00:00'), ('A12345-000-100-002', 3, 1, 2, 1, '2026-12-01 11:00:00');
insert into T_FM_FLMAN_ZUSATZ values
 ('A12345-000-100-001', 1, 'Checked', 'Mieter Müller', 'Bauteil A', '1', '2026-11-02 09:20:00'),
 ('A12345-000-100-002', 1, 'Checked', 'Mieter Müller', 'Bauteil A', '1', '2026-11-02 09:20:00'),
 ('A12345-000-100-003', 1, 'Unchecked', 'Leerstand', 'Bauteil B', '1', '2026-11-03 10:10:00');
insert into T_FM_FLMAN_REFDATA values ('Büro'), ('Lager'), ('Technik');
insert into T_REPORT_SPALTEN values
 ('Raumbuch', 'RKV_ID', 'Raumnummer'), ('Raumbuch', 'NUTZUNG', 'Raumnutzung'),
 ('Raumbuch', 'NETTOFLAECHE', 'Nettofläche (m²)'), ('Raumbuch', 'BAUTEIL', 'Bauteil');
