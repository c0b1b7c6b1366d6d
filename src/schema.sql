-- Schema of the program's database (cs_prinelia), created on first use when the file is missing.
CREATE TABLE acceso (
    acc_server TEXT COLLATE NOCASE, acc_dirinv TEXT COLLATE NOCASE, acc_dirped TEXT COLLATE NOCASE,
    acc_dirfac TEXT COLLATE NOCASE, acc_dirfal TEXT COLLATE NOCASE, acc_pasivo INTEGER);
-- acc_dirfac and acc_dirfal hold the "c0000" marker that each client's login replaces.
INSERT INTO acceso VALUES ('127.0.0.1', '/inventario/', '/pedidos/', '/facturas/c0000/', '/fallas/c0000/', 1);

CREATE TABLE config (
    con_id INTEGER PRIMARY KEY AUTOINCREMENT, con_nombre TEXT COLLATE NOCASE,
    con_server TEXT COLLATE NOCASE, con_login TEXT COLLATE NOCASE, con_pass TEXT,
    con_dirinv TEXT COLLATE NOCASE, con_dirped TEXT COLLATE NOCASE, con_dirfac TEXT COLLATE NOCASE,
    con_dirfal TEXT COLLATE NOCASE, con_dpp INTEGER, con_corre TEXT COLLATE NOCASE,
    con_insta TEXT COLLATE NOCASE, con_pasivo INTEGER);

CREATE TABLE pedidos (
    ped_cli INTEGER, ped_numero TEXT COLLATE NOCASE, ped_prod TEXT COLLATE NOCASE,
    ped_descrip TEXT COLLATE NOCASE, ped_cant INTEGER, ped_precio DOUBLE, ped_total DOUBLE,
    ped_pp DOUBLE, ped_iva DOUBLE, ped_fcre DATETIME, ped_fenv DATETIME, ped_enviado INTEGER,
    ped_inactivo INTEGER);

CREATE TABLE productos (
    pro_id TEXT COLLATE NOCASE PRIMARY KEY, pro_descrip TEXT COLLATE NOCASE, pro_cant INTEGER,
    pro_umanejo TEXT COLLATE NOCASE, pro_precio DOUBLE, pro_ean TEXT COLLATE NOCASE,
    pro_volumen DOUBLE, pro_iva DOUBLE, pro_regulado INTEGER, pro_minvtaxped INTEGER,
    pro_maxvtamen INTEGER, pro_multvta INTEGER, pro_tipo INTEGER, pro_combo INTEGER,
    pro_fechauc DATETIME, pro_lin TEXT COLLATE NOCASE);

CREATE TABLE lineas (lin_id TEXT COLLATE NOCASE PRIMARY KEY, lin_descrip TEXT COLLATE NOCASE);

CREATE TABLE imagenes (imag_codprod TEXT COLLATE NOCASE, imag_url TEXT);

CREATE TABLE controlados (cont_codprod TEXT COLLATE NOCASE, cont_cant INTEGER);

CREATE TABLE codbarras (bar_id TEXT COLLATE NOCASE, bar_ean TEXT COLLATE NOCASE);
