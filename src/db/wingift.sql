CREATE TABLE adjust (
  date char(10) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  id varchar(60) NOT NULL DEFAULT '',
  inbooth varchar(60) NOT NULL DEFAULT '',
  inlocal varchar(60) NOT NULL DEFAULT '',
  inmach varchar(60) NOT NULL DEFAULT '',
  inmachno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  outbooth varchar(60) NOT NULL DEFAULT '',
  outlocal varchar(60) NOT NULL DEFAULT '',
  outmach varchar(60) NOT NULL DEFAULT '',
  outmachno varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE atmip (
  atmip varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  stock int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE balance (
  beusecost double NOT NULL DEFAULT '0',
  bonus int NOT NULL DEFAULT '0',
  coin double NOT NULL DEFAULT '0',
  coinval double NOT NULL DEFAULT '0',
  coinin double NOT NULL DEFAULT '0',
  coinout double NOT NULL DEFAULT '0',
  comecost double NOT NULL DEFAULT '0',
  date char(6) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  paybox double NOT NULL DEFAULT '0',
  precost double NOT NULL DEFAULT '0',
  restcost double NOT NULL DEFAULT '0',
  rtncost double NOT NULL DEFAULT '0',
  salecost double NOT NULL DEFAULT '0',
  stockcost double NOT NULL DEFAULT '0',
  talkcost double NOT NULL DEFAULT '0',
  tick int NOT NULL DEFAULT '0',
  truegift double NOT NULL DEFAULT '0',
  truemoney double NOT NULL DEFAULT '0',
  truepri double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE bmoney (
  date char(6) NOT NULL DEFAULT '',
  flno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE branch (
  branch varchar(60) NOT NULL DEFAULT '',
  branchser int NOT NULL DEFAULT '0',
  brano varchar(60) NOT NULL DEFAULT '',
  dp1date char(10) NOT NULL DEFAULT '',
  dp1over varchar(60) NOT NULL DEFAULT '',
  icissue int NOT NULL DEFAULT '0',
  icpass int NOT NULL DEFAULT '0',
  oy1month varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE cardmember (
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  extick double NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  handname varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE curr (
  ban int NOT NULL DEFAULT '0',
  currno int NOT NULL DEFAULT '0',
  logbrano varchar(60) NOT NULL DEFAULT '',
  tfloat varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE daylist (
  adjin int NOT NULL DEFAULT '0',
  adjout int NOT NULL DEFAULT '0',
  beuse int NOT NULL DEFAULT '0',
  booth varchar(60) NOT NULL DEFAULT '',
  comeback int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  prestk varchar(60) NOT NULL DEFAULT '',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0',
  untick int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE exglist (
  ban varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  exrate int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  untick int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE fgift (
  adjin int NOT NULL DEFAULT '0',
  adjout int NOT NULL DEFAULT '0',
  beuse int NOT NULL DEFAULT '0',
  booth varchar(60) NOT NULL DEFAULT '',
  comeback int NOT NULL DEFAULT '0',
  fstock int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  prestk int NOT NULL DEFAULT '0',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0',
  untick double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE handcard (
  addtick double NOT NULL DEFAULT '0',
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
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE icpaybox (
  ban varchar(60) NOT NULL DEFAULT '',
  bonus double NOT NULL DEFAULT '0',
  branch varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  coin double NOT NULL DEFAULT '0',
  cost double NOT NULL DEFAULT '0',
  date char(7) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE issue (
  booth varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  id varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE kind (
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  memo varchar(60) NOT NULL DEFAULT '',
  meno varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE logstore (
  branch varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  tickmon char(10) NOT NULL DEFAULT '',
  workmon char(10) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE machine (
  ban int NOT NULL DEFAULT '0',
  flno varchar(60) NOT NULL DEFAULT '',
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  memo varchar(60) NOT NULL DEFAULT '',
  meno varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE matstock (
  avepri double NOT NULL DEFAULT '0',
  beuse double NOT NULL DEFAULT '0',
  date char(6) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  precost double NOT NULL DEFAULT '0',
  prestk varchar(60) NOT NULL DEFAULT '',
  restcost double NOT NULL DEFAULT '0',
  returnqty double NOT NULL DEFAULT '0',
  rqty double NOT NULL DEFAULT '0',
  rtncost double NOT NULL DEFAULT '0',
  sale double NOT NULL DEFAULT '0',
  salecost double NOT NULL DEFAULT '0',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE mgift (
  adjin int NOT NULL DEFAULT '0',
  adjout int NOT NULL DEFAULT '0',
  compno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  ecomp varchar(60) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  memo varchar(60) NOT NULL DEFAULT '',
  natcode varchar(60) NOT NULL DEFAULT '',
  prestk int NOT NULL DEFAULT '0',
  restcost double NOT NULL DEFAULT '0',
  returnqty int NOT NULL DEFAULT '0',
  rqty int NOT NULL DEFAULT '0',
  rtncost double NOT NULL DEFAULT '0',
  sale int NOT NULL DEFAULT '0',
  sectick varchar(60) NOT NULL DEFAULT '',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unit varchar(60) NOT NULL DEFAULT '',
  unpri double NOT NULL DEFAULT '0',
  untick double NOT NULL DEFAULT '0',
  yesno varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE money (
  date char(10) NOT NULL DEFAULT '',
  id varchar(60) NOT NULL DEFAULT '',
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE mstock (
  adjin double NOT NULL DEFAULT '0',
  adjout double NOT NULL DEFAULT '0',
  avepri double NOT NULL DEFAULT '0',
  beuse int NOT NULL DEFAULT '0',
  comeback varchar(60) NOT NULL DEFAULT '',
  date char(6) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  prestk varchar(60) NOT NULL DEFAULT '',
  stock double NOT NULL DEFAULT '0',
  talking varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE paperout (
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  intime char(19) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  outdate char(10) NOT NULL DEFAULT '',
  paperno varchar(60) NOT NULL DEFAULT '',
  useday varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE paybox (
  ban varchar(60) NOT NULL DEFAULT '',
  bonus double NOT NULL DEFAULT '0',
  branch varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  cost double NOT NULL DEFAULT '0',
  date char(7) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE promoset (
  ban varchar(60) NOT NULL DEFAULT '',
  begdate date NOT NULL DEFAULT '1000-01-01',
  bonus int NOT NULL DEFAULT '0',
  break int NOT NULL DEFAULT '0',
  coinqty int NOT NULL DEFAULT '0',
  credit int NOT NULL DEFAULT '0',
  dayonly int NOT NULL DEFAULT '0',
  enddate date NOT NULL DEFAULT '1000-01-01',
  giftqty int NOT NULL DEFAULT '0',
  itemno varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  noallyear int NOT NULL DEFAULT '0',
  nvip int NOT NULL DEFAULT '0',
  peridok int NOT NULL DEFAULT '0',
  pointqty double NOT NULL DEFAULT '0',
  promoname varchar(60) NOT NULL DEFAULT '',
  promono varchar(60) NOT NULL DEFAULT '',
  svip int NOT NULL DEFAULT '0',
  ticketqty int NOT NULL DEFAULT '0',
  times double NOT NULL DEFAULT '0',
  vvip int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE restock (
  ban varchar(60) NOT NULL DEFAULT '',
  compno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  ecomp varchar(60) NOT NULL DEFAULT '',
  floatno varchar(60) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  qty int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE rfcardmember (
  ban varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  extick double NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  handname varchar(60) NOT NULL DEFAULT '',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE rfhandcard (
  addtick double NOT NULL DEFAULT '0',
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
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  user varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE rfloat (
  amount double NOT NULL DEFAULT '0',
  ban char(1) NOT NULL DEFAULT '',
  compno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  ecomp varchar(60) NOT NULL DEFAULT '',
  floatno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE rfsubpaybox (
  ban varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  excost double NOT NULL DEFAULT '0',
  extick int NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE spend (
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  unit varchar(60) NOT NULL DEFAULT '',
  unpri double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE statistic (
  bonus int NOT NULL DEFAULT '0',
  coin int NOT NULL DEFAULT '0',
  date char(6) NOT NULL DEFAULT '',
  giftcost double NOT NULL DEFAULT '0',
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  money double NOT NULL DEFAULT '0',
  note varchar(60) NOT NULL DEFAULT '',
  qty double NOT NULL DEFAULT '0',
  rate double NOT NULL DEFAULT '0',
  ticket int NOT NULL DEFAULT '0',
  ticksave double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE stock (
  avepri double NOT NULL DEFAULT '0',
  brqty double NOT NULL DEFAULT '0',
  brtn varchar(60) NOT NULL DEFAULT '',
  comeback int NOT NULL DEFAULT '0',
  compno varchar(60) NOT NULL DEFAULT '',
  date char(6) NOT NULL DEFAULT '',
  ecomp varchar(60) NOT NULL DEFAULT '',
  fbeuse int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  mbeuse int NOT NULL DEFAULT '0',
  precost double NOT NULL DEFAULT '0',
  prestk varchar(60) NOT NULL DEFAULT '',
  restcost double NOT NULL DEFAULT '0',
  returnqty int NOT NULL DEFAULT '0',
  rqty int NOT NULL DEFAULT '0',
  rtncost double NOT NULL DEFAULT '0',
  sale double NOT NULL DEFAULT '0',
  salecost double NOT NULL DEFAULT '0',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0',
  untick double NOT NULL DEFAULT '0',
  vbeuse int NOT NULL DEFAULT '0',
  yesno varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subdaylist (
  adjin double NOT NULL DEFAULT '0',
  adjout double NOT NULL DEFAULT '0',
  beuse int NOT NULL DEFAULT '0',
  booth varchar(60) NOT NULL DEFAULT '',
  comeback int NOT NULL DEFAULT '0',
  date char(10) NOT NULL DEFAULT '',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  prestk varchar(60) NOT NULL DEFAULT '',
  stock double NOT NULL DEFAULT '0',
  talking varchar(60) NOT NULL DEFAULT '',
  time char(8) NOT NULL DEFAULT '',
  untick int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE subpaybox (
  ban varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  cardkind varchar(60) NOT NULL DEFAULT '',
  cardno varchar(60) NOT NULL DEFAULT '',
  date char(10) NOT NULL DEFAULT '',
  excost varchar(60) NOT NULL DEFAULT '',
  extick int NOT NULL DEFAULT '0',
  fntick int NOT NULL DEFAULT '0',
  mark varchar(60) NOT NULL DEFAULT '',
  member_no varchar(60) NOT NULL DEFAULT '',
  memberno varchar(60) NOT NULL DEFAULT '',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE supp (
  comp varchar(60) NOT NULL DEFAULT '',
  compno varchar(60) NOT NULL DEFAULT '',
  ecomp varchar(60) NOT NULL DEFAULT '',
  jointer varchar(60) NOT NULL DEFAULT '',
  licno varchar(60) NOT NULL DEFAULT '',
  note varchar(60) NOT NULL DEFAULT '',
  sadd varchar(60) NOT NULL DEFAULT '',
  sfax varchar(60) NOT NULL DEFAULT '',
  sladd varchar(60) NOT NULL DEFAULT '',
  stel varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE system (
  area varchar(60) NOT NULL DEFAULT '',
  autoeaterok int NOT NULL DEFAULT '0',
  branch varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  cname varchar(60) NOT NULL DEFAULT '',
  data int NOT NULL DEFAULT '0',
  digqty int NOT NULL DEFAULT '0',
  exticket int NOT NULL DEFAULT '0',
  id varchar(60) NOT NULL DEFAULT '',
  ip varchar(60) NOT NULL DEFAULT '',
  mis2ip varchar(60) NOT NULL DEFAULT '',
  mis2user varchar(60) NOT NULL DEFAULT '',
  misip varchar(60) NOT NULL DEFAULT '',
  misuser varchar(60) NOT NULL DEFAULT '',
  pass varchar(60) NOT NULL DEFAULT '',
  password varchar(60) NOT NULL DEFAULT '',
  password2 varchar(60) NOT NULL DEFAULT '',
  uptime int NOT NULL DEFAULT '0',
  useday int NOT NULL DEFAULT '0',
  wpath varchar(150) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE teater (
  bonusin int NOT NULL DEFAULT '0',
  bonusout int NOT NULL DEFAULT '0',
  bpaperin int NOT NULL DEFAULT '0',
  bpaperout int NOT NULL DEFAULT '0',
  coinin double NOT NULL DEFAULT '0',
  coinout double NOT NULL DEFAULT '0',
  cometick int NOT NULL DEFAULT '0',
  date char(10) NOT NULL DEFAULT '',
  detick int NOT NULL DEFAULT '0',
  logbrano varchar(60) NOT NULL DEFAULT '',
  newticket int NOT NULL DEFAULT '0',
  reissue int NOT NULL DEFAULT '0',
  shorttick int NOT NULL DEFAULT '0',
  tickin int NOT NULL DEFAULT '0',
  tickout int NOT NULL DEFAULT '0',
  tpaperin int NOT NULL DEFAULT '0',
  tpaperout int NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE tickout (
  date char(10) NOT NULL DEFAULT '',
  id varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  ticket int NOT NULL DEFAULT '0',
  vtime char(19) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE tmat (
  beuse int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  precost double NOT NULL DEFAULT '0',
  prestk int NOT NULL DEFAULT '0',
  restcost double NOT NULL DEFAULT '0',
  returnqty int NOT NULL DEFAULT '0',
  rqty int NOT NULL DEFAULT '0',
  rtncost double NOT NULL DEFAULT '0',
  sale int NOT NULL DEFAULT '0',
  salecost double NOT NULL DEFAULT '0',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unit varchar(60) NOT NULL DEFAULT '',
  unpri double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE tokenpaybox (
  ban varchar(60) NOT NULL DEFAULT '',
  bonus double NOT NULL DEFAULT '0',
  branch varchar(60) NOT NULL DEFAULT '',
  brano varchar(60) NOT NULL DEFAULT '',
  coin double NOT NULL DEFAULT '0',
  cost double NOT NULL DEFAULT '0',
  date char(7) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  ticket double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE totalrate (
  bbonus int NOT NULL DEFAULT '0',
  bcoin int NOT NULL DEFAULT '0',
  bonus int NOT NULL DEFAULT '0',
  btick int NOT NULL DEFAULT '0',
  card varchar(60) NOT NULL DEFAULT '',
  coin int NOT NULL DEFAULT '0',
  date char(7) NOT NULL DEFAULT '',
  funcard varchar(60) NOT NULL DEFAULT '',
  kind varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  lottcost double NOT NULL DEFAULT '0',
  money double NOT NULL DEFAULT '0',
  paper varchar(60) NOT NULL DEFAULT '',
  prizecost double NOT NULL DEFAULT '0',
  promo int NOT NULL DEFAULT '0',
  tick int NOT NULL DEFAULT '0',
  ticket int NOT NULL DEFAULT '0',
  vipcard varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE userid (
  bonus double NOT NULL DEFAULT '0',
  code varchar(60) NOT NULL DEFAULT '',
  id varchar(60) NOT NULL DEFAULT '',
  lv01 int NOT NULL DEFAULT '0',
  lv02 int NOT NULL DEFAULT '0',
  lv03 int NOT NULL DEFAULT '0',
  lv04 int NOT NULL DEFAULT '0',
  lv05 int NOT NULL DEFAULT '0',
  lv06 int NOT NULL DEFAULT '0',
  lv07 int NOT NULL DEFAULT '0',
  lv08 int NOT NULL DEFAULT '0',
  lv09 int NOT NULL DEFAULT '0',
  lv10 int NOT NULL DEFAULT '0',
  lv11 int NOT NULL DEFAULT '0',
  lv12 int NOT NULL DEFAULT '0',
  lv13 int NOT NULL DEFAULT '0',
  lv14 int NOT NULL DEFAULT '0',
  lv15 int NOT NULL DEFAULT '0',
  lv16 int NOT NULL DEFAULT '0',
  lv17 int NOT NULL DEFAULT '0',
  lv18 int NOT NULL DEFAULT '0',
  lv19 int NOT NULL DEFAULT '0',
  lv20 int NOT NULL DEFAULT '0',
  name varchar(60) NOT NULL DEFAULT '',
  opertor varchar(60) NOT NULL DEFAULT ''
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
CREATE TABLE vmachine (
  adjin int NOT NULL DEFAULT '0',
  adjout int NOT NULL DEFAULT '0',
  beuse int NOT NULL DEFAULT '0',
  comeback int NOT NULL DEFAULT '0',
  gift varchar(60) NOT NULL DEFAULT '',
  giftno varchar(60) NOT NULL DEFAULT '',
  kindno varchar(60) NOT NULL DEFAULT '',
  logbrano varchar(60) NOT NULL DEFAULT '',
  machine varchar(60) NOT NULL DEFAULT '',
  machno varchar(60) NOT NULL DEFAULT '',
  prestk int NOT NULL DEFAULT '0',
  stock int NOT NULL DEFAULT '0',
  talking int NOT NULL DEFAULT '0',
  unpri double NOT NULL DEFAULT '0'
) ENGINE=MyISAM DEFAULT CHARSET=utf8;
