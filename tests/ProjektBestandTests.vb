Imports System.Reflection

''' <summary>Project plan to stock (FProjekt2Bestand, DBLayer, FVorschau).</summary>
Public Class ProjektBestandTests

    ''' <summary>
    ''' Plan P12345 with one version per data area and its rows; property 012345 is its stock. Departments
    ''' and staff are kept per building (P12345-001), parking per project like its version.
    ''' </summary>
    Private Shared Sub WritePlan()
        EmptyDatabase()
        Dim ds = Db()
        ' The plan key carries a leading P and its stock uses the same key without it. So P12345
        ' maps to property 012345, and building P12345-001 maps to 012345-001, as the expected
        ' rows of the copy show.
        ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid) values ('P12345','Nord Neubau',2), ('012345','Nord',2), ('P12345-001','Haus A',3)")
        ds.ExcecuteNonQuery("insert into t_liegenschaft values ('012345','Nord','WK Nord'), ('099999','Anbau','WK Anbau')")
        ' Each area gets one version with bestand 1. ber_id 1, 3, 4, 5 and 6 are the areas behind
        ' the Grob, Fläche, Kosten, Reinigung and parking targets. ber_id 2 is the detail area and
        ' is the only one keyed on the building.
        ds.ExcecuteNonQuery("insert into t_fm_version (id, version, name, ber_id, rkv_id, bestand) values (1,1,'Grob',1,'P12345',1), (2,1,'Fläche',3,'P12345',1), (3,1,'Kosten',4,'P12345',1), (4,1,'Reinigung',5,'P12345',1), (5,1,'Detail',2,'P12345-001',1), (6,1,'Parken',6,'P12345',1)")
        ' Moves the sequence past the explicit ids, so the first version the copy creates gets id
        ' 7, or the next free id once a test adds versions of its own.
        ds.ExcecuteNonQuery("select setval('t_fm_version_id_seq', 6)")
        ' The third row sits in version 2 but under another plan's key. The copy and the area
        ' preview both leave it out, so rows are picked by key as well as by version.
        ds.ExcecuteNonQuery("insert into t_fm_belegflaeche (vers_id, rkv_id, gewerk_id, ber_id, beleg_id) values (1,'P12345-001-01-0001',1,1,11), (2,'P12345-001-01-0002',1,3,12), (2,'P99999-001-01-0002',1,3,13)")
        ds.ExcecuteNonQuery("insert into t_fm_belegkosten (vers_id, rkv_id, gewerk_id, kosten_id, prozent) values (3,'P12345-001-01-0001',1,'K1',50)")
        ds.ExcecuteNonQuery("insert into t_fm_reinigung (vers_id, rkv_id, gewerk_id, reinkat_id, raum_rein_int, raum_rein_intn_beschreibung) values (4,'P12345-001-01-0001',1,2,1.5,'täglich')")
        ' The first filter value is stored wrapped in single quotes. A property department with
        ' the same value unquoted is still treated as the same department.
        ds.ExcecuteNonQuery("insert into t_fm_abteilung (id, rkv_id, name, name_kurz, name_lang, direktion, filter_dstnrk, filter_dstnrzk) values (1,'P12345-001','Einkauf','EK','Einkauf Nord','D1','''10''','20')")
        ds.ExcecuteNonQuery("select setval('t_fm_abteilung_id_seq', 1)")
        ' Two staff rows of the detail version in department 1, both in room 0001, which has its
        ' own room row below.
        ds.ExcecuteNonQuery("insert into t_fm_belegpers (version_id, rkv_id, abt_id, pnr, fnam, raumnr) values (5,'P12345-001',1,'100','Maier','0001'), (5,'P12345-001',1,'101','Huber','0001')")
        ds.ExcecuteNonQuery("insert into t_fm_belegpers_raum (version_id, rkv_id, raumnr, raumtyp) values (5,'P12345-001-01-0001','0001','Büro')")
        ' Parking is keyed on the plan itself rather than on a building, so its copy lands on
        ' 012345.
        ds.ExcecuteNonQuery("insert into t_fm_parkplatz (version_id, rkv_id, abt_id, pnum, pnr) values (6,'P12345',1,'P7','100')")
        ' The property already has a Carport type. After a copy it holds each type once, so only
        ' Tiefgarage is added.
        ds.ExcecuteNonQuery("insert into t_fm_parkplatztyp (bez, rkv_id) values ('Tiefgarage','P12345'), ('Carport','P12345'), ('Carport','012345')")
    End Sub

    ''' <summary>Opens FProjekt2Bestand from the plug-in, chooses plan P12345 and runs work on it.</summary>
    Private Shared Sub WithDialog(work As Action(Of Form))
        Dim frm = StartPlugIn()
        Dim done As Boolean, failure As Exception = Nothing
        ' The handler runs when the dialog opens. Exceptions are caught and kept here, so they
        ' surface in the test after the click returns instead of inside the form's event code.
        OnOpen("FProjekt2Bestand", Sub(f)
                                       Try
                                           Find(Of ComboBox)(f, "cmbProjektsplaene").SelectedValue = "P12345"
                                           ' Lets the plan selection fill the dependent combos and
                                           ' grids before work reads them.
                                           Application.DoEvents()
                                           work(f)
                                           done = True
                                       Catch ex As Exception
                                           failure = ex
                                       End Try
                                   End Sub)
        Click(Find(Of Button)(frm, "cmdProjektToBestand"))
        ' Rethrows the captured failure. The assert below then fails the test if the dialog never
        ' opened and the handler never ran.
        If failure IsNot Nothing Then Throw failure
        Assert.True(done)
    End Sub

    ''' <summary>Ticks every data set with the given targets (detail and parking rows by grid) and saves.</summary>
    Private Shared Sub SaveAll(f As Form, grob As Integer, flaeche As Integer, kosten As Integer, reinigung As Integer, detail As Integer, parken As Integer)
        ' A target of -1 stands for a new version, shown as "Neue Version". Any other value is the
        ' id of an existing property version of that area.
        Find(Of ComboBox)(f, "cmbGrobNach").SelectedValue = grob
        Find(Of ComboBox)(f, "cmbFlaecheNach").SelectedValue = flaeche
        Find(Of ComboBox)(f, "cmbKostenNach").SelectedValue = kosten
        Find(Of ComboBox)(f, "cmbReinigungNach").SelectedValue = reinigung
        ' Only the first row of each grid is ticked and given a target, so callers that need more
        ' rows must tick them before calling.
        For Each g In {("dgBeleg", detail), ("dgParkplatz", parken)}
            Dim row = Find(Of DataGridView)(f, g.Item1).Rows(0)
            row.Cells("colChk").Value = True
            row.Cells("colNachVers").Value = g.Item2
        Next
        For Each n In {"chkGrob", "chkFlaeche", "chkDetail", "chkKosten", "chkReinigung", "chkParkplatz"}
            Find(Of CheckBox)(f, n).Checked = True
        Next
        Click(Find(Of Button)(f, "cmdSave"))
    End Sub

    Private Shared Function Rows(sql As String) As String()
        ' Each row becomes one string of its values joined by "|". The invariant culture keeps
        ' numbers formatted the same on any locale.
        Return Db().RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray
    End Function

    Private Shared Function Texts(c As ComboBox) As String()
        Return c.Items.Cast(Of Object).Select(Function(i) c.GetItemText(i)).ToArray
    End Function

    Private Shared Function Stock() As String()
        ' Brings every table the copy writes into one shape: a letter for the table, the version
        ' id, a second id (beleg, department or cleaning category), ber_id, the key joined with
        ' the row's own number or name, and bestand. Because it is ordered by letter, version,
        ' second id and key, the result compares as a fixed array before and after a copy.
        Return Rows("select 'v', id, version, ber_id, rkv_id, bestand from t_fm_version union all select 'f', vers_id, beleg_id, ber_id, rkv_id, 0 from t_fm_belegflaeche " &
                    "union all select 'p', version_id, abt_id, 0, rkv_id || pnr, 0 from t_fm_belegpers union all select 'r', version_id, 0, 0, rkv_id || raumnr, 0 from t_fm_belegpers_raum " &
                    "union all select 'k', vers_id, 0, 0, rkv_id || kosten_id, 0 from t_fm_belegkosten union all select 'c', vers_id, reinkat_id, 0, rkv_id, 0 from t_fm_reinigung " &
                    "union all select 'z', version_id, abt_id, 0, rkv_id || pnum, 0 from t_fm_parkplatz union all select 'a', id, 0, 0, rkv_id || name, 0 from t_fm_abteilung order by 1, 2, 3, 5")
    End Function

    <Fact>
    Public Sub CopiesEveryDataSetIntoNewVersionsOfTheProperty()
        TestHost.Run(
            Sub()
                WritePlan()
                ' A department of the plan already in the target: found although its direction is empty and its filter unquoted.
                Db().ExcecuteNonQuery("insert into t_fm_abteilung (rkv_id, name, name_kurz, name_lang, direktion, filter_dstnrk, filter_dstnrzk) values ('P12345-001','Vertrieb','VT','Vertrieb Nord','D2','''30''','40'), ('012345-001','Vertrieb','VT','Vertrieb Nord',null,'30','40')")
                ' This staff row of plan department 2 must end up in the existing property
                ' department 3, not in a new copy.
                Db().ExcecuteNonQuery("insert into t_fm_belegpers (version_id, rkv_id, abt_id, pnr) values (5,'P12345-001',2,'102')")
                ' Two parking rows of a building with a department not yet in the property: it is copied once, into the building.
                Db().ExcecuteNonQuery("insert into t_fm_abteilung (id, rkv_id, name, name_kurz, name_lang, direktion, filter_dstnrk, filter_dstnrzk) values (9,'P12345-001','Fuhrpark','FP','Fuhrpark Nord','D3','50','60')")
                ' Keeps the next generated department id at 10, so departments copied into the
                ' property get 10 and 11.
                Db().ExcecuteNonQuery("select setval('t_fm_abteilung_id_seq', 9)")
                Db().ExcecuteNonQuery("insert into t_fm_parkplatz (version_id, rkv_id, abt_id, pnum) values (6,'P12345-001',9,'P8'), (6,'P12345-001',9,'P9')")
                ' A detail version of building 002 with rooms only: its rooms get a new version of their own.
                Db().ExcecuteNonQuery("insert into t_fm_version (id, version, name, ber_id, rkv_id, bestand) values (7,1,'Detail B',2,'P12345-002',0)")
                Db().ExcecuteNonQuery("select setval('t_fm_version_id_seq', 7)")
                Db().ExcecuteNonQuery("insert into t_fm_belegpers_raum (version_id, rkv_id, raumnr, raumtyp) values (7,'P12345-002-01-0003','0003','Büro')")
                WithDialog(Sub(f)
                               Dim lieg = Find(Of ComboBox)(f, "cmbLiegenschaft")
                               ' Properties follow a placeholder in name order. 012345 is
                               ' preselected because it is the plan key without its P.
                               Assert.Equal({"Bitte wählen", "Anbau", "Nord"}, Texts(lieg))
                               Assert.Equal("012345", lieg.SelectedValue)
                               Assert.Equal({"Bitte wählen", "Nord Neubau (P12345)"}, Texts(Find(Of ComboBox)(f, "cmbProjektsplaene")))
                               ' A stock version is shown with "(Bestand)" before its id.
                               Assert.Equal({"Grob (Bestand) 1"}, Texts(Find(Of ComboBox)(f, "cmbGrobVon")))
                               ' The property has no cleaning version yet, so a new one is the
                               ' only target.
                               Assert.Equal({"Neue Version"}, Texts(Find(Of ComboBox)(f, "cmbReinigungNach")))
                               Dim dgBeleg = Find(Of DataGridView)(f, "dgBeleg")
                               ' Each detail version is listed with its plan key, its building
                               ' part, its name and its id.
                               Assert.Equal({"P12345|001|Detail (Bestand) 5", "P12345|002|Detail B 7"}, dgBeleg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colLiegID").Value & "|" & r.Cells("colOBJID").Value & "|" & r.Cells("colName").Value))
                               ' The second detail row is ticked here because SaveAll ticks only
                               ' the first.
                               dgBeleg.Rows(1).Cells("colChk").Value = True
                               dgBeleg.Rows(1).Cells("colNachVers").Value = -1
                               SaveAll(f, -1, -1, -1, -1, -1, -1)
                           End Sub)
                Assert.Equal({"Erfolgreich"}, Messages)
                ' New versions are created area by area: Grob 8, Fläche 9, the two detail versions
                ' 10 and 11 in grid order, Kosten 12, Reinigung 13, parking 14. The plan rows stay
                ' and the copies carry the P-less key. The other plan's area row is not copied.
                ' Staff 100 and 101 go to the new Einkauf copy 10, staff 102 goes to the existing
                ' Vertrieb 3, and P8 and P9 share the single Fuhrpark copy 11.
                Assert.Equal({"a|1|0|0|P12345-001Einkauf|0", "a|2|0|0|P12345-001Vertrieb|0", "a|3|0|0|012345-001Vertrieb|0", "a|9|0|0|P12345-001Fuhrpark|0", "a|10|0|0|012345-001Einkauf|0", "a|11|0|0|012345-001Fuhrpark|0",
                              "c|4|2|0|P12345-001-01-0001|0", "c|13|2|0|012345-001-01-0001|0",
                              "f|1|11|1|P12345-001-01-0001|0", "f|2|12|3|P12345-001-01-0002|0", "f|2|13|3|P99999-001-01-0002|0", "f|8|11|1|012345-001-01-0001|0", "f|9|12|3|012345-001-01-0002|0",
                              "k|3|0|0|P12345-001-01-0001K1|0", "k|12|0|0|012345-001-01-0001K1|0",
                              "p|5|1|0|P12345-001100|0", "p|5|1|0|P12345-001101|0", "p|5|2|0|P12345-001102|0", "p|10|3|0|012345-001102|0", "p|10|10|0|012345-001100|0", "p|10|10|0|012345-001101|0",
                              "r|5|0|0|P12345-001-01-00010001|0", "r|7|0|0|P12345-002-01-00030003|0", "r|10|0|0|012345-001-01-00010001|0", "r|11|0|0|012345-002-01-00030003|0",
                              "v|1|1|1|P12345|1", "v|2|1|3|P12345|1", "v|3|1|4|P12345|1", "v|4|1|5|P12345|1", "v|5|1|2|P12345-001|1", "v|6|1|6|P12345|1", "v|7|1|2|P12345-002|0",
                              "v|8|1|1|012345|1", "v|9|1|3|012345|1", "v|10|1|2|012345-001|1", "v|11|1|2|012345|0", "v|12|1|4|012345|1", "v|13|1|5|012345|1", "v|14|1|6|012345|1",
                              "z|6|1|0|P12345P7|0", "z|6|9|0|P12345-001P8|0", "z|6|9|0|P12345-001P9|0", "z|14|10|0|012345P7|0", "z|14|11|0|012345-001P8|0", "z|14|11|0|012345-001P9|0"}, Stock())
                Assert.Equal({"Carport|012345", "Carport|P12345", "Tiefgarage|012345", "Tiefgarage|P12345"}, Rows("select bez, rkv_id from t_fm_parkplatztyp order by 1, 2"))
            End Sub)
    End Sub

    <Fact>
    Public Sub PicturesPreviewTheRowsThatWouldBeCopied()
        TestHost.Run(
            Sub()
                WritePlan()
                Dim seen As New List(Of String)
                ' Declared before it is assigned so the lambda can register itself again. Each
                ' preview registers the handler for the next one, so all four windows are
                ' captured.
                Dim onPreview As Action(Of Form) = Nothing
                onPreview = Sub(v)
                                ' Records the label and the rkv_id of every real row in the
                                ' preview grid, skipping the grid's empty new row.
                                seen.Add(Find(Of Label)(v, "lbVorschau").Text & ":" & String.Join(",", Find(Of DataGridView)(v, "dgVorschaue").Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("rkv_id").Value)))
                                OnOpen("FVorschau", onPreview)
                            End Sub
                WithDialog(Sub(f)
                               OnOpen("FVorschau", onPreview)
                               ' The detail preview covers only ticked detail rows.
                               Find(Of DataGridView)(f, "dgBeleg").Rows(0).Cells("colChk").Value = True
                               For Each p In {"picFlaeche", "pciDetail", "picReinigung"}
                                   ' OnClick is protected, so it is invoked through reflection to
                                   ' raise each picture box's Click the way a user click would.
                                   GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Find(Of PictureBox)(f, p), {EventArgs.Empty})
                               Next
                           End Sub)
                ' The Fläche preview lists only version 2's row under the plan's own key. The
                ' detail picture opens two previews in turn, staff rows first and then room rows.
                Assert.Equal({"Fläche:P12345-001-01-0002", "Detailbelegung Pers:P12345-001,P12345-001", "Detailbelegung PersRaum:P12345-001-01-0001", "Reinigung:P12345-001-01-0001"}, seen)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExistingVersionsAreReplacedOnlyAfterYes()
        TestHost.Run(
            Sub()
                WritePlan()
                Dim ds = Db()
                ' The property already has one version per area, ids 7 to 12, and each gets one
                ' old row below that a copy may replace.
                ds.ExcecuteNonQuery("insert into t_fm_version (id, version, name, ber_id, rkv_id, bestand) values (7,1,'Alt',1,'012345',1), (8,1,'Alt',3,'012345',1), (9,1,'Alt',2,'012345-001',1), (10,1,'Alt',4,'012345',1), (11,1,'Alt',5,'012345',1), (12,1,'Alt',6,'012345',1)")
                ds.ExcecuteNonQuery("select setval('t_fm_version_id_seq', 12)")
                ' This is the same department as the plan's Einkauf, but with its filter unquoted.
                ' The copy maps the plan's staff to this id 2 instead of adding a department.
                ds.ExcecuteNonQuery("insert into t_fm_abteilung (id, rkv_id, name, name_kurz, name_lang, direktion, filter_dstnrk, filter_dstnrzk) values (2,'012345-001','Einkauf','EK','Einkauf Nord','D1','10','20')")
                ds.ExcecuteNonQuery("select setval('t_fm_abteilung_id_seq', 2)")
                ds.ExcecuteNonQuery("insert into t_fm_belegflaeche (vers_id, rkv_id, ber_id, beleg_id) values (7,'012345-001-01-0009',1,99), (8,'012345-001-01-0009',3,98)")
                ds.ExcecuteNonQuery("insert into t_fm_belegpers (version_id, rkv_id, abt_id, pnr) values (9,'012345-001',2,'900')")
                ds.ExcecuteNonQuery("insert into t_fm_belegpers_raum (version_id, rkv_id, raumnr) values (9,'012345-001-01-0009','0009')")
                ds.ExcecuteNonQuery("insert into t_fm_belegkosten (vers_id, rkv_id, kosten_id) values (10,'012345-001-01-0009','K9')")
                ds.ExcecuteNonQuery("insert into t_fm_reinigung (vers_id, rkv_id, reinkat_id) values (11,'012345-001-01-0009',9)")
                ds.ExcecuteNonQuery("insert into t_fm_parkplatz (version_id, rkv_id, abt_id, pnum) values (12,'012345',2,'P9')")
                Dim before = Stock()

                ' Seven No answers are queued for the questions the save asks.
                Answer(DialogResult.No, DialogResult.No, DialogResult.No, DialogResult.No, DialogResult.No, DialogResult.No, DialogResult.No)
                WithDialog(Sub(f) SaveAll(f, 7, 8, 10, 11, 9, 12))
                ' The eight messages end with "Erfolgreich", yet the stock is unchanged, because
                ' each No keeps the target's old rows.
                Assert.Equal(8, Messages.Count)
                Assert.Equal("Erfolgreich", Messages.Last)
                Assert.Equal(before, Stock())

                Messages.Clear()
                ' The same save runs again, this time answering Yes to each question.
                Answer(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
                WithDialog(Sub(f)
                               ' Parking goes only into parking versions, not into the detail version 9.
                               Dim targets = DirectCast(DirectCast(Find(Of DataGridView)(f, "dgParkplatz").Columns("colNachVers"), DataGridViewComboBoxColumn).DataSource, DataTable)
                               ' Parking targets offer only a new version (-1) and version 12, the
                               ' property's only parking version.
                               Assert.Equal({-1, 12}, targets.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("id"))))
                               SaveAll(f, 7, 8, 10, 11, 9, 12)
                           End Sub)
                Assert.Equal(8, Messages.Count)
                ' Every old row of versions 7 to 12 is gone, and the copies sit in those same
                ' versions, with staff in department 2.
                Assert.Equal({"c|11|2|0|012345-001-01-0001|0", "f|7|11|1|012345-001-01-0001|0", "f|8|12|3|012345-001-01-0002|0", "k|10|0|0|012345-001-01-0001K1|0",
                              "p|9|2|0|012345-001100|0", "p|9|2|0|012345-001101|0", "r|9|0|0|012345-001-01-00010001|0", "z|12|2|0|012345P7|0"},
                             Stock().Where(Function(r) r.Split("|"c)(1) >= 7 AndAlso Not r.StartsWith("v") AndAlso Not r.StartsWith("a")))
                ' Still twelve versions, because copying into existing targets makes no new ones.
                Assert.Equal(12, Rows("select * from t_fm_version").Length)
                ' Still two departments, because no copy of Einkauf was made.
                Assert.Equal(2, Rows("select * from t_fm_abteilung").Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub AVersionThatCannotBeMadeStopsTheCopyWithItsError()
        TestHost.Run(
            Sub()
                WritePlan()
                Dim before = Stock()
                ' The check fails for every new row, while "not valid" leaves existing rows
                ' unchecked, so creating any version fails.
                Db().ExcecuteNonQuery("alter table t_fm_version add constraint keine_neue check (false) not valid")
                Try
                    WithDialog(Sub(f) SaveAll(f, -1, -1, -1, -1, -1, -1))
                Finally
                    ' Drops the constraint even when the dialog throws, so later work on this
                    ' database is not blocked.
                    Db().ExcecuteNonQuery("alter table t_fm_version drop constraint keine_neue")
                End Try
                ' The error is the only message, and no success message follows it.
                Assert.Equal({"Fehler beim Einfügen der Flächendaten"}, Messages)
                ' Nothing from the failed copy remains.
                Assert.Equal(before, Stock())
            End Sub)
    End Sub

    <Fact>
    Public Sub NewVersionsAreNumberedPerKeyAndAreaAndTheFirstOfAPropertyIsStock()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ' Existing versions: key 012345 has numbers 1 (stock) and 3 in area 1, and number
                ' 2 (not stock) in area 3. Building 012345-001 has number 5 (stock) in area 2.
                ds.ExcecuteNonQuery("insert into t_fm_version (version, name, ber_id, rkv_id, bestand) values (1,'a',1,'012345',1), (3,'b',1,'012345',0), (2,'c',3,'012345',0), (5,'d',2,'012345-001',1)")
                ' The arguments are key, area, creating user and plan key, and each call returns
                ' the new version's id.
                Dim made = {DBLayer.InsertVersion(ds, "012345", 1, 7, "P12345"), DBLayer.InsertVersion(ds, "012345", 3, 7, "P12345"),
                            DBLayer.InsertVersion(ds, "012345-002", 2, 7, "P12345"), DBLayer.InsertVersion(ds, "099999", 1, 7, "P99999")}
                ' The ids follow the serial sequence after the four rows above.
                Assert.Equal({5, 6, 7, 8}, made)
                ' Each number is the highest for the same key and area plus one: 3 gives 4 in area
                ' 1, and 2 gives 3 in area 3. 012345-002 starts at 1 even though 012345-001 has 5
                ' in area 2. rkv_len is the key's length and cruid is the user. bestand is 1 for
                ' area 3 of 012345 and for 099999, where no stock version of that area exists. It
                ' is 0 for area 1 and for 012345-002, where one already exists under 012345.
                Assert.Equal({"5|4|Version 4|1|012345|6|0|7", "6|3|Version 3|3|012345|6|1|7", "7|1|Version 1|2|012345-002|10|0|7", "8|1|Version 1|1|099999|6|1|7"},
                             Rows("select id, version, name, ber_id, rkv_id, rkv_len, bestand, cruid from t_fm_version where id > 4 order by id"))
            End Sub)
    End Sub

End Class
