-- The tables and columns that the screens' SQL and the designers' ZColumnName name,
-- the vendor rows and the combo box definitions that swComboBox.LoadComboBox reads.
-- Plain SQL that SQL Server and SQLite both take.
CREATE TABLE offices (office_id INT PRIMARY KEY, name VARCHAR(100), email_address VARCHAR(100));
CREATE TABLE providers (provider_id INT PRIMARY KEY, first_name VARCHAR(50), last_name VARCHAR(50), email_address VARCHAR(100));
CREATE TABLE patient (patient_id INT PRIMARY KEY, first_name VARCHAR(50), last_name VARCHAR(50), email_address VARCHAR(100));
CREATE TABLE online_vendor (vendor_id INT PRIMARY KEY, vendor_name VARCHAR(50));
CREATE TABLE online_interfaces (online_interface_id INT PRIMARY KEY, office_id INT, provider_id INT, vendor_id INT,
  provider_user_name VARCHAR(50), provider_user_password VARCHAR(50), email VARCHAR(100), physiotec_id VARCHAR(50), phone VARCHAR(50));
CREATE TABLE combobox_definitions (combobox_id INT PRIMARY KEY, definition_sql VARCHAR(500));
INSERT INTO online_vendor (vendor_id, vendor_name) VALUES (1, '3DRX');
INSERT INTO online_vendor (vendor_id, vendor_name) VALUES (2, 'Physiotec');
INSERT INTO online_vendor (vendor_id, vendor_name) VALUES (3, 'TouchSMS');
INSERT INTO online_vendor (vendor_id, vendor_name) VALUES (4, 'Twilio');
INSERT INTO combobox_definitions (combobox_id, definition_sql) VALUES (5, 'SELECT provider_id, CONCAT(last_name, '', '', first_name) AS provider_name FROM providers ORDER BY last_name, first_name');
INSERT INTO combobox_definitions (combobox_id, definition_sql) VALUES (6, 'SELECT office_id, name FROM offices ORDER BY name');
INSERT INTO combobox_definitions (combobox_id, definition_sql) VALUES (49, 'SELECT vendor_id, vendor_name FROM online_vendor ORDER BY vendor_id');
