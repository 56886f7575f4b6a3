-- Stands in for the SQL Server database "intranet" (head-office MIS; the program reaches it through
-- SqlClient at wingift system.misip / mis2ip). Tables and columns the program uses; MariaDB syntax.
CREATE TABLE bb1 (
  bb1no varchar(20) NOT NULL DEFAULT '',
  bb1name nvarchar(60) NOT NULL DEFAULT '',
  bb1eng varchar(60) NOT NULL DEFAULT ''
);
CREATE TABLE bd2 (
  bb1no varchar(20) NOT NULL DEFAULT '',
  bb1fcost decimal(12,2) NOT NULL DEFAULT 0,
  bd2edate datetime NOT NULL DEFAULT '1900-01-01',
  bd2hnum int NOT NULL DEFAULT 0,
  bd2lnum int NOT NULL DEFAULT 0,
  bd2number varchar(20) NOT NULL DEFAULT '',
  bd2pi varchar(20) NOT NULL DEFAULT '',
  bd2stop char(1) NOT NULL DEFAULT '',
  be1qty2 varchar(20) NOT NULL DEFAULT '',
  su1name1 nvarchar(60) NOT NULL DEFAULT ''
);
CREATE TABLE depcode (
  dp1no varchar(10) NOT NULL DEFAULT '',
  dp1name nvarchar(60) NOT NULL DEFAULT '',
  dp1date datetime NOT NULL DEFAULT '1900-01-01',
  dp1lun varchar(10) NOT NULL DEFAULT '',
  dp1lun2 varchar(10) NOT NULL DEFAULT '',
  dp1over char(1) NOT NULL DEFAULT '',
  dp1yn char(1) NOT NULL DEFAULT '',
  oy1month varchar(10) NOT NULL DEFAULT ''
);
CREATE TABLE oy1 (
  oy1ym varchar(10) NOT NULL DEFAULT '',
  oy1no1 varchar(10) NOT NULL DEFAULT '',
  oy1no2 varchar(10) NOT NULL DEFAULT '',
  oy1mon decimal(14,2) NOT NULL DEFAULT 0,
  oy1ticket decimal(14,2) NOT NULL DEFAULT 0,
  oy1bonus decimal(14,2) NOT NULL DEFAULT 0,
  masterno varchar(20) NOT NULL DEFAULT ''
);
CREATE TABLE oy1yn (
  oy1ym varchar(10) NOT NULL DEFAULT '',
  pl1no varchar(10) NOT NULL DEFAULT '',
  oy1yn char(1) NOT NULL DEFAULT '',
  oy1date datetime NOT NULL DEFAULT '1900-01-01'
);
CREATE TABLE pt1 (
  giftno varchar(20) NOT NULL DEFAULT '',
  pt1code varchar(30) NOT NULL DEFAULT '',
  gift nvarchar(60) NOT NULL DEFAULT '',
  model nvarchar(60) NOT NULL DEFAULT '',
  unit nvarchar(10) NOT NULL DEFAULT '',
  compno varchar(10) NOT NULL DEFAULT '',
  cost decimal(12,4) NOT NULL DEFAULT 0,
  point float NOT NULL DEFAULT 0,
  point2 float NOT NULL DEFAULT 0,
  flag char(1) NOT NULL DEFAULT '',
  del char(1) NOT NULL DEFAULT 'N',
  pt1date datetime NOT NULL DEFAULT '1900-01-01'
);
CREATE TABLE sg1 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  sg1date datetime NOT NULL DEFAULT '1900-01-01',
  bb1no varchar(20) NOT NULL DEFAULT '',
  st2no varchar(4) NOT NULL DEFAULT '',
  sg1qty2 int NOT NULL DEFAULT 0
);
CREATE TABLE sg2 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  sg2date datetime NOT NULL DEFAULT '1900-01-01',
  fe1no varchar(10) NOT NULL DEFAULT '',
  st2no varchar(4) NOT NULL DEFAULT '',
  sg2qty2 int NOT NULL DEFAULT 0
);
CREATE TABLE sg4 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  sg4date datetime NOT NULL DEFAULT '1900-01-01',
  fe1no varchar(10) NOT NULL DEFAULT '',
  sg4rqty int NOT NULL DEFAULT 0
);
CREATE TABLE sg5 (
  pl1no varchar(10) NOT NULL DEFAULT '',
  sg5ym varchar(10) NOT NULL DEFAULT '',
  sg5pi decimal(12,4) NOT NULL DEFAULT 0
);
CREATE TABLE su1 (
  compno varchar(10) NOT NULL DEFAULT '',
  comp nvarchar(60) NOT NULL DEFAULT '',
  ecomp nvarchar(60) NOT NULL DEFAULT '',
  jointer nvarchar(30) NOT NULL DEFAULT '',
  num varchar(20) NOT NULL DEFAULT '',
  tel1 varchar(30) NOT NULL DEFAULT '',
  fax varchar(30) NOT NULL DEFAULT '',
  compadd nvarchar(100) NOT NULL DEFAULT '',
  su1addr nvarchar(100) NOT NULL DEFAULT '',
  exp nvarchar(60) NOT NULL DEFAULT ''
);
