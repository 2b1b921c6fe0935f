-- Kit Issue schema and seed for PostgreSQL, which stands in for the original database server.
CREATE TABLE outlet (
    ou_code  varchar(10) PRIMARY KEY,
    ouc_desc varchar(100) NOT NULL,
    ouc_type char(1) NOT NULL               -- C: a CSSD store
);

CREATE TABLE kit (
    it_code       varchar(20) PRIMARY KEY,
    itc_desc      varchar(100) NOT NULL,
    mcc_stockable char(1) NOT NULL DEFAULT 'Y',
    mcc_batchrqd  char(1) NOT NULL DEFAULT 'Y'
);

-- One row per stock entry of a kit's batch at an outlet.
CREATE TABLE batch_stock (
    ou_code     varchar(10) REFERENCES outlet,
    it_code     varchar(20) REFERENCES kit,
    itc_batchno varchar(30),
    itc_docno   varchar(30),
    itd_docdt   date,
    itc_doctype varchar(10),
    itc_slno    varchar(10),
    itd_expdate date NOT NULL,
    itn_qoh     numeric(12,2) NOT NULL,
    itn_loose   integer NOT NULL DEFAULT 0,
    itn_prate   numeric(12,2) NOT NULL DEFAULT 0,
    itc_purtype varchar(10) NOT NULL DEFAULT 'P',
    itn_mrp     numeric(12,2) NOT NULL DEFAULT 0,
    itc_mrptype varchar(10) NOT NULL DEFAULT 'M',
    itn_strip   integer NOT NULL DEFAULT 1,
    su_code     varchar(10),
    itn_pack    numeric(12,2) NOT NULL DEFAULT 1,
    tx_code     varchar(10) NOT NULL DEFAULT 'NT',
    txn_salper  numeric(6,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (ou_code, it_code, itc_batchno, itc_docno, itd_docdt, itc_doctype, itc_slno)
);

CREATE SEQUENCE issue_no_seq;

CREATE TABLE issue_master (
    im_no      varchar(30) PRIMARY KEY,
    ou_code    varchar(10) NOT NULL REFERENCES outlet,
    imc_oucode varchar(10) NOT NULL REFERENCES outlet,
    imd_date   timestamp NOT NULL,
    imn_amount numeric(14,2) NOT NULL,
    usc_code   varchar(20),
    ho_code    varchar(10)
);

CREATE TABLE issue_detail (
    im_no       varchar(30) REFERENCES issue_master,
    idn_slno    integer,
    it_code     varchar(20) NOT NULL REFERENCES kit,
    itc_batchno varchar(30) NOT NULL,
    itc_docno   varchar(30),
    itd_docdt   date,
    itc_doctype varchar(10),
    itc_slno    varchar(10),
    itd_expdate date,
    idn_qty     numeric(12,2) NOT NULL,
    itn_mrp     numeric(12,2),
    idn_amount  numeric(14,2),
    PRIMARY KEY (im_no, idn_slno)
);

-- The page's search criteria use TRUNC(date) as the original server does.
CREATE FUNCTION trunc(timestamp) RETURNS date AS 'SELECT $1::date' LANGUAGE sql IMMUTABLE;

INSERT INTO outlet VALUES
    ('CSSD', 'CSSD Store', 'C'),
    ('OT1', 'Main Operation Theatre', 'W'),
    ('ICU', 'Intensive Care Unit', 'W'),
    ('LAB', 'Labour Room', 'W');

INSERT INTO kit VALUES
    ('KIT001', 'Dressing Kit', 'Y', 'Y'),
    ('KIT002', 'Delivery Kit', 'Y', 'Y'),
    ('KIT003', 'Suture Kit', 'Y', 'Y');

INSERT INTO batch_stock (ou_code, it_code, itc_batchno, itc_docno, itd_docdt, itc_doctype, itc_slno, itd_expdate, itn_qoh, itn_mrp) VALUES
    ('CSSD', 'KIT001', 'DB101', 'ST1', current_date - 20, 'STR', '1', current_date + 180, 20, 150),
    ('CSSD', 'KIT001', 'DB102', 'ST2', current_date - 10, 'STR', '1', current_date + 240, 5, 150),
    ('CSSD', 'KIT002', 'LB201', 'ST1', current_date - 20, 'STR', '2', current_date + 200, 10, 420),
    ('CSSD', 'KIT003', 'SB301', 'ST3', current_date - 5, 'STR', '1', current_date + 300, 8, 90);
