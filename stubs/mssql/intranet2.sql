-- Stands in for the SQL Server database "intranet2" (head-office MIS machine and rate data; the program
-- reaches it through SqlClient at wingift system.mis2ip). Tables and columns the program uses; MariaDB syntax.
CREATE TABLE bd1 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  bb1yyyy varchar(4) NOT NULL DEFAULT '',
  bb1id varchar(20) NOT NULL DEFAULT '',
  bb1id2 varchar(20) NOT NULL DEFAULT '',
  bb1no varchar(20) NOT NULL DEFAULT '',
  fe1no varchar(10) NOT NULL DEFAULT '',
  be1price decimal(12,4) NOT NULL DEFAULT 0,
  bd2wflag char(1) NOT NULL DEFAULT '',
  bd1m1 varchar(10) NOT NULL DEFAULT '',
  bd1m2 varchar(10) NOT NULL DEFAULT '',
  bd1m3 varchar(10) NOT NULL DEFAULT '',
  bd1m4 varchar(10) NOT NULL DEFAULT '',
  bd1m5 varchar(10) NOT NULL DEFAULT '',
  bd1m6 varchar(10) NOT NULL DEFAULT '',
  bd1m7 varchar(10) NOT NULL DEFAULT '',
  bd1m8 varchar(10) NOT NULL DEFAULT '',
  bd1m9 varchar(10) NOT NULL DEFAULT '',
  bd1m10 varchar(10) NOT NULL DEFAULT '',
  bd1m11 varchar(10) NOT NULL DEFAULT '',
  bd1m12 varchar(10) NOT NULL DEFAULT ''
);
CREATE TABLE be1 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  bh1lst varchar(20) NOT NULL DEFAULT '',
  bh1ym2 varchar(10) NOT NULL DEFAULT '',
  bb1no varchar(20) NOT NULL DEFAULT '',
  fe1no varchar(10) NOT NULL DEFAULT '',
  be1type int NOT NULL DEFAULT 0,
  be1qty int NOT NULL DEFAULT 0,
  be1price float NOT NULL DEFAULT 0,
  rate float NOT NULL DEFAULT 0
);
CREATE TABLE be3 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  bh1ym2 varchar(10) NOT NULL DEFAULT '',
  bb1no varchar(20) NOT NULL DEFAULT '',
  fe1no varchar(10) NOT NULL DEFAULT '',
  rate float NOT NULL DEFAULT 0
);
CREATE TABLE be5 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  bh1ym2 varchar(10) NOT NULL DEFAULT '',
  bb1id varchar(20) NOT NULL DEFAULT '',
  bb1no varchar(20) NOT NULL DEFAULT '',
  be1qty int NOT NULL DEFAULT 0,
  be1price float NOT NULL DEFAULT 0
);
CREATE TABLE in2 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  bk1date datetime NOT NULL DEFAULT '1900-01-01',
  bk1cah decimal(14,2) NOT NULL DEFAULT 0,
  bk1oth decimal(14,2) NOT NULL DEFAULT 0,
  bk1oth2 decimal(14,2) NOT NULL DEFAULT 0,
  bk1mon2 decimal(14,2) NOT NULL DEFAULT 0,
  bk1mon3 decimal(14,2) NOT NULL DEFAULT 0,
  be1price decimal(14,2) NOT NULL DEFAULT 0
);
