-- Tables of the Tally integration screen, in place of the original Oracle schema.
drop table if exists hospital, tally_company, post_type, monitoring, fa_entry, account_mapping, tally_interface cascade;

create table hospital (
    ho_code varchar(10) primary key,
    ho_name varchar(100) not null,
    hospital_decimal integer not null
);

create table tally_company (
    tc_id serial primary key,
    ho_code varchar(10) not null references hospital,
    tcc_companyname varchar(100) not null,
    tcc_webserviceurl varchar(200) not null
);

-- POD_DATE: last FA-posted day; POD_ACCTRANSFERDT: last day sent to Tally.
create table post_type (
    poc_flag varchar(20) not null,
    ho_code varchar(10) not null references hospital,
    post_type_name varchar(100) not null,
    pod_date date,
    pod_acctransferdt date,
    primary key (poc_flag, ho_code)
);

-- Filled by the hospital's other modules: a row stops the FA posting of its day.
create table monitoring (
    ho_code varchar(10) not null,
    poc_flag varchar(20) not null,
    ddd_billdate date not null,
    ddc_module varchar(50),
    dc_reason varchar(200),
    ddn_firstamt numeric(18, 2),
    ddn_secondamt numeric(18, 2)
);

-- The day's accounting lines of each post type as the billing modules leave them.
create table fa_entry (
    fe_id serial primary key,
    ho_code varchar(10) not null,
    poc_flag varchar(20) not null,
    uniqueid varchar(30) not null,
    bildate date not null,
    vouchno varchar(30),
    refno varchar(30),
    typ varchar(20),
    narration varchar(200),
    account_code varchar(20) not null,
    debit numeric(18, 2) not null default 0,
    credit numeric(18, 2) not null default 0,
    instrumentno varchar(30),
    bname varchar(100),
    tic_instrumenttype varchar(30),
    instrumentdate date,
    tic_transtype varchar(20),
    fa_posted char(1) not null default 'N',
    fa_posted_on timestamp,
    fa_posted_by varchar(30)
);

create table account_mapping (
    tc_id integer not null references tally_company,
    account_code varchar(20) not null,
    ledger_name varchar(100) not null,
    primary key (tc_id, account_code)
);

-- The lines loaded for Tally, with the Tally ledger name as ACCOUNTNAME.
create table tally_interface (
    ti_id serial primary key,
    ho_code varchar(10) not null,
    poc_flag varchar(20) not null,
    uniqueid varchar(30) not null,
    bildate date not null,
    vouchno varchar(30),
    refno varchar(30),
    typ varchar(20),
    narration varchar(200),
    accountname varchar(100) not null,
    debit numeric(18, 2) not null default 0,
    credit numeric(18, 2) not null default 0,
    instrumentno varchar(30),
    bname varchar(100),
    tic_instrumenttype varchar(30),
    instrumentdate date,
    tic_transtype varchar(20)
);
