-- The front desk's database for the Patient Search page: the master lists that the search
-- offers, the patients and their visits. run.sh loads it into SQLite as PatientSearch.db.
CREATE TABLE SALUTATION (SAL_ID INTEGER PRIMARY KEY, SAL_NAME TEXT NOT NULL);
CREATE TABLE ORGANISATION (ORG_ID INTEGER PRIMARY KEY, ORG_NAME TEXT NOT NULL);
CREATE TABLE REGION (REG_ID INTEGER PRIMARY KEY, REG_NAME TEXT NOT NULL);
CREATE TABLE RELIGION (REL_ID INTEGER PRIMARY KEY, REL_NAME TEXT NOT NULL);
CREATE TABLE OCCUPATION (OCC_ID INTEGER PRIMARY KEY, OCC_NAME TEXT NOT NULL);

CREATE TABLE PATIENT (
    PT_NO TEXT PRIMARY KEY,
    SAL_ID INTEGER REFERENCES SALUTATION,
    PTC_PTNAME TEXT NOT NULL,
    PTC_SEX TEXT,
    PTD_DOB TEXT,
    PTC_ADDRESS TEXT,
    PTC_LOCALADDRESS TEXT,
    PTC_LOPHONE TEXT,
    PTC_MOBILE TEXT,
    PTC_EMAIL TEXT,
    PTC_NATIONALITY TEXT,
    PTC_CIVILCARDNO TEXT,
    PTC_EMPLOYEENO TEXT,
    PTC_BLOODGROUP TEXT,
    PTC_GUARDIAN TEXT,
    ORG_ID INTEGER REFERENCES ORGANISATION,
    REG_ID INTEGER REFERENCES REGION,
    REL_ID INTEGER REFERENCES RELIGION,
    OCC_ID INTEGER REFERENCES OCCUPATION,
    PTC_PTTYPE TEXT NOT NULL DEFAULT 'GN', -- GN general, VI VIP, VV VVIP
    PTC_PTFLAG TEXT NOT NULL DEFAULT 'N'   -- Y: under a treatment to watch for
);

CREATE TABLE VISIT (
    VS_ID INTEGER PRIMARY KEY,
    PT_NO TEXT NOT NULL REFERENCES PATIENT,
    VS_DATE TEXT NOT NULL,
    VS_DOCTOR TEXT NOT NULL
);

INSERT INTO SALUTATION VALUES (1, 'Mr'), (2, 'Mrs'), (3, 'Ms'), (4, 'Dr.'), (5, 'Miss');
INSERT INTO ORGANISATION VALUES (1, 'Harbour Oil Company'), (2, 'Ministry of Health'), (3, 'Coastal Bank');
INSERT INTO REGION VALUES (1, 'Capital'), (2, 'North Coast'), (3, 'Interior');
INSERT INTO RELIGION VALUES (1, 'Islam'), (2, 'Christianity'), (3, 'Hinduism');
INSERT INTO OCCUPATION VALUES (1, 'Engineer'), (2, 'Teacher'), (3, 'Nurse'), (4, 'Student'), (5, 'Physician');

