-- Stand-in for the master rows that the rest of the hospital system maintains: loaded after
-- src/App_Data/schema.sql by the start and test commands.
INSERT INTO HOSPITAL VALUES ('HO1', 'City General Hospital', 'MH01');

INSERT INTO MULTIHOSPITAL (MH_CODE, MHC_NAME, ACTIVE, MHN_MAXFUTUREAPPOINTDAYS, MHC_LOCATIONS) VALUES
    ('MH01', 'City General Hospital', 'Y', 30, 'Main Road'),
    ('MH02', 'Lakeside Clinic', 'Y', NULL, NULL),
    ('MH03', 'Old Town Annex', 'N', NULL, NULL);

INSERT INTO PORTALUSER VALUES ('U01', 'Portal Admin', 'Y'), ('U02', 'Web Booking', 'Y'), ('U03', 'Retired User', 'N');

INSERT INTO OUTLET VALUES ('O11', 'Main Pharmacy', 'MH01'), ('O12', 'OP Reception', 'MH01'), ('O21', 'Lakeside Reception', 'MH02');

INSERT INTO BILLCOUNTER VALUES ('B11', 'Lab Billing', 'N', 'MH01'), ('B12', 'Pharmacy Counter', 'Y', 'MH01'),
    ('B21', 'Lakeside Lab Billing', 'N', 'MH02');

INSERT INTO OPCOUNTER VALUES ('C11', 'OP Counter 1', 'MH01'), ('C12', 'OP Counter 2', 'MH01'), ('C21', 'Lakeside Counter', 'MH02');

INSERT INTO DOCTOR VALUES ('D01', 'Dr. Anita Rao', 'Y'), ('D02', 'Dr. Vikram Shah', 'Y'), ('D03', 'Dr. Meera Iyer', 'Y'),
    ('D04', 'Dr. Ravi Menon', 'N');
INSERT INTO DOCTORHOSPITAL VALUES ('D01', 'MH01'), ('D01', 'MH02'), ('D02', 'MH01'), ('D03', 'MH02');

INSERT INTO PROCEDURES VALUES ('P11', 'Consultation Fee', 'MH01'), ('P12', 'Advance Booking Fee', 'MH01'),
    ('P13', 'Registration Fee', 'MH01'), ('P14', 'Blood Sugar', 'MH01'), ('P21', 'Lakeside Consultation', 'MH02');

INSERT INTO PHYSICALFOLDER VALUES (1, 'Lab Reports'), (2, 'Radiology Images'), (3, 'Discharge Summaries'), (4, 'Prescriptions');
