USE `$$$$$`;
CREATE TABLE IF NOT EXISTS tbaplikasi (versi INT NOT NULL DEFAULT 0);
INSERT INTO tbaplikasi (versi) VALUES (0);
CREATE TABLE IF NOT EXISTS tbadmin (
  username VARCHAR(100) NOT NULL PRIMARY KEY,
  password VARCHAR(255) NOT NULL DEFAULT '',
  level VARCHAR(100) NOT NULL DEFAULT '');
INSERT INTO tbadmin (username, password, level) VALUES ('admin', 'admin', 'Administrator');
CREATE TABLE IF NOT EXISTS tbdatakode (id_datakode INT NOT NULL PRIMARY KEY);
INSERT INTO tbdatakode (id_datakode) VALUES (1);
