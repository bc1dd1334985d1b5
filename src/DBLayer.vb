' Copies planning data from one project key into versions of another key, one area at a time, and
' lists the projects that can be picked. Each Insert method first settles the target version:
' VersID -1 makes InsertVersion create the next version, while any other id makes the matching
' Delete method ask the user and clear that version's rows. Only then are the source rows, as read
' by GetProjektsdatenByTabelle, written one by one through InsertUpateManager, with each rkv_id
' rewritten by PlanungsID2BestandsID. Person and parking rows also carry a department, which
' AbteilungVorhanden looks for under the target key and InsertABTID copies when no match exists.
Imports System.Windows.Forms
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.LogHandler

''' <summary>
''' These are shared helpers for copying planning data into existing projects. Every method
''' catches its own exceptions and logs or shows them. Failures come back as False or Nothing,
''' except from the version, department and delete helpers, which throw them on to the copy.
''' </summary>
Public Class DBLayer

    Private m_ds As TORTERIODataSource

    ''' <summary>
    ''' Lists the project plans whose key has exactly six characters and whose classid is 2, ordered
    ''' by name. When loadAll is False, only keys beginning with P are kept. On failure the error is
    ''' logged and the function returns Nothing.
    ''' </summary>
    Public Shared Function GetProjektsplaene(ds As TORTERIODataSource, loadAll As Boolean) As DataTable
        Try
            ' bezeichnung joins the name and the key for display, so name "Haus A" with key
            ' "P12345" gives "Haus A (P12345)".
            Dim query = "select rkv_key,name,name + ' (' + rkv_key + ')' as bezeichnung from fmsproject" & vbCrLf
            query &= " where len(rkv_key) = 6 and classid=2 " & vbCrLf
            If Not loadAll Then
                query &= "  and left(rkv_key,1) ='P'" & vbCrLf
            End If
            query &= " order by name " & vbCrLf

            Return ds.RunQuery(query)
        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Auslesen der Projektspläne", ex)
        End Try
    End Function

    Public Shared Function GetProjektsdatenByTabelle(ds As TORTERIODataSource, Tabellenname As String, RKVID As String, BereichID As Integer, VersIDVon As Integer) As DataTable
        Try
            ' Three tables name their version column Version_ID, and every other table uses
            ' vers_id, so the filter column is picked from the table name.
            Dim Spa As String = "vers_id"
            If Tabellenname = "T_FM_BELEGPERS" Or Tabellenname = "T_FM_PARKPLATZ" Or Tabellenname = "T_FM_BELEGPERS_RAUM" Then
                Spa = "Version_ID"
            End If
            ' Only the first six characters of rkv_id are compared, so RKVID "P12345" selects rows
            ' keyed "P12345" and "P12345-001" alike. A RKVID longer than six characters can match
            ' no row.
            Dim query = "select * from " & Tabellenname & " where left(rkv_id,6)='" & RKVID.Replace("'", "''") & "' and " & Spa & "=" & VersIDVon
            Return ds.RunQuery(query)
        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Auslesen der Projektsdaten", ex)
        End Try
    End Function

    ''' <summary>
    ''' Copies area rows into version VersID of RKVIDNeu, under the area id passed in as BerID.
    ''' </summary>
    Public Shared Function InsertFlaechenmanagment(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserID As String, BerID As Integer, RKVIDQuelle As String) As Boolean


        Try

            Dim NeueVersion As Boolean = False

            ' -1 means create a new version; any other value means reuse that version after
            ' deleting its area rows.
            If VersID = -1 Then
                VersID = InsertVersion(ds, RKVIDNeu, BerID, UserID, RKVIDQuelle)
                NeueVersion = True
            Else
                ' The delete helper removes rows matching both BerID and VersID. Its result
                ' decides whether any row is copied.
                NeueVersion = DeleteT_FM_BELEGFLAECHE(ds, RKVIDNeu, BerID, VersID)
            End If
            ' If the user declines the deletion, no row is inserted and the function still returns
            ' True.
            If NeueVersion Then
                For Each dr As DataRow In dt.Rows
                    Dim ibm As New InsertUpateManager(ds, "T_FM_BELEGFLAECHE")
                    ' Each occurrence of the source key inside the row's rkv_id is replaced by the
                    ' new key.
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDQuelle, RKVIDNeu, dr("rkv_id")))
                    ibm.AddDataParameter("gewerk_id", dr("gewerk_id"))
                    ibm.AddDataParameter("ber_id", dr("ber_id"))
                    ibm.AddDataParameter("beleg_id", dr("beleg_id"))
                    ' The row is stored under the target version, not under the version it was
                    ' read from.
                    ibm.AddDataParameter("vers_id", VersID)
                    ' The creation and change stamps are copied from the source row, so UserID is
                    ' used only when a new version is created.
                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))
                    ibm.PerformInsert()
                Next

            End If
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Flächendaten", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies person rows under area id 2. Whatever version the rows go to is also written to
    ''' tInsertVersID, whether it was created here or passed in. The caller can then hand it to
    ''' InsertDetailbelegungPERSRAUM, so both tables share one version.
    ''' </summary>
    Public Shared Function InsertDetailbelegung(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserID As Integer, RKVIDAlt As String, ByRef tInsertVersID As Integer) As Boolean
        Dim ibm As InsertUpateManager
        Dim AbteilungsID As Integer
        Try
            Dim NeueVersion As Boolean = False

            If VersID = -1 Then
                VersID = InsertVersion(ds, RKVIDNeu, 2, UserID, RKVIDAlt)
                NeueVersion = True

            Else
                ' This delete matches rows by version_id alone. The key and area arguments do not
                ' narrow it.
                NeueVersion = DeleteT_FM_BELEGPERS(ds, RKVIDNeu, 2, VersID)
            End If


            tInsertVersID = VersID
            For Each dr As DataRow In dt.Rows

                ibm = New InsertUpateManager(ds, "T_FM_BELEGPERS")

                ' The department is resolved, and if needed copied, for every source row. This
                ' happens before the NeueVersion check, so it also runs when the user declined the
                ' deletion and no person row is inserted.
                Dim AbtTmp As DataTable = AbteilungVorhanden(ds, RKVIDNeu, dr("abt_id"))
                If AbtTmp.Rows.Count = 0 Then
                    AbteilungsID = InsertABTID(ds, RKVIDNeu, dr("rkv_id"), dr("abt_id"))
                Else
                    AbteilungsID = AbtTmp.Rows(0)("ID")
                End If
                If NeueVersion = True Then

                    ibm.AddDataParameter("version_id", VersID)
                    ' Unlike the other copies, only the first six characters of RKVIDNeu serve as
                    ' the replacement. A target "B12345-01" therefore turns "P12345-003" into
                    ' "B12345-003".
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDAlt, Left(RKVIDNeu, 6), dr("rkv_id")))
                    ibm.AddDataParameter("abt_id", AbteilungsID)
                    ibm.AddDataParameter("pnr", dr("pnr"))
                    ibm.AddDataParameter("DVERNR", dr("DVERNR"))
                    ibm.AddDataParameter("IDENT", dr("IDENT"))
                    ibm.AddDataParameter("APFREI", dr("APFREI"))
                    ibm.AddDataParameter("UABTEILUNG", dr("UABTEILUNG"))
                    ibm.AddDataParameter("FUNKTION", dr("FUNKTION"))
                    ibm.AddDataParameter("BEMERKUNG", dr("BEMERKUNG"))
                    ibm.AddDataParameter("RAUMNR", dr("RAUMNR"))
                    ibm.AddDataParameter("DESK", dr("DESK"))
                    ibm.AddDataParameter("FNAM", dr("FNAM"))
                    ibm.AddDataParameter("VNAM", dr("VNAM"))
                    ibm.AddDataParameter("IPA_PNR", dr("IPA_PNR"))
                    ibm.AddDataParameter("IPA_DVERNR", dr("IPA_DVERNR"))
                    ibm.AddDataParameter("IPA_DSTNRK", dr("IPA_DSTNRK"))
                    ibm.AddDataParameter("IPA_DSTNRZK", dr("IPA_DSTNRZK"))
                    ibm.AddDataParameter("RKV_LEN", dr("RKV_LEN"))


                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))
                    ibm.PerformInsert()
                End If

            Next
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Detailbelegung PERS", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies person-room rows under area id 2. With VersID -1, a tInsVersionID other than -1 is
    ''' taken as the version to fill, so no second version is created. tInsVersionID is ignored
    ''' whenever VersID is not -1.
    ''' </summary>
    Public Shared Function InsertDetailbelegungPERSRAUM(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserID As Integer, RKVIDAlt As String, tInsVersionID As Integer) As Boolean
        Try

            Dim NeueVersion As Boolean = False

            If VersID = -1 Then
                If tInsVersionID = -1 Then
                    VersID = InsertVersion(ds, RKVIDNeu, 2, UserID, RKVIDAlt)
                Else
                    VersID = tInsVersionID
                End If
                NeueVersion = True
            Else
                NeueVersion = DeleteT_FM_BELEGPERSRAUM(ds, RKVIDNeu, 2, VersID)
            End If

            ' The row loop runs in every case, but each insert is guarded by NeueVersion, so a
            ' declined deletion writes nothing.
            For Each dr As DataRow In dt.Rows

                Dim ibm As New InsertUpateManager(ds, "T_FM_BELEGPERS_RAUM")


                If NeueVersion = True Then

                    ibm.AddDataParameter("version_id", VersID)
                    ibm.AddDataParameter("raumnr", dr("raumnr"))
                    ibm.AddDataParameter("raumtyp", dr("raumtyp"))
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDAlt, RKVIDNeu, dr("rkv_id")))
                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))
                    ibm.PerformInsert()
                End If

            Next
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Detailbelegung PERSRAUM", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies cost rows under area id 4. It follows the same create-or-clear-then-insert sequence
    ''' as the area copy, and returns True also when the user declined the deletion.
    ''' </summary>
    Public Shared Function InsertKostenenmanagment(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserID As Integer, RKVIDQuelle As String) As Boolean


        Try

            Dim NeueVersion As Boolean = False

            If VersID = -1 Then
                VersID = InsertVersion(ds, RKVIDNeu, 4, UserID, RKVIDQuelle)
                NeueVersion = True
            Else
                NeueVersion = DeleteT_FM_BELEGKOSTEN(ds, RKVIDNeu, 4, VersID)
            End If
            If NeueVersion Then
                For Each dr As DataRow In dt.Rows
                    Dim ibm As New InsertUpateManager(ds, "T_FM_BELEGKOSTEN")
                    ibm.AddDataParameter("vers_id", VersID)
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDQuelle, RKVIDNeu, dr("rkv_id")))
                    ibm.AddDataParameter("gewerk_id", dr("gewerk_id"))
                    ibm.AddDataParameter("kosten_id", dr("kosten_id"))
                    ibm.AddDataParameter("prozent", dr("prozent"))

                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))

                    ibm.PerformInsert()
                Next

            End If
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Kostendaten", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies cleaning rows under area id 5 into T_FM_Reinigung. Every row keeps its interval,
    ''' duration, surcharge and cleaning-area values unchanged, and only its key and version change.
    ''' </summary>
    Public Shared Function InsertReinigungsmanagment(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserID As Integer, RKVIDQuelle As String) As Boolean


        Try

            Dim NeueVersion As Boolean = False

            If VersID = -1 Then
                VersID = InsertVersion(ds, RKVIDNeu, 5, UserID, RKVIDQuelle)
                NeueVersion = True
            Else
                NeueVersion = DeleteT_FM_BELEGREINIGUNG(ds, RKVIDNeu, 5, VersID)
            End If
            If NeueVersion Then
                For Each dr As DataRow In dt.Rows
                    Dim ibm As New InsertUpateManager(ds, "T_FM_Reinigung")
                    ibm.AddDataParameter("vers_id", VersID)
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDQuelle, RKVIDNeu, dr("rkv_id")))
                    ibm.AddDataParameter("gewerk_id", dr("gewerk_id"))
                    ibm.AddDataParameter("reinkat_id", dr("reinkat_id"))
                    ibm.AddDataParameter("RAUM_REIN_INT", dr("RAUM_REIN_INT"))
                    ibm.AddDataParameter("RAUM_REIN_INT_EINHEIT", dr("RAUM_REIN_INT_EINHEIT"))
                    ibm.AddDataParameter("RAUM_REIN_INTN", dr("RAUM_REIN_INTN"))
                    ibm.AddDataParameter("RAUM_REIN_INTN_EINHEIT", dr("RAUM_REIN_INTN_EINHEIT"))
                    ibm.AddDataParameter("RAUM_REIN_INTN_DAUER", dr("RAUM_REIN_INTN_DAUER"))
                    ibm.AddDataParameter("RAUM_REIN_INTN_DAUEREINHEIT", dr("RAUM_REIN_INTN_DAUEREINHEIT"))
                    ibm.AddDataParameter("RAUM_REIN_INTN_BESCHREIBUNG", dr("RAUM_REIN_INTN_BESCHREIBUNG"))
                    ibm.AddDataParameter("RAUM_REIN_AUFSCHLAG", dr("RAUM_REIN_AUFSCHLAG"))
                    ibm.AddDataParameter("REINBER_ID", dr("REINBER_ID"))
                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))
                    ibm.PerformInsert()
                Next

            End If
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Kostendaten", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This copies parking rows under area id 6. The department of each row is resolved or
    ''' copied before insertion.
    ''' </summary>
    Public Shared Function InsertParkplatzmanagment(ds As TORTERIODataSource, dt As DataTable, VersID As Integer, RKVIDNeu As String, UserId As Integer, RKVIDAlt As String) As Boolean
        Try
            Dim AbteilungsID As String = ""
            Dim NeueVersion As Boolean = False

            If VersID = -1 Then
                VersID = InsertVersion(ds, RKVIDNeu, 6, UserId, RKVIDAlt)
                NeueVersion = True
            Else
                NeueVersion = DeleteT_FM_BELEGPARKPLATZ(ds, RKVIDNeu, 6, VersID)
            End If
            If NeueVersion Then
                For Each dr As DataRow In dt.Rows
                    Dim ibm As New InsertUpateManager(ds, "T_FM_Parkplatz")

                    Dim succ As String = RKVIDNeu
                    ' The department is looked up in and copied into the key succ. For a
                    ' six-character project key, it is built from the project key, a hyphen and
                    ' characters 7 to 9 of the source department's rkv_id. For example, "B12345"
                    ' and "P12345-X0712" give "B12345-X07". The source rkv_id must be at least ten
                    ' characters long, or Substring throws.
                    If RKVIDNeu.Length = 6 Then
                        ' The source department is found by abt_id alone. If that id does not
                        ' exist, Rows(0) throws and the parking copy stops with the error shown.
                        Dim s As String = "select rkv_id from t_fm_abteilung where  id=" & dr("abt_id")
                        Dim t As DataTable = ds.RunQuery(s)
                        succ = RKVIDNeu & "-" & t.Rows(0)("Rkv_id").ToString.Substring(7, 3)
                    End If
                    ' If a matching department already exists under succ, its id is reused.
                    ' Otherwise the source department is copied there.
                    Dim AbtTmp As DataTable = AbteilungVorhanden(ds, succ, dr("abt_id"))
                    If AbtTmp.Rows.Count = 0 Then
                        'Bei Abteilung Neues AbteilungsID Einfügen 
                        AbteilungsID = InsertABTID(ds, succ, dr("rkv_id"), dr("abt_id"))
                    Else
                        AbteilungsID = AbtTmp.Rows(0)("ID")
                    End If

                    ' abt_id points to the department under the target key, not to the source
                    ' department.
                    ibm.AddDataParameter("abt_id", AbteilungsID)
                    ibm.AddDataParameter("version_id", VersID)
                    ibm.AddDataParameter("rkv_id", PlanungsID2BestandsID(RKVIDAlt, RKVIDNeu, dr("rkv_id")))
                    ibm.AddDataParameter("pnum", dr("pnum"))
                    ibm.AddDataParameter("pnr", dr("pnr"))
                    ibm.AddDataParameter("dvernr", dr("dvernr"))
                    ibm.AddDataParameter("fnam", dr("fnam"))
                    ibm.AddDataParameter("vnam", dr("vnam"))
                    ibm.AddDataParameter("ident", dr("ident"))
                    ibm.AddDataParameter("dstnrk", dr("dstnrk"))
                    ibm.AddDataParameter("dstnrzk", dr("dstnrzk"))
                    ibm.AddDataParameter("pfrei", dr("pfrei"))
                    ibm.AddDataParameter("uabteilung", dr("uabteilung"))
                    ibm.AddDataParameter("bemerkung", dr("bemerkung"))
                    ibm.AddDataParameter("kennz01", dr("kennz01"))
                    ibm.AddDataParameter("kennz02", dr("kennz02"))
                    ibm.AddDataParameter("kennz03", dr("kennz03"))
                    ibm.AddDataParameter("cruid", dr("cruid"))
                    ibm.AddDataParameter("crdat", dr("crdat"))
                    ibm.AddDataParameter("chuid", dr("chuid"))
                    ibm.AddDataParameter("chdat", dr("chdat"))
                    ibm.PerformInsert()
                Next

            End If
            Return True
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Einfügen der Parkplatzdaten", ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This copies the source department rows matching both AbteilungsIDAlt and RKVIDAlt,
    ''' giving them RKVIDNeu. If no row matches, nothing is inserted. On failure it logs the
    ''' error and throws it on, so the caller's copy stops.
    ''' </summary>
    Public Shared Function InsertABTID(ds As TORTERIODataSource, RKVIDNeu As String, RKVIDAlt As String, AbteilungsIDAlt As String) As Integer
        Try
            Dim query As String
            ' A department is copied only when its id and its rkv_id both match. For parking rows,
            ' the parking row's own rkv_id is passed as RKVIDAlt, so the department must carry the
            ' same key as the row.
            query = "select * from t_fm_abteilung where id='" & AbteilungsIDAlt.Replace("'", "''") & "' and rkv_id='" & RKVIDAlt.Replace("'", "''") & "'"

            Dim dtTmp As DataTable

            dtTmp = ds.RunQuery(query)

            ' Each matching row is copied with the new key. GRP_ID, the names, the filters and the
            ' audit stamps are taken over as they are.
            For Each dr As DataRow In dtTmp.Rows

                Dim ibm As New InsertUpateManager(ds, "T_FM_ABTEILUNG")
                ibm.AddDataParameter("GRP_ID", dr("GRP_ID"))
                ibm.AddDataParameter("RKV_ID", RKVIDNeu)
                ibm.AddDataParameter("NAME", dr("NAME"))
                ibm.AddDataParameter("ALT_NAME_KURZ", dr("ALT_NAME_KURZ"))
                ibm.AddDataParameter("ALT_NAME_LANG", dr("ALT_NAME_LANG"))
                ibm.AddDataParameter("KOPF", dr("KOPF"))
                ibm.AddDataParameter("FILTER_DSTNRK", dr("FILTER_DSTNRK"))
                ibm.AddDataParameter("FILTER_DSTNRZK", dr("FILTER_DSTNRZK"))
                ibm.AddDataParameter("Direktion", dr("Direktion"))
                ibm.AddDataParameter("NAME_KURZ", dr("NAME_KURZ"))
                ibm.AddDataParameter("NAME_LANG", dr("NAME_LANG"))
                ibm.AddDataParameter("cruid", dr("cruid"))
                ibm.AddDataParameter("crdat", dr("crdat"))
                ibm.AddDataParameter("chuid", dr("chuid"))
                ibm.AddDataParameter("chdat", dr("chdat"))
                ibm.PerformInsert()
            Next

            ' The returned value is computed after the copies, from the highest id of RKVIDNeu:
            ' the id of the department just copied.
            query = "select max(id) as maxid from t_fm_abteilung where rkv_id=@rkvid"
            dtTmp = ds.RunQuery(query, ds.GetNewParameter("@rkvid", RKVIDNeu))

            ' When nothing was copied, this is the highest existing id under RKVIDNeu. When
            ' RKVIDNeu has no department at all, maxid is DBNull, the conversion to Integer
            ' throws, and the error is logged and thrown on.
            Return dtTmp.Rows(0)("Maxid")
        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler", ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks for a department under RKVIDNeu that matches source department AbtIDAlt by its names,
    ''' its Direktion and its filters. It returns the matching rows, which may be empty. When no
    ''' department has id AbtIDAlt, or after a shown error, it returns Nothing.
    ''' </summary>
    Public Shared Function AbteilungVorhanden(ds As TORTERIODataSource, RKVIDNeu As String, AbtIDAlt As String) As DataTable
        Try
            Dim query As String
            Dim dr As DataRow

            query = "Select * from t_fm_abteilung where id=" & AbtIDAlt
            Dim DT As DataTable = ds.RunQuery(query)
            If DT.Rows.Count > 0 Then
                dr = DT.Rows(0)
                Dim s As String = "select id from t_fm_abteilung where rkv_id ='" & RKVIDNeu.Replace("'", "''") & "'" & vbCrLf
                s = s & "and name ='" & dr("name").ToString.Replace("'", "''") & "'" & vbCrLf
                s = s & "and name_kurz ='" & dr("name_kurz").ToString.Replace("'", "''") & "'" & vbCrLf
                s = s & "and name_lang ='" & dr("name_lang").ToString.Replace("'", "''") & "'" & vbCrLf
                ' A target department whose Direktion is null also counts as a match, whatever the
                ' source's Direktion is.
                s = s & "and (direktion ='" & dr("direktion").ToString.Replace("'", "''") & "' or direktion is null)" & vbCrLf
                ' Single quotes are removed on both sides before the filters are compared, so a
                ' stored "'A1','B2'" equals a source "A1,B2".
                s = s & "and replace(FILTER_DSTNRK,'''','') ='" & dr("filter_dstnrk").ToString.Replace("'", "") & "'" & vbCrLf
                s = s & "and replace(FILTER_DSTNRZK,'''','') ='" & dr("filter_dstnrzk").ToString.Replace("'", "") & "'" & vbCrLf
                Return ds.RunQuery(s)

            End If

        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Insert Tabelle", ex)
        End Try
    End Function

    ''' <summary>
    ''' This creates the next version for RKVIDNeu and area Berid and returns its id. On failure
    ''' it logs the error and throws it on, so the caller's copy stops.
    ''' </summary>
    Public Shared Function InsertVersion(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, UserID As Integer, RKVIDAlt As String) As Integer
        Try
            Dim ibm As New InsertUpateManager(ds, "T_FM_VERSION")
            ' The new version number is one above the highest for this key and area. Existing
            ' versions 1 and 2 give 3 and the name "Version 3", and no version at all gives 1.
            Dim query = "select max(version) as maxid from t_fm_version where  rkv_id ='" & RKVIDNeu.Replace("'", "''") & "' and ber_id=" & Berid
            Dim Ergbestand As DataTable = ds.RunQuery(query)
            Dim VersionID As Integer = 0

            If IsDBNull(Ergbestand.Rows(0)("maxid")) Then
                VersionID = 1
            Else
                VersionID = Ergbestand.Rows(0)("maxid") + 1
            End If

            ' Bestand ermitteln
            Dim IstBestand As Boolean = False
            ' The check uses only the first six characters of RKVIDNeu, so versions of all
            ' sub-keys of the project count. A key shorter than six characters makes Substring
            ' throw.
            query = "select * from t_fm_version where left(rkv_id,6)='" & RKVIDNeu.Substring(0, 6).Replace("'", "''") & "' and bestand=1 and ber_id=" & Berid

            If ds.RunQuery(query).Rows.Count > 0 Then
                IstBestand = True
            End If
            ibm.AddDataParameter("Version", VersionID)
            ibm.AddDataParameter("Name", "Version " & VersionID)
            ibm.AddDataParameter("Beschreibung", "")
            ibm.AddDataParameter("Ber_id", Berid)
            ibm.AddDataParameter("rkv_id", RKVIDNeu)
            ibm.AddDataParameter("rkv_len", RKVIDNeu.Length)
            ' The new version is flagged as bestand only when this project and area have no
            ' bestand version yet, so later versions get False.
            ibm.AddDataParameter("bestand", Not IstBestand)
            ibm.AddDataParameter("cruid", UserID)
            ibm.AddDataParameter("crdat", Now)
            ibm.AddDataParameter("chuid", UserID)
            ibm.AddDataParameter("chdat", Now)
            ibm.PerformInsert()

            ' The new id is taken as the highest id of this key, area and number rather than read
            ' back from the insert.
            Dim QueryMaxVersID As String = "select max(id) as maxid from t_fm_Version where rkv_id=@rkvid and ber_id=@berid and version=@version"
            Return ds.RunQuery(QueryMaxVersID, ds.GetNewParameter("@rkvid", RKVIDNeu), ds.GetNewParameter("@berid", Berid), ds.GetNewParameter("@version", VersionID)).Rows(0)("maxid")


        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Einfügen der Version", ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This asks the user before deleting. Yes deletes the area rows of Berid in VersID and
    ''' returns True. No returns False without deleting. An exception is logged and thrown on,
    ''' so the caller's copy stops.
    ''' </summary>
    Public Shared Function DeleteT_FM_BELEGFLAECHE(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "Daten werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                ' Of the delete helpers, only this one also filters by area id. The area table can
                ' hold several areas under one version id.
                query = "delete from t_fm_belegflaeche where ber_id=" & Berid & " and vers_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version", ex)
            Throw
        End Try
    End Function
    Public Shared Function DeleteT_FM_BELEGPERS(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "Detailbelegungsdaten werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                query = "delete from t_fm_belegpers where   version_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version(Detail)", ex)
            Throw
        End Try
    End Function
    Public Shared Function DeleteT_FM_BELEGPERSRAUM(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "BelegPersRaum werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                query = "delete from t_fm_belegpers_raum where  version_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version(Persraum)", ex)
            Throw
        End Try

    End Function
    Public Shared Function DeleteT_FM_BELEGKOSTEN(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "Kosten werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                query = "delete from t_fm_belegkosten where  vers_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version(Kosten)", ex)
            Throw
        End Try
    End Function

    Public Shared Function DeleteT_FM_BELEGREINIGUNG(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "Reinigungsdaten werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                query = "delete from t_fm_reinigung where  vers_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version(Reinigung)", ex)
            Throw
        End Try
    End Function
    Public Shared Function DeleteT_FM_BELEGPARKPLATZ(ds As TORTERIODataSource, RKVIDNeu As String, Berid As Integer, VersID As Integer) As Boolean
        Try
            If MsgBox("Bereits eine Version vorhanden." & vbCrLf & "Parkplatzdaten werden gelöscht.", vbInformation Or vbYesNo) = MsgBoxResult.Yes Then
                Dim query As String
                ' The parking delete also requires rkv_id to equal RKVIDNeu exactly. Rows of
                ' sub-keys in the same version are therefore left in place.
                query = "delete from t_fm_parkplatz where  rkv_id ='" & RKVIDNeu.Replace("'", "''") & "' and version_id=" & VersID
                ds.ExcecuteNonQuery(query)
                Return True
            End If

        Catch ex As Exception
            LogError(GetType(DBLayer), "Fehler beim Löschen der Version(Parkplatz)", ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Replaces every occurrence of PlanungsID in RKVID. "P12345" to "B12345" turns "P12345-001"
    ''' into "B12345-001", and a RKVID that does not contain PlanungsID comes back unchanged. On an
    ''' exception the error is shown and Nothing is returned.
    ''' </summary>
    Public Shared Function PlanungsID2BestandsID(PlanungsID As String, BestandsID As String, RKVID As String) As String
        Try
            Return RKVID.Replace(PlanungsID, BestandsID)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DBLayer), "Fehler beim Umwandeln von Palnungs- auf BestandsID", ex)
        End Try
    End Function
    ''' <summary>
    ''' Copies the parking types of RKVIDAlt to RKVIDNeu by their bez, skipping any bez the new key
    ''' already has. Running it again adds nothing.
    ''' </summary>
    Public Shared Function UpdateParkplatztyp(ds As TORTERIODataSource, RKVIDAlt As String, RKVIDNeu As String) As String
        Try
            Dim query = "select * from t_fm_parkplatztyp where rkv_id='" & RKVIDAlt.Replace("'", "''") & "'"
            Dim Dt As DataTable = ds.RunQuery(query)

            For Each dr As DataRow In Dt.Rows

                Dim q As String = "select * from t_fm_parkplatztyp where bez='" & dr("bez").ToString.Replace("'", "''") & "' and rkv_id='" & RKVIDNeu.Replace("'", "''") & "'"
                Dim DtTmp = ds.RunQuery(q)

                ' Types are inserted one at a time, so a second source type with the same bez
                ' finds the row just inserted for the first one and is skipped.
                If DtTmp.Rows.Count = 0 Then
                    Dim ins = "insert into t_fm_parkplatztyp (bez,rkv_id) values('" & dr("bez").ToString.Replace("'", "''") & "','" & RKVIDNeu.Replace("'", "''") & "'" & ")"
                    ds.ExcecuteNonQuery(ins)
                End If
            Next
        Catch ex As Exception
            ShowError(GetType(DBLayer), "Fehler beim Update Parkplatztyp", ex)
        End Try

    End Function

End Class
