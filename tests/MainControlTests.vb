''' <summary>The maintenance jobs of the main control: Infoterminal, costs, departments, module texts, documents, drawing references.</summary>
Public Class MainControlTests

    Private Shared Sub Choose(combo As ComboBox, column As String, value As Object)
        ' Picks the first item whose column value matches value as text, so an Integer argument
        ' matches whatever numeric type the data row holds; with no match FindIndex gives -1,
        ' which clears the selection. DoEvents lets the selection handlers finish before the test
        ' goes on.
        combo.SelectedIndex = combo.Items.Cast(Of DataRowView).ToList.FindIndex(Function(r) r(column).ToString = value.ToString)
        Application.DoEvents()
    End Sub

    Private Shared Function Rows(sql As String) As String()
        ' Each row becomes its values joined by "|"; DBNull turns into an empty string, so nulls
        ' show as empty fields in the expected strings.
        Return Db().RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString))).ToArray
    End Function

    Private Shared Sub ShowTab(frm As Form, name As String)
        ' Selecting the tab runs what the plug-in does on a tab change, such as loading that
        ' page's data; DoEvents lets it finish.
        Find(Of TabControl)(frm, "Tabcontrol").SelectedTab = Find(Of TabPage)(frm, name)
        Application.DoEvents()
    End Sub

    Private Shared Function NewFolder() As String
        ' A unique name under the temp folder keeps runs from sharing files; each caller deletes
        ' the folder at its end.
        Dim root = Path.Combine(Path.GetTempPath, "mct_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(root)
        Return root
    End Function

    Private Shared Sub InfoterminalData()
        Dim ds = Db()
        ' versions: 1-3 rough occupancy (ber_id 1), 4-5 stock of detail occupancy, 6 detail plan
        ds.ExcecuteNonQuery("insert into t_fm_version (id, version, name, ber_id, rkv_id, bestand) values (1,1,'Grob A',1,'000014',1), (2,2,'Grob B',1,'000014',0), (3,1,'Grob BH',1,'000004',1), (4,1,'Detail',2,'000014',1), (5,1,'Detail BH',2,'000004',1), (6,2,'Detail Plan',2,'000014',0)")
        ' The <BR> in the long IT name is expected to come out as a space in t_infoterminal.
        ds.ExcecuteNonQuery("insert into t_fm_abteilung (id, name_kurz, name_lang) values (1,'IT','Informations<BR>technik'), (2,'HR','Personal'), (3,'FIN','Finanzen'), (4,'ORG','Organisation')")
        ' Title fields exist for person 1000001 only; the expected row shows them as Dr. and MSc.
        ds.ExcecuteNonQuery("insert into t_person (pnr, akgrk, atitk) values ('1000001','Dr.','MSc')")
        ' Version 4 and 5 staff are expected in the output except 0970026 and the row without pnr,
        ' and version 6 staff are not; 9000257 comes out as Anton Beispiel and 9123456 without
        ' names.
        ds.ExcecuteNonQuery("insert into t_fm_belegpers (version_id, rkv_id, abt_id, pnr, vnam, fnam) values (4,'000014-001-01-001',1,'1000001','Eva','Muster'), (4,'000014-001-01-001',2,'9000257','X','Y'), (4,'000014-001-01-003',2,'9123456','Geheim','Geheim'), (4,'000014-001-01-003',2,'0970026','Weg','Weg'), (6,'000014-001-01-002',2,'1000009','Plan','Plan'), (4,'000014-001-01-002',2,null,'Frei','Frei'), (5,'000004-001-00-001',3,'2000001','Otto','Bau')")
        ' Room 000014-001-01-004 and the 000099 room have no occupancy rows and are not expected
        ' in the output; the padded " BESPRECHUNG " is kept as it is.
        ds.ExcecuteNonQuery("insert into qrr_raum (rkv_id, tuersnr, raumbuchnummer, nutzung) values ('000014-001-01-001','T1','R1','BÜRO'), ('000014-001-01-002','T2','R2',' BESPRECHUNG '), ('000014-001-01-003','T3','R3','BÜRO'), ('000014-001-01-004','T4','R4','LAGER'), ('000004-001-00-001','T5','R5','BÜRO'), ('000004-001-00-002','T6','R6','WC'), ('000099-001-00-001','T7','R7','BÜRO')")
        ' Rough occupancy links rooms to departments by beleg_id; where a room also has staff, the
        ' expected row takes the staff's department, as in 000004-001-00-001 (FIN, not ORG).
        ds.ExcecuteNonQuery("insert into t_fm_belegflaeche (vers_id, rkv_id, ber_id, beleg_id) values (1,'000014-001-01-002',1,1), (2,'000014-001-01-002',1,4), (2,'000014-001-01-001',1,4), (3,'000004-001-00-002',1,3), (3,'000004-001-00-001',1,4)")
    End Sub

    <Fact>
    Public Sub InfoterminalRebuildsRoomsStaffAndDepartments()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                InfoterminalData()
                Db().ExcecuteNonQuery("insert into t_infoterminal (raum_id) values ('ALT')")
                Dim frm = StartPlugIn()
                Dim button = Find(Of Button)(frm, "btUpdateInfoterminal")
                Dim g14 = Find(Of ComboBox)(frm, "cmbGVersion"), g4 = Find(Of ComboBox)(frm, "cmbGVersionBHLL")
                ' The button is enabled only while both version combos have a selection: one alone
                ' keeps it off, and clearing the first turns it off again.
                Choose(g14, "ID", 2)
                Assert.False(button.Enabled)
                Choose(g4, "ID", 1)
                Assert.True(button.Enabled)
                Choose(g14, "ID", -1)
                Assert.False(button.Enabled)
                ' Reselected so both combos are set when the rebuild runs.
                Choose(g14, "ID", 2)

                Click(button)

                Assert.StartsWith("Es wurden 6 Zeilen erfolgreich importiert.", Find(Of Label)(frm, "lblInfo").Text)
                ' Six rows, the count the label reports, and the old ALT row is gone, so the table
                ' is rebuilt rather than added to.
                Assert.Equal({"000004-001-00-001|T5|R5|||Otto|Bau|2000001|000004-001|FIN|Finanzen|BÜRO",
                              "000004-001-00-002|T6|R6|||||||FIN|Finanzen|WC",
                              "000014-001-01-001|T1|R1|Dr.|MSc|Eva|Muster|1000001|000014-001|IT|Informations technik|BÜRO",
                              "000014-001-01-001|T1|R1|||Anton|Beispiel|9000257|000014-001|HR|Personal|BÜRO",
                              "000014-001-01-002|T2|R2|||||||ORG|Organisation| BESPRECHUNG ",
                              "000014-001-01-003|T3|R3|||||9123456|000014-001|HR|Personal|BÜRO"},
                             Rows("select * from t_infoterminal order by raum_id, pnr"))
                ' A successful rebuild reports in the label, not in a message box.
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub InfoterminalRollsBackWhenAStatementFails()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                InfoterminalData()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into t_infoterminal (raum_id) values ('ALT')")
                ' With the check constraint added next, this DEFEKT room is expected to make the
                ' rebuild fail.
                ds.ExcecuteNonQuery("insert into qrr_raum (rkv_id, nutzung) values ('000004-001-00-009','DEFEKT')")
                ds.ExcecuteNonQuery("alter table t_infoterminal add constraint kein_defekt check (raumnutzung <> 'DEFEKT')")
                Try
                    Dim frm = StartPlugIn()
                    Choose(Find(Of ComboBox)(frm, "cmbGVersion"), "ID", 1)
                    Choose(Find(Of ComboBox)(frm, "cmbGVersionBHLL"), "ID", 1)
                    Click(Find(Of Button)(frm, "btUpdateInfoterminal"))

                    Assert.Equal("Es ist ein Fehler aufgetreten! Daten wurden zurückgespielt. ", Find(Of Label)(frm, "lblInfo").Text)
                    ' After the failure the old ALT row is back, t_infoterminal2 is empty and the
                    ' button can be used again.
                    Assert.Equal({"ALT"}, Rows("select raum_id from t_infoterminal"))
                    Assert.Empty(Rows("select * from t_infoterminal2"))
                    Assert.True(Find(Of Button)(frm, "btUpdateInfoterminal").Enabled)
                Finally
                    ' Dropped in Finally so the constraint doesn't stay in the database for later
                    ' tests, even when an assertion fails.
                    ds.ExcecuteNonQuery("alter table t_infoterminal drop constraint kein_defekt")
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub RightsGateInfoterminalAndDepartments()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                InfoterminalData()
                ' 1-3 are used by staff, 4 by rough occupancy (ber_id 1), 5 by parking; 6 only by area (ber_id 3)
                Db().ExcecuteNonQuery("insert into t_fm_abteilung (id, name_kurz) values (5,'PARK'), (6,'FLAECHE'), (7,'FREI')")
                Db().ExcecuteNonQuery("insert into t_fm_parkplatz (abt_id) values (5)")
                Db().ExcecuteNonQuery("insert into t_fm_belegflaeche (ber_id, beleg_id) values (3, 6)")
                ' With groupLevel 101 and no write rights the rebuild button stays off even with
                ' both versions chosen, and the department page shows neither the panel nor any
                ' rows.
                Dim frm = StartPlugIn(groupLevel:=101, allowWrite:=False)
                Choose(Find(Of ComboBox)(frm, "cmbGVersion"), "ID", 1)
                Choose(Find(Of ComboBox)(frm, "cmbGVersionBHLL"), "ID", 1)
                Assert.False(Find(Of Button)(frm, "btUpdateInfoterminal").Enabled)
                ShowTab(frm, "tpCleanKostAbt")
                Assert.False(Find(Of TableLayoutPanel)(frm, "panelAbt").Visible)
                Assert.Equal(0, Find(Of DataGridView)(frm, "dgAbteilungen").Rows.Count)

                ' With groupLevel 100 and the default write rights the panel shows, listing only
                ' FLAECHE and FREI, the departments not used by staff, rough occupancy or parking.
                frm = StartPlugIn(groupLevel:=100)
                ShowTab(frm, "tpCleanKostAbt")
                Assert.True(Find(Of TableLayoutPanel)(frm, "panelAbt").Visible)
                Assert.Equal({"FLAECHE", "FREI"}, Find(Of DataGridView)(frm, "dgAbteilungen").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colAbtname").Value.ToString))
            End Sub)
    End Sub

    <Fact>
    Public Sub CostCentreReassignmentMovesAllocationsAfterConfirmation()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ' K3 has no allocations yet; it is the target.
                ds.ExcecuteNonQuery("insert into t_kosten values ('K1','Verwaltung'), ('K2','Technik'), ('K3','Neu')")
                ds.ExcecuteNonQuery("insert into t_fm_belegkosten (id, kosten_id) values (1,'K1'), (2,'K2'), (3,'K1')")
                Dim frm = StartPlugIn()
                Dim von = Find(Of ComboBox)(frm, "cbKostenvon"), nach = Find(Of ComboBox)(frm, "cbKostenNach")
                Choose(von, "id", "K1")
                Choose(nach, "id", "K3")

                ' No to the confirmation leaves every allocation and chuid unchanged.
                Answer(DialogResult.No)
                Click(Find(Of Button)(frm, "cmdKostenUpdate"))
                Assert.Equal({"1|K1|", "2|K2|", "3|K1|"}, Rows("select id, kosten_id, chuid from t_fm_belegkosten order by id"))

                Answer(DialogResult.Yes)
                Click(Find(Of Button)(frm, "cmdKostenUpdate"))
                ' Only the K1 rows move to K3 and get chuid 7 and a change date; row 2 keeps its
                ' null chuid and chdat.
                Assert.Equal({"1|K3|7|True", "2|K2||False", "3|K3|7|True"}, Rows("select id, kosten_id, chuid, chdat is not null from t_fm_belegkosten order by id"))
                Assert.Equal("Kostenstellen erfolgreich geändert!", Messages.Last)
                ' Three messages: the two confirmation questions and the success message.
                Assert.Equal(3, Messages.Count)
                ' The source list is reloaded and now holds K2 and K3, the cost centres that still
                ' have allocations; K1 has none left.
                Assert.Equal({"K2 - Technik", "K3 - Neu"}, von.Items.Cast(Of DataRowView).Select(Function(r) r("beschr").ToString))
            End Sub)
    End Sub

    <Fact>
    Public Sub ModuleTextsLoadSaveEditedRowsAndDiscard()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into t_fm_modul_beschreibungen (autoid, modulname, feldbeschreibung, anzeigetext) values (1,'Raum','f1','t1'), (2,'Raum','f2','t2'), (3,'Kosten','f3','t3')")
                Dim frm = StartPlugIn()
                Dim grid = Find(Of DataGridView)(frm, "dgAnzeigetexte")
                Dim save = Find(Of Button)(frm, "cmdSaveModulname"), discard = Find(Of Button)(frm, "cmdClose")
                ShowTab(frm, "tpModuleNames")
                Choose(Find(Of ComboBox)(frm, "cbModulnamen"), "modulname", "Raum")
                ' Only the Raum texts are loaded, and save stays off until something is edited.
                Assert.Equal({"f1", "f2"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colFeldBeschreibung").Value.ToString))
                Assert.False(save.Enabled)

                ' The change below the grid shows whether save writes only edited rows: the later
                ' check expects "anders" to survive the save.
                ds.ExcecuteNonQuery("update t_fm_modul_beschreibungen set anzeigetext='anders' where autoid=2")
                Edit(grid, 0, "neu")
                Assert.True(save.Enabled And discard.Enabled)
                Click(save)
                Assert.Equal({"1|neu", "2|anders", "3|t3"}, Rows("select autoid, anzeigetext from t_fm_modul_beschreibungen order by autoid"))
                Assert.False(save.Enabled Or discard.Enabled)
                Assert.Equal({"Speichern erfolgreich"}, Messages)

                ' Row 1 is edited and then discarded: the grid reloads from the table, so it shows
                ' the saved "neu" and the outside "anders", not "verworfen".
                Edit(grid, 1, "verworfen")
                Click(discard)
                ' Sorted because the reloaded order is not part of the check.
                Assert.Equal({"anders", "neu"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colAnzeigetext").Value.ToString).OrderBy(Function(t) t))
                Assert.False(save.Enabled Or discard.Enabled)
            End Sub)
    End Sub

    ''' <summary>Types text into the display text cell of a row and leaves the row, as a user does.</summary>
    Private Shared Sub Edit(grid As DataGridView, row As Integer, text As String)
        grid.Focus()
        ' Making the display text cell current and starting the edit creates the editing control
        ' whose text is set next.
        grid.CurrentCell = grid.Rows(row).Cells("colAnzeigetext")
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
        ' Moving to another row commits the edit and leaves the row, so the grid needs at least
        ' two rows.
        grid.CurrentCell = grid.Rows(If(row = 0, 1, 0)).Cells("colAnzeigetext")
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CategoryFolderRenameMovesFilesAndRenamesCatdir()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim root = NewFolder()
                Directory.CreateDirectory(Path.Combine(root, "DMS", "PLAENE", "2020"))
                File.WriteAllText(Path.Combine(root, "DMS", "PLAENE", "2020", "a.pdf"), "a")
                File.WriteAllText(Path.Combine(root, "DMS", "PLAENE", "b.pdf"), "b")
                Dim ds = Db()
                ' Category 5 maps to the PLAENE folder; 6 is another category whose document must
                ' not move.
                ds.ExcecuteNonQuery("insert into t_doc_cat values (5,'Pläne','PLAENE'), (6,'Andere','ANDERE')")
                ' Documents 1 and 2 have files on disk, 3 already sits in ZEICH, 4 points to a
                ' missing file and 5 is in PLAENE but belongs to category 6.
                ds.ExcecuteNonQuery("insert into ixdoc (id, name, ext, path) values (1,'a','pdf',@p1), (2,'b','pdf',@p2), (3,'c','pdf',@p3), (4,'fehlt','pdf',@p1), (5,'d','pdf',@p2)",
                                    ds.GetNewParameter("@p1", root & "\DMS\PLAENE\2020"), ds.GetNewParameter("@p2", root & "\DMS\PLAENE"), ds.GetNewParameter("@p3", root & "\DMS\ZEICH"))
                ds.ExcecuteNonQuery("insert into t_doc_ext (categoryid, docid) values (5,1), (5,2), (5,3), (5,4), (6,5)")
                Dim frm = StartPlugIn()
                Dim kat = Find(Of ComboBox)(frm, "cmbKat")
                Choose(kat, "categoryid", 5)
                ' The lower-case new value is expected in upper case in the new folder names.
                Find(Of TextBox)(frm, "tbNeuerWert").Text = "zeich"
                Click(Find(Of Button)(frm, "cmdRefresh"))
                ' Three documents are listed, 1, 2 and 4, those of category 5 under the old
                ' folder; the pairs are sorted ordinally so "\" and ">" compare by code, with the
                ' temp root removed.
                Assert.Equal("Anzahl: 3", Find(Of Label)(frm, "lbAnzahl").Text)
                Dim grid = Find(Of DataGridView)(frm, "dgOrdner")
                Assert.Equal({"\DMS\PLAENE>\DMS\ZEICH", "\DMS\PLAENE\2020>\DMS\ZEICH\2020", "\DMS\PLAENE\2020>\DMS\ZEICH\2020"},
                             grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) (r.Cells("colOrdnerAlt").Value & ">" & r.Cells("colOrdnerNeu").Value).Replace(root, "")).OrderBy(Function(t) t, StringComparer.Ordinal))

                Answer(DialogResult.Yes)
                Click(Find(Of Button)(frm, "cmdOrdnerAnpassen"))
                Assert.True(File.Exists(Path.Combine(root, "DMS", "ZEICH", "2020", "a.pdf")))
                Assert.True(File.Exists(Path.Combine(root, "DMS", "ZEICH", "b.pdf")))
                ' The whole PLAENE folder is gone after the move.
                Assert.False(Directory.Exists(Path.Combine(root, "DMS", "PLAENE")))
                ' Documents 1 and 2 get the new path and a tooltip with the full file path; 3
                ' keeps its path, 4 with the missing file keeps the old path, and 5 of category 6
                ' is untouched.
                Assert.Equal({"1|\DMS\ZEICH\2020|\DMS\ZEICH\2020\a.pdf", "2|\DMS\ZEICH|\DMS\ZEICH\b.pdf", "3|\DMS\ZEICH|", "4|\DMS\PLAENE\2020|", "5|\DMS\PLAENE|"},
                             Rows("select id, path, tooltip from ixdoc order by id").Select(Function(s) s.Replace(root, "")))
                ' The catdir of category 5 becomes ZEICH, and the missing file's old folder is
                ' reported in tbFehler.
                Assert.Equal({"ANDERE", "ZEICH"}, Rows("select catdir from t_doc_cat order by catdir"))
                Assert.StartsWith(root & "\DMS\PLAENE\2020: ", Find(Of TextBox)(frm, "tbFehler").Text)
                ' The category combo is reloaded with the new catdir.
                Assert.Contains("Pläne / ZEICH", kat.Items.Cast(Of DataRowView).Select(Function(r) r("catdisplay").ToString))
                Assert.Equal({"Wollen Sie die Ordner wirklich anpassen?", "Ordner umbenannt"}, Messages)
                Directory.Delete(root, True)
            End Sub)
    End Sub

    <Fact>
    Public Sub CategoryFolderRefreshNeedsCategoryAndNewValueAndReloadsCategories()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Db().ExcecuteNonQuery("insert into t_doc_cat values (5,'Pläne','PLAENE')")
                Dim frm = StartPlugIn()
                Dim kat = Find(Of ComboBox)(frm, "cmbKat")
                Find(Of TextBox)(frm, "tbNeuerWert").Text = "ZEICH"
                ' Without a category the refresh only shows a message; the second click has a
                ' category but an empty new value.
                Click(Find(Of Button)(frm, "cmdRefresh"))
                Choose(kat, "categoryid", 5)
                Find(Of TextBox)(frm, "tbNeuerWert").Text = ""
                Click(Find(Of Button)(frm, "cmdRefresh"))
                Assert.Equal({"Kategorie muss ausgewählt werden.", "Ordner und ein neuer Wert muss ausgewählt werden"}, Messages)

                Db().ExcecuteNonQuery("insert into t_doc_cat values (7,'Verträge','VERTRAG')")
                ' A category added after start appears only after the reload button, behind the
                ' "Bitte wählen" entry.
                Click(Find(Of Button)(frm, "cndCmbReload"))
                Assert.Equal({"Bitte wählen", "Pläne / PLAENE", "Verträge / VERTRAG"}, kat.Items.Cast(Of DataRowView).Select(Function(r) r("catdisplay").ToString))
            End Sub)
    End Sub

    <Fact>
    Public Sub DocumentationPathRenameOnCadShareForCategory9()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ' Only row 1 is both in category 9 and on the CAD share's host, so its
                ' DOKUMENTATION folder is expected to become BAUBESTANDSDOKUMENTATION in path and
                ' tooltip; row 2 (other host) and row 3 (category 3) stay as they are, tooltip
                ' included.
                ds.ExcecuteNonQuery("insert into ixdoc (id, path, tooltip) values (1,'\\cadhost.example\cad\P1\DOKUMENTATION','\\cadhost.example\cad\P1\DOKUMENTATION\a.dwg'), (2,'\\andere\cad\DOKUMENTATION','t2'), (3,'\\cadhost.example\cad\DOKUMENTATION','t3 DOKUMENTATION')")
                ds.ExcecuteNonQuery("insert into t_doc_ext (categoryid, docid) values (9,1), (9,2), (3,3)")
                Dim frm = StartPlugIn()
                ' Yes confirms the run before it starts.
                Answer(DialogResult.Yes)
                Click(Find(Of Button)(frm, "Button2"))
                Assert.Equal({"starten", "durch"}, Messages)
                Assert.Equal({"1|\\cadhost.example\cad\P1\BAUBESTANDSDOKUMENTATION|\\cadhost.example\cad\P1\BAUBESTANDSDOKUMENTATION\a.dwg",
                              "2|\\andere\cad\DOKUMENTATION|t2", "3|\\cadhost.example\cad\DOKUMENTATION|t3 DOKUMENTATION"},
                             Rows("select id, path, tooltip from ixdoc order by id"))
            End Sub)
    End Sub

    <Fact>
    Public Sub DocumentPathCheckLeavesFoundAndMissingFilesAlone()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim root = NewFolder()
                File.WriteAllText(Path.Combine(root, "a.pdf"), "a")
                Dim ds = Db()
                ' One document has its file, the other doesn't; after the check both tooltips are
                ' expected unchanged.
                ds.ExcecuteNonQuery("insert into ixdoc (id, name, ext, path, tooltip) values (1,'a','pdf',@p,'t1'), (2,'fehlt','pdf',@p,'t2')", ds.GetNewParameter("@p", root))
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdDokumenteBereinigen"))
                Assert.Equal({"Durch"}, Messages)
                Assert.Equal({"1|t1", "2|t2"}, Rows("select id, tooltip from ixdoc order by id"))
                Directory.Delete(root, True)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingReferenceCleanupEndDatesThreeKinds()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim root = NewFolder()
                Dim dwf = Path.Combine(root, "plan.dwf")
                File.WriteAllText(dwf, "x")
                Dim ds = Db()
                ' H1 is the only hid known in pidx.
                ds.ExcecuteNonQuery("insert into torterio_dox.pidx (hid) values ('H1')")
                ' Rows 1 (empty hid and rkv_id), 3 (hid not in pidx, empty end_date) and 4
                ' (missing file) are the three kinds expected to be end-dated today; row 2 is
                ' valid, row 5 has a null hid rather than an empty one and is kept, and rows 6 and
                ' 7 are already ended.
                ds.ExcecuteNonQuery("insert into rkv.t_items_drawing_ref (id, hid, rkv_id, dwf_name, end_date) values (1,'','',@d,null), (2,'H1','R1',@d,null), (3,'H9','R1',@d,''), (4,'H1','R1',@m,null), (5,null,'R2',@d,null), (6,'','',@d,'20190101'), (7,'H1','R1',@m,'20190101')",
                                    ds.GetNewParameter("@d", dwf), ds.GetNewParameter("@m", Path.Combine(root, "weg.dwf")))
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdCleanDrawingRef"))
                ' Built after the click in the same yyyyMMdd form that end_date holds.
                Dim today = Now.ToString("yyyyMMdd")
                ' Ended references keep their date.
                Assert.Equal({"1|" & today, "2|", "3|" & today, "4|" & today, "5|", "6|20190101", "7|20190101"}, Rows("select id, end_date from rkv.t_items_drawing_ref order by id"))
                Assert.Equal({"Nicht benötigte Verweise wurden erfolgreich bereinigt."}, Messages)
                Directory.Delete(root, True)
            End Sub)
    End Sub

    <Fact>
    Public Sub DrawingReferenceCleanupRollsBackAllStepsOnError()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ' Row 1 would be end-dated by the empty-id step if that step ran alone.
                ds.ExcecuteNonQuery("insert into rkv.t_items_drawing_ref (id, hid, rkv_id) values (1,'',''), (2,'H9','R1')")
                ' Renaming pidx away makes the hid check fail.
                ds.ExcecuteNonQuery("alter table torterio_dox.pidx rename to pidx_weg")
                Try
                    Dim frm = StartPlugIn()
                    Click(Find(Of Button)(frm, "cmdCleanDrawingRef"))
                Finally
                    ' Renamed back in Finally so later tests find the table.
                    ds.ExcecuteNonQuery("alter table torterio_dox.pidx_weg rename to pidx")
                End Try
                ' Neither row has an end date, so the step for row 1 was undone along with the
                ' failing one.
                Assert.Equal({"1|", "2|"}, Rows("select id, end_date from rkv.t_items_drawing_ref order by id"))
                Assert.StartsWith("Fehler beim bereinigen der Planverweise.", Messages.Single)
            End Sub)
    End Sub

End Class
