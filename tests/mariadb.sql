-- The database and user the ladder tests use on MariaDB (My Sql type).
CREATE DATABASE IF NOT EXISTS brladder;
CREATE USER IF NOT EXISTS 'br'@'localhost' IDENTIFIED BY 'brpass';
CREATE USER IF NOT EXISTS 'br'@'127.0.0.1' IDENTIFIED BY 'brpass';
GRANT ALL ON brladder.* TO 'br'@'localhost';
GRANT ALL ON brladder.* TO 'br'@'127.0.0.1';
