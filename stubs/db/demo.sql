-- Demo data of the property 100001 and its drawing demo.rkvv; replaces what an earlier run loaded.
delete from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id like '100001-%';
delete from T_ITEMS_POINT where rkv_id like '100001-%';
delete from QRR_RAUM where rkv_id like '100001-%';
delete from T_FM_VERSION where rkv_id like '100001-%';
delete from T_LIEGENSCHAFT where liegid = '100001';
delete from T_telvz_vwMitarbeiterErw where id like '1%';
delete from T_FMS_Person where pnr like '1%';

insert into T_LIEGENSCHAFT values ('100001', 'WK Nord', 'Bürogebäude');
insert into T_FM_VERSION values (101, '100001-001', 1), (102, '100001-001', 2);
insert into QRR_RAUM values
    ('100001-001-001-001', 'Büro', '1.01', 'RB-101'),
    ('100001-001-001-002', 'Büro', '1.02', 'RB-102'),
    ('100001-001-001-003', 'Sekretariat', '1.03', 'RB-103');
insert into T_ITEMS_POINT values
    ('100001-001-001-001-001', 196, null, 'TYP:AP\nZU_RAUM_ID:100001-001-001-001\n'),
    ('100001-001-001-001-002', 196, null, 'ZU_RAUM_ID:100001-001-001-001\n'),
    ('100001-001-001-002-001', 196, null, 'ZU_RAUM_ID:100001-001-001-002\n'),
    ('100001-001-001-003-001', 196, null, 'ZU_RAUM_ID:100001-001-001-003\n'),
    ('100001-001-001-003-002', 196, null, 'TYP:AP\n'),
    ('100001-001-001-002-009', 196, '2025-06-30', 'ZU_RAUM_ID:100001-001-001-002\n'),
    ('100001-001-001-001-900', 120, null, 'ZU_RAUM_ID:100001-001-001-001\n');
insert into T_telvz_vwMitarbeiterErw values
    ('1001', 'Anna', 'Berger', 'Zentrale', '4711', '1.01', 'Einkauf'),
    ('1002', 'Bernd', 'Huber', 'Zentrale', '4712', '1.02', 'Einkauf'),
    ('1003', 'Clara', 'Maier', 'Zentrale', null, '1.03', 'Verwaltung'),
    ('1004', 'Dieter', 'Wolf', 'Zentrale', '4714', '1.03', 'Verwaltung'),
    ('1005', 'Eva', 'Klein', 'Zentrale', '4715', '1.02', 'Technik');
insert into T_FMS_Person values
    ('1001', 'aberger', 10, null), ('1002', 'bhuber', 20, null), ('1003', 'cmaier', 10, null),
    ('1004', 'dwolf', 10, null), ('1005', 'eklein', 10, null);
insert into T_FM_BELEG_APKLAPPEN_ZUWEISUNG (rkv_id, version_id, klappe, pcname, anmerkung, geaendert_von, geaendert_am) values
    ('100001-001-001-001-001', 102, '4711', 'PC-0101', '', 1, current_timestamp),
    ('100001-001-001-002-001', 102, '4712', 'PC-0102', '', 1, current_timestamp),
    ('100001-001-001-003-001', 102, '4714', '', 'Dieter Wolf', 1, current_timestamp),
    ('100001-001-001-002-009', 102, '4715', 'PC-0109', '', 1, current_timestamp);
