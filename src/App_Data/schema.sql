CREATE TABLE hospital (mh_code VARCHAR(20) PRIMARY KEY, mhc_desc VARCHAR(100) NOT NULL, mh_active CHAR(1) NOT NULL);
CREATE TABLE speciality (spc_code VARCHAR(20) PRIMARY KEY, spc_desc VARCHAR(100) NOT NULL);
CREATE TABLE department (dpc_code VARCHAR(20) PRIMARY KEY, dpc_desc VARCHAR(100) NOT NULL);
CREATE TABLE doctor (doc_code VARCHAR(20) PRIMARY KEY, doc_name VARCHAR(100) NOT NULL, doc_qual VARCHAR(100),
    spc_code VARCHAR(20) REFERENCES speciality, dpc_code VARCHAR(20) REFERENCES department);
CREATE TABLE doctor_multi (doc_code VARCHAR(20) REFERENCES doctor, mh_code VARCHAR(20) REFERENCES hospital,
    PRIMARY KEY (doc_code, mh_code));
