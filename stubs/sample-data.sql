-- Sample offices, providers and patients for a start on a new machine (the stand-in loads them into a new database).
INSERT INTO offices (office_id, name, email_address) VALUES (1, 'Main Street Chiropractic', 'front@mainstreet.example');
INSERT INTO offices (office_id, name, email_address) VALUES (2, 'Riverside Clinic', NULL);
INSERT INTO providers (provider_id, first_name, last_name, email_address) VALUES (1, 'Ann', 'Baker', 'ann.baker@mainstreet.example');
INSERT INTO providers (provider_id, first_name, last_name, email_address) VALUES (2, 'Carl', 'Diaz', 'carl.diaz@mainstreet.example');
INSERT INTO providers (provider_id, first_name, last_name, email_address) VALUES (3, 'Eve', 'Fox', NULL);
INSERT INTO patient (patient_id, first_name, last_name, email_address) VALUES (1, 'Gina', 'Hall', 'gina.hall@patients.example');
INSERT INTO patient (patient_id, first_name, last_name, email_address) VALUES (2, 'Ivan', 'Jones', NULL);
