-- Lead - Patient Mapping: the leads, their masters and the registered patients.

CREATE TABLE MKLEADTYPE (
    LTC_CODE varchar(10) PRIMARY KEY,
    LTC_DESC varchar(100) NOT NULL
);

CREATE TABLE MKCOMMUNICATION (
    CTC_CODE varchar(10) PRIMARY KEY,
    CTC_DESC varchar(100) NOT NULL
);

-- Status codes "0" and "1" are taken by the page's lists (--Status-- and Pending).
CREATE TABLE MKLEADSTATUS (
    LSC_CODE varchar(10) PRIMARY KEY,
    LSC_DESC varchar(100) NOT NULL
);

CREATE TABLE MKSALUTATION (
    SAC_CODE varchar(10) PRIMARY KEY,
    SAC_ALIAS varchar(20) NOT NULL
);

CREATE TABLE PATIENT (
    PTC_PTNO varchar(20) PRIMARY KEY,
    PTC_NAME varchar(200) NOT NULL,
    PTD_DEATHDATE date,
    PTC_STOP char(1) NOT NULL DEFAULT 'N',
    PTC_STOPMSG varchar(200)
);

CREATE TABLE MKLEAD (
    LDC_SLNO varchar(20) PRIMARY KEY,
    LDC_NO varchar(20) NOT NULL,
    LDC_MHCODE varchar(10) NOT NULL,
    LDD_DATE date,
    LDD_FDATE date,
    LDC_FOR char(1),
    LDC_PTNO varchar(20),
    ENC_REFPTNO varchar(20),
    LDC_PTNAME varchar(200),
    SAC_CODE varchar(10) REFERENCES MKSALUTATION,
    LDC_TITLE varchar(200),
    LDC_LOPHONE varchar(20),
    LDC_EMAIL varchar(100),
    LTC_CODE varchar(10) REFERENCES MKLEADTYPE,
    CTC_CODE varchar(10) REFERENCES MKCOMMUNICATION,
    LSC_CODE varchar(10) REFERENCES MKLEADSTATUS,
    ENC_CONVPTNO varchar(20),
    ENC_PTCONV char(1)
);

INSERT INTO MKLEADTYPE VALUES ('WI', 'Walk In'), ('CA', 'Camp'), ('RF', 'Referral');
INSERT INTO MKCOMMUNICATION VALUES ('PH', 'Phone'), ('EM', 'Email'), ('SM', 'SMS');
INSERT INTO MKLEADSTATUS VALUES ('IN', 'Interested'), ('NI', 'Not Interested'), ('CV', 'Converted');
INSERT INTO MKSALUTATION VALUES ('MR', 'Mr.'), ('MS', 'Ms.'), ('DR', 'Dr.');
