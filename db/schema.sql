-- Tables of the radiology result verification screen; safe to run again.
CREATE TABLE IF NOT EXISTS hospital (
    ho_code varchar(10) PRIMARY KEY,
    mhc_showveri_dronly varchar(1) NOT NULL DEFAULT 'N',
    rad_backdays integer NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS outlet (
    outlet_code varchar(10) PRIMARY KEY,
    ho_code varchar(10) NOT NULL,
    module varchar(5) NOT NULL
);
CREATE TABLE IF NOT EXISTS rad_parameter (
    ho_code varchar(10) NOT NULL,
    outlet_code varchar(10) NOT NULL,
    order_accept_result_entry varchar(1) NOT NULL DEFAULT 'Y',
    PRIMARY KEY (ho_code, outlet_code)
);
CREATE TABLE IF NOT EXISTS app_user (
    us_code varchar(20) PRIMARY KEY,
    do_code varchar(20)
);
CREATE TABLE IF NOT EXISTS user_procedure_group (
    module varchar(5) NOT NULL,
    us_code varchar(20) NOT NULL,
    pg_code varchar(10) NOT NULL,
    pgc_desc varchar(100) NOT NULL,
    PRIMARY KEY (module, us_code, pg_code)
);
CREATE TABLE IF NOT EXISTS procedure_category (
    pc_code varchar(10) PRIMARY KEY,
    pcc_desc varchar(100) NOT NULL,
    pc_type varchar(1) NOT NULL
);
CREATE TABLE IF NOT EXISTS user_menu (
    ho_code varchar(10) NOT NULL,
    us_code varchar(20) NOT NULL,
    module varchar(5) NOT NULL,
    cmenu_uniqueid varchar(50) NOT NULL
);
CREATE TABLE IF NOT EXISTS pacs_settings (
    pacs_link varchar(200) NOT NULL DEFAULT '',
    pacs_link_format varchar(20) NOT NULL DEFAULT '',
    pacs_username varchar(50) NOT NULL DEFAULT '',
    pacs_password varchar(50) NOT NULL DEFAULT ''
);
-- One row a scan: the bill line, its patient and the result waiting for verification.
CREATE TABLE IF NOT EXISTS rad_result (
    scan_no varchar(20) PRIMARY KEY,
    outlet_code varchar(10) NOT NULL,
    pg_code varchar(10) NOT NULL,
    pc_code varchar(10) NOT NULL,
    pd_code varchar(10) NOT NULL,
    pdc_desc varchar(100) NOT NULL,
    pt_no varchar(20) NOT NULL,
    ptc_name varchar(100) NOT NULL,
    bm_no varchar(20) NOT NULL,
    bmd_date timestamp NOT NULL,
    bmc_slno integer NOT NULL,
    bmc_cnt integer NOT NULL DEFAULT 1,
    bmc_cacr varchar(1) NOT NULL DEFAULT 'C',
    bmc_ipopind varchar(2) NOT NULL DEFAULT 'OP',
    bmc_priority varchar(1) NOT NULL DEFAULT 'N',
    bmc_er varchar(1) NOT NULL DEFAULT 'N',
    bmc_mlc varchar(1) NOT NULL DEFAULT 'N',
    bmc_donor varchar(1) NOT NULL DEFAULT 'N',
    bdc_radorderno varchar(20) NOT NULL DEFAULT '',
    doc_name varchar(100) NOT NULL DEFAULT '',
    tsc_urgent varchar(1) NOT NULL DEFAULT 'N',
    ptc_pttype varchar(2) NOT NULL DEFAULT '',
    src_priliminary varchar(1) NOT NULL DEFAULT 'N',
    scan_checked varchar(1) NOT NULL DEFAULT 'N',
    infectstatus varchar(2) NOT NULL DEFAULT '',
    insured varchar(1) NOT NULL DEFAULT 'N',
    prodesc varchar(500),
    techinstns varchar(500),
    remarks varchar(500),
    billingremark varchar(500),
    blockuser varchar(20),
    src_linkedbmcslno varchar(50),
    src_linkedbmccnt varchar(50),
    src_linkedpdcode varchar(50),
    src_verified varchar(1) NOT NULL DEFAULT 'N',
    src_verifiedby varchar(20),
    src_verifiedon timestamp
);
