-- Sample data, standing in for the screens that record returned bags: three pending returns
-- (one partly used, code SC, with its wastage and thawing time), one already accepted, and two
-- lab technicians.
INSERT INTO lt_labtechnician VALUES ('LT01', 'Anita Joseph'), ('LT02', 'Rahul Menon');
INSERT INTO bbcm_bagcomponent VALUES ('BB1001', 'T', 'F', 'F'), ('BB1002', 'T', 'F', 'F'),
    ('BB1003', 'T', 'F', 'F'), ('BB1004', 'F', 'T', 'F');
INSERT INTO bcsd_componentstock VALUES ('BB1001', 'I'), ('BB1002', 'I'), ('BB1003', 'I'), ('BB1004', 'N');
INSERT INTO brc_bagreturn (brc_slno, bcsd_finalbagno, brc_statuscode, brc_status, brc_remarks) VALUES
    (1, 'BB1001', 'R', 'Returned unused', 'Surgery postponed'),
    (2, 'BB1002', 'SC', 'Partially used', 'Transfusion stopped'),
    (3, 'BB1003', 'R', 'Returned unused', NULL);
INSERT INTO brc_bagreturn (brc_slno, bcsd_finalbagno, brc_statuscode, brc_status, brc_recvdbagstatus, lt_code, brc_markuscode, mh_code, brc_recvddate)
    VALUES (4, 'BB1004', 'R', 'Returned unused', 'N', 'LT01', 'admin', 'H01', now());
SELECT setval('brc_bagreturn_brc_slno_seq', 4);
INSERT INTO brn_returnnote VALUES (2, 120, '01', '30');