INSERT INTO PATIENT VALUES
('PT00001', 1, 'Ahmed Al Harthy', 'M', '1980-03-14', 'House 12, Way 3401, Capital,', 'Flat 4, Tower B,', '24501234', '91234567', 'ahmed.harthy@example.com', 'Omani', '10234567', 'E1001', 'O+', NULL, 1, 1, 1, 1, 'VI', 'N'),
('PT00002', 2, 'Fatima Ahmed', 'F', '1985-07-02', 'Villa 7, North Coast Road,', NULL, '26801122', '92345678', 'fatima.a@example.com', 'Omani', '10345678', 'M2044', 'A+', NULL, 2, 2, 1, 2, 'GN', 'Y'),
('PT00003', 1, 'John Mathew', 'M', '1972-11-23', '5 Palm Street, Capital,', 'Room 21, Staff Quarters,', '24405566', '93456789', 'john.mathew@example.com', 'Indian', '20456789', 'C3010', 'B+', NULL, 3, 1, 2, 1, 'VV', 'N'),
('PT00004', 3, 'Priya Nair', 'F', '1990-01-30', '18 Garden Lane, Interior,', NULL, '25507788', '94567890', 'priya.nair@example.com', 'Indian', '20567890', 'M2051', 'AB+', NULL, 2, 3, 3, 3, 'GN', 'N'),
('PT00005', 4, 'Salim Al Busaidi', 'M', '1965-05-09', 'House 3, Way 220, Capital,', NULL, '24409900', '95678901', 'salim.busaidi@example.com', 'Omani', '10678901', 'M2002', 'O-', NULL, 2, 1, 1, 5, 'GN', 'N'),
('PT00006', 2, 'Mariam Khalfan', 'F', '1978-09-17', 'Block 9, North Coast,', NULL, '26803344', '96789012', 'mariam.k@example.com', 'Omani', '10789012', NULL, 'A-', NULL, NULL, 2, 1, 2, 'GN', 'Y'),
('PT00007', 1, 'Rajesh Kumar', 'M', '1988-12-05', '77 Market Road, Interior,', 'Labour Camp 2,', '25501010', '97890123', 'rajesh.kumar@example.com', 'Indian', '20890123', 'E1077', 'B-', NULL, 1, 3, 3, 1, 'GN', 'N'),
('PT00008', 5, 'Noor Said', 'F', '2022-04-11', 'House 30, Way 12, Capital,', NULL, '24402020', '98901234', NULL, 'Omani', '10901234', NULL, 'O+', 'Said Hamed', NULL, 1, 1, NULL, 'GN', 'N'),
('PT00009', 1, 'Khalid Nasser', 'M', '1975-06-21', 'Farm 4, Interior,', NULL, '25503030', '99012345', 'khalid.nasser@example.com', 'Omani', '11012345', 'C3022', 'A+', NULL, 3, 3, 1, 2, 'GN', 'N'),
('PT00010', 3, 'Anna Thomas', 'F', '1993-02-14', 'Flat 8, Sea View, North Coast,', NULL, '26804040', '90123456', 'anna.thomas@example.com', 'Filipino', '21123456', 'M2090', 'B+', NULL, 2, 2, 2, 3, 'GN', 'N'),
('PT00011', 1, 'Yousuf Rashid', 'M', '2004-10-03', 'House 55, Way 7, Capital,', NULL, '24405050', '91239876', 'yousuf.r@example.com', 'Omani', '11234567', NULL, 'O+', 'Rashid Yousuf', NULL, 1, 1, 4, 'GN', 'N'),
('PT00012', 2, 'Aisha Rahman', 'F', '1982-08-28', 'Villa 2, Interior,', NULL, '25506060', '92349876', 'aisha.rahman@example.com', 'Bangladeshi', '21345678', 'E1120', 'AB-', NULL, 1, 3, 1, 2, 'GN', 'N'),
('PT00013', 1, 'Omar Farouk', 'M', '1969-03-19', '9 Harbour Road, North Coast,', NULL, '26807070', '93459876', 'omar.farouk@example.com', 'Egyptian', '21456789', NULL, 'A+', NULL, NULL, 2, 1, 1, 'GN', 'N');

INSERT INTO VISIT (PT_NO, VS_DATE, VS_DOCTOR) VALUES
('PT00001', '2026-05-04', 'Dr. Nasser Al Amri'),
('PT00001', '2026-11-20', 'Dr. Laila Hosni'),
('PT00002', '2026-10-02', 'Dr. Nasser Al Amri'),
('PT00003', '2026-09-15', 'Dr. Kavita Menon'),
('PT00005', '2026-08-30', 'Dr. Laila Hosni'),
('PT00008', '2026-12-01', 'Dr. Kavita Menon'),
('PT00012', '2026-07-19', 'Dr. Nasser Al Amri');
