-- Stand-in for the parts of the hospital system that record patients, doctors, consultations and orders:
-- a few sample rows, dated relative to today so that today's list is never empty.

INSERT INTO hospital (mhc_code, mhc_name, mhc_digitalbill) VALUES
    ('H01', 'City Hospital', 'Y'),
    ('H02', 'Lake Clinic', 'N');

INSERT INTO patient (pt_no, ptc_ptname, ptc_gender, ptc_dob, ptc_mobile, ptc_email) VALUES
    ('PT000012', 'Anita Rao', 'Female', current_date - interval '34 years', '919800000012', 'anita.rao@example.com'),
    ('PT000345', 'Joseph Mathew', 'Male', current_date - interval '61 years', '919800000345', 'joseph.mathew@example.com'),
    ('PT000678', 'Meera Nair', 'Female', current_date - interval '8 years', '919800000678', 'meera.nair@example.com');

INSERT INTO doctor (do_code, doc_name) VALUES
    ('D01', 'Dr. Suresh Kumar'),
    ('D02', 'Dr. Latha Menon');

INSERT INTO op_consult (vsc_slno, pt_no, do_code, vsc_date, opn_key) VALUES
    ('5001', 'PT000012', 'D01', current_date + time '09:10', 'OPN5001'),
    ('5002', 'PT000678', 'D02', current_date - 1 + time '10:00', 'OPN5002');

INSERT INTO ip_consult (ip_no, pt_no, do_code, ipc_date, opn_key) VALUES
    ('IP0101', 'PT000345', 'D02', current_date + time '08:30', 'IPN0101'),
    ('IP0099', 'PT000012', 'D01', current_date - 7 + time '11:00', 'IPN0099');

INSERT INTO cpoe_order (pattype, vsc_slno, ip_no, pt_no, do_code, reqdate, bmc_slno, need_slip) VALUES
    ('OP', '5001', NULL, 'PT000012', 'D01', current_date + time '09:30', 70001, 'N'),
    ('IP', NULL, 'IP0101', 'PT000345', 'D02', current_date + time '08:45', 70002, 'Y'),
    ('OP', '5002', NULL, 'PT000678', 'D02', current_date - 1 + time '10:20', 70003, 'N'),
    ('DS', NULL, 'IP0099', 'PT000012', 'D01', current_date - 7 + time '11:15', 70004, 'Y');
