-- The tables, views and the procedure the plug-in's jobs use, in their plainest form.
-- SQL Server bit columns are integers here (the code compares bestand <> 0).
SET search_path = dbo, rkv, torterio_dox, public;

-- Versions of each data area (ber_id 1 rough occupancy, 2 detail occupancy, 3 area, 4 costs, 5 cleaning, 6 parking).
CREATE TABLE dbo.t_fm_version (
    id serial PRIMARY KEY, version integer, name varchar(255), beschreibung varchar(1000),
    ber_id integer, rkv_id varchar(50), rkv_len integer, bestand integer DEFAULT 0,
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);

-- Cost centres and the cost allocations that name them.
CREATE TABLE dbo.t_kosten (id varchar(50) PRIMARY KEY, beschreibung varchar(255));
CREATE TABLE dbo.t_fm_belegkosten (
    id serial PRIMARY KEY, vers_id integer, rkv_id varchar(50), gewerk_id integer, kosten_id varchar(50),
    prozent numeric(9,2), cruid integer, crdat timestamp, chuid integer, chdat timestamp);

-- Departments, and the staff, area and parking rows that reference them.
CREATE TABLE dbo.t_fm_abteilung (
    id serial PRIMARY KEY, grp_id integer, rkv_id varchar(50), name varchar(255), alt_name_kurz varchar(255),
    alt_name_lang varchar(255), kopf varchar(255), filter_dstnrk varchar(255), filter_dstnrzk varchar(255),
    direktion varchar(255), name_kurz varchar(255), name_lang varchar(500),
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.t_fm_belegpers (
    id serial PRIMARY KEY, version_id integer, rkv_id varchar(50), abt_id integer, pnr varchar(20),
    dvernr varchar(20), ident varchar(50), apfrei varchar(50), uabteilung varchar(255), funktion varchar(255),
    bemerkung varchar(1000), raumnr varchar(50), desk varchar(50), fnam varchar(255), vnam varchar(255),
    ipa_pnr varchar(20), ipa_dvernr varchar(20), ipa_dstnrk varchar(50), ipa_dstnrzk varchar(50), rkv_len integer,
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.t_fm_belegflaeche (
    id serial PRIMARY KEY, vers_id integer, rkv_id varchar(50), gewerk_id integer, ber_id integer, beleg_id integer,
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.t_fm_parkplatz (
    id serial PRIMARY KEY, version_id integer, rkv_id varchar(50), abt_id integer, pnum varchar(50), pnr varchar(20),
    dvernr varchar(20), fnam varchar(255), vnam varchar(255), ident varchar(50), dstnrk varchar(50),
    dstnrzk varchar(50), pfrei varchar(50), uabteilung varchar(255), bemerkung varchar(1000),
    kennz01 varchar(50), kennz02 varchar(50), kennz03 varchar(50),
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);

-- Display texts of the modules' fields.
CREATE TABLE dbo.t_fm_modul_beschreibungen (
    autoid serial PRIMARY KEY, modulname varchar(255), feldbeschreibung varchar(255), anzeigetext varchar(255));

-- Document categories with their folder.
CREATE TABLE dbo.t_doc_cat (categoryid integer PRIMARY KEY, category varchar(255), catdir varchar(255));
