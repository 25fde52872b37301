-- Stand-in: sample rows for the hospital, its employees and departments and their uniform requests, which
-- other modules of the hospital system keep. Reference dates are relative to the day the database is made.
INSERT INTO Hospital VALUES ('H01', 7);
INSERT INTO Department VALUES ('D01', 'Intensive Care Unit', 'ICU'), ('D02', 'Operation Theatre', 'OT'),
    ('D03', 'Human Resources', 'HRD');
INSERT INTO Employee VALUES ('E001', 'Anita Thomas', 'D03'), ('E002', 'Rahul Menon', 'D01'),
    ('E003', 'Priya Nair', 'D01'), ('E004', 'Joseph Mathew', 'D02'), ('E005', 'Sara George', 'D02'),
    ('E006', 'Vivek Das', 'D02');
INSERT INTO UniformRequest VALUES
    (1, 'HR', 'E001', date('now', '-2 days'), date('now', '-1 days')),
    (2, 'HOD', 'E002', date('now', '-3 days'), date('now', '-3 days')),
    (3, 'HOD', 'E004', date('now', '-5 days'), date('now', '-4 days')),
    (4, 'HR', 'E001', date('now', '-20 days'), date('now', '-19 days')),
    (5, 'HOD', 'E004', date('now', '-30 days'), date('now', '-30 days'));
INSERT INTO UniformRequestLine VALUES
    (1, 1, 'E002', 'Scrub Suit', 2), (1, 2, 'E002', 'Apron', 1), (1, 3, 'E004', 'Scrub Suit', 3),
    (1, 4, 'E005', 'Scrub Suit', 2),
    (2, 1, 'E002', 'Scrub Suit', 2), (2, 2, 'E003', 'Scrub Suit', 2),
    (3, 1, 'E005', 'OT Gown', 4), (3, 2, 'E006', 'OT Gown', 4), (3, 3, 'E004', 'Cap', 2),
    (4, 1, 'E003', 'Apron', 1), (4, 2, 'E006', 'Apron', 1),
    (5, 1, 'E005', 'OT Gown', 2);
