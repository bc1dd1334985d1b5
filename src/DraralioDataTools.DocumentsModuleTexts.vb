' Runs maintenance actions from a plug-in control: it checks that document files listed in ixDoc
' exist and repairs their paths, edits module display texts, end-dates drawing references whose
' targets are gone, and renames a category folder by moving its documents. The text grid shares
' m_dt across loading, editing and saving; a cell edit enables the save and discard buttons, and
' save or reload disables them again. The folder tab needs a fixed order: cmdRefresh_Click fills
' m_dt_ordner and m_CatDir from the chosen category and new value, then cmdOrdnerAnpassen_Click
' moves files, removes emptied old folders and writes the new catdir. Each handler catches its own
' exceptions and reports them through LogHandler.
Imports System.IO
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure

Partial Public Class DraralioDataTools
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    ''' <summary>
    ''' Checks each ixDoc row against three candidate locations in order: path\name.ext, then
    ''' path.ext, then the bare file name inside a fixed document folder. Only the third case writes
    ''' to the database; the first two only mark the in-memory row, and this DataTable is neither
    ''' shown nor saved.
    ''' </summary>
    Private Sub cmdDokumenteBereinigen_Click(sender As Object, e As EventArgs) Handles cmdDokumenteBereinigen.Click
        Try
            ' pfadnein joins path and ext without the name, so path "X\a" and ext "pdf" give
            ' "X\a.pdf"; vorhanden starts empty and is filled in the loop below.
            Dim query As String = "select ixdoc.id,ixDoc.Path + '\' + ixDoc.Name + '.' + ixDoc.ext as pfad,ixdoc.path+ '.'+ ixdoc.ext as pfadnein,'' as vorhanden,ixdoc.id as docid" & vbNewLine &
            "from ixDoc "
            Dim dts As DataTable
            dts = m_ds.RunQuery(query)
            For Each dr As DataRow In dts.Rows
                If IO.File.Exists(dr("pfad")) Then
                    dr("vorhanden") = "Ja"
                ElseIf IO.File.Exists(dr("pfadnein")) Then
                    dr("vorhanden") = "Ja"
                    dr("pfad") = dr("pfadnein")
                Else
                    ' Keeps only the last segment of pfad, so "X\a\b.pdf" becomes "b.pdf", which
                    ' is then looked up in the fixed folder.
                    Dim teile As String() = dr("pfad").ToString.Split("\")
                    Dim neuerpfad As String = "L:\ixfms\dms\doc\" & teile(teile.Length - 1)
                    If IO.File.Exists(neuerpfad) Then
                        dr("vorhanden") = "Ja"
                        Dim updatequery As String
                        updatequery = "update ixdoc set path='L:\ixfms\dms\doc' ,tooltip=@tooltip where id=@id"
                        ' Points path at the fixed folder and stores the full found file path in
                        ' tooltip, keyed by the row id; name and ext stay unchanged.
                        m_ds.ExcecuteNonQuery(updatequery, New System.Data.Common.DbParameter() {m_ds.GetNewParameter("@tooltip", neuerpfad), m_ds.GetNewParameter("@id", dr("Id"))})

                    Else
                        dr("vorhanden") = "Nein"

                    End If


                End If

            Next
            MsgBox("Durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Bereinigen der Dokumente " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Opens FfmsprojectQRRraum modally, centred over the parent, passing the shared data source
    ''' m_ds.
    ''' </summary>
    Private Sub cmdReportFmsprojectQrrRaum_Click(sender As Object, e As EventArgs) Handles cmdReportFmsprojectQrrRaum.Click
        Try
            Dim _form As New FfmsprojectQRRraum(m_ds)
            _form.StartPosition = FormStartPosition.CenterParent
            _form.ShowDialog()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler bei der Auswertung " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the module combo with distinct module names; DataSource is assigned after
    ''' DisplayMember and ValueMember so the binding uses both names.
    ''' </summary>
    Private Sub LoadComboModule()
        Try
            Dim query As String = "select distinct modulname from t_fm_modul_beschreibungen order by modulname"
            Dim dt As DataTable = m_ds.RunQuery(query)
            cbModulnamen.DisplayMember = "modulname"
            cbModulnamen.ValueMember = "modulname"
            cbModulnamen.DataSource = dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Module " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The DataPropertyName arguments feldbeschreibung, anzeigetext and autoid must match the
    ''' column names returned by LoadDatenModulnamen, and cmdSaveModulname_Click reads autoid as the
    ''' update key.
    ''' </summary>
    Private Sub LoadStrukturModulnamen()
        Try
            FMCommon.AddTextboxColumnToDG(dgAnzeigetexte, "colFeldBeschreibung", "Feldbeschreibung", "feldbeschreibung", 250, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnzeigetexte, "colAnzeigetext", "Anzeigetext", "anzeigetext", 250, 150, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgAnzeigetexte, "colAutoID", "ID", "autoid", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)


        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDatenModulnamen()
        Try
            ' Replaces m_dt with all rows of the selected module, which discards any unsaved
            ' edits; the buttons are disabled because nothing has been changed yet.
            Dim query As String = "select * from t_fm_Modul_beschreibungen where modulname='" & cbModulnamen.SelectedValue & "'"
            m_dt = m_ds.RunQuery(query)
            dgAnzeigetexte.DataSource = m_dt
            cmdSaveModulname.Enabled = False
            cmdClose.Enabled = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdSaveModulname_Click(sender As Object, e As EventArgs) Handles cmdSaveModulname.Click
        Try
            ' Only rows in the Modified state are written, and only their anzeigetext, keyed by
            ' autoid; added or deleted rows are not sent. AcceptChanges is not called, so the rows
            ' stay Modified and a second save rewrites them.
            For Each dr As DataRow In m_dt.Rows
                If dr.RowState = DataRowState.Modified Then
                    Dim query As String = "update t_fm_Modul_beschreibungen set anzeigetext=@anzeigetext where autoid=@autoid"
                    m_ds.ExcecuteNonQuery(query, New System.Data.Common.DbParameter() {m_ds.GetNewParameter("@anzeigetext", dr("anzeigetext")), m_ds.GetNewParameter("@autoid", dr("autoid"))})
                End If
            Next
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            cmdSaveModulname.Enabled = False
            cmdClose.Enabled = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Speichern " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Discards edits by reloading the selected module from the database.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        LoadDatenModulnamen()
        cmdSaveModulname.Enabled = False
        cmdClose.Enabled = False
    End Sub

    Private Sub cbModulnamen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbModulnamen.SelectedIndexChanged
        Try
            LoadDatenModulnamen()
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), " " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Any cell change enables both buttons; saving, reloading or changing the module disables them
    ''' again.
    ''' </summary>
    Private Sub dgAnzeigetexte_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgAnzeigetexte.CellValueChanged
        cmdSaveModulname.Enabled = True
        Me.cmdClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs three passes inside one transaction, all of which end-date rows rather than delete
    ''' them: rows with neither hid nor rkv_id, rows whose hid has no PIDX match, and rows whose
    ''' dwf_name file is missing on disk. END_DATE is today's date as a yyyyMMdd string.
    ''' </summary>
    Private Sub cmdCleanDrawingRef_Click(sender As Object, e As EventArgs) Handles cmdCleanDrawingRef.Click
        Try
            m_ds.BeginTransaction()
            Dim mquery As String = ""
            Dim today As String = Now.ToString("yyyyMMdd")

            'cleanup
            mquery = "update q_items_drawing_ref SET END_DATE=@enddate" & vbNewLine & _
                     "where isnull(hid,'')='' and isnull(rkv_id,'')=''" & vbNewLine
            ' isnull(...,'') = '' treats NULL and empty strings alike, so only rows lacking both
            ' keys are ended.
            m_ds.ExcecuteNonQuery(mquery, m_ds.GetNewParameter("@enddate", today))


            ' The left join with p.UID is null selects references whose non-empty hid finds no
            ' matching PIDX row.
            mquery = "update q_items_drawing_ref SET END_DATE=@enddate where id in (" & vbNewLine & _
                    "select ref.id from q_items_drawing_ref as ref" & vbNewLine & _
                    "left join torterio_dox.PIDX as p on ref.HID = p.HID" & vbNewLine & _
                    "where ref.hid <> '' and p.UID is null)" & vbNewLine
            m_ds.ExcecuteNonQuery(mquery, m_ds.GetNewParameter("@enddate", today))

            ' distinct means each drawing file is checked on disk only once. Rows that are already
            ' end-dated are included and are stamped again.
            mquery = "select distinct dwf_name from q_items_drawing_ref"
            Dim dt As DataTable = m_ds.RunQuery(mquery)
            For Each dr As DataRow In dt.Rows
                Dim fname As String = dr("DWF_NAME").ToString
                ' Skips empty names; a DBNull value also yields an empty string through ToString.
                If fname <> String.Empty Then
                    If File.Exists(fname) = False Then
                        m_ds.ExcecuteNonQuery("update q_items_drawing_ref SET END_DATE=@enddate where dwf_name=@dwf", New System.Data.Common.DbParameter() {m_ds.GetNewParameter("@dwf", fname), m_ds.GetNewParameter("@enddate", today)})
                    End If
                End If
            Next

            m_ds.CommitTransaction()
            MsgBox("Nicht benötigte Verweise wurden erfolgreich bereinigt.", MsgBoxStyle.Information)
        Catch ex As Exception
            ' Undoes every pass, so a failure in the file loop also reverts the first two updates.
            m_ds.RollbackTransaction()
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim bereinigen der Planverweise." & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    'Fkt. Verwaltung Katalog allgemein in Einstellungen
    '		--> Ordner zu allen Katalogen anpassen und verbinden mit Vorschrug für neues Verzeichnis

    Private Sub LoadKarteireiterOrdner()
        ' Order matters: the combo and grid columns are set up before the extra columns are added
        ' to m_dt_ordner, which must already exist here. AutoGenerateColumns is off, so only the
        ' columns defined in LoadStrukturDokumente appear.
        Try
            LoadComboKat()
            LoadStrukturDokumente()
            LoadDatenDokumente()
            m_dt_ordner.Columns.Add("OldValue")
            m_dt_ordner.Columns.Add("NewValue")
            m_dt_ordner.Columns.Add("Fehler")
            dgOrdner.AutoGenerateColumns = False


        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Ordner " & ex.Message, ex)
        End Try
    End Sub


    Private Sub LoadComboKat()
        Try
            ' catdisplay has the form "category / catdir", and cmdRefresh_Click splits this text
            ' on "/" to recover catdir, so the format must stay as it is.
            Dim query As String = "select *,category + ' / ' + catdir as catdisplay  from t_doc_cat order by catdir"
            Dim dt As DataTable = m_ds.RunQuery(query)
            ' Adds a "Bitte wählen" entry at the top; cmdRefresh_Click treats a SelectedValue of
            ' -1 as no category chosen.
            FMCommon.InsertLeerzeileToDatatable(dt, "categoryid", "catdisplay", "Bitte wählen")
            cmbKat.DisplayMember = "catdisplay"
            cmbKat.ValueMember = "categoryid"
            cmbKat.DataSource = dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadStrukturDokumente()
        Try
            FMCommon.AddTextboxColumnToDG(dgOrdner, "colOrdnerAlt", "Ordner alt", "OldValue", 200, 500, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgOrdner, "colOrdnerNeu", "Ordner neu ", "NewValue", 200, 500, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The checkbox column shows the Fehler flag that cmdOrdnerAnpassen_Click sets when a
            ' move or update fails.
            FMCommon.AddCheckboxColumnToDG(dgOrdner, "colFehler", "Nicht geändert", "Fehler", 80, DataGridViewAutoSizeColumnsMode.None, True, True, False)


        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDatenDokumente()
        Try


        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        Try
            If cmbKat.SelectedValue <> -1 Then
                If tbNeuerWert.Text <> String.Empty Then
                    tbFehler.Text = ""
                    m_dt_ordner.Clear()
                    Dim teile As String()
                    ' Takes the part after "/", uppercased, with leading spaces trimmed: "Plans /
                    ' plaene" gives m_CatDir "PLAENE".
                    teile = cmbKat.Text.Split("/")
                    m_CatDir = teile(1).ToUpper.TrimStart(" ")
                    ' oldvalue starts as the stored path and fehler as 0; the * columns bring in
                    ' id, name and ext, which cmdOrdnerAnpassen_Click needs to move each file.
                    Dim query As String = "select path as oldvalue,'' as newvalue,0 as fehler,* from ixdoc where id in (select docid from t_doc_ext where categoryid=" & cmbKat.SelectedValue & " )"
                    m_dt_ordner = m_ds.RunQuery(query)
                    For Each dr As DataRow In m_dt_ordner.Rows
                        ' Documents already in a folder ending in \NEWVALUE are marked deleted and
                        ' are removed by AcceptChanges below.
                        If dr("oldvalue").ToString.EndsWith("\" & tbNeuerWert.Text.ToUpper) Then
                            dr.Delete()
                        Else
                            ' If the stored folder no longer exists but its parent does, the
                            ' parent is used instead: if "X\A\B" is missing and "X\A" exists,
                            ' oldvalue becomes "X\A".
                            If Directory.Exists(dr("oldvalue")) = False Then
                                Dim ordner As String = dr("oldvalue")
                                Dim position As Integer = ordner.LastIndexOf("\")
                                If Directory.Exists(ordner.Substring(0, position)) Then
                                    dr("oldvalue") = ordner.Substring(0, position)
                                End If
                            End If
                            ' Replaces every "\CATDIR" occurrence, so "X\PLAENE\A1" with new value
                            ' "bestand" gives "X\BESTAND\A1". String.Replace is case-sensitive, so
                            ' a path holding "\plaene" stays unchanged and later counts as
                            ' unchanged.
                            dr("Newvalue") = dr("oldvalue").ToString.Replace("\" & m_CatDir, "\" & tbNeuerWert.Text.ToUpper)

                        End If
                    Next
                    ' Removes the deleted rows and marks the rest Unchanged, so the count and the
                    ' grid show only the documents to move.
                    m_dt_ordner.AcceptChanges()
                    lbAnzahl.Text = "Anzahl: " & m_dt_ordner.Rows.Count
                    dgOrdner.DataSource = m_dt_ordner
                Else
                    MsgBox("Ordner und ein neuer Wert muss ausgewählt werden", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Kategorie muss ausgewählt werden.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler  " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Walks the whole subtree depth-first, adding a row for each folder whose full name contains
    ''' m_CatDir, and recurses into every folder whether or not it matched. Errors are only logged,
    ''' with no message shown.
    ''' </summary>
    Private Sub DirSearch(dirinfo As DirectoryInfo)
        Try

            Dim dir As DirectoryInfo
            For Each dir In dirinfo.GetDirectories
                If dir.FullName.Contains(m_CatDir) Then
                    Dim dr As DataRow = m_dt_ordner.NewRow
                    dr("OldValue") = dir.FullName
                    m_dt_ordner.Rows.Add(dr)
                End If
                DirSearch(dir)
            Next


        Catch ex As Exception
            LogHandler.LogError(GetType(DraralioDataTools), "Fehler beim Durchsuchen der Verzeichnisse", ex)
        End Try

    End Sub

    Private Sub cmdOrdnerAnpassen_Click(sender As Object, e As EventArgs) Handles cmdOrdnerAnpassen.Click
        Try

            If MsgBox("Wollen Sie die Ordner wirklich anpassen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim fehler As String = ""
                For Each dr As DataRow In dgOrdner.DataSource.rows
                    ' Rows where the new folder equals the old one are skipped entirely.
                    If dr("oldvalue") <> dr("newvalue") Then
                        If Directory.Exists(dr("oldvalue")) Then
                            If Directory.Exists(dr("newvalue")) = False Then
                                Directory.CreateDirectory(dr("newvalue"))
                            End If
                            Dim _filename As String = dr("name") & "." & dr("ext")
                            Try
                                ' The ixdoc update runs only after a successful move; a failure in
                                ' either step is added to fehler and flags the row, and the loop
                                ' carries on with the next document.
                                File.Move(IO.Path.Combine(dr("oldvalue"), _filename), IO.Path.Combine(dr("newvalue"), _filename))
                                Dim updatemanager As InsertUpateManager
                                updatemanager = New InsertUpateManager(m_ds, "ixdoc")
                                updatemanager.AddDataParameter("path", dr("newvalue"))
                                updatemanager.AddDataParameter("tooltip", dr("newvalue") & "\" & dr("name") & "." & dr("ext"))
                                updatemanager.AddWhereParameter("id", dr("id"))
                                updatemanager.PerformUpdate()
                            Catch ex As Exception
                                fehler &= dr("path") & ": " & ex.Message & vbCrLf
                                dr("fehler") = True
                            End Try
                        Else
                            MsgBox("Ordner nicht vorhanden" & dr("oldvalue"))
                        End If
                    End If
                Next
                Dim _curdoc As String = ""
                Try
                    ' After the moves, each distinct old folder is cleared of Thumbs.db and
                    ' deleted only if no files remain. Directory.Delete is non-recursive, so a
                    ' folder that still has subfolders throws, and that error is shown per folder.
                    For Each s In (CType(dgOrdner.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(row) row("oldvalue"))).Distinct
                        Try
                            _curdoc = s
                            If File.Exists(IO.Path.Combine(s, "Thumbs.db")) Then
                                File.Delete(IO.Path.Combine(s, "Thumbs.db"))
                            End If
                            If Directory.GetFiles(s).Length = 0 Then
                                Directory.Delete(s)
                            End If
                        Catch ex As Exception
                            MsgBox("fehler:" & ex.Message)
                        End Try
                    Next
                Catch ex As Exception
                    MsgBox("Fehler " & _curdoc & " " & ex.Message)
                End Try

                ' The category's catdir is stored in uppercase even when some documents failed,
                ' and the failures are listed in tbFehler.
                Dim query As String = "update t_doc_cat set catdir=@catdir where categoryid =@categoryid"
                m_ds.ExcecuteNonQuery(query, New System.Data.Common.DbParameter() {m_ds.GetNewParameter("@catdir", tbNeuerWert.Text.ToUpper), m_ds.GetNewParameter("@categoryid", cmbKat.SelectedValue)})
                tbFehler.Text = fehler
                ' Reloads the combo so its text shows the new catdir, which the next refresh
                ' splits again.
                LoadComboKat()
                MsgBox("Ordner umbenannt", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Anpassen der Ordner " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' For documents of category 9 whose path starts with the given share, replaces DOKUMENTATION
    ''' with BAUBESTANDSDOKUMENTATION in path and tooltip. Only database rows change; no files are
    ''' moved. The replace also matches inside BAUBESTANDSDOKUMENTATION, so a second run turns it
    ''' into BAUBESTANDSBAUBESTANDSDOKUMENTATION.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try

            If MsgBox("starten", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim query As String
                query = "select * from ixdoc where id in (select docid from t_doc_ext where categoryid=9)" & vbNewLine &
                    "and Path like '\\cadhost.example\cad%'"
                Dim dt As DataTable = m_ds.RunQuery(query)
                For Each dr As DataRow In dt.Rows
                    Dim updatemanager As InsertUpateManager
                    updatemanager = New InsertUpateManager(m_ds, "ixdoc")
                    updatemanager.AddDataParameter("path", dr("path").ToString.Replace("DOKUMENTATION", "BAUBESTANDSDOKUMENTATION"))
                    updatemanager.AddDataParameter("tooltip", dr("tooltip").ToString.Replace("DOKUMENTATION", "BAUBESTANDSDOKUMENTATION"))
                    updatemanager.AddWhereParameter("id", dr("id"))
                    updatemanager.PerformUpdate()
                Next
                MsgBox("durch")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(DraralioDataTools), "FEHLER: " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the category list, for example after catdir values were changed elsewhere.
    ''' </summary>
    Private Sub cndCmbReload_Click(sender As Object, e As EventArgs) Handles cndCmbReload.Click
        Me.LoadComboKat()
    End Sub


End Class
