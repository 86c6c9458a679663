-- Sample rows standing in for a hospital's records (not real data); bill dates are counted back from today.
INSERT INTO hospitals VALUES ('H1', 'City Hospital', 7), ('H2', 'Lake Clinic', 3);
INSERT INTO outlets VALUES ('RAD1', 'H1', 'R', 'Y', 'Y'), ('LAB1', 'H1', 'L', 'N', 'Y'), ('RAD2', 'H2', 'R', 'N', 'N');
INSERT INTO users VALUES ('ANNA', 'Anna Varghese', 'H1'), ('BEN', 'Ben Joseph', 'H1'), ('DINA', 'Dina Paul', 'H2');
INSERT INTO proc_groups VALUES ('XR', 'X-RAY', 'RAD'), ('CT', 'CT SCAN', 'RAD'), ('US', 'ULTRASOUND', 'RAD'), ('HEM', 'HAEMATOLOGY', 'LAB');
INSERT INTO user_proc_groups VALUES ('ANNA', 'XR'), ('ANNA', 'CT'), ('ANNA', 'HEM'), ('BEN', 'XR'), ('BEN', 'US'), ('DINA', 'XR');
INSERT INTO proc_categories VALUES ('PLN', 'Plain', 'R'), ('CON', 'Contrast', 'R'), ('LBC', 'Blood', 'L');
INSERT INTO procedures VALUES
    ('XCH', 'Chest X-Ray', 'XR', 'PLN', 'PA view', 'Remove jewellery'),
    ('XKN', 'Knee X-Ray', 'XR', 'PLN', NULL, NULL),
    ('CTH', 'CT Head', 'CT', 'PLN', NULL, NULL),
    ('CTA', 'CT Abdomen Contrast', 'CT', 'CON', 'With oral contrast', 'Check creatinine'),
    ('USA', 'Ultrasound Abdomen', 'US', 'PLN', 'Fasting', NULL),
    ('CBC', 'Complete Blood Count', 'HEM', 'LBC', NULL, NULL);
INSERT INTO patients VALUES ('P001', 'Ravi Kumar', 'VV'), ('P002', 'Sara Thomas', 'VI'), ('P003', 'John Mathew', 'NO'),
    ('P004', 'Mary Joseph', 'NO'), ('P005', 'Ali Hassan', 'NO');
INSERT INTO bills VALUES
    (1001, 'B1001', CURRENT_DATE + time '09:00', 'P001', 'C', 'OP', 'N', NULL),
    (1002, 'B1002', CURRENT_DATE - 1 + time '23:30', 'P002', 'R', 'IP', 'Y', 'Bed 12'),
    (1003, 'B1003', CURRENT_DATE - 2 + time '10:00', 'P003', 'I', 'IP', 'N', NULL),
    (1004, 'B1004', CURRENT_DATE - 3 + time '11:00', 'P004', 'M', 'OP', 'N', NULL),
    (1005, 'B1005', CURRENT_DATE - 5 + time '08:15', 'P005', 'O', 'OP', 'Y', NULL),
    (1006, 'B1006', CURRENT_DATE - 10 + time '12:00', 'P003', 'C', 'OP', 'N', NULL),
    (1007, 'B1007', CURRENT_DATE - 1 + time '14:00', 'P004', 'C', 'OP', 'N', NULL);
INSERT INTO bill_lines (bmc_slno, bmc_cnt, pd_code, ou_code, bmc_priority, bdc_radorderno, remarks, status, performed_by, performed_at) VALUES
    (1001, 1, 'XCH', 'RAD1', 'H', 'WO-11', NULL, 'Ordered', NULL, NULL),
    (1001, 2, 'CTH', 'RAD1', 'N', 'WO-12', 'Claustrophobic', 'Ordered', NULL, NULL),
    (1002, 1, 'CTA', 'RAD1', 'H', 'WO-21', NULL, 'Ordered', NULL, NULL),
    (1002, 1, 'XKN', 'RAD1', 'N', 'WO-22', NULL, 'Ordered', NULL, NULL),
    (1003, 1, 'USA', 'RAD1', 'N', 'WO-31', NULL, 'Ordered', NULL, NULL),
    (1003, 2, 'XKN', 'RAD1', 'N', NULL, NULL, 'Ordered', NULL, NULL),
    (1004, 1, 'XCH', 'RAD1', 'N', 'WO-41', NULL, 'Performed', 'ANNA', CURRENT_DATE - 3 + time '15:00'),
    (1004, 2, 'CBC', 'LAB1', 'N', NULL, NULL, 'Ordered', NULL, NULL),
    (1005, 1, 'CTH', 'RAD1', 'N', 'WO-51', NULL, 'Ordered', NULL, NULL),
    (1006, 1, 'XCH', 'RAD1', 'N', 'WO-61', NULL, 'Ordered', NULL, NULL),
    (1007, 1, 'XCH', 'RAD2', 'N', NULL, NULL, 'Ordered', NULL, NULL);
INSERT INTO radiologists VALUES ('D01', 'Dr. Priya Nair', 'H1'), ('D02', 'Dr. Arun Menon', 'H1'), ('D03', 'Dr. Leela George', 'H1'), ('D04', 'Dr. Omar Khan', 'H2');
INSERT INTO study_assignments VALUES (1001, 1, 'XCH', 'D01');
