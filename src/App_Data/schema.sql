-- The study status page's tables (PostgreSQL). Loading it drops and makes them anew.
DROP TABLE IF EXISTS study_assignments, radiologists, bill_lines, bills, patients, procedures, proc_categories,
    user_proc_groups, proc_groups, users, outlets, hospitals CASCADE;

CREATE TABLE hospitals (ho_code varchar(10) PRIMARY KEY, ho_name varchar(100) NOT NULL, rad_back_days int NOT NULL DEFAULT 0);
-- ou_type 'R' is a radiology outlet; its settings are "Y" or "N".
CREATE TABLE outlets (ou_code varchar(10) PRIMARY KEY, ho_code varchar(10) NOT NULL REFERENCES hospitals, ou_type varchar(1) NOT NULL,
    order_accept_req varchar(1) NOT NULL DEFAULT 'N', show_procedure varchar(1) NOT NULL DEFAULT 'Y');
CREATE TABLE users (us_code varchar(20) PRIMARY KEY, us_name varchar(100) NOT NULL, ho_code varchar(10) NOT NULL REFERENCES hospitals);
CREATE TABLE proc_groups (pg_code varchar(10) PRIMARY KEY, pgc_desc varchar(100) NOT NULL, module varchar(10) NOT NULL);
CREATE TABLE user_proc_groups (us_code varchar(20) REFERENCES users, pg_code varchar(10) REFERENCES proc_groups, PRIMARY KEY (us_code, pg_code));
CREATE TABLE proc_categories (pc_code varchar(10) PRIMARY KEY, pcc_desc varchar(100) NOT NULL, pc_type varchar(1) NOT NULL);
CREATE TABLE procedures (pd_code varchar(10) PRIMARY KEY, pdc_desc varchar(100) NOT NULL, pg_code varchar(10) NOT NULL REFERENCES proc_groups,
    pc_code varchar(10) REFERENCES proc_categories, prodesc varchar(200), techinstns varchar(200));
-- ptc_pttype: VV (VVIP), VI (VIP), NO.
CREATE TABLE patients (pt_no varchar(20) PRIMARY KEY, ptc_name varchar(100) NOT NULL, ptc_pttype varchar(2) NOT NULL DEFAULT 'NO');
-- bmc_cacr: C cash, M complimentary, R credit, I inpatient, O OP-credit; bmc_ipopind: IP or OP; bmc_er: Y for emergency.
CREATE TABLE bills (bmc_slno int PRIMARY KEY, bm_no varchar(20) NOT NULL UNIQUE, bmd_date timestamp NOT NULL, pt_no varchar(20) NOT NULL REFERENCES patients,
    bmc_cacr varchar(1) NOT NULL, bmc_ipopind varchar(2) NOT NULL, bmc_er varchar(1) NOT NULL DEFAULT 'N', billing_remark varchar(200));
-- A study: a procedure of a bill line, done at an outlet; status Ordered or Performed; bmc_priority H for high.
CREATE TABLE bill_lines (bmc_slno int REFERENCES bills, bmc_cnt int, pd_code varchar(10) REFERENCES procedures, ou_code varchar(10) NOT NULL REFERENCES outlets,
    bmc_priority varchar(1) NOT NULL DEFAULT 'N', bdc_radorderno varchar(20), remarks varchar(200), status varchar(10) NOT NULL DEFAULT 'Ordered',
    performed_by varchar(20) REFERENCES users, performed_at timestamp, PRIMARY KEY (bmc_slno, bmc_cnt, pd_code));
CREATE TABLE radiologists (do_code varchar(10) PRIMARY KEY, doc_name varchar(100) NOT NULL, ho_code varchar(10) NOT NULL REFERENCES hospitals);
CREATE TABLE study_assignments (bmc_slno int, bmc_cnt int, pd_code varchar(10), do_code varchar(10) REFERENCES radiologists,
    PRIMARY KEY (bmc_slno, bmc_cnt, pd_code, do_code), FOREIGN KEY (bmc_slno, bmc_cnt, pd_code) REFERENCES bill_lines);
