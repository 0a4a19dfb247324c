-- Sample data: one hospital (MH01), admissions dated relative to the day the database is made.
INSERT INTO IP_PARAM VALUES ('MH01', 'Y', 48);
INSERT INTO NURSING_STATION VALUES ('NS01', 'General Ward Station', 'MH01'), ('NS02', 'ICU Station', 'MH01');
INSERT INTO ROOM_CATEGORY VALUES ('RC01', 'Ward'), ('RC02', 'Private'), ('RC03', 'Critical Care');
INSERT INTO ROOM_TYPE VALUES ('RT01', 'General Ward', 'N', 'MH01'), ('RT02', 'Private Room', 'N', 'MH01'), ('RT03', 'ICU', 'Y', 'MH01');
INSERT INTO ROOM VALUES ('RM101', 'Ward 101', 'RT01', 'RC01', 'NS01', 'MH01'), ('RM102', 'Room 102', 'RT02', 'RC02', 'NS01', 'MH01'),
    ('RM103', 'Room 103', 'RT02', 'RC02', 'NS01', 'MH01'), ('RM201', 'ICU 201', 'RT03', 'RC03', 'NS02', 'MH01');
INSERT INTO BED VALUES ('BD01', 'W101-A', 'RM101', 'N', 'O', 'MH01'), ('BD02', 'W101-B', 'RM101', 'N', 'O', 'MH01'),
    ('BD03', 'W101-C', 'RM101', 'N', 'V', 'MH01'), ('BD04', 'R102', 'RM102', 'N', 'O', 'MH01'),
    ('BD05', 'R103-S', 'RM103', 'Y', 'O', 'MH01'), ('BD06', 'ICU-1', 'RM201', 'N', 'V', 'MH01');
INSERT INTO DOCTOR VALUES ('DR01', 'Anita Rao'), ('DR02', 'Vikram Menon');
INSERT INTO PATIENT VALUES ('PT1001', 'ravi kumar', 'M', '1980-03-15 00:00:00'), ('PT1002', 'meera nair', 'F', '1992-07-04 00:00:00'),
    ('PT1003', 'joseph thomas', 'M', '1955-11-20 00:00:00'), ('PT1004', 'lakshmi iyer', 'F', '2001-01-30 00:00:00');
INSERT INTO PACKAGE VALUES ('PK01', 'Knee Replacement Package');
INSERT INTO PACKAGE_ROOM VALUES ('PK01', 'RT02', 3), ('PK01', 'RT03', 1);
INSERT INTO IP_ADMISSION VALUES
    ('IP001', 'PT1001', datetime('now', 'localtime', '-3 days', 'start of day', '+9 hours'), 'DR01', NULL, 'A', NULL, 'MH01'),
    ('IP002', 'PT1002', datetime('now', 'localtime', '-4 days', 'start of day', '+10 hours'), 'DR02', 'PK01', 'A', NULL, 'MH01'),
    ('IP003', 'PT1003', datetime('now', 'localtime', '-1 days', 'start of day', '+8 hours'), 'DR01', NULL, 'A', NULL, 'MH01'),
    ('IP004', 'PT1004', datetime('now', 'localtime', '-10 days', 'start of day', '+9 hours'), 'DR02', NULL, 'D', datetime('now', 'localtime', '-5 days', 'start of day', '+11 hours'), 'MH01');
INSERT INTO ROOM_ALLOCATION (IP_NO, BD_CODE, RT_CODE, RC_CODE, RMC_NURSTATION, RMC_OCCUPBY, RMD_OCCUPDATE, RMD_RELESEDATE, PK_CODE, RMC_RENTTYPE, MH_CODE) VALUES
    ('IP001', 'BD01', 'RT01', 'RC01', 'General Ward Station', 'P', datetime('now', 'localtime', '-3 days', 'start of day', '+9 hours'), NULL, NULL, 'N', 'MH01'),
    ('IP002', 'BD04', 'RT02', 'RC02', 'General Ward Station', 'P', datetime('now', 'localtime', '-4 days', 'start of day', '+10 hours'), NULL, 'PK01', 'N', 'MH01'),
    ('IP003', 'BD05', 'RT02', 'RC02', 'General Ward Station', 'P', datetime('now', 'localtime', '-1 days', 'start of day', '+8 hours'), NULL, NULL, 'N', 'MH01'),
    ('IP003', 'BD02', 'RT01', 'RC01', 'General Ward Station', 'B', datetime('now', 'localtime', '-1 days', 'start of day', '+9 hours'), NULL, NULL, 'N', 'MH01'),
    ('IP004', 'BD03', 'RT01', 'RC01', 'General Ward Station', 'P', datetime('now', 'localtime', '-10 days', 'start of day', '+9 hours'), datetime('now', 'localtime', '-5 days', 'start of day', '+11 hours'), NULL, 'N', 'MH01');
INSERT INTO USERS VALUES ('U01', 'Nurse Asha', 'MH01'), ('U02', 'Nurse Binu', 'MH01');
INSERT INTO USER_MENU VALUES ('U01', 'NS', 'BEDSHFTALLBEDLIST', 'N', 'MH01'), ('U01', 'IP', 'BEDSHIFTING', 'Y', 'MH01');
