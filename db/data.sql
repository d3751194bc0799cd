-- Sample data, dates relative to today. Reloading it starts every run alike.
USE patientportal;
DELETE FROM PACKAGEBOOKING; DELETE FROM PACKAGE; DELETE FROM PORTALMEMBER; DELETE FROM PORTALUSER;
DELETE FROM SALUTATION; DELETE FROM MULTIHOSPITAL; DELETE FROM HOSPITAL;

INSERT INTO HOSPITAL VALUES ('MH01');
INSERT INTO MULTIHOSPITAL VALUES ('MH01', 'City General Hospital', 'Y'), ('MH02', 'Lakeside Hospital', 'Y'),
    ('MH03', 'Old Town Clinic', 'N');
INSERT INTO SALUTATION VALUES (1, 'Mr.'), (2, 'Mrs'), (3, 'Baby.');
INSERT INTO PORTALUSER VALUES (1, 'John Smith'), (2, 'Other User'), (3, 'Unlinked User');

-- User 1: a registered patient, a new member (PT_NO 'M11') and an inactive link.
INSERT INTO PORTALMEMBER VALUES (10, 1, 'MH01000010', 1, 'JOHN SMITH', 1), (11, 1, NULL, 2, 'MARY SMITH', 1),
    (12, 1, 'MH01000012', 3, 'OLD LINK', 0),
    (20, 2, 'MH01000020', 1, 'PETER OTHER', 1),
    (30, 3, 'MH01000030', 1, 'GONE PATIENT', 0);
INSERT INTO PACKAGE VALUES (1, 'MASTER HEALTH CHECK'), (2, 'cardiac screening'), (3, 'Diabetic Care');

INSERT INTO PACKAGEBOOKING VALUES
    (101, 501, 'MH01', 10, 1, CURDATE(), 'N', ''),
    (102, 502, 'MH01', 11, 2, CURDATE() - INTERVAL 1 DAY, 'N', ''),
    (103, 503, 'MH01', 10, 3, CURDATE() - INTERVAL 10 DAY, 'N', ''),
    (104, 504, 'MH01', 11, 1, CURDATE() - INTERVAL 2 DAY, 'Y', ''),
    (105, 505, 'MH01', 10, 2, CURDATE(), 'N', 'BL'),
    (108, 508, 'MH01', 11, 3, CURDATE() - INTERVAL 3 DAY, 'N', ''),
    (106, 506, 'MH02', 10, 3, CURDATE(), 'N', ''),
    (107, 507, 'MH02', 11, 1, CURDATE() - INTERVAL 20 DAY, 'N', 'BL'),
    (201, 601, 'MH01', 20, 1, CURDATE(), 'N', ''),
    (301, 701, 'MH01', 30, 1, CURDATE(), 'N', '');
