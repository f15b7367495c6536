-- The company database tables that the voucher form reads and writes.
-- Dates stamped by the form (entrdttm, updtdttm, cancdttm) and cheqdate, refdate and postdate
-- are text: the form writes '' and 'yyyyMMdd HH:mm' into them.

create table adbranches (
  brancode int not null primary key,
  brandesc varchar(100),
  iscancel int default 0
);

create table glaccts (
  brancode int not null,
  acctcode varchar(20) not null,
  acctdesc varchar(100),
  ctrldetl int default 2,
  iscancel int default 0,
  inactive int default 0,
  primary key (brancode, acctcode)
);

create table glprojects (
  brancode int not null default 0,
  projcode int not null primary key,
  projdesc varchar(100),
  iscancel int default 0
);

create table adposting (
  postdate varchar(8)
);

create table glmast (
  brancode int default 0,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  vochdate date,
  corrcode varchar(20),
  cheqno varchar(20),
  cheqdate varchar(20),
  cheqdrwn varchar(100),
  docname varchar(200),
  iscancel int default 0,
  islocked int default 0,
  entruser varchar(20),
  entrdttm varchar(20),
  updtuser varchar(20),
  updtdttm varchar(20),
  cancuser varchar(20),
  cancdttm varchar(20),
  primary key (vochtype, vochno)
);

create table gltran (
  brancode int default 0,
  vochtype varchar(10) not null,
  vochno varchar(20) not null,
  tranno int not null,
  vochdate date,
  acctcode varchar(20),
  refno varchar(50),
  refdate varchar(20),
  remarks varchar(200),
  acctcorr varchar(20),
  projcode int default 0,
  projdesc varchar(100),
  amount decimal(15,2) default 0,
  drcrtype char(1),
  drcrsign int,
  dramount decimal(15,2) default 0,
  cramount decimal(15,2) default 0,
  iscancel int default 0,
  key (vochtype, vochno)
);
