-- The tables the certificates screen reads and writes (PostgreSQL).
CREATE TABLE hospital (
    hocode text PRIMARY KEY, hospitalname text, hospitaladdress1 text, hospitaladdress2 text,
    hospitaladdress3 text, hospitaladdress4 text, hospitalemail text, mhc_digitalbill text);
CREATE TABLE appuser (usercode text PRIMARY KEY, username text);
-- A user's rights in a hospital, such as CERTPRINTRIGHT.
CREATE TABLE usermenu (hocode text, usercode text, cmenu_uniqueid text, PRIMARY KEY (hocode, usercode, cmenu_uniqueid));
CREATE TABLE doctor (
    docode text PRIMARY KEY, docname text, docqualification text, speciality text, docregno text, deptcode text);
-- A template belongs to a doctor (My Template) or to a department (My Department).
CREATE TABLE certificatetemplate (
    templateid serial PRIMARY KEY, templatename text NOT NULL, template text NOT NULL, docode text, deptcode text);
CREATE TABLE patient (
    pt_no text PRIMARY KEY, ptc_ptname text NOT NULL, ptc_sex text, ptd_dob date, marritalstatus text, occupation text,
    religion text, ptc_mobile text, ptc_email text, ptc_loadd1 text, ptc_loadd2 text, ptc_loadd3 text, ptc_nationality text);
CREATE TABLE insurance (
    insslno text PRIMARY KEY, pt_no text, insurancename text, policynumber text, policyname text,
    fromdate date, todate date, isactive boolean NOT NULL DEFAULT true);
CREATE TABLE opconsult (
    opnkey serial PRIMARY KEY, visitno text, pt_no text, docode text, visitdate date, complaints text, insuranceslno text);
CREATE TABLE diagnosis (
    pt_no text, opnkey integer, icd_level integer, icd_desc text, icd_code text, vsd_date date);
CREATE TABLE prescription (
    slno serial PRIMARY KEY, opnkey integer, genericname text, medicinename text, frequency text, period text,
    periodtypedesc text, remarks text);
CREATE TABLE certificatelog (
    logid serial PRIMARY KEY, pt_no text, templateid integer, certificatename text, certificatedate date, pagecontent text,
    docode text, prepdocode text, showsignature text, usercode text, status text, logdatetime timestamp, deletedby text);
