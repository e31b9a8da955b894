-- The EMR tables that the in-patient progress note page reads and writes.
CREATE TABLE doctors (
    do_code varchar(20) PRIMARY KEY,
    doc_name varchar(100) NOT NULL
);

CREATE TABLE admissions (
    ip_no varchar(20) PRIMARY KEY,
    pt_no varchar(20) NOT NULL,
    admit_date date NOT NULL,
    ipc_status varchar(1),
    ipd_disc timestamp
);

CREATE TABLE clinical_params (
    cpn_progressnoteseditdays integer NOT NULL DEFAULT 0
);

CREATE TABLE operation_notes (
    otnote_code serial PRIMARY KEY,
    pt_no varchar(20) NOT NULL,
    do_code varchar(20) NOT NULL REFERENCES doctors,
    visit_type varchar(2) NOT NULL,
    ip_no varchar(20),
    cv_slno varchar(20),
    tr_slno varchar(20),
    ot_date date NOT NULL,
    oprprocedure text NOT NULL
);

CREATE TABLE consultations (
    opn_key serial PRIMARY KEY,
    ip_no varchar(20) NOT NULL REFERENCES admissions,
    pt_no varchar(20) NOT NULL,
    do_code varchar(20) NOT NULL,
    visit_date date NOT NULL,
    cv_slno varchar(20),
    tr_slno varchar(20),
    us_code varchar(20) NOT NULL
);

CREATE TABLE progress_notes (
    irn_slno serial PRIMARY KEY,
    opn_key integer NOT NULL REFERENCES consultations,
    us_code varchar(20) NOT NULL,
    vsd_date timestamp NOT NULL DEFAULT now(),
    ird_roundsdate timestamp,
    irc_notetype varchar(1),
    irc_roundsdo_code varchar(20),
    irc_treatfinish varchar(1),
    irc_pain varchar(50),
    irc_sleep varchar(50),
    irc_urine varchar(50),
    irc_motion varchar(50),
    irc_drainage varchar(50),
    irn_drainagevol integer NOT NULL DEFAULT 0,
    irc_dressing varchar(50),
    irc_remarks varchar(4000),
    irc_careplan varchar(2000),
    irc_diet varchar(15),
    irn_painscore integer,
    irc_nutrition varchar(50),
    irc_posted varchar(100),
    irc_desired varchar(50),
    cv_slno varchar(20)
);
