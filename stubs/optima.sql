-- Stand-in for the Optima database on SQL Server: PostgreSQL tables of schema CDN with just the
-- columns that JK_OPT_Email's queries read, and a "+" operator that joins text as T-SQL does.
-- Integers become booleans implicitly in this database, as SQL Server turns 0 and 1 into bit.
CREATE SCHEMA cdn;

CREATE TABLE cdn.kontrahenci (
    knt_kntid integer PRIMARY KEY,
    knt_kod varchar(50) NOT NULL DEFAULT '',
    knt_nazwa1 varchar(255) NOT NULL DEFAULT '',
    knt_email varchar(255) NOT NULL DEFAULT ''
);

CREATE TABLE cdn.operatorzy (
    ope_opeid integer PRIMARY KEY,
    ope_nazwisko varchar(100) NOT NULL DEFAULT '',
    ope_email varchar(255) NOT NULL DEFAULT '',
    ope_telefon varchar(50) NOT NULL DEFAULT ''
);

CREATE TABLE cdn.tranag (
    trn_trnid integer PRIMARY KEY,
    trn_typdokumentu integer NOT NULL,
    trn_numerpelny varchar(50) NOT NULL DEFAULT '',
    trn_platnikid integer,
    trn_podid integer,
    trn_odbid integer,
    trn_opemodid integer,
    trn_odbemail varchar(255) NOT NULL DEFAULT '',
    trn_opis text NOT NULL DEFAULT ''
);

CREATE TABLE cdn.srszlecenia (
    srz_srzid integer PRIMARY KEY,
    srz_numerpelny varchar(50) NOT NULL DEFAULT '',
    srz_podmiotid integer,
    srz_odbid integer,
    srz_opemodid integer,
    srz_odbemail varchar(255) NOT NULL DEFAULT '',
    srz_opis text NOT NULL DEFAULT ''
);

CREATE TABLE cdn.dokrelacje (
    dor_parentid integer NOT NULL,
    dor_dokumentid integer NOT NULL
);

CREATE TABLE cdn.doknag (
    don_donid integer PRIMARY KEY,
    don_tytul varchar(255) NOT NULL DEFAULT ''
);

CREATE TABLE cdn.doknagpliki (
    dnp_dnpid integer PRIMARY KEY,
    dnp_donid integer NOT NULL
);

CREATE TABLE cdn.danebinarne (
    dab_twaid integer NOT NULL,
    dab_nazwapliku varchar(255) NOT NULL DEFAULT '',
    dab_rozmiar integer NOT NULL DEFAULT 0,
    dab_rozmiarwartosci integer NOT NULL DEFAULT 0,
    dab_wartosc bytea
);

CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);

UPDATE pg_cast SET castcontext = 'i' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
