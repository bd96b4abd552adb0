-- Tables of the user collection page. Users, hospitals, menu rights, financial years,
-- cash closes and bills belong to other modules of the wider application.
CREATE TABLE IF NOT EXISTS hospital (
    mhc_code    varchar(10) PRIMARY KEY,
    mhc_desc    varchar(100) NOT NULL,
    mhc_decimal integer NOT NULL DEFAULT 2
);
CREATE TABLE IF NOT EXISTS users (
    us_code   varchar(20) PRIMARY KEY,
    us_name   varchar(100) NOT NULL,
    us_mhcode varchar(10) NOT NULL REFERENCES hospital,
    us_grpid  integer NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS menu_rights (
    mr_mhcode      varchar(10) NOT NULL,
    mr_uscode      varchar(20) NOT NULL REFERENCES users,
    mr_module      varchar(10) NOT NULL,
    cmenu_uniqueid varchar(40) NOT NULL,
    PRIMARY KEY (mr_mhcode, mr_uscode, mr_module, cmenu_uniqueid)
);
CREATE TABLE IF NOT EXISTS fin_year (
    fy_code varchar(10) PRIMARY KEY,
    fy_from date NOT NULL,
    fy_to   date NOT NULL
);
CREATE TABLE IF NOT EXISTS cash_close (
    cmc_slno        serial PRIMARY KEY,
    cmc_mhcode      varchar(10) NOT NULL,
    cmc_uscode      varchar(20) NOT NULL REFERENCES users,
    cmc_date        date NOT NULL,
    cdn_cash        numeric(14,2) NOT NULL DEFAULT 0,
    cmc_verified    char(1) NOT NULL DEFAULT 'N',
    cmc_verified_by varchar(20)
);
CREATE TABLE IF NOT EXISTS bills (
    bl_slno    serial PRIMARY KEY,
    bl_cmcslno integer NOT NULL REFERENCES cash_close,
    bl_type    varchar(40) NOT NULL,
    bl_cash    numeric(14,2) NOT NULL DEFAULT 0,
    bl_credit  numeric(14,2) NOT NULL DEFAULT 0,
    bl_cheque  numeric(14,2) NOT NULL DEFAULT 0,
    bl_card    numeric(14,2) NOT NULL DEFAULT 0,
    bl_bank    numeric(14,2) NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS user_collection (
    col_slno    serial PRIMARY KEY,
    col_docno   integer NOT NULL,
    col_mhcode  varchar(10) NOT NULL,
    col_user    varchar(20) NOT NULL REFERENCES users,
    col_uscode  varchar(20) NOT NULL REFERENCES users,
    col_date    timestamp NOT NULL,
    col_amt     numeric(14,2) NOT NULL,
    col_actamt  numeric(14,2) NOT NULL DEFAULT 0,
    col_remarks varchar(100) NOT NULL DEFAULT '',
    col_finyear varchar(10),
    col_year    integer,
    col_cancel  char(1) NOT NULL DEFAULT 'N',
    col_posted  char(1) NOT NULL DEFAULT 'N',
    col_before  text,
    col_after   text,
    cmc_slno    integer REFERENCES cash_close
);
