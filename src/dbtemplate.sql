-- dbtemplate.db: awardtracker.mdb as first created, with the used lists and the saved searches.
CREATE TABLE search_queries (id INTEGER PRIMARY KEY, title TEXT COLLATE NOCASE, query TEXT, url TEXT);
CREATE TABLE bar_used (id INTEGER PRIMARY KEY, col_ten_ten TEXT COLLATE NOCASE);
CREATE TABLE cnty_used (id INTEGER PRIMARY KEY, col_cnty TEXT COLLATE NOCASE);
CREATE TABLE country_used (id INTEGER PRIMARY KEY, col_country TEXT COLLATE NOCASE);
CREATE TABLE cw_used (id INTEGER PRIMARY KEY, col_ten_ten TEXT COLLATE NOCASE);
CREATE TABLE digital_used (id INTEGER PRIMARY KEY, col_ten_ten TEXT COLLATE NOCASE);
CREATE TABLE wpx_used (id INTEGER PRIMARY KEY, col_pfx TEXT COLLATE NOCASE);
CREATE TABLE vp_used (id INTEGER PRIMARY KEY, col_ten_ten_vp TEXT COLLATE NOCASE);
CREATE TABLE mobile_used (id INTEGER PRIMARY KEY, col_ten_ten TEXT COLLATE NOCASE, col_ten_ten_vp TEXT COLLATE NOCASE);
