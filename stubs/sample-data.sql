-- Sample data: the rows that other parts of the EMR enter (doctors, admissions, operation notes, the clinical settings).
INSERT INTO doctors (do_code, doc_name) VALUES ('D001', 'Dr. Anita Rao'), ('D002', 'Dr. Vikram Menon');
INSERT INTO admissions (ip_no, pt_no, admit_date, ipc_status, ipd_disc) VALUES
    ('IP1001', 'PT5001', current_date - 5, NULL, NULL),
    ('IP1002', 'PT5002', current_date - 20, 'D', current_date - 10);
INSERT INTO clinical_params (cpn_progressnoteseditdays) VALUES (2);
INSERT INTO operation_notes (pt_no, do_code, visit_type, ip_no, ot_date, oprprocedure) VALUES
    ('PT5001', 'D001', 'IP', 'IP1001', current_date - 3, 'Laparoscopic appendicectomy'),
    ('PT5001', 'D001', 'IP', 'IP1001', current_date - 1, 'Wound inspection and drain removal');
