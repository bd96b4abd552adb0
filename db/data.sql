-- Sample rows so that every job can be tried on a new start.
INSERT INTO hospital VALUES ('H1', 'City General Hospital', 2) ON CONFLICT DO NOTHING;
INSERT INTO users VALUES
    ('CASHIER', 'Anita Cashier', 'H1', 1),
    ('CLERK1', 'Ravi Counter', 'H1', 2),
    ('CLERK2', 'Meena Counter', 'H1', 2)
ON CONFLICT DO NOTHING;
INSERT INTO menu_rights VALUES
    ('H1', 'CASHIER', 'CL', 'CL_EDIT_TRANS'),
    ('H1', 'CASHIER', 'CL', 'CL_EDIT_CANCEL')
ON CONFLICT DO NOTHING;
INSERT INTO fin_year VALUES
    ('2025-26', '2025-04-01', '2026-03-31'),
    ('2026-27', '2026-04-01', '2027-03-31'),
    ('2027-28', '2027-04-01', '2028-03-31')
ON CONFLICT DO NOTHING;
INSERT INTO cash_close (cmc_slno, cmc_mhcode, cmc_uscode, cmc_date, cdn_cash) VALUES
    (1, 'H1', 'CLERK1', current_date, 1500.00)
ON CONFLICT DO NOTHING;
INSERT INTO bills (bl_slno, bl_cmcslno, bl_type, bl_cash, bl_credit, bl_cheque, bl_card, bl_bank) VALUES
    (1, 1, 'OP Bill', 400.00, 0, 0, 100.00, 0),
    (2, 1, 'OP Bill', 600.00, 0, 0, 0, 0),
    (3, 1, 'Pharmacy Bill', 500.00, 250.00, 0, 0, 50.00)
ON CONFLICT DO NOTHING;
INSERT INTO user_collection (col_slno, col_docno, col_mhcode, col_user, col_uscode, col_date, col_amt, col_actamt, col_remarks, col_finyear, col_year, col_posted)
VALUES (1, 1, 'H1', 'CLERK2', 'CASHIER', '2026-11-02 10:15:00', 2000.00, 0, 'posted to accounts', '2026-27', 2026, 'Y')
ON CONFLICT DO NOTHING;
SELECT setval('cash_close_cmc_slno_seq', (SELECT max(cmc_slno) FROM cash_close));
SELECT setval('bills_bl_slno_seq', (SELECT max(bl_slno) FROM bills));
SELECT setval('user_collection_col_slno_seq', (SELECT max(col_slno) FROM user_collection));
