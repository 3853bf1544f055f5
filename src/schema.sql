-- The blood bank tables that the Pending Returned Bags page reads and writes.

-- Lab technician master.
CREATE TABLE lt_labtechnician (
    lt_code varchar(20) PRIMARY KEY,
    lt_name varchar(100) NOT NULL
);

-- Bag component master: one row a bag, with its issue flags (T/F).
CREATE TABLE bbcm_bagcomponent (
    bcsd_finalbagno varchar(30) PRIMARY KEY,
    bbcm_issue char(1),
    bbcm_return char(1),
    bbcm_unuseful char(1)
);

-- Component stock: one row a bag, with its issued status.
CREATE TABLE bcsd_componentstock (
    bcsd_finalbagno varchar(30) PRIMARY KEY,
    bcsd_issuedstatus char(1)
);

-- A bag that a ward returned. It is pending while brc_recvdbagstatus is null; the blood bank's
-- acceptance fills the brc_recvd* columns.
CREATE TABLE brc_bagreturn (
    brc_slno serial PRIMARY KEY,
    bcsd_finalbagno varchar(30) NOT NULL,
    brc_statuscode varchar(2) NOT NULL,
    brc_status varchar(50) NOT NULL,
    brc_remarks varchar(500),
    brc_recvdbagstatus char(1),
    brc_recvdremarks varchar(500),
    lt_code varchar(20),
    brc_markuscode varchar(20),
    mh_code varchar(20),
    brc_recvddate timestamp
);

-- The ward's note on a returned bag: wastage and thawing time of a partly used one.
CREATE TABLE brn_returnnote (
    brc_slno integer PRIMARY KEY REFERENCES brc_bagreturn,
    brn_wastageqty integer,
    brn_ffpthawinghr varchar(2),
    brn_ffpthawingmin varchar(2)
);
