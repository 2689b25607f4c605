CREATE DATABASE IF NOT EXISTS #####_dbsetting;
USE #####_dbsetting;
CREATE TABLE IF NOT EXISTS tbsetting (
  id_setting INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nama_setting VARCHAR(100) NOT NULL DEFAULT '',
  kategori VARCHAR(100) NOT NULL DEFAULT '',
  nilai TEXT);
