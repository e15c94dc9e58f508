-- Tables of the Infertility surgical findings page.
CREATE TABLE IF NOT EXISTS patient (
    ptc_ptno text PRIMARY KEY,
    ptc_ptname text NOT NULL,
    ptc_sex text NOT NULL,
    ptn_yearage integer
);

CREATE TABLE IF NOT EXISTS op_consultation (
    opn_key serial PRIMARY KEY,
    ptc_ptno text NOT NULL,
    opc_visitslno text NOT NULL,
    doc_code text NOT NULL,
    usr_code text,
    opd_visitdate date NOT NULL,
    UNIQUE (ptc_ptno, opc_visitslno, doc_code)
);

-- One infertility record a consultation.
CREATE TABLE IF NOT EXISTS infertility (
    opn_key integer PRIMARY KEY REFERENCES op_consultation,
    in_husname text,
    in_husocc text,
    in_husedu text,
    in_husage text,
    in_wifename text,
    in_wifeocc text,
    in_wifeedu text,
    in_wifeage text,
    in_lap_date date,
    in_lap_utrus text,
    in_lap_utrusdata text,
    in_lap_rovary text,
    in_lap_rovarydata text,
    in_lap_lovary text,
    in_lap_lovarydata text,
    in_lap_cystectomy text,
    in_lap_lod text,
    in_lap_rtube text,
    in_lap_ltube text,
    in_lap_adhesion text,
    in_lap_endometriosis text,
    ifc_surlsother text,
    in_hys_cavity text,
    in_hys_cavitydata text,
    in_galactorhea text,
    in_hirsuitism text,
    in_bas_scan text,
    in_bas_utrus text,
    in_bas_utrysdata text,
    in_bas_rovary text,
    in_bas_rovarydata text,
    in_bas_lovary text,
    in_bas_lovarydata text,
    ifc_surbsother text
);

CREATE TABLE IF NOT EXISTS infertility_obst (
    obs_key serial PRIMARY KEY,
    opn_key integer NOT NULL REFERENCES op_consultation
);
