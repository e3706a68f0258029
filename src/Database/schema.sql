-- Daily Visit Entry: the tables the page reads and writes (PostgreSQL).
-- Column names: a short table prefix, then C (text), N (number) or D (date).

CREATE TABLE HOSPITAL (
    MHC_CODE varchar(10) PRIMARY KEY,
    MHC_NAME varchar(100) NOT NULL,
    MHC_GST char(1) NOT NULL DEFAULT 'N',          -- tax mode: Y = GST
    MHC_TAXONNET char(1) NOT NULL DEFAULT 'N',     -- Y = tax on the amount after discount
    MHC_CRLIMITBLOCK char(1) NOT NULL DEFAULT 'Q'  -- over the insurance credit limit: Y = block, Q = ask
);

-- Settings of the installation: decimals of amounts, and whether a discount needs an authority and a category.
CREATE TABLE HOSOPTIONS (
    HON_DECIMAL integer NOT NULL DEFAULT 3,
    HOC_DISCAUTHMAND char(1) NOT NULL DEFAULT 'N',
    HOC_DISCCATMAND char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE OUTLET (
    OTC_CODE varchar(10) PRIMARY KEY,
    OTC_DESC varchar(100) NOT NULL,
    MHC_CODE varchar(10) NOT NULL REFERENCES HOSPITAL,
    OTC_BLOCKBILLVERIFY char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE USERS (
    USC_CODE varchar(10) PRIMARY KEY,
    USC_NAME varchar(60) NOT NULL
);

CREATE TABLE MENU (
    CMENU_UNIQUEID varchar(30) PRIMARY KEY,
    CMC_DESC varchar(100) NOT NULL,
    CMC_MODULE varchar(10) NOT NULL,
    CMC_TYPE char(1) NOT NULL                      -- S = specific right
);

CREATE TABLE USERMENU (
    USC_CODE varchar(10) NOT NULL REFERENCES USERS,
    MHC_CODE varchar(10) NOT NULL REFERENCES HOSPITAL,
    CMENU_UNIQUEID varchar(30) NOT NULL REFERENCES MENU,
    PRIMARY KEY (USC_CODE, MHC_CODE, CMENU_UNIQUEID)
);

CREATE TABLE NURSESTATION (NSC_CODE varchar(10) PRIMARY KEY, NSC_DESC varchar(60) NOT NULL);
CREATE TABLE ROOMTYPE (RTC_CODE varchar(10) PRIMARY KEY, RTC_DESC varchar(60) NOT NULL);
CREATE TABLE ROOM (
    RMC_CODE varchar(10) PRIMARY KEY,
    RMC_DESC varchar(60),
    RTC_CODE varchar(10) NOT NULL REFERENCES ROOMTYPE,
    NSC_CODE varchar(10) NOT NULL REFERENCES NURSESTATION
);
CREATE TABLE BED (BDC_CODE varchar(10) PRIMARY KEY, BDC_NO varchar(20) NOT NULL, RMC_CODE varchar(10) NOT NULL REFERENCES ROOM);

CREATE TABLE DOCTOR (
    DOC_CODE varchar(10) PRIMARY KEY,
    DOC_NAME varchar(60) NOT NULL,
    DOC_GROUP varchar(10)                          -- doctors of one group share a consultation fee
);

CREATE TABLE TAX (TXC_CODE varchar(10) PRIMARY KEY, TXC_DESC varchar(60) NOT NULL, TXN_SALPER numeric(8,3) NOT NULL);

CREATE TABLE VISITTYPE (
    VSC_CODE varchar(10) PRIMARY KEY,
    VSC_DESC varchar(60) NOT NULL,
    VSC_CONSULT char(1) NOT NULL DEFAULT 'N',      -- Y = a consultation fee
    VSC_TAXCODE varchar(10) REFERENCES TAX,
    VSN_TAXSPLITPER numeric(8,3)
);

CREATE TABLE DISCAUTHORITY (DAC_CODE varchar(10) PRIMARY KEY, DAC_DESC varchar(60) NOT NULL);
CREATE TABLE DISCCATEGORY (DCC_CODE varchar(10) PRIMARY KEY, DCC_DESC varchar(60) NOT NULL);

-- What a doctor charges for a visit type, with its default discount.
CREATE TABLE DOCVISITRATE (
    DOC_CODE varchar(10) NOT NULL REFERENCES DOCTOR,
    VSC_CODE varchar(10) NOT NULL REFERENCES VISITTYPE,
    DVN_RATE numeric(12,3) NOT NULL,
    DVN_DISCPER numeric(8,3) NOT NULL DEFAULT 0,
    DAC_CODE varchar(10) REFERENCES DISCAUTHORITY,
    DCC_CODE varchar(10) REFERENCES DISCCATEGORY,
    PRIMARY KEY (DOC_CODE, VSC_CODE)
);

CREATE TABLE CUSTOMER (CUC_CODE varchar(10) PRIMARY KEY, CUC_NAME varchar(100) NOT NULL);
CREATE TABLE SCHEME (SCC_CODE varchar(10) PRIMARY KEY, SCC_DESC varchar(100) NOT NULL, CUC_CODE varchar(10) NOT NULL REFERENCES CUSTOMER);
-- A scheme's own fee for a visit type, in place of the doctor's.
CREATE TABLE SCHEMEVISITRATE (
    SCC_CODE varchar(10) NOT NULL REFERENCES SCHEME,
    VSC_CODE varchar(10) NOT NULL REFERENCES VISITTYPE,
    SVN_RATE numeric(12,3) NOT NULL,
    PRIMARY KEY (SCC_CODE, VSC_CODE)
);

CREATE TABLE PACKAGE (PKC_CODE varchar(10) PRIMARY KEY, PKC_DESC varchar(100) NOT NULL);
CREATE TABLE PACKAGEITEM (
    PKC_CODE varchar(10) NOT NULL REFERENCES PACKAGE,
    PIC_TYPE char(1) NOT NULL,                     -- R = doctor's visit
    PIC_ITEMCODE varchar(10) NOT NULL,
    PIN_QTY numeric(10,3) NOT NULL,
    PIN_RATE numeric(12,3) NOT NULL,
    PRIMARY KEY (PKC_CODE, PIC_TYPE, PIC_ITEMCODE)
);

CREATE TABLE PATIENT (
    PTC_PTNO varchar(20) PRIMARY KEY,
    PTC_NAME varchar(100) NOT NULL,
    PTC_GENDER char(1) NOT NULL,
    PTD_DOB date,
    PTC_CRLIMITPTNO varchar(20)                    -- whose discount limit this patient's discounts use
);

CREATE TABLE DISCLIMIT (
    DLC_PTNO varchar(20) PRIMARY KEY,
    DLN_LIMIT numeric(12,3) NOT NULL,
    DLN_AVAILED numeric(12,3) NOT NULL DEFAULT 0,
    DLD_VALIDUPTO date NOT NULL
);

CREATE TABLE IPADMISSION (
    IPC_IPNO varchar(20) PRIMARY KEY,
    PTC_PTNO varchar(20) NOT NULL REFERENCES PATIENT,
    DOC_CODE varchar(10) NOT NULL REFERENCES DOCTOR,
    BDC_CODE varchar(10) NOT NULL REFERENCES BED,
    IPD_ADMITDATE timestamp NOT NULL,
    IPC_TAXREQ char(1) NOT NULL DEFAULT 'N',
    PKC_CODE varchar(10) REFERENCES PACKAGE,
    IPC_PKSTATUS char(1) NOT NULL DEFAULT 'N',
    IPD_VERIFIEDUPTO timestamp,
    IPD_DISCHARGEDATE timestamp
);

CREATE TABLE IPINSURANCE (
    INN_SLNO serial PRIMARY KEY,
    IPC_IPNO varchar(20) NOT NULL REFERENCES IPADMISSION,
    SCC_CODE varchar(10) NOT NULL REFERENCES SCHEME,
    CUC_CODE varchar(10) NOT NULL REFERENCES CUSTOMER,
    INC_COPERBASEDON char(1) NOT NULL DEFAULT 'N', -- co-pay on G = gross, D = gross with discount after, else net
    INN_COPAYPER numeric(8,3) NOT NULL DEFAULT 0,
    INN_CREDITLIMIT numeric(12,3) NOT NULL DEFAULT 0
);

CREATE TABLE PATVISIT (
    PVN_SLNO serial PRIMARY KEY,
    IPC_IPNO varchar(20) NOT NULL REFERENCES IPADMISSION,
    PTC_PTNO varchar(20) NOT NULL REFERENCES PATIENT,
    MHC_CODE varchar(10) NOT NULL,
    OTC_CODE varchar(10),
    USC_CODE varchar(10),
    BDC_CODE varchar(10),
    VSC_CODE varchar(10) NOT NULL REFERENCES VISITTYPE,
    DOC_CODE varchar(10) NOT NULL REFERENCES DOCTOR,
    PVD_VISITDATE timestamp NOT NULL,
    PVC_CONSULT char(1) NOT NULL DEFAULT 'N',
    PVN_RATE numeric(12,3) NOT NULL,
    PVN_HOSRATE numeric(12,3),
    PVC_PACKAGE char(1) NOT NULL DEFAULT 'N',
    PVC_PKCODE varchar(10),
    PVN_PKRATE numeric(12,3),
    PVC_INSURED char(1) NOT NULL DEFAULT 'N',
    INN_SLNO varchar(10),
    PVC_SCHEME char(1) NOT NULL DEFAULT 'N',       -- Y = charged to the insurance scheme
    PVN_DISCPER numeric(8,3) NOT NULL DEFAULT 0,
    PVN_DISCAMT numeric(12,3) NOT NULL DEFAULT 0,
    DAC_CODE varchar(10),
    DCC_CODE varchar(10),
    PVN_COPAYPER numeric(8,3) NOT NULL DEFAULT 0,
    PVN_COPAYAMT numeric(12,3) NOT NULL DEFAULT 0,
    PVC_TAXCODE varchar(10),
    PVN_TAXPER numeric(8,3) NOT NULL DEFAULT 0,
    PVN_TAXAMT numeric(12,3) NOT NULL DEFAULT 0,
    PVN_TAXCH numeric(12,3) NOT NULL DEFAULT 0,
    PVN_TAXCR numeric(12,3) NOT NULL DEFAULT 0,
    PVC_TAXONNET char(1) NOT NULL DEFAULT 'N',
    PVC_GSTMODE char(1) NOT NULL DEFAULT 'N',
    PVC_DISCLIMITPTNO varchar(20),                 -- the discount limit the discount was booked against
    PVC_CANCEL char(1),                            -- C = cancelled
    PVD_CANCELDATE timestamp,
    PVC_CANCELOUTLET varchar(10),
    PVC_CANCELFEE varchar(200),
    PVC_CANCELREMARK varchar(500)
);
