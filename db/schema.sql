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

-- The platform's object tree (classid 2 property/project, 3 building, 4 floor) with the floors' DWF plans.
CREATE TABLE dbo.fmsproject (id serial PRIMARY KEY, rkv_key varchar(50), name varchar(255), classid integer, dwf varchar(500));
-- Properties and their buildings.
CREATE TABLE dbo.t_liegenschaft (liegid varchar(6) PRIMARY KEY, name varchar(255), wirtschaftskoerper varchar(255));
CREATE TABLE dbo.t_objekt (liegid varchar(6), objid varchar(3), name varchar(255), bez varchar(255), PRIMARY KEY (liegid, objid));
-- The rooms of the room book.
CREATE TABLE dbo.qrr_raum (
    id serial PRIMARY KEY, rkv_id varchar(50), tuersnr varchar(50), raumbuchnummer varchar(50), nutzung varchar(255));

-- The platform's persons and who is responsible for what (typ: Interfaces.Enumeratoren.VerantwortlichkeitsTypen).
CREATE TABLE dbo.t_person (
    pnr varchar(20) PRIMARY KEY, ident varchar(50), vnam varchar(255), fnam varchar(255), akgrk varchar(50),
    atitk varchar(50), dstnrk varchar(50), dstnrzk varchar(50));
CREATE TABLE dbo.t_verantwortlichkeit (id serial PRIMARY KEY, rkv_id varchar(50), typ integer, pnr varchar(20));

-- The RKV plan items (schema rkv), reachable as RKV.X, RKV.dbo.X and plain X. Dates are yyyyMMdd text.
CREATE TABLE rkv.t_items_area (
    id serial PRIMARY KEY, dwg_name varchar(500), gewerk_id integer, rkv_id varchar(50), hid varchar(50),
    layer varchar(255), start_date varchar(8), end_date varchar(8));
CREATE TABLE rkv.t_items_line (LIKE rkv.t_items_area INCLUDING ALL);
CREATE TABLE rkv.t_items_point (LIKE rkv.t_items_area INCLUDING ALL);
CREATE TABLE rkv.t_items_drawing_ref (
    id serial PRIMARY KEY, dwg_name varchar(500), dwf_name varchar(500), gewerk_id integer, rkv_id varchar(50),
    hid varchar(50), start_date varchar(8), end_date varchar(8));
CREATE TABLE rkv.t_items_geom (
    id integer, geom_type char(1), geom bytea, dwg_name varchar(500), gewerk_id integer, PRIMARY KEY (id, geom_type));
CREATE VIEW dbo.t_items_area AS SELECT * FROM rkv.t_items_area;
CREATE VIEW dbo.t_items_line AS SELECT * FROM rkv.t_items_line;
CREATE VIEW dbo.t_items_point AS SELECT * FROM rkv.t_items_point;
CREATE VIEW dbo.t_items_drawing_ref AS SELECT * FROM rkv.t_items_drawing_ref;
CREATE VIEW dbo.t_items_geom AS SELECT * FROM rkv.t_items_geom;
-- The current drawing references.
CREATE VIEW dbo.q_items_drawing_ref AS SELECT * FROM rkv.t_items_drawing_ref WHERE coalesce(end_date, '') = '';
-- The document proxy's index of drawings.
CREATE TABLE torterio_dox.pidx (uid serial PRIMARY KEY, hid varchar(50));

