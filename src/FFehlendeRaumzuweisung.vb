' A dialog lists keys from several facility tables that have no matching room in QRR_RAUM, and
' lets the user delete or clear the checked ones. On load, LoadStruktur builds the grid columns
' and LoadCombo binds the area list. Setting the combo's DataSource selects its first row, which
' raises SelectedIndexChanged, so LoadDG runs only after the columns exist. LoadDG keeps the
' unfiltered result in m_dt. A 250 ms timer watches the filter box and calls FillList once typing
' pauses, which builds a filtered DataView over m_dt. cmdDel_Click turns the checked rows into an
' SQL IN list, runs the statement for the selected area, then reloads through LoadDG.
Imports TORTERIO.XMLStructure
Imports TORTERIO.LogHandler
Imports TORTERIO.BLL.FMCommon

Public Class FFehlendeRaumzuweisung
    ''' <summary>
    ''' Runs the SELECT in LoadDG and the DELETE or UPDATE in cmdDel_Click.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    ''' <summary>
    ''' Time of the last key pressed in txtFilter. Nothing means no filter is waiting, so OnTimer
    ''' does nothing.
    ''' </summary>
    Dim m_lastKeytime As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Raises Tick, so it is a Windows Forms timer and fires on the UI thread. OnTimer can
    ''' therefore touch controls directly.
    ''' </summary>
    Dim m_timer As New Timer
    ''' <summary>
    ''' The unfiltered table from the last LoadDG. FillList only builds views over it, and it is
    ''' Nothing until the first load, so FillList exits early before then.
    ''' </summary>
    Dim m_dt As DataTable

    ''' <summary>
    ''' The timer starts here and polls for the whole life of the form. It stops only when
    ''' FormClosed disposes it.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource)
        MyBase.New()
        Me.InitializeComponent()

        m_ds = ds
        ' Without this the grid would add a column for every query field. Only the columns from
        ' LoadStruktur appear, each bound through its data property name.
        dgRaum.AutoGenerateColumns = False
        m_timer.Interval = 250
        m_timer.Enabled = True
        AddHandler m_timer.Tick, AddressOf Me.OnTimer
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgRaum)
    End Sub

    ''' <summary>
    ''' LoadStruktur must come before LoadCombo, because binding the combo already triggers the
    ''' first LoadDG into the grid.
    ''' </summary>
    Private Sub FFehlendeRaumzuweisung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call LoadStruktur()
            Call LoadCombo()
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Laden", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ID strings are what LoadDG and cmdDel_Click compare SelectedValue against. Adding an
    ''' area means adding a row here and a branch in both methods. The IDs jump from 5 to 10.
    ''' </summary>
    Private Sub LoadCombo()
        Try
            Dim dt As New DataTable
            dt.Columns.Add("ID")
            dt.Columns.Add("Ausgabe")

            Dim dr As DataRow
            dr = dt.NewRow
            dr("ID") = "1"
            dr("Ausgabe") = "Grobbelegung"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "2"
            dr("Ausgabe") = "Detailbelegung"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "3"
            dr("Ausgabe") = "Flächenmanagement"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "4"
            dr("Ausgabe") = "Kostenstellenmanagement"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "5"
            dr("Ausgabe") = "Reinigungsmanagement"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "10"
            dr("Ausgabe") = "Kunstgütermanagement"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "11"
            dr("Ausgabe") = "Mietflächenmanagement"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "12"
            dr("Ausgabe") = "Energieflächen"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("ID") = "13"
            dr("Ausgabe") = "Büchermanagement"
            dt.Rows.Add(dr)

            cmbBereiche.ValueMember = "id"
            cmbBereiche.DisplayMember = "ausgabe"
            ' DataSource is assigned last so ValueMember is already set when the first selection
            ' event reads SelectedValue in LoadDG.
            cmbBereiche.DataSource = dt

        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Laden der Combo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every change of area replaces the grid and m_dt with fresh data. Text left in the filter box
    ''' is not reapplied until the next keystroke.
    ''' </summary>
    Private Sub cmbBereiche_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBereiche.SelectedIndexChanged
        Try
            Call LoadDG()
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The data property names match the aliases every LoadDG query returns (rkv_id,
    ''' wirtschaftskoerper, objekt, geschossbez, RKV_IDQRR_Raum, ber_id, bereich, tabelle). The
    ''' names colCheck and colRKVID are looked up later in cmdDel_Click and ZeilenMarkieren.
    ''' </summary>
    Private Sub LoadStruktur()
        Try
            ' The unbound checkbox column holds the user's selection for deleting and for the
            ' context-menu marking.
            Call AddCheckboxColumnToDG(dgRaum, "colCheck", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            Call AddTextboxColumnToDG(dgRaum, "colRKVID", "RKV-ID", "rkv_id", 10, 130, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colWirtschaftskoerper", "Wirtschaftskörper", "wirtschaftskoerper", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colObjekt", "Objekt", "objekt", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colGeschossbez", "Geschoß", "geschossbez", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colRKVIDQRR_RAUM", "RKV-ID / QRR_Raum", "RKV_IDQRR_Raum", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colBerID", "Ber-ID", "ber_id", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colBereich", "Bereich", "bereich", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            Call AddTextboxColumnToDG(dgRaum, "colTabelle", "Tabelle", "tabelle", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch returns the same set of columns, so one grid layout serves every area. The key
    ''' is split in the same way for the lookups: LEFT(key,6) takes characters 1–6 for the property,
    ''' SUBSTRING(key,8,3) takes characters 8–10 for the object, skipping character 7. In SQL
    ''' Server, SUBSTRING(key,0,15) yields characters 1–14 for the project.
    ''' </summary>
    Private Sub LoadDG()
        Try
            Dim sqlStr As String = ""

            If cmbBereiche.SelectedValue = "1" Then 'Grobbelegung
                sqlStr = "select distinct flae.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum ,flae.BER_ID,'Grobbelegung' as Bereich,'t_fm_belegflaeche' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_FM_BELEGFLAECHE flae" & vbNewLine
                ' The left join combined with "QRR_RAUM.RKV_ID is null" keeps only keys with no
                ' matching room. As a result, the RKV_IDQRR_Raum column is always empty in the
                ' result. DISTINCT folds repeated keys into one row.
                sqlStr &= "left join QRR_RAUM on QRR_RAUM.RKV_ID = flae.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(flae.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(flae.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(flae.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(flae.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                ' Areas 1 and 3 read the same table and are told apart only by BER_ID. The other
                ' areas set ber_id as a fixed literal.
                sqlStr &= "where QRR_RAUM.RKV_ID is null and BER_ID = 1" & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "2" Then 'Detailbelegung
                ' Detail occupancy has no BER_ID column in its source, so the value 2 is supplied
                ' as a literal.
                sqlStr = "select distinct raum.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum ,'2' as ber_id,'Detailbelegung' as Bereich,'t_fm_beleg_belegpers_raum' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from t_fm_belegpers_raum raum" & vbNewLine
                sqlStr &= "left join QRR_RAUM on QRR_RAUM.RKV_ID = raum.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(raum.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(raum.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(raum.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(raum.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                sqlStr &= "where QRR_RAUM.RKV_ID is null " & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "3" Then 'Flächenmanagement
                sqlStr = "select distinct flae.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum ,flae.BER_ID,'Flächenmanagement' as Bereich,'t_fm_belegflaeche' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_FM_BELEGFLAECHE flae" & vbNewLine
                sqlStr &= "left join QRR_RAUM on QRR_RAUM.RKV_ID = flae.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(flae.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(flae.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(flae.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(flae.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                sqlStr &= "where QRR_RAUM.RKV_ID is null and BER_ID = 3" & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "4" Then 'Kostenstellenmanagement
                sqlStr = "select distinct kosten.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'4' as ber_id,'Kostenmanagement' as Bereich,'f_fm_belegkosten' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_FM_BELEGKOSTEN kosten" & vbNewLine
                sqlStr &= "left join QRR_RAUM on QRR_RAUM.RKV_ID = kosten.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(kosten.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(kosten.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(kosten.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(kosten.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                sqlStr &= "where QRR_RAUM.RKV_ID is null " & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "5" Then 'Reinigungsmanagement
                sqlStr = "select distinct rein.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'5' as ber_id,'Reinigungsmanagement' as Bereich,'f_fm_reinigung' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_FM_REINIGUNG rein" & vbNewLine
                sqlStr &= "left join QRR_RAUM on QRR_RAUM.RKV_ID = rein.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(rein.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(rein.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(rein.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(rein.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                sqlStr &= "where QRR_RAUM.RKV_ID is null " & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "10" Then 'Kunstgütermanagement
                sqlStr = "select distinct kunst.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'10' as ber_id,'Kunstgütermanagement' as Bereich,'t_ku_inventar' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_KU_INVENTAR kunst" & vbNewLine
                sqlStr &= "left join qrr_raum on   kunst.rkv_id = QRR_RAUM.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(kunst.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(kunst.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(kunst.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(kunst.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                ' LEN of an empty or null key is not greater than 0, so blank keys are left out of
                ' the list.
                sqlStr &= "where QRR_RAUM.RKV_ID is null and len(kunst.RKV_ID)  > 0" & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "11" Then 'Mietflächenmanagement
                ' The [KEY] column is aliased to rkv_id so the grid column and the deletion's cell
                ' lookup work unchanged. The DELETE for this area filters on [key] to match.
                sqlStr = "select distinct zuw.[KEY] as rkv_id,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'11' as ber_id,'Mietflächenmanagement/Arealzuweisung' as Bereich,'t_miet_areal_zuw' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from t_miet_areal_zuw zuw" & vbNewLine
                sqlStr &= "left join qrr_raum on   zuw.[KEY] = QRR_RAUM.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(zuw.[KEY],6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(zuw.[KEY],6) = obj.LIEGID and obj.OBJID = SUBSTRING(zuw.[KEY],8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(zuw.[KEY],0,15) = proj.RKV_KEY" & vbNewLine
                ' Only rows with this GEWERK_ID are checked for this area.
                sqlStr &= "where QRR_RAUM.RKV_ID is null and zuw.GEWERK_ID=49" & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "12" Then 'Energieflächen
                sqlStr = "select distinct energie.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'12' as ber_id,'Energieflächen' as Bereich,'t_em_energieflaechen' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_EM_ENERGIEFLAECHEN energie" & vbNewLine
                sqlStr &= "left join qrr_raum on   energie.RKV_ID = QRR_RAUM.RKV_ID" & vbNewLine
                sqlStr &= "left join qrr_luftraum on   energie.RKV_ID = QRR_LUFTRAUM.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(energie.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(energie.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(energie.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(energie.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                ' A row is listed when its ID is missing from both QRR_RAUM and QRR_LUFTRAUM.
                sqlStr &= "where QRR_RAUM.RKV_ID is null and qrr_luftraum.rkv_id is null" & vbNewLine

            ElseIf cmbBereiche.SelectedValue = "13" Then 'Büchermanagement
                sqlStr = "select distinct buch.RKV_ID,QRR_RAUM.RKV_ID as RKV_IDQRR_Raum,'13' as ber_id,'Büchermanagement' as Bereich,'t_bu_inventar' as tabelle" & vbNewLine
                sqlStr &= ",lieg.Wirtschaftskoerper,obj.BEZ as objekt,proj.Name as geschossbez" & vbNewLine
                sqlStr &= "from T_BU_INVENTAR buch" & vbNewLine
                sqlStr &= "left join qrr_raum on   buch.rkv_id = QRR_RAUM.RKV_ID" & vbNewLine
                sqlStr &= "left join T_LIEGENSCHAFT lieg on left(buch.RKV_ID,6) = lieg.LIEGID" & vbNewLine
                sqlStr &= "left join T_OBJEKT obj on LEFT(buch.RKV_ID,6) = obj.LIEGID and obj.OBJID = SUBSTRING(buch.RKV_ID,8,3)" & vbNewLine
                sqlStr &= "left join fmsProject proj on SUBSTRING(buch.rkv_id,0,15) = proj.RKV_KEY" & vbNewLine
                sqlStr &= "where QRR_RAUM.RKV_ID is null" & vbNewLine
            End If

            ' The label shows the full row count before any filter is applied.
            Dim dt As DataTable = m_ds.RunQuery(sqlStr)
            lbAnzahl.Text = "Anzahl: " & dt.Rows.Count
            Dim dv As DataView = dt.DefaultView
            ' The sort affects only this initial view. FillList later builds views with an empty
            ' sort string, so filtered results appear in table order.
            dv.Sort = "RKV_ID"
            dgRaum.DataSource = dv
            m_dt = dv.Table 'das Datatable erzeugen, welches bei der Volltextsuche nur gefiltert wird.

        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Laden der Daten", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only rows currently in the grid are scanned, so after filtering, checked rows that are
    ''' hidden are not included. With nothing checked, rkvIds stays empty: no prompt is shown and no
    ''' statement runs.
    ''' </summary>
    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        Try
            Dim rkvIds As String = ""
            Dim sqlStr As String = ""
            'für einfaches löschen
            For Each dgRow As DataGridViewRow In dgRaum.Rows
                If dgRow.Cells("colCheck").Value = True Then
                    ' Each key is quoted, with embedded quotes doubled, and followed by a comma.
                    ' For example, checked keys A and B'C give 'A','B''C', once the trailing comma
                    ' is trimmed.
                    rkvIds &= "'" & Convert.ToString(dgRow.Cells("colrkvid").Value).Replace("'", "''") & "',"
                End If
            Next dgRow

            rkvIds = rkvIds.TrimEnd(",")

            If rkvIds <> String.Empty Then
                Dim Result As MsgBoxResult = MsgBox("Wollen Sie die Daten wirklich löschen", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                If Result = MsgBoxResult.Yes Then
                    If cmbBereiche.SelectedValue = "1" Then 'Grobbelegung
                        ' The ber_id condition leaves the area-3 rows in the same table untouched.
                        ' The area-3 branch does the same in reverse.
                        sqlStr = "delete from t_fm_belegflaeche where rkv_id in (" & rkvIds & ") and ber_id=1"

                    ElseIf cmbBereiche.SelectedValue = "2" Then 'Detailbelegung
                        ' Detail occupancy is not deleted. Its key is set to an empty string,
                        ' which removes the row from the next LoadDG without losing the record.
                        sqlStr = "update t_fm_belegpers_raum set rkv_id='' where rkv_id in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "3" Then 'Flächenmanagement
                        sqlStr = "delete from t_fm_belegflaeche where rkv_id in (" & rkvIds & ") and ber_id = 3"

                    ElseIf cmbBereiche.SelectedValue = "4" Then 'Kostenstellenmanagement
                        sqlStr = "delete from T_FM_BELEGKOSTEN where rkv_id in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "5" Then 'Reinigungsmanagement
                        sqlStr = "delete from T_FM_REINIGUNG where rkv_id in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "10" Then 'Kunstgütermanagement
                        sqlStr = "delete from T_KU_INVENTAR where rkv_id in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "11" Then 'Mietflächenmanagement/arealzuweisung
                        sqlStr = "delete from t_miet_areal_zuw where [key] in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "12" Then 'Energieflächen
                        sqlStr = "delete from T_EM_ENERGIEFLAECHEN where rkv_id in (" & rkvIds & ")"

                    ElseIf cmbBereiche.SelectedValue = "13" Then 'Büchermanagement
                        sqlStr = "delete from T_BU_INVENTAR where rkv_id in (" & rkvIds & ")"

                    End If

                    'die Löschung ausführen
                    m_ds.ExcecuteNonQuery(sqlStr)
                    MsgBox("Löschen erfolgreich", MsgBoxStyle.Information)
                    ' Reloading lists only the keys that are still missing and shows the whole
                    ' list again, even if filter text remains.
                    Call LoadDG()
                End If
            End If
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Löschen", ex)
        End Try
    End Sub

    Private Sub FFehlendeRaumzuweisung_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Stops further ticks, which would otherwise call FillList on a closed form.
        m_timer.Dispose()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler beim Schließen", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each key press restarts the pause window that OnTimer waits for. The black text marks real
    ''' input, as opposed to the gray placeholder.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        txtFilter.ForeColor = Color.Black
        m_lastKeytime = Now
    End Sub

    ''' <summary>
    ''' Filters once typing has paused for at least 100 ms. The stamp is cleared first so one burst
    ''' of keys runs FillList only once.
    ''' </summary>
    Private Sub OnTimer(ByVal sender As Object, ByVal e As EventArgs)
        If (m_lastKeytime.HasValue) Then
            ' Because ticks come every 250 ms, the filter runs between 100 and about 350 ms after
            ' the last key. For example, with a key at 0 ms and ticks at 50 and 300 ms, the first
            ' tick sees only 50 ms and the second one filters.
            If ((Now - m_lastKeytime.Value).TotalMilliseconds >= 100) Then
                m_lastKeytime = Nothing
                Me.FillList(txtFilter.Text)
            End If
        End If
    End Sub

    Private Sub picFilter_Click(sender As Object, e As EventArgs) Handles picFilter.Click
        ' FillList runs with its default empty filter, so clicking the picture shows all rows of
        ' m_dt rather than applying the typed text.
        Call FillList()
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        ' When the box holds the resource placeholder, it is emptied on entry so typing starts
        ' from a blank box.
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            txtFilter.Text = ""
        Else
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If
    End Sub

    ''' <summary>
    ''' An empty box gets the placeholder back. FillList treats that text as no filter.
    ''' </summary>
    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White
        If txtFilter.Text.Length = 0 Then
            txtFilter.Text = My.Resources.strFilterBox
        End If
    End Sub

    ''' <summary>
    ''' Builds one RowFilter that ORs a condition for each column, then shows the matching rows with
    ''' their count. An empty filter or the placeholder shows all rows of m_dt.
    ''' </summary>
    Private Sub FillList(Optional Filter As String = "")
        If m_dt Is Nothing Then Exit Sub
        Dim strFilter As String = ""
        If Not Filter = String.Empty AndAlso Not Filter = My.Resources.strFilterBox Then
            For Each dc As DataColumn In m_dt.Columns
                If dc.DataType.FullName = GetType(String).FullName Then
                    ' String columns get a substring match. Quote, [, * and % are escaped so they
                    ' match themselves. For example, a*b becomes Like '*a[*]b*'.
                    strFilter &= dc.ColumnName & " Like '*" & Filter.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*' OR "
                ElseIf IsNumeric(Filter) AndAlso Not dc.DataType Is GetType(DateTime) Then
                    ' A numeric search also tests non-string, non-date columns for equality. A
                    ' comma becomes a dot, and the condition is added only when exactly one dot
                    ' remains. So 12,5 becomes =12.5, while 12 (no dot) or 1.2.3 (two dots) add no
                    ' numeric condition.
                    Dim mysearch As String = Filter.Replace(",", ".").TrimEnd(".").TrimStart(".")
                    If CharCount(mysearch, ".") = 1 Then
                        strFilter &= dc.ColumnName & "=" & mysearch & " OR "
                    End If
                End If
            Next
        End If
        ' Removes the trailing " OR " after the last condition. Trimming stops at the closing
        ' quote or final digit of that condition.
        strFilter = strFilter.TrimEnd(New Char() {"O", "R", " "})

        If Not strFilter = String.Empty Then
            Dim dv As New DataView(m_dt, strFilter.TrimEnd("O"), "", DataViewRowState.CurrentRows)
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgRaum, dv)
            lbAnzahl.Text = "Anzahl: " & dv.Count
        ElseIf strFilter = String.Empty Or (Filter = My.Resources.strFilterBox) Then
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgRaum, m_dt)
            lbAnzahl.Text = "Anzahl: " & m_dt.Rows.Count
        Else
            lbAnzahl.Text = "keine Daten gefunden!"
        End If
    End Sub

    ''' <summary>
    ''' Counts the one-character matches in Str. For an empty Str, the function ends without a
    ''' Return and yields 0. For example, CharCount("1.2.3", ".") gives 2.
    ''' </summary>
    Private Function CharCount(Str As String, Match As String) As Integer
        If Str <> String.Empty Then
            Dim i As Integer = 0
            For x = 0 To Str.Length - 1
                If Str.Substring(x, 1) = Match Then
                    i += 1
                End If
            Next
            Return i
        End If
    End Function

    ''' <summary>
    ''' The context-menu items pass the codes ZeilenMarkieren understands: 1 for all, 0 for none, 2
    ''' for invert.
    ''' </summary>
    Private Sub cmsAlle_Click(sender As Object, e As EventArgs) Handles cmsAlle.Click
        Try
            Call ZeilenMarkieren(1)
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler bei alle auswählen", ex)
        End Try
    End Sub

    Private Sub cmsKeine_Click(sender As Object, e As EventArgs) Handles cmsKeine.Click
        Try
            Call ZeilenMarkieren(0)
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler bei keine auswählen", ex)
        End Try
    End Sub

    Private Sub cmsUmkehren_Click(sender As Object, e As EventArgs) Handles cmsUmkehren.Click
        Try
            Call ZeilenMarkieren(2)
        Catch ex As Exception
            Call LogError(GetType(FFehlendeRaumzuweisung), "Fehler bei alle auswahl umkehren", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on rows currently shown in the grid. Codes other than 0, 1 and 2 change nothing.
    ''' </summary>
    Private Sub ZeilenMarkieren(Selected As Integer)
        For Each dgRow As DataGridViewRow In dgRaum.Rows
            If Selected = 0 Then 'keine auswählen
                dgRow.Cells("colCheck").Value = False
            ElseIf Selected = 1 Then 'alle auswählen
                dgRow.Cells("colCheck").Value = True
            ElseIf Selected = 2 Then 'Auswahl umkehren
                dgRow.Cells("colCheck").Value = Not (dgRow.Cells("colCheck").Value)
            End If
        Next
    End Sub
End Class
