-- Applies the chosen rough occupancy version (@version of ber_id 1 on the property of @objid) to the
-- Infoterminal rows of the building @objid that have no department from the staff occupancy.
UPDATE T_INFOTERMINAL SET Abteilung_Kurzbezeichnung = T_FM_ABTEILUNG.NAME_KURZ,
       Abteilung_Langbezeichnung = Replace(T_FM_ABTEILUNG.NAME_LANG, '<BR>', ' ')
FROM T_FM_BELEGFLAECHE
INNER JOIN T_FM_VERSION ON T_FM_VERSION.ID = T_FM_BELEGFLAECHE.VERS_ID
INNER JOIN T_FM_ABTEILUNG ON T_FM_ABTEILUNG.ID = T_FM_BELEGFLAECHE.BELEG_ID
WHERE T_FM_VERSION.VERSION = @version AND T_FM_VERSION.BER_ID = 1 AND T_FM_VERSION.RKV_ID = LEFT('@objid', 6)
  AND T_FM_BELEGFLAECHE.BER_ID = 1 AND T_FM_BELEGFLAECHE.RKV_ID = T_INFOTERMINAL.RAUM_ID
  AND T_INFOTERMINAL.RAUM_ID LIKE '@objid%' AND ISNULL(T_INFOTERMINAL.Abteilung_Kurzbezeichnung, '') = ''
