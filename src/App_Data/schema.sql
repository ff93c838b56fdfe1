-- Tables behind the insurance file attach page, with their seed rows.

CREATE TABLE hospital_settings (
    hs_ftpimagepath varchar(200) NOT NULL,
    hs_ftpusername varchar(50) NOT NULL,
    hs_ftppassword varchar(50) NOT NULL
);
-- The FTP server for patient documents: the FTP stand-in on this machine.
INSERT INTO hospital_settings VALUES ('ftp://127.0.0.1:2121', 'emrftp', 'emrftp');

-- FTP paths that some patients' documents go to instead.
CREATE TABLE scanned_file_path (
    sfn_pathid serial PRIMARY KEY,
    sfc_ftppath varchar(200),
    sfc_ftppathusname varchar(50),
    sfc_ftppathpwd varchar(50)
);
INSERT INTO scanned_file_path (sfc_ftppath, sfc_ftppathusname, sfc_ftppathpwd) VALUES ('ftp://127.0.0.1:2121/Archive', 'emrftp', 'emrftp');

CREATE TABLE patient_file_path (
    pt_no varchar(20) PRIMARY KEY,
    sfn_pathid integer NOT NULL REFERENCES scanned_file_path
);

CREATE TABLE phy_file_category (
    slno integer PRIMARY KEY,
    category_name varchar(100) NOT NULL,
    folder_name varchar(50) NOT NULL,
    parent_slno integer NOT NULL DEFAULT 0,
    is_report boolean NOT NULL DEFAULT false,
    status char(1) NOT NULL DEFAULT 'Y',
    pt_no varchar(20)
);
INSERT INTO phy_file_category (slno, category_name, folder_name, parent_slno, is_report) VALUES
    (1, 'Insurance', 'INSURANCE', 0, false),
    (2, 'Claim Forms', 'CLAIMFORM', 1, false),
    (3, 'Scanned Documents', 'SCANNED', 0, false),
    (4, 'Laboratory', 'LAB', 0, true),
    (5, 'Radiology', 'RADIOLOGY', 0, true);

-- The categories that the patient portal shows: to every portal user where user_code is null.
CREATE TABLE portal_attach_folder (
    phy_slno integer NOT NULL REFERENCES phy_file_category,
    user_code varchar(20)
);
INSERT INTO portal_attach_folder (phy_slno) VALUES (2), (3);

-- Insurance claim forms attached to patients.
CREATE TABLE ins_doc_detl (
    ins_slno serial PRIMARY KEY,
    pt_no varchar(20) NOT NULL,
    op_ip varchar(5),
    file_name varchar(260) NOT NULL,
    do_code varchar(20),
    visit_no varchar(20),
    ip_no varchar(20),
    created_on timestamp NOT NULL DEFAULT now()
);
