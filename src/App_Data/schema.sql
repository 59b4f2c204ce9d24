-- The pharmacy screen's database (PostgreSQL).

CREATE TABLE hospital (
    mhc_code        varchar(10) PRIMARY KEY,
    mhc_name        varchar(100) NOT NULL,
    mhc_digitalbill char(1) NOT NULL DEFAULT 'N'   -- Y: bills may be sent by e-mail or WhatsApp
);

CREATE TABLE patient (
    pt_no      varchar(20) PRIMARY KEY,
    ptc_ptname varchar(100) NOT NULL,
    ptc_gender varchar(10),
    ptc_dob    date,
    ptc_mobile varchar(20),
    ptc_email  varchar(100)
);

CREATE TABLE doctor (
    do_code  varchar(10) PRIMARY KEY,
    doc_name varchar(100) NOT NULL
);

-- OP consultations (visits)
CREATE TABLE op_consult (
    vsc_slno varchar(20) PRIMARY KEY,
    pt_no    varchar(20) NOT NULL REFERENCES patient,
    do_code  varchar(10) NOT NULL REFERENCES doctor,
    vsc_date timestamp NOT NULL,
    opn_key  varchar(40)
);

-- IP consultations (rounds of an admission)
CREATE TABLE ip_consult (
    ipc_slno serial PRIMARY KEY,
    ip_no    varchar(20) NOT NULL,
    pt_no    varchar(20) NOT NULL REFERENCES patient,
    do_code  varchar(10) NOT NULL REFERENCES doctor,
    ipc_date timestamp NOT NULL,
    opn_key  varchar(40)
);

-- the doctors' medicine orders (CPOE) and their bills
CREATE TABLE cpoe_order (
    dr_slno   serial PRIMARY KEY,
    pattype   varchar(2) NOT NULL CHECK (pattype IN ('OP', 'IP', 'DS')),   -- DS: discharged
    vsc_slno  varchar(20) REFERENCES op_consult,
    ip_no     varchar(20),
    pt_no     varchar(20) NOT NULL REFERENCES patient,
    do_code   varchar(10) NOT NULL REFERENCES doctor,
    reqdate   timestamp NOT NULL,
    bmc_slno  integer,
    need_slip char(1) NOT NULL DEFAULT 'N'
);
