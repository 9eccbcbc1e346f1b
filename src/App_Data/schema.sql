-- Tables of the bill search page, with the one hospital row and its settings. Safe to apply twice.
create table if not exists hospitalmast (
    mh_code varchar(10) primary key,
    mh_name varchar(100) not null,
    mh_decimal integer not null default 2   -- decimal places of amounts; 0 shows as 2
);
insert into hospitalmast (mh_code, mh_name, mh_decimal) values ('01', 'General Hospital', 2) on conflict do nothing;

create table if not exists hospitalsettings (
    mh_code varchar(10) primary key references hospitalmast,
    hs_webimagepath varchar(200) not null   -- base of the web images; patient photos lie below it in PatientPhoto
);
insert into hospitalsettings (mh_code, hs_webimagepath) values ('01', '../Img') on conflict do nothing;

create table if not exists salutationmast (
    sa_code varchar(10) primary key,
    sac_alias varchar(10) not null          -- such as 'Mr.'
);

create table if not exists patientmast (
    pt_no varchar(10) primary key,
    sa_code varchar(10) references salutationmast,
    ptc_ptname varchar(100) not null,
    ptc_photo varchar(100)                   -- file name below <web image path>/PatientPhoto
);

create table if not exists doctormast (
    do_code varchar(10) primary key,
    doc_name varchar(100) not null
);

create table if not exists usermast (
    us_code varchar(20) primary key,
    usc_name varchar(100) not null
);

create table if not exists billmast (
    bmc_slno varchar(20) primary key,
    mh_code varchar(10) not null,
    ou_code varchar(10) not null,
    bm_no varchar(6) not null,
    bmd_date date not null,
    bmc_ipop char(1) not null,               -- I inpatient, O outpatient
    bmc_cacr char(1) not null,               -- C cash, R credit, O OP credit, I IP credit, M complimentary
    pt_no varchar(10),
    ptc_name varchar(100) not null,          -- the patient's name on the bill
    do_code varchar(10),
    bmn_netamt numeric(14, 3) not null,
    bmc_cancel char(1) not null default 'N', -- Y when cancelled
    us_code varchar(20)                      -- who made the bill
);

create table if not exists patprocdreqmst (
    prc_slno serial primary key,
    prc_mhcode varchar(10) not null,
    lb_code varchar(10),                     -- the outlet
    pk_code varchar(10),
    pt_no varchar(10),
    prd_date date not null
);

create table if not exists usermenurights (
    mh_code varchar(10) not null,
    us_code varchar(20) not null,
    mn_module varchar(10) not null,
    mn_type varchar(5) not null,
    cmenu_uniqueid varchar(50) not null,
    primary key (mh_code, us_code, mn_module, mn_type, cmenu_uniqueid)
);

create table if not exists labsamplecollection (
    mh_code varchar(10) not null,
    bmc_slno varchar(20) not null,
    lsd_date date not null
);
