-- Stand-in for the new system's SQL Server database, in MariaDB, which stubs/SqlClient.vb reaches:
-- WebHotel's tables and procedures as the upgrade uses them, and the user sa with the password
-- that the README gives. Loaded as the server's root with: mysql < stubs/webhotel.sql
DROP DATABASE IF EXISTS WebHotel;
CREATE DATABASE WebHotel DEFAULT CHARACTER SET utf8mb4;
USE WebHotel;

CREATE TABLE sys_room_building (b_no VARCHAR(20) PRIMARY KEY, building VARCHAR(50));
CREATE TABLE sys_room_floor (fl_no INT PRIMARY KEY, floors VARCHAR(50));
CREATE TABLE sys_room_sort (rs_no VARCHAR(2) PRIMARY KEY, rs_desc VARCHAR(50), rs_desc_s VARCHAR(50),
  o_price DECIMAL(12,2) DEFAULT 0, sal_price DECIMAL(12,2) DEFAULT 0, foregift DECIMAL(12,2) DEFAULT 0,
  bed_count INT DEFAULT 0, add_bed INT DEFAULT 0, t_total DECIMAL(12,2) DEFAULT 0, t_hour DECIMAL(12,2) DEFAULT 0);
CREATE TABLE sys_rooms (r_no VARCHAR(20) PRIMARY KEY, rs_no VARCHAR(2),
  is_empty INT, is_clean INT, is_order INT, is_repair INT, is_hire INT, is_lock INT,
  b_no VARCHAR(20), fl_no INT, o_price DECIMAL(12,2) DEFAULT 0, sal_price DECIMAL(12,2) DEFAULT 0,
  foregift DECIMAL(12,2) DEFAULT 0, bed_count INT DEFAULT 0, add_bed INT DEFAULT 0,
  t_total DECIMAL(12,2) DEFAULT 0, t_hour DECIMAL(12,2) DEFAULT 0);
CREATE TABLE bill_psal_head (ono VARCHAR(30) PRIMARY KEY, order_ono VARCHAR(30), account_ono VARCHAR(30),
  team_ono VARCHAR(30), team_cno VARCHAR(30), cno VARCHAR(30), r_no VARCHAR(20), sal_price DECIMAL(12,2),
  begin_time DATETIME, end_time DATETIME, is_clock INT, t_count INT, real_end_time DATETIME,
  real_t_total DECIMAL(12,2), remark VARCHAR(200), is_end INT, is_payend INT, is_main INT, is_secrecy INT,
  is_special INT);

CREATE PROCEDURE pr_sys_room_sort_insert (p_rs_no VARCHAR(2), p_rs_desc VARCHAR(50), p_rs_desc_s VARCHAR(50),
  p_o_price DECIMAL(12,2), p_sal_price DECIMAL(12,2), p_foregift DECIMAL(12,2), p_bed_count INT, p_add_bed INT,
  p_t_total DECIMAL(12,2), p_t_hour DECIMAL(12,2), p_more INT)
  INSERT INTO sys_room_sort VALUES (p_rs_no, p_rs_desc, p_rs_desc_s, p_o_price, p_sal_price, p_foregift,
    p_bed_count, p_add_bed, p_t_total, p_t_hour);

CREATE PROCEDURE pr_sys_rooms_insert (p_r_no VARCHAR(20), p_rs_no VARCHAR(2), p_is_empty INT, p_is_clean INT,
  p_is_order INT, p_is_repair INT, p_is_hire INT, p_is_lock INT, p_b_no VARCHAR(20), p_fl_no INT,
  p_text1 VARCHAR(200), p_text2 VARCHAR(200), p_text3 VARCHAR(200), p_text4 VARCHAR(200),
  p_o_price DECIMAL(12,2), p_sal_price DECIMAL(12,2), p_foregift DECIMAL(12,2), p_bed_count INT, p_add_bed INT,
  p_t_total DECIMAL(12,2), p_t_hour DECIMAL(12,2), p_number INT, p_text VARCHAR(200))
  INSERT INTO sys_rooms VALUES (p_r_no, p_rs_no, p_is_empty, p_is_clean, p_is_order, p_is_repair, p_is_hire,
    p_is_lock, p_b_no, p_fl_no, p_o_price, p_sal_price, p_foregift, p_bed_count, p_add_bed, p_t_total, p_t_hour);

CREATE USER IF NOT EXISTS 'sa'@'localhost' IDENTIFIED BY 'WebHotel2010';
CREATE USER IF NOT EXISTS 'sa'@'127.0.0.1' IDENTIFIED BY 'WebHotel2010';
GRANT ALL ON WebHotel.* TO 'sa'@'localhost', 'sa'@'127.0.0.1';
