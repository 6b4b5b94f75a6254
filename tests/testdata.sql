-- Test data of the property 900001 (drawings test.rkvv and test2.rkvv); replaces what an earlier test loaded.
delete from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id like '900001-%';
delete from T_ITEMS_POINT where rkv_id like '900001-%';
delete from QRR_RAUM where rkv_id like '900001-%';
delete from T_FM_VERSION where rkv_id like '900001-%';
delete from T_LIEGENSCHAFT where liegid = '900001';
delete from T_telvz_vwMitarbeiterErw where id like '9%';
delete from T_FMS_Person where pnr like '9%';
insert into T_LIEGENSCHAFT values ('900001', 'WK Test', 'Labor');
insert into T_FM_VERSION values (901, '900001-001', 1), (902, '900001-001', 2), (903, '900001-002', 2);
insert into QRR_RAUM values ('900001-001-001-001', 'Büro', '0.01', 'RB-1'), ('900001-001-001-002', 'Labor', '0.02', 'RB-2'),
    ('900001-002-001-001', 'Lager', '2.01', 'RB-3');
insert into T_ITEMS_POINT values
    ('900001-001-001-001-001', 196, null, 'ZU_RAUM_ID:900001-001-001-001\n'),
    ('900001-001-001-001-002', 196, null, 'TYP:AP\nZU_RAUM_ID:900001-001-001-001\n'),
    ('900001-001-001-002-001', 196, null, 'ZU_RAUM_ID:900001-001-001-002\n'),
    ('900001-001-001-009-001', 196, null, 'TYP:AP\n'),
    ('900001-001-001-001-900', 120, null, 'ZU_RAUM_ID:900001-001-001-001\n'),
    ('900001-001-001-002-009', 196, '2025-01-31', 'ZU_RAUM_ID:900001-001-001-002\n'),
    ('900001-002-001-001-001', 196, null, 'ZU_RAUM_ID:900001-002-001-001\n');
insert into T_telvz_vwMitarbeiterErw values
    ('9001', 'Anna', 'Test', 'Labor', '9711', '0.01', 'Prüfung'), ('9002', 'Bernd', 'Test', 'Labor', '9712', '0.02', 'Prüfung'),
    ('9003', 'Clara', 'Ohne', 'Labor', null, '0.02', 'Prüfung'), ('9004', 'Dora', 'Zwei', 'Lager', '9714', '2.01', 'Lager'),
    ('9005', 'Emil', 'Gast', 'Labor', '9715', '0.01', 'Gäste');
insert into T_FMS_Person values ('9001', 'atest', 10, null), ('9002', 'btest', 10, null), ('9003', 'cohne', 10, null),
    ('9004', 'dzwei', 10, null), ('9005', 'egast', 20, null);
insert into T_FM_BELEG_APKLAPPEN_ZUWEISUNG (rkv_id, version_id, klappe, pcname, anmerkung) values
    ('900001-001-001-001-001', 902, '9711', 'PC-A', ''), ('900001-001-001-002-001', 902, '9712', '', 'Labor Platz'),
    ('900001-001-001-002-009', 902, '9713', 'PC-ALT', ''), ('900001-002-001-001-001', 903, '9714', 'PC-L', '');
