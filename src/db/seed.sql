-- Seed rows the program needs to start and log in (branch 001, user admin / 1234).
-- URLs and server addresses point at this machine (HTTP stand-in on 127.0.0.1:8088, SQL Server stand-in = MariaDB).
USE wingift;
INSERT INTO system (area, brano, branch, wpath, digqty, data, misip, misuser, password, mis2ip, mis2user, password2)
  VALUES ('T', '001', 'Test', '/tmp/alderix/pic', 0, 0, '127.0.0.1', 'mis', 'mis', '127.0.0.1', 'mis', 'mis');
INSERT INTO userid (id, code, name, opertor, lv01, lv02, lv03, lv04, lv05, lv06, lv07, lv08, lv09, lv10,
  lv11, lv12, lv13, lv14, lv15, lv16, lv17, lv18, lv19, lv20)
  VALUES ('admin', '1234', 'Admin', 'SUPERVISOR', 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1);
INSERT INTO logstore (brano, branch, workmon, tickmon)
  VALUES ('001', 'Test', DATE_FORMAT(CURDATE(), '%Y-%m-01'), DATE_FORMAT(CURDATE(), '%Y-%m-01'));
INSERT INTO branch (brano, branch, branchser) VALUES ('001', 'Test', 1);

USE pcoin;
INSERT INTO system (brano, branch, branchser, coinvalue, creditvalue, rate, url, hosturl, urlsmall, qrcip)
  VALUES ('001', 'Test', 1, 10, 1, 1, 'http://127.0.0.1:8088/branch', 'http://127.0.0.1:8088/central',
  'http://127.0.0.1:8088/small', 'http://127.0.0.1:8088');

USE vipcard;
INSERT INTO branch (brano, branchser, branchip) VALUES ('001', '1', '127.0.0.1');
