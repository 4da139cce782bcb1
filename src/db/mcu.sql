-- The main database (Form1.CONN): the tables and columns that the program reads and writes.
CREATE OPERATOR + (leftarg = text, rightarg = text, function = textcat);

CREATE TABLE s_sen (
    mcu_no varchar(20), mcu_mk varchar(20), mcu_dh varchar(10), mcu_index varchar(50),
    cgq_type varchar(50), cgq_wz varchar(50), cgq_min double precision, cgq_max double precision,
    cgq_k1 double precision, cgq_k2 double precision, cgq_k3 double precision, cgq_k4 double precision,
    cgq_k5 double precision, cgq_a double precision, cgq_b double precision, cgq_t0 double precision,
    cgq_dw varchar(20), bz varchar(200));
CREATE TABLE s_mcu (mcu_no varchar(20), c_cyzq varchar(20), c_zbzq varchar(20));
CREATE TABLE s_mcu_name (mcu_no varchar(20), name varchar(100), pnum varchar(50));
CREATE TABLE s_ttable (mcu_no varchar(50), d_table varchar(100), d_position integer);
CREATE TABLE s_data (
    mcu_no varchar(20), mcu_mk varchar(20), mcu_dh varchar(10), d_time timestamp, b_time timestamp,
    d_wd double precision, d_value double precision, d_yx varchar(20), d_d double precision,
    d_dw varchar(20), d_gnm varchar(10));
CREATE TABLE s_data_kgn (
    mcu_no varchar(20), mcu_mk varchar(20), mcu_dh varchar(10), d_time timestamp,
    d_t double precision, d_w double precision, d_yx varchar(20), d_kg varchar(40));
CREATE TABLE s_data_38 (
    mcu_no varchar(20), mcu_mk varchar(20), mcu_dh varchar(10), d_time timestamp, b_time timestamp,
    d_wd double precision, d_value double precision);
CREATE TABLE s_rain (mcu_no varchar(20), d_time timestamp, d_rain double precision, d_acc double precision);
CREATE TABLE s_lon_lat (mcu_no varchar(20), d_time timestamp, lat double precision, lon double precision);
CREATE TABLE mcu_sta (mcu_no varchar(20), time timestamp, v double precision, t double precision, line varchar(20));
CREATE TABLE s_data_sta (
    mcu_no varchar(20), d_time timestamp, name varchar(100), line varchar(20), d_v double precision,
    d_ai double precision, d_fl double precision, d_sig double precision);
CREATE TABLE s_bw (t timestamp, bw text);
CREATE TABLE s_mcu_rw (mcu_no varchar(20), statime timestamp, endtime timestamp, zq integer, rw integer);
CREATE TABLE s_user (u_name varchar(10) UNIQUE, u_password varchar(20), qx integer, state integer, bz varchar(200));

INSERT INTO s_user (u_name, u_password, qx, state, bz) VALUES ('admin', '888', 1, 1, '管理员');
