-- Sample data for ./run.sh start: one hospital, store ST1 in quotation mode N, indent lines dated today.
INSERT INTO hospital VALUES ('H1', 'City General Hospital', 2, 4);
INSERT INTO store VALUES ('ST1', 'Pharmacy Store', 'H1', 'N', 'N'), ('ST2', 'Ward Store', 'H1', 'N', 'N');

INSERT INTO item VALUES
    ('I001', 'Paracetamol 500mg Tablet'), ('I002', 'Amoxicillin 250mg Capsule'), ('I003', 'Cetirizine 10mg Tablet'),
    ('I004', 'Omeprazole 20mg Capsule'), ('I005', 'Ibuprofen 400mg Tablet');
INSERT INTO supplier VALUES ('S001', 'MEDLINE TRADERS'), ('S002', 'APEX PHARMA DISTRIBUTORS'), ('S003', 'CARE MEDICALS');
INSERT INTO manufacturer VALUES ('M001', 'SUNRISE LABORATORIES');
INSERT INTO tax VALUES ('T5', 'GST 5% on purchase', 0, 5, 'Y'), ('T12', 'GST 12% on MRP', 12, 0, NULL);

INSERT INTO indent VALUES
    ('IND1', 'IN/0001', 'ST1', current_date), ('IND2', 'IN/0002', 'ST1', current_date),
    ('IND0', 'IN/0000', 'ST1', current_date - 7), ('IND9', 'IN/0009', 'ST2', current_date);

-- Quotations 1 to 5: I001 and I004 have one valid supplier line, I002 two, I003 none,
-- I005 only an expired one; quotation 5 is a manufacturer's.
INSERT INTO quotation (qu_no, su_code, mf_code, quc_date, quc_expirydate, quc_type, quc_purtype, quc_fretype, st_code) VALUES
    ('QT/0001', 'S001', NULL, current_date - 10, current_date + 20, 'T', 'Strip', 'Strip', 'ST1'),
    ('QT/0002', 'S002', NULL, current_date - 10, current_date + 20, 'T', 'Box', 'Box', 'ST1'),
    ('QT/0003', 'S003', NULL, current_date - 5, current_date + 25, 'T', 'Strip', 'Strip', 'ST1'),
    ('QT/0004', 'S002', NULL, current_date - 60, current_date - 30, 'T', 'Strip', 'Strip', 'ST1'),
    ('QT/0005', NULL, 'M001', current_date - 10, current_date + 20, 'T', 'Box', 'Box', 'ST1');
SELECT setval('quotation_no', 5);
INSERT INTO quotationline (quc_slno, it_code, qun_rate, qun_qty, qun_freeqty, qun_disper, qun_disamt, tx_code) VALUES
    ('1', 'I001', 1.25, 100, 10, 0, 0, 'T5'), ('1', 'I004', 3.10, 50, 0, 2, 0, 'T5'),
    ('2', 'I002', 4.50, 50, 5, 0, 0, 'T12'), ('3', 'I002', 4.75, 50, 0, 0, 0, 'T5'),
    ('4', 'I005', 2.00, 100, 0, 0, 0, 'T5'), ('5', 'I004', 2.95, 100, 0, 0, 0, 'T5');

INSERT INTO indentline (inc_slno, it_code, inn_ordqty, inn_rate, itn_reminlvl, itn_remedlvl, itn_remaxlvl, itn_reorderqty, itn_qoh, pha_stock, itc_status, quc_slno, su_code) VALUES
    ('IND1', 'I001', 100, 1.20, 50, 100, 200, 100, 40, 20, 'P', NULL, NULL),
    ('IND1', 'I002', 50, 4.40, 20, 40, 80, 50, 10, 5, 'P', NULL, NULL),
    ('IND1', 'I003', 20, 0.80, 10, 20, 40, 20, 5, 0, 'P', NULL, NULL),
    ('IND1', 'I004', 30, 3.00, 10, 30, 60, 30, 8, 2, 'P', NULL, NULL),
    ('IND1', 'I005', 40, 1.90, 20, 40, 80, 40, 12, 6, 'P', NULL, NULL),
    ('IND2', 'I002', 25, 4.40, 20, 40, 80, 25, 10, 5, 'O', '2', 'S002'),
    ('IND2', 'I003', 10, 0.80, 10, 20, 40, 10, 5, 0, 'C', NULL, NULL),
    ('IND0', 'I001', 60, 1.20, 50, 100, 200, 60, 40, 20, 'P', NULL, NULL),
    ('IND9', 'I001', 15, 1.20, 50, 100, 200, 15, 40, 20, 'P', NULL, NULL);

INSERT INTO supplieroffer (ho_code, it_code, su_code, tx_code, itn_qty, itn_free, itn_prate, itn_actprate, itn_strip, itn_pack, so_fromdate, so_todate) VALUES
    ('H1', 'I001', 'S001', 'T5', 100, 10, 1.30, 1.18, 10, 1, current_date - 10, current_date + 20),
    ('H1', 'I001', 'S002', 'T12', 100, 0, 1.25, 1.25, 10, 1, current_date - 10, current_date + 20),
    ('H1', 'I002', 'S003', 'T5', 50, 5, 4.60, 4.18, 10, 1, current_date - 10, current_date + 20),
    ('H1', 'I004', 'S002', 'T5', 50, 0, 3.20, 3.20, 10, 1, current_date - 60, current_date - 30);

INSERT INTO purchaseline (it_code, su_code, pdn_date, pdn_rate, pdn_free) VALUES
    ('I001', 'S001', current_date - 40, 1.20, 5), ('I001', 'S001', current_date - 20, 1.22, 10),
    ('I002', 'S002', current_date - 30, 4.40, NULL);