-- The document store's index and the documents' extra data; the *_geloescht tables keep moved-away
-- rows in the same column order.
CREATE TABLE dbo.ixdoc (
    id serial PRIMARY KEY, objid integer, rkv varchar(50), rkvid varchar(50), name varchar(255), label varchar(255),
    tooltip varchar(1000), path varchar(1000), ext varchar(20), type varchar(50), words varchar(1000),
    categories varchar(255), uid integer, contextid integer, hid varchar(50),
    cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.ixdoc_geloescht (LIKE dbo.ixdoc);
CREATE TABLE dbo.t_doc_ext (
    categoryid integer, wid integer, rkv_id varchar(50), docid integer, bezeichnung varchar(255), az varchar(100),
    datum_vertrag timestamp, datum_beginn timestamp, datum_ende timestamp, datum_erinnerung timestamp,
    firmenid integer, schlagwoerter varchar(1000), laufzeitvon timestamp, laufzeitbis timestamp,
    schlagwoerter2 varchar(1000));
CREATE TABLE dbo.t_doc_ext_geloescht (LIKE dbo.t_doc_ext);

-- Infoterminal rebuild: the rooms with their staff and departments that the info terminals show, and
-- the staging table of staff per room that resource sqlFillInfo2 fills.
CREATE TABLE dbo.t_infoterminal2 (
    raum_id varchar(50), akgrk varchar(50), atitk varchar(50), vnam varchar(255), fnam varchar(255), pnr varchar(20),
    liegobj varchar(50), abteilung_kurzbezeichnung varchar(255), abteilung_langbezeichnung varchar(500));
CREATE TABLE dbo.t_infoterminal (
    raum_id varchar(50), tuersnr varchar(50), raumbuchnummer varchar(50), akgrk varchar(50), atitk varchar(50),
    vnam varchar(255), fnam varchar(255), pnr varchar(20), liegobj varchar(50), abteilung_kurzbezeichnung varchar(255),
    abteilung_langbezeichnung varchar(500), raumnutzung varchar(255));

-- The platform's process events and the elevators that send them (the elevator process report).
CREATE TABLE dbo.t_pm_evroot (
    id serial PRIMARY KEY, eventsenderid integer, bereich varchar(255), statusnum integer, beschreibung varchar(1000));
CREATE TABLE dbo.t_aufzug (auto_id serial PRIMARY KEY, lift_id varchar(50), lieg_id varchar(6), art varchar(255));
-- The platform's log with its logins (uid holds the user id coded with utc_bin and the time), its users, the
-- links user to group (xid 1) and group to security policy (xid 9), and the policies (the login evaluation).
CREATE TABLE dbo.t_fm_log (date timestamp, uid bigint, utc_bin bigint, msg varchar(255), app_name varchar(50));
CREATE TABLE dbo.ixuser (id integer PRIMARY KEY, name varchar(255));
CREATE TABLE dbo.ixxtab (xid integer, id1 integer, id2 integer);
CREATE TABLE dbo.t_rkvvsecpolicy (id integer PRIMARY KEY, allowread integer, allowwrite integer);

-- The module tables whose room references the missing-room-assignment check (FFehlendeRaumzuweisung) reads:
-- detail occupancy rooms, cleaning, art and book inventory, rental area assignment ([KEY] is the room),
-- energy areas and the air spaces of the room book.
CREATE TABLE dbo.t_fm_belegpers_raum (id serial PRIMARY KEY, version_id integer, raumnr varchar(50), raumtyp varchar(50), rkv_id varchar(50), cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.t_fm_reinigung (id serial PRIMARY KEY, vers_id integer, rkv_id varchar(50), gewerk_id integer, reinkat_id integer, raum_rein_int numeric(9,2), raum_rein_int_einheit varchar(50), raum_rein_intn numeric(9,2), raum_rein_intn_einheit varchar(50), raum_rein_intn_dauer numeric(9,2), raum_rein_intn_dauereinheit varchar(50), raum_rein_intn_beschreibung varchar(1000), raum_rein_aufschlag numeric(9,2), reinber_id integer, cruid integer, crdat timestamp, chuid integer, chdat timestamp);
CREATE TABLE dbo.t_ku_inventar (id serial PRIMARY KEY, rkv_id varchar(50), bezeichnung varchar(255));
CREATE TABLE dbo.t_miet_areal_zuw (id serial PRIMARY KEY, key varchar(50), gewerk_id integer);
CREATE TABLE dbo.t_em_energieflaechen (id serial PRIMARY KEY, rkv_id varchar(50), flaeche numeric(12,2));
CREATE TABLE dbo.qrr_luftraum (id serial PRIMARY KEY, rkv_id varchar(50));
CREATE TABLE dbo.t_bu_inventar (id serial PRIMARY KEY, rkv_id varchar(50), titel varchar(255));

-- Project plan to stock (FProjekt2Bestand, DBLayer): the parking types (the detail occupancy's
-- rooms and the cleaning rows are above).
CREATE TABLE dbo.t_fm_parkplatztyp (id serial PRIMARY KEY, bez varchar(255), rkv_id varchar(50));

-- Material import (bRKVMaterialImport): the imported material slip bookings, and the accounting entries
-- that dbo.spImportAccountEntries takes them into (once per document number, position and booking date).
CREATE TABLE dbo.t_pvadw_rkv_accounting (
    id serial PRIMARY KEY, bktxt varchar(50), belnr varchar(50), buch_dat timestamp, pos_nr varchar(20), bwa varchar(20),
    mat_nr varchar(50), sgtxt varchar(255), empf varchar(255), kostl varchar(50), menge numeric(18,3),
    menge_eh varchar(20), wrbtr numeric(18,2));
CREATE TABLE dbo.t_pvadw_accounting (
    id serial PRIMARY KEY, atv_nr varchar(50), beleg_nr varchar(50), buch_dat timestamp, pos_nr varchar(20), bwa varchar(20),
    mat_nr varchar(50), text varchar(255), empf varchar(255), kosten_id varchar(50), menge numeric(18,3),
    menge_eh varchar(20), betrag numeric(18,2));
CREATE PROCEDURE dbo.spimportaccountentries() LANGUAGE sql AS $$
    INSERT INTO dbo.t_pvadw_accounting (atv_nr, beleg_nr, buch_dat, pos_nr, bwa, mat_nr, text, empf, kosten_id, menge, menge_eh, betrag)
    SELECT r.bktxt, r.belnr, r.buch_dat, r.pos_nr, r.bwa, r.mat_nr, r.sgtxt, r.empf, r.kostl, r.menge, r.menge_eh, r.wrbtr
    FROM dbo.t_pvadw_rkv_accounting r
    WHERE NOT EXISTS (SELECT 1 FROM dbo.t_pvadw_accounting a
                      WHERE a.beleg_nr = r.belnr AND a.pos_nr = r.pos_nr AND a.buch_dat = r.buch_dat)
    ORDER BY r.id;
$$;
