-- Small data for the tests and for trying the page: hospital H1 (user U1 has all rights, U3 none),
-- doctor-only hospital H2 (U2 has no doctor mapped).
TRUNCATE hospital, outlet, rad_parameter, app_user, user_procedure_group, procedure_category, user_menu, pacs_settings, rad_result;
INSERT INTO hospital VALUES ('H1', 'N', 7), ('H2', 'Y', 3);
INSERT INTO outlet VALUES ('LAB1', 'H1', 'LB'), ('RAD1', 'H1', 'RD'), ('RAD2', 'H2', 'RD');
INSERT INTO rad_parameter VALUES ('H1', 'RAD1', 'Y'), ('H2', 'RAD2', 'N');
INSERT INTO app_user VALUES ('U1', 'D1'), ('U2', NULL);
INSERT INTO user_procedure_group VALUES ('RD', 'U1', 'XR', 'X-RAY'), ('RD', 'U1', 'CT', 'CT SCAN'), ('LB', 'U1', 'HM', 'HAEMATOLOGY'),
    ('RD', 'U3', 'XR', 'X-RAY');
INSERT INTO procedure_category VALUES ('C1', 'Chest', 'R'), ('C2', 'Spine', 'R'), ('L1', 'Blood', 'L');
INSERT INTO user_menu VALUES ('H1', 'U1', 'RD', 'RESULTVERIFICATION'), ('H1', 'U1', 'RD', 'PRLVERIFCATION'), ('H1', 'U1', 'LB', 'LABVERIFICATION');
INSERT INTO pacs_settings VALUES ('http://pacs.test/view?', 'Format-4', 'pacsuser', 'pacspass');
INSERT INTO rad_result (scan_no, outlet_code, pg_code, pc_code, pd_code, pdc_desc, pt_no, ptc_name, bm_no, bmd_date, bmc_slno,
    bmc_cacr, bmc_ipopind, bmc_priority, bmc_er, bdc_radorderno, doc_name, ptc_pttype, src_priliminary, prodesc, remarks) VALUES
    ('S1', 'RAD1', 'XR', 'C1', 'P1', 'CHEST PA VIEW', '00123', 'ASHA MENON', 'B100', current_date - 1, 1, 'C', 'OP', 'N', 'N', 'W100', 'DR RAO', 'VV', 'Y', 'Left side', 'Cough'),
    ('S2', 'RAD1', 'CT', 'C2', 'P2', 'CT SPINE', '00456', 'BINU DAS', 'B101', current_date + time '23:30', 1, 'I', 'IP', 'H', 'Y', 'W101', 'DR NAIR', 'VI', 'N', NULL, NULL),
    ('S3', 'RAD1', 'XR', 'C1', 'P1', 'CHEST PA VIEW', '00789', 'OLD ROW', 'B090', current_date - 10, 1, 'C', 'OP', 'N', 'N', 'W090', 'DR RAO', '', 'N', NULL, NULL),
    ('S4', 'RAD2', 'XR', 'C1', 'P1', 'CHEST PA VIEW', '00321', 'OTHER OUTLET', 'B200', current_date, 1, 'C', 'OP', 'N', 'N', 'W200', 'DR RAO', '', 'N', NULL, NULL),
    ('S5', 'RAD1', 'XR', 'C1', 'P1', 'CHEST PA VIEW', '00654', 'DONE ALREADY', 'B102', current_date, 1, 'C', 'OP', 'N', 'N', 'W102', 'DR RAO', '', 'N', NULL, NULL),
    ('S6', 'RAD1', 'MR', 'C1', 'P3', 'MRI BRAIN', '00987', 'OTHER GROUP', 'B103', current_date, 1, 'C', 'OP', 'N', 'N', 'W103', 'DR RAO', '', 'N', NULL, NULL);
UPDATE rad_result SET src_verified = 'Y' WHERE scan_no = 'S5';
