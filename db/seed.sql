-- A small seed: two admissions, one with cross visits in each status.
INSERT INTO users VALUES ('U001', 'Nurse Anitha'), ('U002', 'Nurse Bindu');

INSERT INTO doctors VALUES
    ('D001', 'Dr. Mathew George'),
    ('D002', 'Dr. Priya Nair'),
    ('D003', 'Dr. Suresh Kumar'),
    ('D004', 'Dr. Fathima Rahman');

INSERT INTO patients VALUES
    ('P1001', 'RAJAN..K THOMAS', 'M', '1961-03-15'),
    ('P1002', 'LEELA MENON', 'F', '1990-07-01');

INSERT INTO admissions VALUES
    ('IP2026001', 'P1001', '2026-12-10 09:30:00', 'D001', 'NS-2 West', 'B-12', 'Private', 'Room 204'),
    ('IP2026002', 'P1002', '2026-12-12 18:05:00', 'D002', 'NS-1 East', 'W-03', 'General Ward', NULL);

INSERT INTO cross_visits (ip_no, pt_no, do_code, visit_code, visit_date, reason, status, ipop, user_code, ho_code) VALUES
    ('IP2026001', 'P1001', 'D002', 'CV000001', '2026-12-11', 'Chest pain review', 'O', 'I', 'U001', 'H01'),
    ('IP2026001', 'P1001', 'D003', 'CV000002', '2026-12-12', 'Diabetic control', 'C', 'O', 'U002', 'H01'),
    ('IP2026001', 'P1001', 'D004', 'CV000003', '2026-12-15', 'Skin rash', 'P', '', 'U001', 'H01'),
    ('IP2026002', 'P1002', 'D003', 'CV000004', '2026-12-13', 'Fever work-up', 'P', 'I', 'U002', 'H01');
