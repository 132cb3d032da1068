-- Schema of the pharmacy store's quotation linking (PostgreSQL 15).
-- Column names follow the program's convention: table prefix, then C for text or N for numbers.

CREATE TABLE hospital (
    ho_code              varchar(10) PRIMARY KEY,
    hoc_name             varchar(100) NOT NULL,
    hon_decimal          integer,
    hon_inventorydecimal integer
);

-- A store with its parameters: psc_quotbasedonofferitem Y links supplier offers;
-- psn_quotmanufwise N supplier quotations, S supplier and manufacturer quotations, Y manufacturer-wise.
CREATE TABLE store (
    st_code                  varchar(10) PRIMARY KEY,
    stc_name                 varchar(100) NOT NULL,
    ho_code                  varchar(10) NOT NULL REFERENCES hospital,
    psc_quotbasedonofferitem char(1) NOT NULL DEFAULT 'N',
    psn_quotmanufwise        char(1) NOT NULL DEFAULT 'N'
);

CREATE TABLE item (
    it_code  varchar(20) PRIMARY KEY,
    itc_desc varchar(200) NOT NULL
);

CREATE TABLE supplier (
    su_code  varchar(20) PRIMARY KEY,
    suc_name varchar(200) NOT NULL
);

CREATE TABLE manufacturer (
    mf_code   varchar(20) PRIMARY KEY,
    manu_name varchar(200) NOT NULL
);

-- txc_freeqtytax: Y tax on quantity and free quantity, F on the free quantity only.
CREATE TABLE tax (
    tx_code        varchar(10) PRIMARY KEY,
    txc_desc       varchar(100) NOT NULL,
    txn_mrpper     numeric(8,2) NOT NULL DEFAULT 0,
    txn_purper     numeric(8,2) NOT NULL DEFAULT 0,
    txc_freeqtytax char(1)
);

CREATE TABLE indent (
    inc_slno varchar(20) PRIMARY KEY,
    in_no    varchar(20) NOT NULL,
    st_code  varchar(10) NOT NULL REFERENCES store,
    ind_date date NOT NULL
);

-- itc_status: P pending, O ordered, C cancelled.
CREATE TABLE indentline (
    itn_slno          serial PRIMARY KEY,
    inc_slno          varchar(20) NOT NULL REFERENCES indent,
    it_code           varchar(20) NOT NULL REFERENCES item,
    inn_ordqty        numeric(12,3) NOT NULL,
    inn_rate          numeric(14,4),
    itn_reminlvl      numeric(12,3),
    itn_remedlvl      numeric(12,3),
    itn_remaxlvl      numeric(12,3),
    itn_reorderqty    numeric(12,3),
    itn_qoh           numeric(12,3),
    pha_stock         numeric(12,3),
    itc_status        char(1) NOT NULL DEFAULT 'P',
    itc_cancelremarks varchar(500),
    itn_cancelqty     numeric(12,3),
    quc_slno          varchar(20),
    su_code           varchar(20) REFERENCES supplier
);

CREATE SEQUENCE quotation_no;

-- A quotation from a supplier (su_code) or a manufacturer (mf_code), valid from quc_date to quc_expirydate.
CREATE TABLE quotation (
    quc_slno        varchar(20) PRIMARY KEY DEFAULT nextval('quotation_no')::text,
    qu_no           varchar(20) NOT NULL,
    su_code         varchar(20) REFERENCES supplier,
    mf_code         varchar(20) REFERENCES manufacturer,
    quc_date        date NOT NULL,
    quc_expirydate  date NOT NULL,
    quc_type        char(1),
    quc_purtype     varchar(10),
    quc_fretype     varchar(10),
    quc_usercode    varchar(20),
    quc_mhcode      varchar(10),
    st_code         varchar(10),
    qun_totalamount numeric(14,4)
);

CREATE TABLE quotationline (
    qun_slno      serial PRIMARY KEY,
    quc_slno      varchar(20) NOT NULL REFERENCES quotation,
    it_code       varchar(20) NOT NULL REFERENCES item,
    qun_rate      numeric(14,4) NOT NULL,
    qun_qty       numeric(12,3),
    qun_freeqty   numeric(12,3),
    qun_disper    numeric(8,2),
    qun_disamt    numeric(14,4),
    tx_code       varchar(10) REFERENCES tax,
    qun_netamount numeric(14,4),
    quc_taxonmrp  char(1),
    qun_taxamount numeric(14,4),
    qun_mrp       numeric(14,4)
);

-- A supplier's offer for an item, current from so_fromdate to so_todate.
CREATE TABLE supplieroffer (
    son_slno     serial PRIMARY KEY,
    ho_code      varchar(10) NOT NULL REFERENCES hospital,
    it_code      varchar(20) NOT NULL REFERENCES item,
    su_code      varchar(20) NOT NULL REFERENCES supplier,
    tx_code      varchar(10) REFERENCES tax,
    itn_qty      numeric(12,3),
    itn_free     numeric(12,3),
    itn_prate    numeric(14,4),
    itn_actprate numeric(14,4),
    itn_strip    numeric(12,3),
    itn_pack     numeric(12,3),
    so_fromdate  date NOT NULL,
    so_todate    date NOT NULL
);

CREATE TABLE purchaseline (
    pdn_slno serial PRIMARY KEY,
    it_code  varchar(20) NOT NULL REFERENCES item,
    su_code  varchar(20) REFERENCES supplier,
    pdn_date date NOT NULL,
    pdn_rate numeric(14,4),
    pdn_free numeric(12,3)
);

CREATE SEQUENCE purchaseorder_no;

CREATE TABLE purchaseorder (
    orc_slno   varchar(20) PRIMARY KEY DEFAULT nextval('purchaseorder_no')::text,
    or_no      varchar(20) NOT NULL,
    or_date    date NOT NULL,
    su_code    varchar(20) REFERENCES supplier,
    st_code    varchar(10) NOT NULL REFERENCES store,
    orc_mhcode varchar(10)
);

CREATE TABLE orderline (
    orn_slno       serial PRIMARY KEY,
    orc_slno       varchar(20) NOT NULL REFERENCES purchaseorder,
    inc_slno       varchar(20),
    in_no          varchar(20),
    itn_slno       integer REFERENCES indentline,
    ind_date       date,
    it_code        varchar(20) NOT NULL REFERENCES item,
    quc_slno       varchar(20) REFERENCES quotation,
    qu_no          varchar(20),
    orn_qty        numeric(12,3),
    inn_qty        numeric(12,3),
    inn_rate       numeric(14,4),
    pdn_rate       numeric(14,4),
    orn_manual     integer,
    orn_free       numeric(12,3),
    itn_qoh        numeric(12,3),
    itn_remaxlvl   numeric(12,3),
    itn_remedlvl   numeric(12,3),
    itn_reminlvl   numeric(12,3),
    itn_reorderqty numeric(12,3),
    pha_stock      numeric(12,3)
);
