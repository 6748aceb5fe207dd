-- Server tables of the registrations grid (009 frmGridRegistration): database, user and password as its connection
-- string names them; the server address is the setting RegistrationServer (Start.exe.config: 127.0.0.1).
-- Loaded as root into the local MariaDB (README, .ci/run). One made-up row so the grid shows something.
CREATE DATABASE IF NOT EXISTS LORVATRO CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'LORVATRO'@'127.0.0.1' IDENTIFIED BY '<password>';
CREATE USER IF NOT EXISTS 'LORVATRO'@'localhost' IDENTIFIED BY '<password>';
GRANT ALL PRIVILEGES ON LORVATRO.* TO 'LORVATRO'@'127.0.0.1';
GRANT ALL PRIVILEGES ON LORVATRO.* TO 'LORVATRO'@'localhost';
USE LORVATRO;
CREATE TABLE IF NOT EXISTS LORVATRO_XMLTransmitter_registration (
  ID int PRIMARY KEY,
  TXTNAME varchar(255), TXTORGANIZATION varchar(255), TXTADDRESS varchar(255), TXTCITY varchar(255),
  TXTZIP varchar(50), TXTPHONE varchar(100), TXTEMAIL varchar(255),
  LORVATRO1 varchar(1000), LORVATRO2 varchar(1000), LORVATRO3 varchar(1000),
  LICENCE varchar(100), MODUL varchar(10), PRODUCT varchar(100)
);
CREATE TABLE IF NOT EXISTS LORVATRO_XMLTransmitter_NOTES (
  LORVATRO_DATE datetime, LORVATRO_NOTE text, LORVATRO_URGENT int, LORVATRO_FROM varchar(255)
);
INSERT IGNORE INTO LORVATRO_XMLTransmitter_registration VALUES
  (1, 'Jana Example', 'Example Ltd.', 'Main Street 1', 'Sample Town', '00000', '+000 000 000', 'jana@example.org',
   '', '', '', 'XMLTR', '0', 'Office');
