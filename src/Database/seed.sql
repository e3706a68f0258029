-- What a nurse needs to try every job of Daily Visit Entry.
INSERT INTO HOSPITAL VALUES ('H01', 'City General Hospital', 'Y', 'N', 'Q');
INSERT INTO HOSOPTIONS VALUES (2, 'N', 'N');
INSERT INTO OUTLET VALUES ('OT01', 'In-Patient Nursing', 'H01', 'Y');
INSERT INTO USERS VALUES ('U01', 'Nurse Anna');
INSERT INTO MENU VALUES
    ('DAILYVISITRATE', 'Daily visit: change rate', 'NS', 'S'),
    ('DAILYVISITDISC', 'Daily visit: give discount', 'NS', 'S'),
    ('DAILYVISITCOPAY', 'Daily visit: change co-pay', 'NS', 'S'),
    ('TAXCHANGE', 'Change tax', 'NS', 'S');
INSERT INTO USERMENU SELECT 'U01', 'H01', CMENU_UNIQUEID FROM MENU;

INSERT INTO NURSESTATION VALUES ('NS1', 'Second Floor Station');
INSERT INTO ROOMTYPE VALUES ('RT1', 'Semi Private');
INSERT INTO ROOM VALUES ('R201', 'Room 201', 'RT1', 'NS1');
INSERT INTO BED VALUES ('B201A', '201-A', 'R201'), ('B201B', '201-B', 'R201');

INSERT INTO DOCTOR VALUES ('D01', 'Ravi Kumar', 'MED'), ('D02', 'Meera Nair', 'MED'), ('D03', 'Sanjay Rao', 'SUR');
INSERT INTO TAX VALUES ('T05', 'GST 5%', 5);
INSERT INTO VISITTYPE VALUES ('V01', 'Consultation', 'Y', 'T05', 50), ('V02', 'Review Visit', 'N', NULL, NULL);
INSERT INTO DISCAUTHORITY VALUES ('A01', 'Medical Superintendent');
INSERT INTO DISCCATEGORY VALUES ('C01', 'Staff Family');
INSERT INTO DOCVISITRATE VALUES
    ('D01', 'V01', 500, 0, NULL, NULL), ('D01', 'V02', 300, 0, NULL, NULL),
    ('D02', 'V01', 600, 10, 'A01', 'C01'), ('D02', 'V02', 350, 0, NULL, NULL),
    ('D03', 'V01', 450, 0, NULL, NULL), ('D03', 'V02', 250, 0, NULL, NULL);

INSERT INTO CUSTOMER VALUES ('CU01', 'Sunrise Health Insurance');
INSERT INTO SCHEME VALUES ('SC01', 'Sunrise Gold Plan', 'CU01');
INSERT INTO SCHEMEVISITRATE VALUES ('SC01', 'V01', 400);
INSERT INTO PACKAGE VALUES ('PK01', 'Cardiac Care Package');
INSERT INTO PACKAGEITEM VALUES ('PK01', 'R', 'V02', 3, 200);

INSERT INTO PATIENT VALUES
    ('P1001', 'Arun Menon', 'M', '1980-05-12', NULL),
    ('P1002', 'Lakshmi Iyer', 'F', '1992-11-03', 'P1002');
INSERT INTO DISCLIMIT VALUES ('P1002', 1000, 0, current_date + 365);

INSERT INTO IPADMISSION VALUES
    ('IP0001', 'P1001', 'D01', 'B201A', date_trunc('minute', localtimestamp) - interval '3 days', 'Y', 'PK01', 'Y', NULL, NULL),
    ('IP0002', 'P1002', 'D03', 'B201B', date_trunc('minute', localtimestamp) - interval '2 days', 'N', NULL, 'N', NULL, NULL);
INSERT INTO IPINSURANCE (IPC_IPNO, SCC_CODE, CUC_CODE, INC_COPERBASEDON, INN_COPAYPER, INN_CREDITLIMIT)
    VALUES ('IP0001', 'SC01', 'CU01', 'G', 10, 2000);
