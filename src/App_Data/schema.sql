-- The chart locator's schema: patients, their chart movements and the one MRD settings row.
CREATE TABLE patient (
    ptno varchar(20) PRIMARY KEY,
    patientname varchar(100) NOT NULL,
    gender varchar(10),
    dob date,
    emrconsult char(1)
);

CREATE TABLE chartmovement (
    ptno varchar(20) NOT NULL REFERENCES patient,
    chc_type char(1) NOT NULL,
    vsc_slno varchar(20),
    chd_out timestamp NOT NULL,
    chd_in timestamp,
    cmc_checkinslno integer UNIQUE,
    location varchar(100)
);

CREATE TABLE mrdsettings (lastemrconsultation boolean NOT NULL);
INSERT INTO mrdsettings VALUES (true);
