-- Staging of the Infoterminal for one building (@objid, e.g. 000014-001): one row per person and room
-- of the staff occupancy in the current stock version of the detail occupancy (ber_id 2), with the
-- department of the occupancy and the titles of the person data.
INSERT INTO T_INFOTERMINAL2 (RAUM_ID, AKGRK, ATITK, VNAM, FNAM, PNR, LIEGOBJ, Abteilung_Kurzbezeichnung, Abteilung_Langbezeichnung)
SELECT DISTINCT T_FM_BELEGPERS.RKV_ID, T_PERSON.AKGRK, T_PERSON.ATITK, T_FM_BELEGPERS.VNAM, T_FM_BELEGPERS.FNAM, T_FM_BELEGPERS.PNR, '@objid',
       T_FM_ABTEILUNG.NAME_KURZ, T_FM_ABTEILUNG.NAME_LANG
FROM T_FM_BELEGPERS
INNER JOIN T_FM_VERSION ON T_FM_VERSION.ID = T_FM_BELEGPERS.VERSION_ID
LEFT JOIN T_FM_ABTEILUNG ON T_FM_ABTEILUNG.ID = T_FM_BELEGPERS.ABT_ID
LEFT JOIN T_PERSON ON T_PERSON.PNR = T_FM_BELEGPERS.PNR
WHERE T_FM_VERSION.BER_ID = 2 AND T_FM_VERSION.BESTAND <> 0 AND LEFT(T_FM_VERSION.RKV_ID, 6) = LEFT('@objid', 6)
  AND T_FM_BELEGPERS.RKV_ID LIKE '@objid%' AND ISNULL(T_FM_BELEGPERS.PNR, '') <> ''
