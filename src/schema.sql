-- The database of FrmS01 (授權): serials to activate, and the payment orders already made.
-- No serial is put in: pdf_active is filled only by whoever sells the serials.
CREATE DATABASE IF NOT EXISTS pdf_print CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'pdf_print'@'localhost' IDENTIFIED BY 'pdf_print';
GRANT SELECT, INSERT, UPDATE ON pdf_print.* TO 'pdf_print'@'localhost';
USE pdf_print;
CREATE TABLE IF NOT EXISTS pdf_active (
    code VARCHAR(50) NOT NULL PRIMARY KEY,
    computername VARCHAR(100) NOT NULL DEFAULT '',
    activedat VARCHAR(10) NOT NULL DEFAULT '',
    activetim VARCHAR(6) NOT NULL DEFAULT ''
);
CREATE TABLE IF NOT EXISTS garlatix_list_tic_main (
    MerchantOrderNo VARCHAR(20) NOT NULL PRIMARY KEY
);
