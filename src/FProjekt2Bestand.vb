''' <summary>
''' Copies planning data from a selected project plan into the versions of a property (Liegenschaft)
''' for up to six sections. On load the project plan combo and property combo are filled. Choosing a
''' plan preselects the matching property, and choosing a property fills the "from/to" version
''' combos and rebuilds both grids. The save button then reads data for each checked section through
''' DBLayer and passes it to the matching insert method, tagged with the user ID captured at
''' construction. The picture buttons show the same source data in a modal preview form without
''' writing anything.
''' </summary>
Public Class FProjekt2Bestand

    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_userID As Integer


    Public Sub New(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer.
        InitializeComponent()

        m_ds = ds
        ' The current user's ID is read once here and reused for every insert on save, so a change
        ' of user while the form is open is not picked up.
        m_userID = TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgBeleg.AutoGenerateColumns = False
        dgParkplatz.AutoGenerateColumns = False
    End Sub

    Private Sub FProjekt2Bestand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Projects are loaded before properties. Any exception from either call is only
            ' logged, not shown, so the form can open with empty combos.
            LoadProjektsplaene()
            LoadLiegenschaften()
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler beim Laden", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the column layout for the detail grid: a checkbox, the property and object keys, the
    ''' version name, a "to version" combo and a narrow id column. The combo's item list depends on
    ''' the currently selected property, so the layout must be rebuilt whenever the property
    ''' changes.
    ''' </summary>
    Private Sub LoadBelegungStruktur()
        Try

            TORTERIO.BLL.FMCommon.AddCheckboxColumnToDG(dgBeleg, "colChk", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgBeleg, "colLiegID", "LIEGID", "liegid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgBeleg, "colOBJID", "OBJID", "objid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgBeleg, "colName", "Version", "name", 10, 170, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The item list for this combo column comes from DetailbelegungVersionNach for the
            ' selected property. The cell stores the chosen "id" and displays "name".
            TORTERIO.BLL.FMCommon.AddCmbBoxColumnToDG(dgBeleg, "colNachVers", "Nach Version", "version", 180, DetailbelegungVersionNach(cmbLiegenschaft.SelectedValue), "name", "id", DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.NotSet)
            ' The cell of this column holds the source version id that cmdSave_Click and
            ' pciDetail_Click pass to GetProjektsdatenByTabelle.
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgBeleg, "colID", "autoid", "id", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same layout as LoadBelegungStruktur for the parking grid. The only difference is
    ''' that the "to version" list comes from ParkplatzVersionNach.
    ''' </summary>
    Private Sub LoadParkplatzStruktur()
        Try

            TORTERIO.BLL.FMCommon.AddCheckboxColumnToDG(dgParkplatz, "colChk", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgParkplatz, "colLiegID", "LIEGID", "liegid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgParkplatz, "colOBJID", "OBJID", "objid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgParkplatz, "colName", "Version", "name", 10, 170, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddCmbBoxColumnToDG(dgParkplatz, "colNachVers", "Nach Version", "version", 180, ParkplatzVersionNach(cmbLiegenschaft.SelectedValue), "name", "id", DataGridViewAutoSizeColumnsMode.None, False, True, "", DataGridViewContentAlignment.NotSet)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgParkplatz, "colID", "autoid", "id", 10, 10, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub

    Private Sub LoadProjektsplaene()
        Try
            ' The checked state of chkAllAnzeigen is passed to the query, and
            ' chkAllAnzeigen_CheckedChanged reloads this list whenever it changes.
            Dim dtTmp As DataTable = DBLayer.GetProjektsplaene(m_ds, chkAllAnzeigen.Checked)
            ' The value and display members are set before DataSource. Assigning DataSource
            ' selects a row and can raise SelectedIndexChanged, which reads SelectedValue.
            cmbProjektsplaene.ValueMember = "rkv_key"
            cmbProjektsplaene.DisplayMember = "bezeichnung"

            ' A "Bitte wählen" row is inserted ahead of the data. The selection handlers compare
            ' SelectedValue with "-1" to tell "no plan chosen" apart from a real key.
            TORTERIO.BLL.FMCommon.InsertLeerzeileToDatatable(dtTmp, "rkv_key", "bezeichnung", "Bitte wählen")

            cmbProjektsplaene.DataSource = dtTmp
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler beim Laden der Projektsplaene", ex)
        End Try
    End Sub

    Private Sub LoadLiegenschaften()
        Try
            Dim dtTmp As DataTable = TORTERIO.BLL.FMLiegenschaftsLayer.SelectLiegList(m_ds, True, Nothing)
            cmbLiegenschaft.ValueMember = "LIEGID"
            cmbLiegenschaft.DisplayMember = "NAME"

            ' The column is named "LiegID" here but "LIEGID" as ValueMember. DataTable column
            ' lookup ignores case when the name is unique, so both refer to the same column.
            TORTERIO.BLL.FMCommon.InsertLeerzeileToDatatable(dtTmp, "LiegID", "NAME", "Bitte wählen")

            cmbLiegenschaft.DataSource = dtTmp
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler beim Laden der Liegenschaften", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the four from/to combo pairs. Each pair uses its own ber_id (1, 3, 4, 5), and the same
    ''' numbers are passed to GetProjektsdatenByTabelle on save and preview.
    ''' </summary>
    Private Sub LoadVersionsCombos()
        Try
            FillCombo(m_ds, cmbGrobVon, cmbGrobNach, 1, cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)
            FillCombo(m_ds, cmbFlaecheVon, cmbFlaecheNach, 3, cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)
            FillCombo(m_ds, cmbKostenVon, cmbKostenNach, 4, cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)
            FillCombo(m_ds, cmbReinigungVon, cmbReinigungNach, 5, cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)

        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler beim Laden der Versionen!", ex)
        End Try
    End Sub


    ''' <summary>
    ''' The "from" combo lists versions whose first six rkv_id characters equal the project key. The
    ''' "to" combo lists versions of the property key, with a "Neue Version" row inserted ahead of
    ''' them.
    ''' </summary>
    Private Sub FillCombo(ByVal ds As TORTERIO.XMLStructure.TORTERIODataSource, cmbVon As ComboBox, cmbNach As ComboBox, ByVal berid As Integer, rkvidProjekt As String, RkvIDLieg As String)
        Try
            Dim sql As String
            Dim dtTmp As DataTable

            ' Single quotes in the key are doubled so the value stays one SQL literal. The display
            ' name marks versions with a nonzero bestand. For example, Name "Plan A", id 17 and
            ' bestand 1 give "Plan A (Bestand) 17", and bestand 0 gives "Plan A 17".
            sql = "select id,case when bestand <> 0 then Name + ' (Bestand)' + ' '+ convert(nvarchar,id) else Name + ' '+ convert(nvarchar,id)   end as name from t_fm_version where ber_id =" & berid & "  and left(rkv_id,6)='" & Replace(rkvidProjekt, "'", "''") & "'"
            dtTmp = m_ds.RunQuery(sql)

            cmbVon.ValueMember = "id"
            cmbVon.DisplayMember = "name"
            ' No placeholder row is inserted for the "from" list, so after binding the first
            ' source version is normally selected.
            cmbVon.DataSource = dtTmp


            sql = "select id,name from t_fm_version where ber_id = " & berid & " and left(rkv_id,6)='" & Replace(RkvIDLieg, "'", "''") & "'"
            dtTmp = m_ds.RunQuery(sql)
            cmbNach.ValueMember = "id"
            cmbNach.DisplayMember = "name"


            TORTERIO.BLL.FMCommon.InsertLeerzeileToDatatable(dtTmp, "id", "name", "Neue Version")

            cmbNach.DataSource = dtTmp
        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler beim Befüllen der Versionen!", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads versions with ber_id 2 whose rkv_id starts with the project key, matching with LIKE on
    ''' the prefix. liegid is the first six characters, and objID is characters 8 to 10 (SQL
    ''' SUBSTRING is 1-based). For example, "012345-ABC" gives liegid "012345" and objID "ABC".
    ''' </summary>
    Private Sub LoadDGBelegung(ByVal rkvidProjekt As String, ByVal RKVIDLieg As String)
        Try
            Dim sql As String
            sql = "select id,case when bestand <> 0 then Name + ' (Bestand)' + ' '+ convert(nvarchar,id) else Name + ' '+ convert(nvarchar,id)   end as name,left(RKV_ID,6) as liegid ,SUBSTRING(rkv_id,8,3) as objID" & vbCrLf
            sql = sql & " from t_fm_version where ber_id =2 and rkv_id like '" & Replace(rkvidProjekt, "'", "''") & "%'"
            Dim dt As DataTable = m_ds.RunQuery(sql)
            dgBeleg.DataSource = dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler beim Laden der Daten für Belegung", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same query as LoadDGBelegung but for ber_id 6. The rows feed the parking grid, whose columns
    ''' are bound by the same aliases.
    ''' </summary>
    Private Sub LoadDGParkplatz(ByVal rkvidProjekt As String, ByVal RKVIDLieg As String)
        Try

            Dim sql As String
            sql = "select id,case when bestand <> 0 then Name + ' (Bestand)' + ' '+ convert(nvarchar,id) else Name + ' '+ convert(nvarchar,id)   end as name,left(RKV_ID,6) as liegid ,SUBSTRING(rkv_id,8,3) as objID" & vbCrLf
            sql = sql & " from t_fm_version where ber_id =6 and rkv_id like '" & Replace(rkvidProjekt, "'", "''") & "%'"
            Dim dt As DataTable = m_ds.RunQuery(sql)
            dgParkplatz.DataSource = dt
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler beim Laden der Daten für Belegung", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Target versions for detail rows: versions with ber_id 2 of the given property, with rkv_id
    ''' and id appended to the name, for example "Plan A (012345-ABC / Versid:17)". A "Neue Version"
    ''' row is inserted into the list.
    ''' </summary>
    Private Function DetailbelegungVersionNach(ByVal rkvidLieg As String) As DataTable
        Dim sql As String
        sql = "select id,name + ' (' + rkv_id + ' / Versid:' + convert(nvarchar,id) + ')' as name from t_fm_version where ber_id =2 and left(rkv_id,6)='" & Replace(rkvidLieg, "'", "''") & "'"
        Dim dtTmp As DataTable = m_ds.RunQuery(sql)

        TORTERIO.BLL.FMCommon.InsertLeerzeileToDatatable(dtTmp, "id", "name", "Neue Version")

        Return dtTmp
    End Function
    ''' <summary>
    ''' Target versions for parking rows: versions with ber_id 6 of the property, showing the plain
    ''' name, with a "Neue Version" row inserted.
    ''' </summary>
    Private Function ParkplatzVersionNach(ByVal RKVIDLieg As String) As DataTable
        Dim sql As String
        sql = "select id,name from t_fm_version where ber_id =6 and left(rkv_id,6)='" & Replace(RKVIDLieg, "'", "''") & "'"
        Dim dtTmp As DataTable = m_ds.RunQuery(sql)

        TORTERIO.BLL.FMCommon.InsertLeerzeileToDatatable(dtTmp, "id", "name", "Neue Version")

        Return dtTmp
    End Function

    Private Sub cmbProjektsplaene_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProjektsplaene.SelectedIndexChanged
        Try
            ' A real plan enables the property combo and selects the property derived from the
            ' plan key. Every "P" is replaced with "0", so "P12345" becomes "012345". If no
            ' property has that key, the selection does not move to it.
            If cmbProjektsplaene.SelectedValue <> "-1" Then
                cmbLiegenschaft.Enabled = True
                ' Setting SelectedValue here can raise cmbLiegenschaft_SelectedIndexChanged, which
                ' loads the versions and grids for the derived property.
                cmbLiegenschaft.SelectedValue = cmbProjektsplaene.SelectedValue.ToString.Replace("P", "0")
            Else
                cmbLiegenschaft.Enabled = False
            End If


        Catch ex As Exception
            TORTERIO.LogHandler.LogError(GetType(FProjekt2Bestand), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmbLiegenschaft_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLiegenschaft.SelectedIndexChanged
        Try
            ' The "-1" value means no property is chosen. In that case the version panel is
            ' disabled and the grids keep whatever they last showed.
            If cmbLiegenschaft.SelectedValue <> "-1" Then
                TableLayoutPanel1.Enabled = True
                LoadVersionsCombos()
                ' Columns and data sources are cleared before the layout is rebuilt. This gives
                ' the "to version" combo columns the new property's list and stops each change
                ' from adding another set of columns.
                dgBeleg.Columns.Clear()
                dgParkplatz.Columns.Clear()
                dgBeleg.DataSource = Nothing
                dgParkplatz.DataSource = Nothing
                LoadBelegungStruktur()
                LoadParkplatzStruktur()
                ' Rows are loaded only after the columns exist, so the bound columns pick up
                ' liegid, objid, name and id from the query.
                LoadDGBelegung(cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)
                LoadDGParkplatz(cmbProjektsplaene.SelectedValue, cmbLiegenschaft.SelectedValue)

            Else
                TableLayoutPanel1.Enabled = False
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler  " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sections run in a fixed order: coarse, area, detail, costs, cleaning, parking. Each
    ''' checked section reads source rows and inserts them. An insert that returns False ends the
    ''' whole save at once, without the success message, and sections already written stay written.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Dim dt As New DataTable

            If chkGrob.Checked Then
                dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGFLAECHE", cmbProjektsplaene.SelectedValue, 1, cmbGrobVon.SelectedValue)
                ' An empty result skips the insert for that section without a message.
                If dt.Rows.Count > 0 Then
                    If Not DBLayer.InsertFlaechenmanagment(m_ds, dt, cmbGrobNach.SelectedValue, cmbLiegenschaft.SelectedValue, m_userID, 1, cmbProjektsplaene.SelectedValue) Then
                        Exit Sub
                    End If
                End If
            End If
            If chkFlaeche.Checked Then
                dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGFLAECHE", cmbProjektsplaene.SelectedValue, 3, cmbFlaecheVon.SelectedValue)
                If dt.Rows.Count > 0 Then
                    If Not DBLayer.InsertFlaechenmanagment(m_ds, dt, cmbFlaecheNach.SelectedValue, cmbLiegenschaft.SelectedValue, m_userID, 3, cmbProjektsplaene.SelectedValue) Then
                        Exit Sub
                    End If
                End If
            End If
            If chkDetail.Checked Then
                For Each dr As DataGridViewRow In dgBeleg.Rows
                    ' The value starts at -1 for each row and is set only when the person data has
                    ' rows and a target is chosen. Otherwise -1 is passed to the person-room
                    ' insert below.
                    Dim versionNach As Integer = -1
                    ' Only rows whose checkbox cell holds True are processed. The source is that
                    ' row's version id, not a combo value.
                    If dr.Cells("colChk").Value = True Then
                        dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGPERS", cmbProjektsplaene.SelectedValue, 2, dr.Cells("colID").Value)
                        If dt.Rows.Count > 0 Then
                            ' A row without a chosen target version only gets a message. The loop
                            ' then continues with the next row, and the final success message
                            ' still appears.
                            If dr.Cells("colNachVers").Value Is Nothing Then
                                MsgBox("Version Nach muss ausgewählt werden", MsgBoxStyle.Information)
                            Else
                                versionNach = dr.Cells("colNachVers").Value

                                ' The target key is the property key, a hyphen and the row's
                                ' object id, for example "012345-ABC".
                                If Not DBLayer.InsertDetailbelegung(m_ds, dt, dr.Cells("colNachVers").Value, cmbLiegenschaft.SelectedValue & "-" & dr.Cells("colOBJID").Value, m_userID, cmbProjektsplaene.SelectedValue, versionNach) Then
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' Person-room data for the same version is handled independently of the
                        ' person data above. It is inserted under the plain property key rather
                        ' than the property-object key.
                        dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGPERS_RAUM", cmbProjektsplaene.SelectedValue, 2, dr.Cells("colID").Value)
                        If dt.Rows.Count > 0 Then
                            If dr.Cells("colNachVers").Value Is Nothing Then
                                MsgBox("Version Nach muss ausgewählt werden", MsgBoxStyle.Information)

                            Else
                                If Not DBLayer.InsertDetailbelegungPERSRAUM(m_ds, dt, dr.Cells("colNachVers").Value, cmbLiegenschaft.SelectedValue, m_userID, cmbProjektsplaene.SelectedValue, versionNach) Then
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            If chkKosten.Checked Then
                dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGKOSTEN", cmbProjektsplaene.SelectedValue, 4, cmbKostenVon.SelectedValue)
                If dt.Rows.Count > 0 Then
                    If Not DBLayer.InsertKostenenmanagment(m_ds, dt, cmbKostenNach.SelectedValue, cmbLiegenschaft.SelectedValue, m_userID, cmbProjektsplaene.SelectedValue) Then
                        Exit Sub
                    End If
                End If
            End If
            If chkReinigung.Checked Then
                dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_REINIGUNG", cmbProjektsplaene.SelectedValue, 5, cmbReinigungVon.SelectedValue)
                If dt.Rows.Count > 0 Then
                    If Not DBLayer.InsertReinigungsmanagment(m_ds, dt, cmbReinigungNach.SelectedValue, cmbLiegenschaft.SelectedValue, m_userID, cmbProjektsplaene.SelectedValue) Then
                        Exit Sub
                    End If
                End If
            End If
            If chkParkplatz.Checked Then

                For Each drp As DataGridViewRow In dgParkplatz.Rows
                    If drp.Cells("colChk").Value = True Then

                        ' The key starts as the property key and gets "-" plus the object id only
                        ' when the object id is not empty, so rows without an object are written
                        ' against the property itself.
                        Dim RKVID As String = cmbLiegenschaft.SelectedValue
                        If drp.Cells("colOBJID").Value.ToString <> String.Empty Then
                            RKVID &= "-" & drp.Cells("colOBJID").Value
                        End If

                        dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_PARKPLATZ", cmbProjektsplaene.SelectedValue, 6, drp.Cells("colID").Value)
                        If dt.Rows.Count > 0 Then
                            If drp.Cells("colNachVers").Value Is Nothing Then
                                MsgBox("Version Nach muss ausgewählt werden", MsgBoxStyle.Information)
                            Else
                                If Not DBLayer.InsertParkplatzmanagment(m_ds, dt, drp.Cells("colNachVers").Value, RKVID, m_userID, cmbProjektsplaene.SelectedValue) Then
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' The parking type update runs for every checked row, even when no source
                        ' rows were found or no target version was chosen.
                        DBLayer.UpdateParkplatztyp(m_ds, cmbProjektsplaene.SelectedValue, RKVID)
                    End If
                Next

            End If


            ' This line is reached only when no insert returned False and no exception occurred.
            MsgBox("Erfolgreich", MsgBoxStyle.OkOnly)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FProjekt2Bestand), "Fehler beim Speichern", ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub picGrob_Click(sender As Object, e As EventArgs) Handles picGrob.Click
        ' The preview reads the same data that a save of this section would insert, so the user
        ' can check it first.
        Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGFLAECHE", cmbProjektsplaene.SelectedValue, 1, cmbGrobVon.SelectedValue)
        OpenFormVorschau(dt, "Grobbelegung")
    End Sub

    ''' <summary>
    ''' Each checked detail row opens two modal previews, one after the other: person data, then
    ''' person-room data.
    ''' </summary>
    Private Sub pciDetail_Click(sender As Object, e As EventArgs) Handles pciDetail.Click
        For Each dr As DataGridViewRow In dgBeleg.Rows
            If dr.Cells("colChk").Value = True Then
                Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGPERS", cmbProjektsplaene.SelectedValue, 2, dr.Cells("colID").Value)
                OpenFormVorschau(dt, "Detailbelegung Pers")

                dt = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGPERS_RAUM", cmbProjektsplaene.SelectedValue, 2, dr.Cells("colID").Value)
                OpenFormVorschau(dt, "Detailbelegung PersRaum")
            End If
        Next

    End Sub

    Private Sub picFlaeche_Click(sender As Object, e As EventArgs) Handles picFlaeche.Click
        Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGFLAECHE", cmbProjektsplaene.SelectedValue, 3, cmbFlaecheVon.SelectedValue)
        OpenFormVorschau(dt, "Fläche")
    End Sub

    Private Sub picKosten_Click(sender As Object, e As EventArgs) Handles picKosten.Click
        Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_BELEGKOSTEN", cmbProjektsplaene.SelectedValue, 4, cmbKostenVon.SelectedValue)
        OpenFormVorschau(dt, "Kosten")
    End Sub

    Private Sub picReinigung_Click(sender As Object, e As EventArgs) Handles picReinigung.Click
        Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_REINIGUNG", cmbProjektsplaene.SelectedValue, 5, cmbReinigungVon.SelectedValue)
        OpenFormVorschau(dt, "Reinigung")
    End Sub

    ''' <summary>
    ''' One modal preview opens per checked parking row.
    ''' </summary>
    Private Sub PicParkplatz_Click(sender As Object, e As EventArgs) Handles PicParkplatz.Click
        For Each dr As DataGridViewRow In dgParkplatz.Rows
            If dr.Cells("colChk").Value = True Then
                Dim dt As DataTable = DBLayer.GetProjektsdatenByTabelle(m_ds, "T_FM_PARKPLATZ", cmbProjektsplaene.SelectedValue, 6, dr.Cells("colID").Value)
                OpenFormVorschau(dt, "Parkplatz")
            End If
        Next
    End Sub


    ''' <summary>
    ''' ShowDialog blocks until the preview is closed, so several previews from one click appear in
    ''' sequence, centered on this form.
    ''' </summary>
    Private Sub OpenFormVorschau(dt As DataTable, Beschreibung As String)
        Dim fo As New FVorschau(dt, Beschreibung)
        fo.StartPosition = FormStartPosition.CenterParent
        fo.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloading replaces the plan list's data source, which can change the selection and, through
    ''' it, the property and grids.
    ''' </summary>
    Private Sub chkAllAnzeigen_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllAnzeigen.CheckedChanged
        LoadProjektsplaene()
    End Sub
End Class
