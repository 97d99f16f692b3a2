-- Stand-in for the 2010 system's Access file: the four tables that the upgrade reads, schema only,
-- as a SQLite database that stubs/OleDb.vb opens. Made with: sqlite3 Dradatia.MDB < stubs/dradatia.sql
CREATE TABLE area (a_code TEXT, a_name TEXT);
CREATE TABLE floor (f_id INTEGER PRIMARY KEY, f_code TEXT, f_name TEXT, a_code TEXT);
CREATE TABLE RoomStyle (rs_code TEXT, rs_name TEXT, rs_price CURRENCY, rs_bednum INTEGER);
CREATE TABLE RoomNo (rn_code TEXT, f_code TEXT, rs_code TEXT, rn_state INTEGER);
