CREATE TABLE areacode (
  areacode varchar(60) NOT NULL DEFAULT '',
  cityarea varchar(60) NOT NULL DEFAULT '',
  citycode varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE branch (
  branchip varchar(60) NOT NULL DEFAULT '',
  branchser varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  softtime varchar(60) NOT NULL DEFAULT '',
  softwarever varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE branopromo (
  brano varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE cardno (
  amount double NOT NULL DEFAULT '0',
  ban varchar(60) NOT NULL DEFAULT '',
  bday char(10) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  card_no varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno int NOT NULL DEFAULT '0',
  class varchar(60) NOT NULL DEFAULT '',
  edittime char(10) NOT NULL DEFAULT '',
  issuedate date DEFAULT '0000-00-00',
  lastbrano varchar(60) NOT NULL DEFAULT '',
  lastcredit int NOT NULL DEFAULT '0',
  lastdate date DEFAULT '0000-00-00',
  lastpoint double NOT NULL DEFAULT '0',
  lastticket int NOT NULL DEFAULT '0',
  lasttime char(5) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  newbonus int NOT NULL DEFAULT '0',
  newcredit int NOT NULL DEFAULT '0',
  newticket int NOT NULL DEFAULT '0',
  storeno int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE citycode (
  citycode varchar(60) NOT NULL DEFAULT '',
  cityname varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE creditpaybox (
  bonus double NOT NULL DEFAULT '0',
  brano varchar(60) NOT NULL DEFAULT '',
  coin double NOT NULL DEFAULT '0',
  cost double NOT NULL DEFAULT '0',
  date char(6) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE exgcard (
  addtick int NOT NULL DEFAULT '0',
  area varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  fntick int NOT NULL DEFAULT '0',
  handkind varchar(60) NOT NULL DEFAULT '',
  handname varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  newcardno varchar(60) NOT NULL DEFAULT '',
  rfban varchar(60) NOT NULL DEFAULT '',
  uptime char(19) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE exgcredit (
  addtick int NOT NULL DEFAULT '0',
  area varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  fntick double NOT NULL DEFAULT '0',
  handkind varchar(60) NOT NULL DEFAULT '',
  handname varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  uptime char(19) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE member (
  address varchar(60) NOT NULL DEFAULT '',
  age varchar(60) NOT NULL DEFAULT '',
  birthday date NOT NULL DEFAULT '0000-00-00',
  brano varchar(60) NOT NULL DEFAULT '',
  card_no varchar(60) NOT NULL DEFAULT '',
  cardno int NOT NULL DEFAULT '0',
  certificate varchar(60) NOT NULL DEFAULT '',
  certificateno varchar(60) NOT NULL DEFAULT '',
  checkforeign int NOT NULL DEFAULT '0',
  checkgift int NOT NULL DEFAULT '0',
  cityarea varchar(60) NOT NULL DEFAULT '',
  class varchar(60) NOT NULL DEFAULT '',
  comedate char(10) NOT NULL DEFAULT '',
  cometimes int NOT NULL DEFAULT '0',
  date date DEFAULT '0000-00-00',
  email varchar(60) NOT NULL DEFAULT '',
  fullname varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  msg int NOT NULL DEFAULT '0',
  nickname varchar(60) NOT NULL DEFAULT '',
  note varchar(60) NOT NULL DEFAULT '',
  qtypromo int NOT NULL DEFAULT '0',
  reisuetime date DEFAULT '0000-00-00',
  sex varchar(60) NOT NULL DEFAULT '',
  storeno int NOT NULL DEFAULT '0',
  tel varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE mempromo (
  brano varchar(60) NOT NULL DEFAULT '',
  cardno int NOT NULL DEFAULT '0',
  coinqty varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  giftqty varchar(60) NOT NULL DEFAULT '',
  localbranch varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  pointqty varchar(60) NOT NULL DEFAULT '',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono int NOT NULL DEFAULT '0',
  storeno int NOT NULL DEFAULT '0',
  ticketqty varchar(60) NOT NULL DEFAULT '',
  time char(19) NOT NULL DEFAULT '',
  total int NOT NULL DEFAULT '0',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE paybox (
  bonus int NOT NULL DEFAULT '0',
  brano varchar(60) NOT NULL DEFAULT '',
  coin double NOT NULL DEFAULT '0',
  cost double NOT NULL DEFAULT '0',
  date char(6) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE payment (
  brano varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cost double NOT NULL DEFAULT '0',
  date char(10) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE promoset (
  allbranch varchar(60) NOT NULL DEFAULT '',
  begdate char(10) NOT NULL DEFAULT '',
  break int NOT NULL DEFAULT '0',
  coinqty double NOT NULL DEFAULT '0',
  dayonly varchar(60) NOT NULL DEFAULT '',
  enddate char(10) NOT NULL DEFAULT '',
  giftqty double NOT NULL DEFAULT '0',
  noallyear varchar(60) NOT NULL DEFAULT '',
  nvip varchar(60) NOT NULL DEFAULT '',
  peridok varchar(60) NOT NULL DEFAULT '',
  pointqty double NOT NULL DEFAULT '0',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono int NOT NULL DEFAULT '0',
  svip varchar(60) NOT NULL DEFAULT '',
  ticketqty double NOT NULL DEFAULT '0',
  times double NOT NULL DEFAULT '0',
  vvip varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subcredit (
  cardno varchar(60) NOT NULL DEFAULT '',
  extick int NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  uptime char(19) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subpaybox (
  area varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  excost double NOT NULL DEFAULT '0',
  extick int NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  logbrano varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  newcardno varchar(60) NOT NULL DEFAULT '',
  rfban varchar(60) NOT NULL DEFAULT '',
  uptime char(19) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE system (
  brano varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
