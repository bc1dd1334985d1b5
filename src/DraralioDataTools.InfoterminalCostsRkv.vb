' Runs the data tools' maintenance actions. It rebuilds the info-terminal room table, moves cost
' references between IDs, lists departments that have no assignments and checks drawing and plan
' files on disk, and other buttons open their own dialogs on the shared m_ds data source. Several
' handlers open and close m_ds around their own work. The info-terminal rebuild runs as one
' transaction whose step order matters. The file checks gather their findings into DataTables that
' ShowReport hands to embedded RDLC reports.
Imports Ionic.Zip
Imports System.IO
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Windows.Forms
Imports TORTERIO.LogHandler
Imports Microsoft.Reporting.WinForms
Imports TORTERIO.PlugInLib

Partial Public Class DraralioDataTools
    Inherits AbstractPlugInUC

#Region "Variables and Properties"

#End Region

    Private Sub cmbGVersionBHLL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGVersionBHLL.SelectedIndexChanged
        ' The update button is enabled only when both version combos hold a SelectedValue other
        ' than -1 and the security policy allows writes. And is used rather than AndAlso, so every
        ' operand is evaluated.
        btUpdateInfoterminal.Enabled = (cmbGVersion.SelectedValue <> -1 And cmbGVersionBHLL.SelectedValue <> -1 And m_SecPolicyBelegung.AllowWrite)
    End Sub

    Private Sub btUpdateInfoterminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdateInfoterminal.Click
        lblInfo.Text = ""
        Dim cmd As DbCommand = Nothing
        Dim trans As DbTransaction = Nothing
        btUpdateInfoterminal.Enabled = False
        cmbGVersion.Enabled = False
        cmbGVersionBHLL.Enabled = False
        ' Lets the disabled buttons and combos repaint before the long, blocking database work
        ' starts.
        Application.DoEvents()
        Dim cntInsert As Integer
        Dim cnt As Integer
        Try
            ' Start time in seconds, later subtracted from Timer to show the duration in lblInfo.
            Dim start As Double = Microsoft.VisualBasic.Timer
            ' When the connection cannot be opened, no statement runs and lblInfo stays empty, but
            ' the Finally block still closes the connection and re-enables the controls.
            If m_ds.OpenConnection() Then
                ' Every statement below shares this one transaction, so any failure rolls back the
                ' deletes as well and leaves the previous table contents in place.
                trans = m_ds.Connection.BeginTransaction()
                cmd = m_ds.Connection.CreateCommand()
                cmd.Transaction = trans
                ' Both tables are cleared first, so the two fill calls and the two inserts below
                ' rebuild them from empty rather than appending to old rows.
                cmd.CommandText = "delete from t_infoterminal2 "
                cnt = cmd.ExecuteNonQuery()
                cmd.CommandText = "delete from t_infoterminal "
                cnt = cmd.ExecuteNonQuery()
                ' The resource SQL is parameterised by plain text substitution of @objid, and it
                ' is run once for each object prefix, so t_infoterminal2 ends up holding the rows
                ' for both prefixes.
                cmd.CommandText = My.Resources.sqlFillInfo2.Replace("@objid", "000014-001") 'INSTI
                cnt = cmd.ExecuteNonQuery()
                cmd.CommandText = My.Resources.sqlFillInfo2.Replace("@objid", "000004-001") 'PSV
                cnt = cmd.ExecuteNonQuery()

                Dim strInsertCmd As String
                strInsertCmd = "INSERT INTO T_INFOTERMINAL (RAUM_ID, TUERSNR, RAUMBUCHNUMMER, AKGRK,ATITK, VNAM, FNAM, PNR, LIEGOBJ, Abteilung_Kurzbezeichnung,Abteilung_Langbezeichnung, Raumnutzung)"
                strInsertCmd = strInsertCmd & "SELECT QRR_RAUM.RKV_ID AS RAUM_ID, QRR_RAUM.TUERSNR, QRR_RAUM.RAUMBUCHNUMMER, t_infoterminal2.AKGRK, t_infoterminal2.ATITK, t_infoterminal2.VNAM, t_infoterminal2.FNAM, t_infoterminal2.PNR, t_infoterminal2.LIEGOBJ, t_infoterminal2.[Abteilung_Kurzbezeichnung], "
                ' RIGHT JOIN keeps every QRR_RAUM room whose RKV_ID starts with the prefix, even
                ' when no t_infoterminal2 row matches. Such rooms get NULL person columns (AKGRK
                ' to LIEGOBJ), and the usage filter below depends on that.
                strInsertCmd = strInsertCmd & "Replace(t_infoterminal2.[Abteilung_Langbezeichnung],'<BR>',' ') AS Abteilung_Langbezeichnung, QRR_RAUM.NUTZUNG AS Raumnutzung FROM t_infoterminal2 RIGHT JOIN QRR_RAUM ON t_infoterminal2.RAUM_ID = QRR_RAUM.RKV_ID WHERE (QRR_RAUM.RKV_ID Like '000014-001%')"
                cmd.CommandText = strInsertCmd
                cntInsert = cmd.ExecuteNonQuery() 'INSTI

                strInsertCmd = "INSERT INTO T_INFOTERMINAL (RAUM_ID, TUERSNR, RAUMBUCHNUMMER, AKGRK,ATITK, VNAM, FNAM, PNR, LIEGOBJ, Abteilung_Kurzbezeichnung,Abteilung_Langbezeichnung, Raumnutzung)"
                strInsertCmd = strInsertCmd & "SELECT QRR_RAUM.RKV_ID AS RAUM_ID, QRR_RAUM.TUERSNR, QRR_RAUM.RAUMBUCHNUMMER, t_infoterminal2.AKGRK, t_infoterminal2.ATITK, t_infoterminal2.VNAM, t_infoterminal2.FNAM, t_infoterminal2.PNR, t_infoterminal2.LIEGOBJ, t_infoterminal2.[Abteilung_Kurzbezeichnung], "
                strInsertCmd = strInsertCmd & "Replace(t_infoterminal2.[Abteilung_Langbezeichnung],'<BR>',' ') AS Abteilung_Langbezeichnung, QRR_RAUM.NUTZUNG AS Raumnutzung FROM t_infoterminal2 RIGHT JOIN QRR_RAUM ON t_infoterminal2.RAUM_ID = QRR_RAUM.RKV_ID WHERE (QRR_RAUM.RKV_ID Like '000004-001%')"
                cmd.CommandText = strInsertCmd
                ' cntInsert accumulates the rows inserted for both prefixes and is the base of the
                ' count reported at the end.
                cntInsert += cmd.ExecuteNonQuery() 'PSV

                ' Each prefix is updated with the version chosen in its own combo: cmbGVersion for
                ' the first prefix and cmbGVersionBHLL for the second. The version is substituted
                ' into the SQL text as CStr of SelectedValue.
                cmd.CommandText = My.Resources.sqlUpdateInfoGBeleg.Replace("@version", CStr(cmbGVersion.SelectedValue)).Replace("@objid", "000014-001")
                cnt = cmd.ExecuteNonQuery() 'INSTITUT
                cmd.CommandText = My.Resources.sqlUpdateInfoGBeleg.Replace("@version", CStr(cmbGVersionBHLL.SelectedValue)).Replace("@objid", "000004-001")
                cnt = cmd.ExecuteNonQuery() 'PSV

                ' The finished condition is NOT (usage in list OR (usage not in list AND pnr is
                ' not null)), which reduces to deleting rows whose trimmed usage is outside the
                ' list and that have no staff number. Example: a room with usage 'LAGER' and no
                ' pnr is deleted, 'LAGER' with a pnr is kept, and 'BÜRO' is kept either way. Under
                ' SQL's three-valued logic a NULL Raumnutzung leaves the condition unknown, so
                ' such rows are not deleted.
                Dim strDeleteString As String = "DELETE FROM t_infoterminal where NOT ((RTrim(LTrim(Raumnutzung)) in ('ANGEBOTE - ABGABE','ANGEBOTE - ANGEBOTSERÖFFNUNG','ANLIEFERUNG','ANLIEFERUNG KÜCHE','ANMELDUNG','AUGENARZT','BEHINDERTEN WC','BERATUNG',"
                strDeleteString += "'BESPRECHUNG','BIBLIOTHEK','BRÜCKE','BÜRGERSERVICE HALLE','BÜRO','EINGANGSHALLE','ERSTE HILFE/STILLZIMMER','FLUCHTSTIEGE 015','FLUCHTSTIEGE 016','FLUCHTSTIEGE 017','FLUCHTSTIEGE 018','FLUCHTSTIEGE 019','FLUCHTSTIEGE 020',"
                strDeleteString += "'FOYER','GEBÄUDELEITTECHNIK / SICHERHEITSDIENST','HAUPTSTIEGE ST001','IMPFZIMMER','INFOSTELLE','JUGEND- FRONT','KONFERENZRAUM 1','KONFERENZRAUM 2','KUNDENTRESOR','LADEHOF','LIFT','LIFT FT012','LIFT FT013','LIFT FT014',"
                strDeleteString += "'MATERIALVERWALTUNG','OBJEKTBETREUUNG','POSTSTELLE','SEMINARRAUM 1 (EDV)','SEMINARRAUM 2','SEMINARRAUM 3','SEMINARRAUM 4','SEMINARRAUM 5 (EDV)','SEMINARRAUM 6','SERVICE-BERATUNG','SERVICE-BÜRO','SPEISESAAL','SPIELE-BERATUNG',"
                strDeleteString += "'STIEGE ST001','STIEGE ST003','STIEGE ST005','STIEGE ST006','STIEGE ST007','STIEGE ST008','STIEGE ST009','STIEGE ST010','STIEGE ST011','STIEGE ST012','STIEGE ST013','STIEGE ST014','STIEGE ST021','STIEGE ST022','UNTERSUCHUNG - WC','UNTERSUCHUNG A',"
                strDeleteString += "'VERBINDUNG HAUSERHOF','WARTEBEREICH','WC','WC - DAMEN','WC - HERREN','WC / WASCHRAUM','WC / WASCHRAUM - DAMEN','WC / WASCHRAUM - HERREN','WINTERDIENST','ZUGANG BAHNHOF','EINLAUFSTELLE','STAATSBÜRGERSCHAFTS-ANLAUFSTELLE'))" 'Leere frei lassen
                strDeleteString += "or (NOT RTrim(LTrim(Raumnutzung)) in ('ANGEBOTE - ABGABE','ANGEBOTE - ANGEBOTSERÖFFNUNG','ANLIEFERUNG','ANLIEFERUNG KÜCHE','ANMELDUNG','AUGENARZT','BEHINDERTEN WC','BERATUNG','BESPRECHUNG','BIBLIOTHEK','BRÜCKE','BÜRGERSERVICE HALLE','BÜRO','EINGANGSHALLE','ERSTE HILFE/STILLZIMMER','FLUCHTSTIEGE 015','FLUCHTSTIEGE 016','FLUCHTSTIEGE 017','FLUCHTSTIEGE 018','FLUCHTSTIEGE 019','FLUCHTSTIEGE 020',"
                strDeleteString += "'FOYER','GEBÄUDELEITTECHNIK / SICHERHEITSDIENST','HAUPTSTIEGE ST001','IMPFZIMMER','INFOSTELLE','JUGEND- FRONT','KONFERENZRAUM 1','KONFERENZRAUM 2','KUNDENTRESOR','LADEHOF','LIFT','LIFT FT012','LIFT FT013','LIFT FT014','MATERIALVERWALTUNG','OBJEKTBETREUUNG','POSTSTELLE','SEMINARRAUM 1 (EDV)','SEMINARRAUM 2','SEMINARRAUM 3','SEMINARRAUM 4','SEMINARRAUM 5 (EDV)','SEMINARRAUM 6','SERVICE-BERATUNG','SERVICE-BÜRO',"
                strDeleteString += "'SPEISESAAL','SPIELE-BERATUNG','STIEGE ST001','STIEGE ST003','STIEGE ST005','STIEGE ST006','STIEGE ST007','STIEGE ST008','STIEGE ST009','STIEGE ST010','STIEGE ST011','STIEGE ST012','STIEGE ST013','STIEGE ST014','STIEGE ST021',"
                strDeleteString += "'STIEGE ST022','UNTERSUCHUNG - WC','UNTERSUCHUNG A','VERBINDUNG HAUSERHOF','WARTEBEREICH','WC','WC - DAMEN','WC - HERREN','WC / WASCHRAUM','WC / WASCHRAUM - DAMEN','WC / WASCHRAUM - HERREN','WINTERDIENST','ZUGANG BAHNHOF','EINLAUFSTELLE','STAATSBÜRGERSCHAFTS-ANLAUFSTELLE') and pnr is not null))"
                ' Both usage lists must stay identical, or rows would be kept or dropped
                ' inconsistently. Any new usage has to be added to both.
                cmd.CommandText = strDeleteString
                cnt = cmd.ExecuteNonQuery()

                ' Clears the names of every staff number starting with 9. It must run before the
                ' per-number updates below, which then give specific numbers fixed names again.
                cmd.CommandText = "update t_infoterminal set VNAM='', FNAM='' where pnr like '9%' "
                cmd.ExecuteNonQuery()
                ' Adds these deleted rows to cnt, which only held the filter deletions. The result
                ' is subtracted from cntInsert for the message.
                cmd.CommandText = "delete from t_infoterminal where pnr in ('0970026','1254006','0234958','0133116')"
                cnt += cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Anton', FNAM='Beispiel' where pnr='9000257' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Berta', FNAM='Muster' where pnr='9000322' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Clara', FNAM='Probe' where pnr='9090446' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Doris', FNAM='Exempel' where pnr='9090445' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Erika', FNAM='Vorlage', AKGRK='Dr.' where pnr in ('9000296','9000295','9000294') "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Frieda', FNAM='Modell' where pnr='9090453' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Gustav', FNAM='Entwurf', AKGRK='Mag.' where pnr='9090665' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Helga', FNAM='Platzhalter' where pnr='9090675' "
                cmd.ExecuteNonQuery()
                cmd.CommandText = "update t_infoterminal set VNAM='Irma', FNAM='Attrappe' where pnr='9000317' "
                cmd.ExecuteNonQuery()
                ' Commits only after every step has succeeded. Afterwards the command is detached
                ' from the transaction before it is disposed.
                trans.Commit()
                cmd.Transaction = Nothing
                cmd.Dispose()
                ' cnt holds only the rows removed by the usage filter plus those removed by staff
                ' number, because each earlier ExecuteNonQuery overwrote it. Example: 500 inserted,
                ' 120 filtered by usage and 4 by staff number gives 376.
                lblInfo.Text = "Es wurden " & cntInsert - cnt & " Zeilen erfolgreich importiert. Dauer: " & Format(Microsoft.VisualBasic.Timer - start, "N2") & " Sekunden."
            End If
        Catch ex As Exception
            ' Rollback has its own Try so that a failing rollback cannot replace the original
            ' error. The user then always sees the rollback message.
            If trans IsNot Nothing Then
                Try
                    trans.Rollback()
                Catch ex2 As Exception
                End Try
            End If
            lblInfo.Text = "Es ist ein Fehler aufgetreten! Daten wurden zurückgespielt. "
        Finally
            ' Runs on success, failure and an unopened connection alike, so the controls are
            ' always re-enabled and m_ds is always closed.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            m_ds.CloseConnection()
            btUpdateInfoterminal.Enabled = True
            cmbGVersion.Enabled = True
            cmbGVersionBHLL.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' RKV und Dokentproxy CleanUp
    ''' </summary>
    Private Sub cmdRKVCleanUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRKVCleanUp.Click
        ' Each maintenance dialog gets the shared data source and is shown modally, centred on its
        ' parent.
        Dim f As New FRKVClean(m_ds)
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowDialog()
    End Sub


    Private Sub cmdProjectTrans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New FProjectTrans(m_ds)
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowDialog()
    End Sub

    Private Sub FillKostenCombos()
        Try
            m_ds.OpenConnection()
            ' Lists only cost IDs that are actually used in t_fm_belegkosten. The LEFT JOIN with
            ' the CASE shows the bare ID when t_kosten has no description, so unknown IDs still
            ' appear. The embedded vbTab is just whitespace in the SQL.
            Dim sql As String = "select distinct kosten_id as id, case when t_kosten.beschreibung is null then kosten_id else " & vbTab & "kosten_id + ' - ' + IsNull(t_kosten.beschreibung,'') End as beschr from t_fm_belegkosten left join t_kosten on t_fm_belegkosten.kosten_id = t_kosten.id order by id"
            Dim dt As DataTable = m_ds.RunQuery(sql)
            ' ValueMember and DisplayMember are set before DataSource, so binding uses these
            ' columns straight away.
            cbKostenvon.ValueMember = "ID"
            cbKostenvon.DisplayMember = "beschr"
            cbKostenvon.DataSource = dt

            ' The target list holds every cost entry in t_kosten, ordered by its display text, so
            ' IDs can be moved to entries that are not in use yet.
            sql = "select id, id + ' - ' +  beschreibung as beschr from t_kosten order by beschr"
            dt = m_ds.RunQuery(sql)
            cbKostenNach.ValueMember = "Id"
            cbKostenNach.DisplayMember = "beschr"
            cbKostenNach.DataSource = dt
            m_ds.CloseConnection()
        Catch ex As Exception
            If m_ds IsNot Nothing Then
                m_ds.CloseConnection()
            End If
            MsgBox("Fehler beim Befüllen der Comboboxen", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdKostenUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKostenUpdate.Click
        Try
            ' The update runs only after the user answers Yes. Any other answer leaves the data
            ' untouched.
            If MsgBox("Sind Sie sicher, die Änderungen können nicht mehr rückgängig gemacht werden!", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "Kostenstelle ändern...") = MsgBoxResult.Yes Then
                If m_ds.OpenConnection Then
                    Dim cmd As DbCommand = m_ds.Connection.CreateCommand
                    ' Moves every t_fm_belegkosten row from the source ID to the target ID and
                    ' stamps chuid with m_UID and chdat with the server time. Single quotes are
                    ' doubled before the values are embedded. Example: from 'A1' to 'B2' rewrites
                    ' all A1 rows, and A1 then drops out of cbKostenvon. If a combo has no
                    ' selection, ToString throws and the error box below is shown.
                    Dim sql As String = "update t_fm_belegkosten set kosten_id='" & cbKostenNach.SelectedValue.ToString.Replace("'", "''") & "', chuid=" & m_UID & ", chdat=getdate() where kosten_id='" & cbKostenvon.SelectedValue.ToString.Replace("'", "''") & "'"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    m_ds.CloseConnection()
                    ' The connection is closed before the reload because FillKostenCombos opens
                    ' and closes it itself.
                    FillKostenCombos()
                    MsgBox("Kostenstellen erfolgreich geändert!", MsgBoxStyle.Information, "Kostenstellen ändern...")
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Ändern der Kostenstellen!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "Kostenstellen ändern...")
            If m_ds IsNot Nothing Then
                m_ds.CloseConnection()
            End If
        End Try
    End Sub

    Private Sub fillDgAbt()
        Try
            m_ds.OpenConnection()

            ' Returns only departments whose id is absent from person assignments, from area
            ' assignments with ber_id = 1 and from parking places. The ber_id filter applies only
            ' to the t_fm_belegflaeche branch of the UNION.
            Dim sql As String = "select distinct t_fm_abteilung.id, t_fm_abteilung.name_kurz as abtname,t_fm_abteilung.name_lang,t_fm_abteilung.direktion from t_fm_abteilung where id not in  ("
            sql += " select abt_id from t_fm_belegpers union select beleg_id from t_fm_belegflaeche " _
                & " where t_fm_belegflaeche.ber_id = 1 union " _
                & " select abt_id from t_fm_parkplatz ) " _
                & " order by abtname"
            Dim tbl As DataTable = m_ds.RunQuery(sql)
            dgAbteilungen.DataSource = tbl
            m_ds.CloseConnection()
        Catch ex As Exception
            If m_ds IsNot Nothing Then
                m_ds.CloseConnection()
            End If
            MsgBox("Fehler beim Befüllen der Abteilungstabelle", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub cmdRKVIdInvalid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRKVIdInvalid.Click
        Dim f As New FInvaidRKVId(m_ds)
        f.ShowDialog()
    End Sub

    Private Sub cmdDWGFilesNotFound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDWGFilesNotFound.Click
        Try
            Dim dic As New Dictionary(Of String, String)
            ' Runs the same DISTINCT query against the area, line and point item tables in turn.
            For i As Integer = 0 To 2
                Dim sql As String = "SELECT DISTINCT DWG_NAME FROM "
                Select Case i
                    Case 0
                        sql += "T_ITEMS_AREA"
                    Case 1
                        sql += "T_ITEMS_LINE"
                    Case 2
                        sql += "T_ITEMS_POINT"
                End Select
                Dim tbl As DataTable = m_ds.RunQuery(sql)
                For Each r As DataRow In tbl.Rows
                    ' Each stored DWG_NAME is checked as a path with File.Exists. The dictionary
                    ' keys remove duplicates across the three tables, and its values are unused. A
                    ' NULL DWG_NAME makes CStr throw, which ends the whole check in the message
                    ' box.
                    If Not File.Exists(CStr(r("DWG_NAME"))) Then
                        If Not dic.ContainsKey(CStr(r("DWG_NAME"))) Then
                            dic.Add(CStr(r("DWG_NAME")), "")
                        End If
                    End If
                Next
            Next
            Dim tblReport As New Reports.DWGNotFoundDataTable
            For Each dwg As String In dic.Keys
                tblReport.Rows.Add(dwg)
            Next
            ' The data source name must match the dataset named in the RDLC resource, or the
            ' report renders without data.
            ShowReport("Reports_DWGNotFound", tblReport, "GarlaRen.DWGNotFound.rdlc")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists floor plans whose drawing file is missing, or that have no room-outline export next to
    ''' the drawing.
    ''' </summary>
    Private Sub cmdFMSTreePlanFilesRoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFMSTreePlanFilesRoom.Click
        'Im Objektmanager nach Plandateien ohne Raumdaten suchen.
        Dim nds As ArrayList = CType(PlugInManager.QueryInformation("nodes", "FMS Baum", "DataTools"), ArrayList)
        Dim allnodes As New List(Of TreeNode)
        ' Only descendants of each returned root node are searched; the roots themselves are never
        ' tested for the floor icon.
        For Each nd As TreeNode In nds
            GetPlanNodes(nd.Nodes, allnodes)
        Next
        'allnodes sind jetzt alle Pläne.
        Dim tbl As New DataTable
        tbl.Columns.Add("Name", GetType(String))
        tbl.Columns.Add("Pfad", GetType(String))
        tbl.Columns.Add("Reason", GetType(String))
        For Each p As TreeNode In allnodes
            ' Late-bound access. Every collected node must expose DWFFile at runtime. The call
            ' sits before the Try, so a failure here ends the whole handler.
            Dim dwf As String = CObj(p).DWFFile
            Try
                If IO.File.Exists(dwf) Then
                    Dim dir As String = IO.Path.GetDirectoryName(dwf) & "\"
                    ' Example: "C:\Plans\OG1.dwf" lowercases to "c:\plans\og1.dwf", loses ".dwf",
                    ' and after the directory is removed the pattern becomes
                    ' "og1*RAUM*NETTOFLAECHE*.*". Sibling room-area files are found this way.
                    Dim filepattern As String = dwf.ToLower.Replace(".dwf", "") & "*RAUM*NETTOFLAECHE*.*"
                    filepattern = filepattern.Replace(dir.ToLower, "")
                    Dim files As String() = IO.Directory.GetFiles(dir, filepattern)
                    'Nach RaumUmriss suchen... geladene Freiraumflächen brauchen keine Raumnummer, siehe 5B 299.
                    If files Is Nothing OrElse files.Length = 0 Then
                        tbl.Rows.Add(p.Parent.Text, dwf, "Keine Raumdaten gefunden.")
                    End If
                Else
                    tbl.Rows.Add(p.Parent.Text, dwf, "Plan nicht gefunden.")
                End If
            Catch ex As Exception
                ' An error is logged per plan and the loop continues, so one unreadable plan does
                ' not stop the report.
                TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler " & dwf & " " & ex.Message, ex)
            End Try
        Next
        'Reporting keine Raumdaten
        ShowReport("Reports_KeineRaumdaten", tbl, "GarlaRen.KeineRaumdaten.rdlc")
    End Sub

    Private Sub GetPlanNodes(ByVal Nodes As TreeNodeCollection, ByRef FoundNodes As List(Of TreeNode))
        For Each nd As TreeNode In Nodes
            ' The image key is compared in lower case, so "Gesch" and "GESCH" also match. The
            ' recursion continues below matching nodes too, so nested floor nodes are collected as
            ' well.
            If nd.ImageKey.ToLower = "gesch" Then
                'hat geschoss icon key
                FoundNodes.Add(nd)
            End If
            If nd.Nodes.Count > 0 Then
                GetPlanNodes(nd.Nodes, FoundNodes)
            End If
        Next
    End Sub

    Private Sub cmdFMSTreePlanFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdKeineRaumzuweisung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeineRaumzuweisung.Click
        Dim f As New FFehlendeRaumzuweisung(m_ds)
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds a new report window for each call. The data source name and the embedded resource
    ''' name must match the definitions inside the RDLC. The window is shown non-modally.
    ''' </summary>
    Private Sub ShowReport(ByVal dsname As String, ByVal dsvalue As Object, ByVal RepEmbRes As String)
        Dim rep As New FReport
        rep.repMain.LocalReport.DataSources.Add(New ReportDataSource(dsname, dsvalue))
        rep.repMain.LocalReport.ReportEmbeddedResource = RepEmbRes
        rep.repMain.RefreshReport()
        rep.Show()
    End Sub

    ''' <summary>
    ''' For each drawing in the first table, the open records in RKV.dbo.&lt;table&gt; are ended
    ''' first, and then every incoming row is inserted. Example: three rows for two drawings give
    ''' two END_DATE updates followed by three inserts.
    ''' </summary>
    Private Sub ImportRKVDataset(ByVal ds As System.Data.DataSet)
        Dim dic As New Dictionary(Of String, String)
        Dim tbl As DataTable = ds.Tables(0)
        For Each row As DataRow In tbl.Rows
            If Not dic.ContainsKey(CStr(row("DWG_NAME"))) Then
                dic.Add(CStr(row("DWG_NAME")), Nothing)
            End If
        Next
        'Objekte in der RKV Tabelle ungültig machen.
        Dim fullTable As String = "RKV.dbo." & tbl.TableName
        For Each s As String In dic.Keys
            'Repository DB entpersistieren.
            m_ds.ExcecuteNonQuery("UPDATE " & fullTable & " SET END_DATE='" & Now.ToString("yyyyMMdd") & "' WHERE IsNull(END_DATE,'')='' AND DWG_NAME='" & s.Replace("'", "''") & "'")
        Next
        Dim parameters As New List(Of DbParameter)
        For Each row As DataRow In tbl.Rows
            ' A new insert manager is created for each row, so the parameters of one row never
            ' carry over into the next insert.
            Dim pUM As New TORTERIO.BLL.InsertUpateManager(m_ds, fullTable)
            For Each col As DataColumn In tbl.Columns
                ' The id, dwg_name_full and dwg_name_rel columns are never inserted. All other
                ' column names are passed in lower case.
                If col.ColumnName.ToLower <> "id" AndAlso col.ColumnName.ToLower <> "dwg_name_full" AndAlso col.ColumnName.ToLower <> "dwg_name_rel" Then
                    pUM.AddDataParameter(col.ColumnName.ToLower, row(col.ColumnName))
                End If
            Next
            pUM.PerformInsert()
        Next
    End Sub

    Private Sub cmdProjektToBestand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProjektToBestand.Click
        Try

            Dim f As New FProjekt2Bestand(m_ds)
            f.StartPosition = FormStartPosition.CenterParent
            f.ShowDialog()
        Catch ex As Exception
            ' Errors while opening the dialog are only logged; the user sees no message.
            TORTERIO.LogHandler.LogError(GetType(DraralioDataTools), "fehler", ex)
        End Try
    End Sub

    Private Sub cmdRkvImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRkvImport.Click
        ' This dialog also receives the plug-in manager in addition to the data source.
        Dim f As New FRKVImport(m_ds, m_PluginManager)
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowDialog()
    End Sub

    Private Sub cmdDokumente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDokumente.Click
        Dim f As New FDokumenteVorhanden(m_ds)
        f.StartPosition = FormStartPosition.CenterParent
        ' Shown non-modally, unlike the other dialogs, so the tools stay usable while it is open.
        f.Show()
    End Sub


End Class
