-- The tests' rows; the site's session is hospital H01, referral hospital R01 (src/web.config).
delete from patprocdreqmst;
delete from patient;
insert into patient values
    ('P100', 'John Smith', 'MRN-0100'),
    ('P200', 'Mary Jones', 'MRN-0200'),
    ('P300', 'Ann Brown', 'mrn-abc3');
insert into patprocdreqmst values
    ('RQ01', current_date, 'H01', 'R01', 'P100', 'Chest X-Ray', 'P'),
    ('RQ02', current_date, 'H01', 'R01', 'P200', 'Blood Count', 'P'),
    ('RQ03', current_date, 'H01', 'R01', 'P300', 'Ultrasound', 'P'),
    ('RQ04', current_date, 'H02', 'R01', 'P100', 'Other Hospital', 'P'),
    ('RQ05', current_date, 'H01', 'R02', 'P100', 'Other Referral', 'P'),
    ('RQ06', current_date - 1, 'H01', 'R01', 'P100', 'Yesterday', 'P'),
    ('RQ07', current_date, 'H01', 'R01', 'P100', 'Done', 'D');
