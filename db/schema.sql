create table if not exists patient (
    pt_no varchar(20) primary key,
    ptc_ptname varchar(100),
    ptc_refclinicptno varchar(30)
);

-- A request is pending while prc_status = 'P'.
create table if not exists patprocdreqmst (
    prc_reqno varchar(20) primary key,
    prd_date date,
    prc_mhcode varchar(10),
    prc_rhcode varchar(10),
    pt_no varchar(20) references patient,
    prc_procname varchar(100),
    prc_status char(1)
);
