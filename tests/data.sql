-- Test data: one hospital, a user with every certificate right, one with none and one who may only delete, doctors in two
-- departments, templates of both types, and a patient with a visit, insurances, diagnoses and prescriptions.
INSERT INTO hospital VALUES ('H1', 'City Care Hospital', '12 Park Road', 'Central', 'Kochi', 'Kerala', 'info@citycare.test', 'Y');
INSERT INTO appuser VALUES ('U1', 'Anna Admin'), ('U2', 'Nora Nurse'), ('U3', 'Dora Clerk');
INSERT INTO usermenu VALUES ('H1', 'U1', 'CERTPRINTRIGHT'), ('H1', 'U1', 'CERTEMAILRIGHT'),
    ('H1', 'U1', 'DELETECERTIFICATESENTRY'), ('H1', 'U1', 'CERTMANAGETEMPLATE'), ('H1', 'U3', 'DELETECERTIFICATESENTRY');
INSERT INTO doctor VALUES ('D01', 'Arun Menon', 'MBBS, MD', 'General Medicine', 'TCMC-1234', 'GEN'),
    ('D02', 'Bina Paul', 'MBBS', 'General Medicine', 'TCMC-5678', 'GEN'),
    ('D03', 'Carl Dsouza', 'MS Ortho', 'Orthopaedics', 'TCMC-9012', 'ORTHO');
INSERT INTO certificatetemplate (templatename, template, docode, deptcode) VALUES
    ('Fitness Certificate', '<p>[Hospital Name]<br/>[Hospital Address] [Hospital Email]</p><p>Patient [Patient#] [PatientName], [Age#], [Gender], born [Date Of Birth], [Marital Status], [Occupation], [Religion], [Mobile], [Email], [Nationality]</p><p>[Address]|[AddressInline]</p><p>Seen on [VisitDate] for [Complaints].</p>[Active Insurances][Diagnosis][Prescription]<p>[Current Insurances]</p><p>[DoctorName] [Qualification] [Speciality] [Doctor Registraion No] [Signature]</p>', 'D01', NULL),
    ('Medical Leave Certificate', '<p>[PatientName] needs rest.</p>', NULL, 'GEN'),
    ('Referral Note', '<p>Refer [PatientName].</p>', 'D02', NULL),
    ('Plaster Care', '<p>Plaster care for [PatientName].</p>', NULL, 'ORTHO');
INSERT INTO patient VALUES ('P1001', 'MEERA NAIR', 'F', date_trunc('month', current_date) - interval '30 years 2 months', 'Married', 'Teacher',
    'Hindu', '+91 98470 12345', 'meera@example.test', '14 LAKE VIEW', 'MG ROAD', 'ERNAKULAM', 'Indian');
INSERT INTO insurance VALUES ('INS1', 'P1001', 'Star Health', 'SH-77', 'Family Floater', current_date - 100, current_date + 265, true),
    ('INS2', 'P1001', 'Old Assure', 'OA-12', 'Basic', '2020-01-01', '2021-01-01', true),
    ('INS3', 'P1001', 'Dropped Cover', 'DC-01', 'Gold', current_date - 10, current_date + 10, false);
INSERT INTO opconsult (visitno, pt_no, docode, visitdate, complaints, insuranceslno) VALUES
    ('V1', 'P1001', 'D01', '2026-12-01', 'fever and cough', 'INS1');
INSERT INTO diagnosis VALUES ('P1001', 1, 2, 'Acute bronchitis', 'J20.9', '2026-12-01'),
    ('P1001', 1, 1, 'Viral fever', 'B34.9', NULL);
INSERT INTO prescription (opnkey, genericname, medicinename, frequency, period, periodtypedesc, remarks) VALUES
    (1, 'PARACETAMOL', 'DOLO 650', '1-0-1', '5', 'Days', 'After food');
