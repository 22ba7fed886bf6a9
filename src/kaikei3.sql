-- Common database of kaikei3: the account table and the program's database user.
-- kaikeinendo and lastused are created by the program on its first start (Form2).
SET NAMES utf8mb4;
CREATE DATABASE IF NOT EXISTS kaikei3 DEFAULT CHARACTER SET sjis;
USE kaikei3;
CREATE TABLE IF NOT EXISTS kanjokamoku (
  kaikei CHAR(1) not null,
  kanjo CHAR(1) not null,
  kamoku CHAR(2) not null,
  code CHAR(4) not null,
  kamokumei VARCHAR(40) not null,
  zeimutenkisaki VARCHAR(40) default null,
  CD VARCHAR(10) default null,
  PRIMARY KEY (code)
) CHARSET=sjis;
-- The accounts the program itself names, for each division d: d001 損益, d002 残高, d101 現金,
-- d301 元入金, d401 減価償却費. Further accounts come in through the account import.
INSERT IGNORE INTO kanjokamoku VALUES
  ('1', '0', '01', '1001', '損益', '', ''),
  ('1', '0', '02', '1002', '残高', '', ''),
  ('1', '1', '01', '1101', '現金', '', ''),
  ('1', '3', '01', '1301', '元入金', '', ''),
  ('1', '4', '01', '1401', '減価償却費', '', ''),
  ('2', '0', '01', '2001', '損益', '', ''),
  ('2', '0', '02', '2002', '残高', '', ''),
  ('2', '1', '01', '2101', '現金', '', ''),
  ('2', '3', '01', '2301', '元入金', '', ''),
  ('2', '4', '01', '2401', '減価償却費', '', ''),
  ('3', '0', '01', '3001', '損益', '', ''),
  ('3', '0', '02', '3002', '残高', '', ''),
  ('3', '1', '01', '3101', '現金', '', ''),
  ('3', '3', '01', '3301', '元入金', '', ''),
  ('3', '4', '01', '3401', '減価償却費', '', '');
CREATE USER IF NOT EXISTS 'kaikei3'@'localhost' IDENTIFIED BY 'kaikei3';
GRANT ALL PRIVILEGES ON *.* TO 'kaikei3'@'localhost';
