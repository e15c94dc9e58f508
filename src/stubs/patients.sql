-- Sample patients: the hospital's registration, which fills this table, is not part of this project.
INSERT INTO patient (ptc_ptno, ptc_ptname, ptc_sex, ptn_yearage) VALUES
    ('P1001', 'Anita Rao', 'F', 31),
    ('P1002', 'Ravi Rao', 'M', 35),
    ('P1003', 'Meera Nair', 'F', 28)
ON CONFLICT (ptc_ptno) DO NOTHING;
