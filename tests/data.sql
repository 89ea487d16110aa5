-- The tests' own patients, put in afresh before each run.
DELETE FROM chartmovement WHERE ptno LIKE 'TEST%';
DELETE FROM patient WHERE ptno LIKE 'TEST%';
INSERT INTO patient VALUES
    ('TEST1', 'Asha Menon', 'Female', current_date - interval '40 years', 'Y'),
    ('TEST2', 'Ravi Nair', NULL, current_date - interval '7 years', NULL);
INSERT INTO chartmovement VALUES
    ('TEST1', 'R', NULL, '2026-01-05 09:30', '2026-01-06 10:00', NULL, 'Records Desk'),
    ('TEST1', 'I', 'IP200', '2026-03-10 14:05', '2026-03-12 08:00', 9002, 'Ward 3'),
    ('TEST2', 'N', NULL, '2026-02-01 11:00', NULL, NULL, 'OPD 2');
