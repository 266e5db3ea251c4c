CREATE DATABASE IF NOT EXISTS helpdesk;
CREATE USER IF NOT EXISTS 'helpdesk'@'localhost' IDENTIFIED BY 'helpdesk';
CREATE USER IF NOT EXISTS 'helpdesk'@'127.0.0.1' IDENTIFIED BY 'helpdesk';
GRANT ALL ON helpdesk.* TO 'helpdesk'@'localhost', 'helpdesk'@'127.0.0.1';
CREATE TABLE IF NOT EXISTS helpdesk.LC (
    LCID INT AUTO_INCREMENT PRIMARY KEY,
    LCNo VARCHAR(30) NOT NULL,
    Applicant VARCHAR(100) NOT NULL,
    Beneficiary VARCHAR(100) NOT NULL,
    Amount DECIMAL(18, 2) NOT NULL,
    LCStatus INT NOT NULL,
    IsImport BOOLEAN NOT NULL
);
