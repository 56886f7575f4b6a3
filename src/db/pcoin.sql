CREATE TABLE areacode (
  areacode char(5) NOT NULL DEFAULT '',
  cityarea char(20) NOT NULL DEFAULT '',
  citycode char(2) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE cardno (
  amount double NOT NULL DEFAULT '0',
  avlcredit int NOT NULL DEFAULT '0',
  ban varchar(60) NOT NULL DEFAULT '',
  bday char(10) NOT NULL DEFAULT '',
  card_no varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno int NOT NULL DEFAULT '0',
  class varchar(60) NOT NULL DEFAULT '',
  giftcard_no varchar(60) NOT NULL DEFAULT '',
  issuedate date DEFAULT '0000-00-00',
  lastbrano varchar(60) NOT NULL DEFAULT '',
  lastcredit int NOT NULL DEFAULT '0',
  lastdate date DEFAULT '0000-00-00',
  lastpoint double NOT NULL DEFAULT '0',
  lastticket int NOT NULL DEFAULT '0',
  lasttime char(8) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  master_no varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  newbonus int NOT NULL DEFAULT '0',
  newcard varchar(60) NOT NULL DEFAULT '',
  newcredit int NOT NULL DEFAULT '0',
  newticket int NOT NULL DEFAULT '0',
  storeno int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE citycode (
  citycode char(2) NOT NULL DEFAULT '',
  cityname char(20) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE elecoins (
  card_no varchar(60) NOT NULL DEFAULT '',
  lastbonus int NOT NULL DEFAULT '0',
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE eleticket (
  card_no varchar(60) NOT NULL DEFAULT '',
  eqty double NOT NULL DEFAULT '0',
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE handcredit (
  addtick int NOT NULL DEFAULT '0',
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardname varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  fntick int NOT NULL DEFAULT '0',
  handkind varchar(60) NOT NULL DEFAULT '',
  handname varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE handmoney (
  addtick int NOT NULL DEFAULT '0',
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardname varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  fntick int NOT NULL DEFAULT '0',
  handkind varchar(60) NOT NULL DEFAULT '',
  handname varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE handpoint (
  addtick int NOT NULL DEFAULT '0',
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardname varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  fntick int NOT NULL DEFAULT '0',
  handkind varchar(60) NOT NULL DEFAULT '',
  handname varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE machcurr (
  coinno varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE member (
  address varchar(60) NOT NULL DEFAULT '',
  age varchar(60) NOT NULL DEFAULT '',
  birthday char(10) NOT NULL DEFAULT '',
  card_no varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  certificate varchar(60) NOT NULL DEFAULT '',
  certificateno varchar(60) NOT NULL DEFAULT '',
  checkforeign varchar(60) NOT NULL DEFAULT '',
  checkgift varchar(60) NOT NULL DEFAULT '',
  cityarea varchar(60) NOT NULL DEFAULT '',
  class varchar(60) NOT NULL DEFAULT '',
  cometimes int NOT NULL DEFAULT '0',
  date char(10) NOT NULL DEFAULT '',
  email varchar(60) NOT NULL DEFAULT '',
  fullname varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  msg varchar(60) NOT NULL DEFAULT '',
  nickname varchar(60) NOT NULL DEFAULT '',
  note varchar(60) NOT NULL DEFAULT '',
  reisuetime varchar(60) NOT NULL DEFAULT '',
  sex varchar(60) NOT NULL DEFAULT '',
  storeno varchar(60) NOT NULL DEFAULT '',
  tel varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE mempromo (
  cardno int NOT NULL DEFAULT '0',
  coinqty int NOT NULL DEFAULT '0',
  date char(10) NOT NULL DEFAULT '',
  giftqty int NOT NULL DEFAULT '0',
  localbranch varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  pointqty double NOT NULL DEFAULT '0',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT '',
  storeno int NOT NULL DEFAULT '0',
  ticketqty int NOT NULL DEFAULT '0',
  time char(8) NOT NULL DEFAULT '',
  total int NOT NULL DEFAULT '0',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE promono (
  promodate char(10) NOT NULL DEFAULT '',
  promoser int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE promoset (
  begtime char(16) NOT NULL DEFAULT '',
  bonus int NOT NULL DEFAULT '0',
  credit int NOT NULL DEFAULT '0',
  daylim varchar(60) NOT NULL DEFAULT '',
  endtime char(16) NOT NULL DEFAULT '',
  friok int NOT NULL DEFAULT '0',
  honly int NOT NULL DEFAULT '0',
  limqty int NOT NULL DEFAULT '0',
  memberonly int NOT NULL DEFAULT '0',
  money double NOT NULL DEFAULT '0',
  monok int NOT NULL DEFAULT '0',
  note varchar(60) NOT NULL DEFAULT '',
  points double NOT NULL DEFAULT '0',
  promoban varchar(60) NOT NULL DEFAULT '',
  promokind int NOT NULL DEFAULT '0',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  satok int NOT NULL DEFAULT '0',
  startok int NOT NULL DEFAULT '0',
  sunok int NOT NULL DEFAULT '0',
  thuok int NOT NULL DEFAULT '0',
  ticket int NOT NULL DEFAULT '0',
  tueok int NOT NULL DEFAULT '0',
  wedok int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE realcoins (
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE realoutcoin (
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE realticket (
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE refillcoins (
  ban varchar(60) NOT NULL DEFAULT '',
  bonus int NOT NULL DEFAULT '0',
  card_no varchar(60) NOT NULL DEFAULT '',
  credit int NOT NULL DEFAULT '0',
  kindno varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  overtime char(19) NOT NULL DEFAULT '',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT '',
  ticket int NOT NULL DEFAULT '0',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE savecoins (
  card_no varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE saveticket (
  card_no varchar(60) NOT NULL DEFAULT '',
  eqty double NOT NULL DEFAULT '0',
  mach_no varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  machser varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subelecoins (
  card_no varchar(60) NOT NULL DEFAULT '',
  lastbonus int NOT NULL DEFAULT '0',
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  subcard_no varchar(60) NOT NULL DEFAULT '',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subeleticket (
  card_no varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  subcard_no varchar(60) NOT NULL DEFAULT '',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subpoint (
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  extick int NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subrealcoins (
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subrealoutcoin (
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty double NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subrealticket (
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subsavecoins (
  card_no varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  subcard_no varchar(60) NOT NULL DEFAULT '',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subsaveticket (
  card_no varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  qty double NOT NULL DEFAULT '0',
  subcard_no varchar(60) NOT NULL DEFAULT '',
  vdate char(10) NOT NULL DEFAULT '',
  vtime char(8) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE system (
  branch varchar(60) NOT NULL DEFAULT '',
  branchser int NOT NULL DEFAULT '0',
  brano varchar(60) NOT NULL DEFAULT '',
  coinvalue double NOT NULL DEFAULT '0',
  cometimes int NOT NULL DEFAULT '0',
  creditvalue double NOT NULL DEFAULT '0',
  hosturl varchar(150) NOT NULL DEFAULT '',
  newticket int NOT NULL DEFAULT '0',
  qrcip char(50) NOT NULL DEFAULT '',
  rate double NOT NULL DEFAULT '0',
  subcard int NOT NULL DEFAULT '0',
  url varchar(150) NOT NULL DEFAULT '',
  urlsmall char(150) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE tradecoins (
  bonus int NOT NULL DEFAULT '0',
  card_no varchar(60) NOT NULL DEFAULT '',
  credit int NOT NULL DEFAULT '0',
  kindno varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  overtime char(19) NOT NULL DEFAULT '',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT '',
  ticket double NOT NULL DEFAULT '0',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE transreport (
  bonus int NOT NULL DEFAULT '0',
  coinback int NOT NULL DEFAULT '0',
  coinfill int NOT NULL DEFAULT '0',
  credit int NOT NULL DEFAULT '0',
  freecredit int NOT NULL DEFAULT '0',
  kindno varchar(60) NOT NULL DEFAULT '',
  mach_no varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  recoins int NOT NULL DEFAULT '0',
  resubcard int NOT NULL DEFAULT '0',
  savecredit double NOT NULL DEFAULT '0',
  subcard int NOT NULL DEFAULT '0',
  takecoin int NOT NULL DEFAULT '0',
  ticket int NOT NULL DEFAULT '0',
  usecredit int NOT NULL DEFAULT '0',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
