-- The hospital data that the bed shift request page reads and writes.
create table doctors (
    do_code varchar(10) primary key,
    do_name varchar(100) not null
);

create table patients (
    pt_no varchar(10) primary key,
    pt_name varchar(100) not null,
    gender varchar(10) not null,
    dob date not null
);

create table nursing_stations (
    ns_code varchar(10) primary key,
    ns_name varchar(100) not null
);

-- rt_icu: 'Y' for an intensive care room type. rt_occuptype: 'S' single, 'C' common (shared) room.
create table room_types (
    rt_code varchar(10) primary key,
    rt_name varchar(100) not null,
    rt_icu char(1) not null default 'N',
    rt_occuptype char(1) not null
);

-- Admission categories.
create table room_categories (
    rc_code varchar(10) primary key,
    rc_name varchar(100) not null
);

create table beds (
    bd_code varchar(10) primary key,
    bed_no varchar(20) not null,
    room_desc varchar(100),
    rt_code varchar(10) not null references room_types,
    ns_code varchar(10) not null references nursing_stations
);

create table admissions (
    ip_no varchar(20) primary key,
    pt_no varchar(10) not null references patients,
    do_code varchar(10) not null references doctors,
    admit_date timestamp not null,
    discharge_date timestamp
);

-- occup_by: 'P' the patient's bed, 'B' a bystander's bed. A bed is held until release_date.
create table bed_allocations (
    rm_slno serial primary key,
    ip_no varchar(20) not null references admissions,
    bd_code varchar(10) not null references beds,
    rc_code varchar(10) references room_categories,
    occup_by char(1) not null,
    occup_date timestamp not null,
    release_date timestamp
);

-- Statuses: 'P' pending, 'C' confirmed, 'X' cancelled (cancel_stat 'Y').
create table shift_requests (
    req_no serial primary key,
    pt_no varchar(10) not null references patients,
    ip_no varchar(20) not null references admissions,
    bd_code varchar(10) not null references beds,
    ns_code varchar(10) not null references nursing_stations,
    rc_code varchar(10) references room_categories,
    rt_code varchar(10) not null references room_types,
    occup_by char(1) not null,
    req_rt_code varchar(10) not null references room_types,
    req_rc_code varchar(10) not null references room_categories,
    req_icu char(1),
    remarks varchar(100),
    do_code varchar(10) references doctors,
    user_code varchar(20) not null,
    ho_code varchar(10) not null,
    req_date timestamp not null,
    pdc_slno varchar(20),
    page_from varchar(20),
    pa_code varchar(20),
    cancel_stat char(1) not null default 'N',
    ip_status char(1) not null default 'P',
    shift_status char(1) not null default 'P',
    assess_status char(1) not null default 'P'
);

-- ASSESSMENT_ENABLED 'Y': shift requests go through an assessment, shown in its own column.
create table settings (
    name varchar(50) primary key,
    value varchar(100) not null
);
