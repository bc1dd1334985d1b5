Imports System.Reflection
Imports Ionic.Zip

''' <summary>The RKV import from an export file, and the material import.</summary>
Public Class RkvImportTests

    ''' <summary>
    ''' Every file these tests write lives under this temp folder, and NewFolders deletes it
    ''' recursively, so nothing else may be kept there.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "rkvimport-test")
    ''' <summary>
    ''' Cad is where local drawings are looked up and copied to, and DwfZiel holds the current DWF
    ''' plan that the floor row in fmsproject points at.
    ''' </summary>
    Private Shared ReadOnly Cad As String = Path.Combine(Root, "cad")
    Private Shared ReadOnly DwfZiel As String = Path.Combine(Root, "dwf")
    ''' <summary>
    ''' The same name is used by the floor's dwf column, the RKVView entry of the export and the
    ''' T_ITEMS_DRAWING_REF row, so all three refer to one plan; its stem matches the floor key
    ''' '000014-001-001'.
    ''' </summary>
    Private Const Dwf As String = "000014-001-001.dwf"

    ''' <summary>Fresh folders: the current DWF plan (listed in fmsproject) and the CAD folder.</summary>
    Private Shared Sub NewFolders()
        ' The recursive delete removes any DWG, DWF or DWFHistorie folder left by an earlier test,
        ' because the assertions count folder entries.
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
        Directory.CreateDirectory(Cad)
        Directory.CreateDirectory(DwfZiel)
        ' The old plan holds "alt" and the export's plan holds "neu", so the asserts can tell
        ' which file ended up in DwfZiel and which in the history.
        File.WriteAllText(Path.Combine(DwfZiel, Dwf), "alt")
    End Sub

    ''' <summary>An RKV items table as the export writes it, with the given columns and rows.</summary>
    Private Shared Function Items(columns As String, ParamArray rows As Object()()) As DataTable
        Dim t As New DataTable("T")
        For Each c In columns.Split(","c)
            ' Column types follow the column name: ID and GEWERK_ID are Integer, GEOM is Byte(),
            ' and all others are String. For example, "ID,GEOM_TYPE,GEOM" gives Integer, String,
            ' Byte().
            t.Columns.Add(c, If(c = "ID" OrElse c = "GEWERK_ID", GetType(Integer), If(c = "GEOM", GetType(Byte()), GetType(String))))
        Next
        For Each r In rows
            ' Each row array must give its values in the order of the columns string.
            t.Rows.Add(r)
        Next
        Return t
    End Function

    ''' <summary>Writes a .rkvexp zip: Exportinfo.xml, the tables' schema and data, the DWF plan and the DWG files.</summary>
    Private Shared Function Export(dwgFilesRel As String, tables As Dictionary(Of String, DataTable), ParamArray extra As String()) As String
        ' Always the same path, so each call overwrites the export of an earlier call.
        Dim file = Path.Combine(Root, "export.rkvexp")
        Using zip As New ZipFile
            Dim info As New DataTable("Exportinfo")
            info.Columns.Add("CustomerDWFPath")
            info.Columns.Add("CustomerDWGPath")
            info.Columns.Add("DWGFilesRel")
            ' These are the customer-side folders. A drawing with no local match is suggested as
            ' K:\cad\ plus its relative name. DWGFilesRel is a semicolon-separated list of
            ' relative paths.
            info.Rows.Add("K:\dwf\", "K:\cad\", dwgFilesRel)
            Dim ds As New DataSet("Export")
            ds.Tables.Add(info)
            Dim ms As New MemoryStream
            ' Exportinfo is written without a schema. The item tables below also get a schema
            ' entry, so their Integer and Byte() column types survive the round trip.
            ds.WriteXml(ms)
            zip.AddEntry("Exportinfo.xml", ms.ToArray)
            For Each kv In tables
                ' A DataTable can belong to only one DataSet, so each table gets its own;
                ' TwoDrawings builds new tables on every call, so the tables are never already in
                ' another set.
                Dim t As New DataSet("Export")
                t.Tables.Add(kv.Value)
                Dim schema As New MemoryStream, data As New MemoryStream
                t.WriteXmlSchema(schema)
                t.WriteXml(data)
                ' Each table yields two entries named after its dictionary key, for example
                ' T_ITEMS_AREA_Schema.xml and T_ITEMS_AREA.xml.
                zip.AddEntry(kv.Key & "_Schema.xml", schema.ToArray)
                zip.AddEntry(kv.Key & ".xml", data.ToArray)
            Next
            ' RKVView carries the new plan and its room file, whose contents "neu" and "raum" are
            ' checked after the import.
            zip.AddEntry("RKVView/" & Dwf, "neu")
            zip.AddEntry("RKVView/000014-001-001_raum.txt", "raum")
            ' Only EG and OG come with the export itself; a test adds UG, KG or other entries
            ' through extra.
            zip.AddEntry("dwg/EG.dwg", "EG neu")
            zip.AddEntry("dwg/OG.dwg", "OG neu")
            ' Extra entries all contain "x". They may be DWG files, another DWF, or a path like
            ' "../rkvimport-outside.txt" that points outside the unpack folder.
            For Each e In extra
                zip.AddEntry(e, "x")
            Next
            zip.Save(file)
        End Using
        Return file
    End Function

    ''' <summary>The export of two drawings, EG.dwg and OG.dwg, with rows in each RKV table.</summary>
    Private Shared Function TwoDrawings() As Dictionary(Of String, DataTable)
        ' DWG_NAME holds the customer-side full path and DWG_NAME_REL the relative one, both
        ' shared by the area, line and point tables.
        Const cols As String = "ID,DWG_NAME,DWG_NAME_REL,GEWERK_ID,RKV_ID,HID,LAYER,START_DATE"
        ' The item IDs are 11 and 12 for area, 13 for line, 14 for point and 15 for drawing ref.
        ' Each geometry row reuses an item ID, and its GEOM_TYPE (A, L or P) names that item's
        ' table, which is how the first test joins geometries back to the imported items.
        Return New Dictionary(Of String, DataTable) From {
            {"T_ITEMS_AREA", Items(cols, {11, "K:\cad\EG.dwg", "EG.dwg", 1, "000014-001-001-001", "H1", "RAUM", "20240301"}, {12, "K:\cad\OG.dwg", "OG.dwg", 1, "000014-001-002-001", "H2", "RAUM", "20240301"})},
            {"T_ITEMS_LINE", Items(cols, {13, "K:\cad\OG.dwg", "OG.dwg", 1, "000014-001-002-001", "H3", "WAND", "20240301"})},
            {"T_ITEMS_POINT", Items(cols, {14, "K:\cad\EG.dwg", "EG.dwg", 1, "000014-001-001-001", "H4", "TUER", "20240301"})},
            {"T_ITEMS_DRAWING_REF", Items("ID,DWG_NAME,DWF_NAME,GEWERK_ID,RKV_ID,HID,START_DATE", {15, "K:\cad\EG.dwg", Dwf, 1, "000014-001-001", "H5", "20240301"})},
            {"T_ITEMS_GEOM", Items("ID,GEOM_TYPE,GEOM,DWG_NAME,GEWERK_ID", {11, "A", New Byte() {1, 2}, "K:\cad\EG.dwg", 1}, {14, "P", New Byte() {3}, "K:\cad\EG.dwg", 1}, {13, "L", New Byte() {4}, "K:\cad\OG.dwg", 1})}}
    End Function

    ''' <summary>The floor with its DWF plan, and current rows of both drawings (one of another trade, one already ended), EG.dwg in CAD subfolder 0002.</summary>
    Private Shared Sub CurrentRows()
        Dim ds = Db()
        ' Only the floor, classid 4, gets a dwf path. That path makes the plan show as present,
        ' with DwfZiel as its target.
        ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid, dwf) values ('000014','L',2,null), ('000014-001','G',3,null), ('000014-001-001','EG',4,@dwf)", ds.GetNewParameter("@dwf", DwfZiel & "\" & Dwf))
        For Each t In {"t_items_area", "t_items_line", "t_items_point"}
            ' Each item table gets four rows: EG trade 1 open, EG trade 2 open, OG trade 1 open,
            ' and OG trade 1 already ended on 20200101. EG lies in subfolder 0002, where the
            ' export's "0002\EG.dwg" points.
            ds.ExcecuteNonQuery("insert into rkv." & t & " (dwg_name, gewerk_id, rkv_id, start_date, end_date) values (@eg, 1, 'alt', '20200101', null), (@eg, 2, 'anderes Gewerk', '20200101', null), (@og, 1, 'alt', '20200101', null), (@og, 1, 'beendet', '20190101', '20200101')",
                                ds.GetNewParameter("@eg", Cad & "\0002\EG.dwg"), ds.GetNewParameter("@og", Cad & "\OG.dwg"))
        Next
        ' A single open drawing reference for EG trade 1, which the exported T_ITEMS_DRAWING_REF
        ' row should end.
        ds.ExcecuteNonQuery("insert into rkv.t_items_drawing_ref (dwg_name, gewerk_id, rkv_id, start_date) values (@eg, 1, 'alt', '20200101')", ds.GetNewParameter("@eg", Cad & "\0002\EG.dwg"))
    End Sub

    ''' <summary>Clicks the cell of a grid's button column, as a user clicks "...".</summary>
    Private Shared Sub ClickCell(grid As DataGridView, column As String, row As Integer)
        ' OnCellContentClick is protected, so reflection raises it with the column's index to act
        ' like a click on the button cell.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns(column).Index, row)})
    End Sub

    ''' <summary>The temp folder that the import unpacked the export into.</summary>
    Private Shared Function Unpacked(before As String()) As String
        ' The unpack folder is the only new temp folder holding Exportinfo.xml. Single fails if
        ' the import unpacked nothing or unpacked twice.
        Return Directory.GetDirectories(Path.GetTempPath()).Except(before).Single(Function(d) File.Exists(Path.Combine(d, "Exportinfo.xml")))
    End Function

    ''' <summary>The rows' values of the given columns, joined with "|".</summary>
    Private Shared Function Cells(grid As DataGridView, ParamArray columns As String()) As String()
        ' Convert.ToString turns Nothing and DBNull into "", so an empty cell shows as an empty
        ' field, as in "000014-001-002.dwf|Nein|".
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", columns.Select(Function(c) Convert.ToString(r.Cells(c).Value)))).ToArray
    End Function

    ''' <summary>
    ''' Runs the query and joins each row's values with "|"; a DBNull value becomes an empty field.
    ''' </summary>
    Private Shared Function Rows(sql As String) As String()
        Return Db().RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray
    End Function

    ''' <summary>
    ''' Covers one full import: DWF and DWG files are copied, old plans go to a history folder, open
    ''' rows of exported drawings are ended, and the exported rows and their geometries are
    ''' inserted.
    ''' </summary>
    <Fact>
    Public Sub RkvImportCopiesFilesEndsOldRowsAndInsertsExportedRows()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                NewFolders()
                CurrentRows()
                ' Subfolder 0002 must exist for EG to be copied into it, because CurrentRows
                ' stores EG's path under it.
                Directory.CreateDirectory(Path.Combine(Cad, "0002"))
                ' The local KG.dwg holds "alt", so the test can show that the unticked KG is left
                ' alone.
                File.WriteAllText(Path.Combine(Cad, "KG.dwg"), "alt")
                ' The relative list names four drawings. UG and KG come only as extra zip entries
                ' and have no rows in the tables.
                Dim zip = Export("0002\EG.dwg;OG.dwg;UG.dwg;KG.dwg;", TwoDrawings(), "dwg/UG.dwg", "dwg/KG.dwg")
                ' yyyyMMdd is the format of both end_date and the date in the history folder's
                ' name.
                Dim today = Now.ToString("yyyyMMdd")
                Dim frm = StartPlugIn()
                Dim log As String = Nothing
                ' Snapshot taken before loading, so Unpacked can pick out the folder the import
                ' creates.
                Dim tempFolders = Directory.GetDirectories(Path.GetTempPath())
                Dim loaded As String = Nothing
                ' The checks in this handler run on the import form; the click on cmdRkvImport
                ' below the handler is what opens that form.
                OnOpen("FRKVImport",
                    Sub(f)
                        Choose(zip)
                        Click(Find(Of Button)(f, "cmdFileAuswahl"))
                        loaded = Unpacked(tempFolders)
                        ' The plan is present ("Ja") because the floor's dwf column points into
                        ' DwfZiel, which becomes its target.
                        Assert.Equal({Dwf & "|Ja|" & DwfZiel}, Cells(Find(Of DataGridView)(f, "dgdwf"), "colDWFName", "colDWFVorh", "colZiel"))
                        Dim dgdwg = Find(Of DataGridView)(f, "dgdwg")
                        ' EG and OG match the current rows by their relative paths. UG and KG have
                        ' no rows, so their suggestion falls back to K:\cad\ and they show "Nein".
                        Assert.Equal({"0002\EG.dwg|Ja|" & Cad & "\0002\EG.dwg", "OG.dwg|Ja|" & Cad & "\OG.dwg", "UG.dwg|Nein|K:\cad\UG.dwg", "KG.dwg|Nein|K:\cad\KG.dwg"}, Cells(dgdwg, "colDWGName", "colDWGVorh", "colZielVorschlag"))
                        ' All drawings but KG taken over: EG into the folder of its suggestion, OG into the chosen folder, UG without a target.
                        dgdwg.ContextMenuStrip.Items("cmnuAlle").PerformClick()
                        ' Row 3 is KG; clearing its take-over keeps its local "alt" file.
                        dgdwg.Rows(3).Cells("colUebernahme").Value = False
                        dgdwg.Rows(0).Cells("colChk").Value = True
                        Choose(Cad)
                        ' With Cad chosen beforehand, the "..." of row 1 (OG) sets that row's
                        ' target to Cad.
                        ClickCell(dgdwg, "cmdDWGZuw", 1)
                        dgdwg.Rows(1).Selected = True
                        ' The Yes answers the question that the next menu command asks before it
                        ' copies the selected row's target to the rows.
                        Answer(DialogResult.Yes)
                        dgdwg.ContextMenuStrip.Items("cmsDWGAuswahl").PerformClick()
                        Assert.Equal({Cad, Cad, Cad, Cad}, Cells(dgdwg, "colZiel"))
                        ' Clearing the targets sends EG to the folder of its suggestion (Cad\0002)
                        ' and leaves UG without a target, which the log reports.
                        dgdwg.Rows(0).Cells("colZiel").Value = DBNull.Value
                        dgdwg.Rows(2).Cells("colZiel").Value = DBNull.Value
                        ' Keeps the message window's text so the copy log can be checked after the
                        ' form has closed.
                        OnOpen("FMeldungsFenster", Sub(m) log = m.Controls(0).Text)
                        Click(Find(Of Button)(f, "cmdImportRKV"))
                        Click(Find(Of Button)(f, "cmdClose"))
                    End Sub)
                Click(Find(Of Button)(frm, "cmdRkvImport"))

                Assert.Contains("Import erfolgreich abgeschlossen.", Messages)
                Assert.Contains("Kopieren von " & Dwf, log)
                Assert.Contains("Kein Zielpfad(UG.dwg) angegeben", log)
                ' Files: the new DWF and its room file, the old DWF kept in the history, the DWG files.
                Assert.Equal("neu", File.ReadAllText(Path.Combine(DwfZiel, Dwf)))
                Assert.Equal("raum", File.ReadAllText(Path.Combine(DwfZiel, "000014-001-001_raum.txt")))
                ' Exactly one history folder, named "000014_" plus today's date, keeps the
                ' replaced plan.
                Dim history = Directory.GetDirectories(Path.Combine(DwfZiel, "DWFHistorie")).Single
                Assert.StartsWith("000014_" & today, Path.GetFileName(history))
                Assert.Equal("alt", File.ReadAllText(Path.Combine(history, Dwf)))
                Assert.Equal("EG neu", File.ReadAllText(Path.Combine(Cad, "0002", "EG.dwg")))
                ' UG was not copied because it had no target, and KG keeps its old content, so Cad
                ' holds only these three entries.
                Assert.Equal({Path.Combine(Cad, "0002"), Path.Combine(Cad, "KG.dwg"), Path.Combine(Cad, "OG.dwg")}, Directory.GetFileSystemEntries(Cad).OrderBy(Function(e) e))
                Assert.Equal("OG neu", File.ReadAllText(Path.Combine(Cad, "OG.dwg")))
                Assert.Equal("alt", File.ReadAllText(Path.Combine(Cad, "KG.dwg")))
                ' Close deleted the unpacked export.
                Assert.False(Directory.Exists(loaded))
                ' Rows: the open rows of each exported drawing and trade are ended, the exported rows are current.
                Dim state = "select rkv_id || '|' || coalesce(end_date, '') from rkv.{0} order by id"
                ' Area exports both drawings, so the trade-1 open rows of EG and OG end today. The
                ' trade-2 row and the already ended row keep their state, and the two exported
                ' rows follow.
                Assert.Equal({"alt|" & today, "anderes Gewerk|", "alt|" & today, "beendet|20200101", "000014-001-001-001|", "000014-001-002-001|"}, Rows(String.Format(state, "t_items_area")))
                ' Line exports only OG, so EG's trade-1 row stays open.
                Assert.Equal({"alt|", "anderes Gewerk|", "alt|" & today, "beendet|20200101", "000014-001-002-001|"}, Rows(String.Format(state, "t_items_line")))
                ' Point exports only EG, so OG's trade-1 row stays open.
                Assert.Equal({"alt|" & today, "anderes Gewerk|", "alt|", "beendet|20200101", "000014-001-001-001|"}, Rows(String.Format(state, "t_items_point")))
                Assert.Equal({"alt|" & today, "000014-001-001|"}, Rows(String.Format(state, "t_items_drawing_ref")))
                Dim eg = Path.Combine(Cad, "0002", "EG.dwg"), og = Path.Combine(Cad, "OG.dwg")
                ' Imported rows carry the local target path, not K:\cad\..., and keep their trade,
                ' hid, layer and start date.
                Assert.Equal({eg & "|1|H1|RAUM|20240301", og & "|1|H2|RAUM|20240301"}, Rows("select dwg_name, gewerk_id, hid, layer, start_date from rkv.t_items_area where hid is not null order by id"))
                Assert.Equal({og & "|H3", eg & "|H4", eg & "|H5"}, Rows("select dwg_name, hid from rkv.t_items_line where hid is not null union all select dwg_name, hid from rkv.t_items_point where hid is not null union all select dwg_name, hid from rkv.t_items_drawing_ref where hid is not null"))
                ' The geometries follow their items to the items' new ids.
                Assert.Equal({"A|0102|H1|" & eg, "L|04|H3|" & og, "P|03|H4|" & eg}, Rows("select g.geom_type, encode(g.geom, 'hex'), i.hid, g.dwg_name from rkv.t_items_geom g join (select id, 'A' t, hid from rkv.t_items_area union all select id, 'L', hid from rkv.t_items_line union all select id, 'P', hid from rkv.t_items_point) i on i.id = g.id and i.t = g.geom_type order by 1"))
            End Sub)
    End Sub

    <Fact>
    Public Sub RkvImportOpensFromItsButtonAndTheMenuEntry()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim frm = StartPlugIn()
                Dim opened As Integer = 0
                ' A handler is registered before each way of opening the form; two counts show
                ' that both the button and the menu entry opened it.
                OnOpen("FRKVImport", Sub(f) opened += 1)
                Click(Find(Of Button)(frm, "bRKVImport"))
                OnOpen("FRKVImport", Sub(f) opened += 1)
                ' The menu entry sits in the drop-down of mnsMain's first item.
                DirectCast(Find(Of MenuStrip)(frm, "mnsMain").Items(0), ToolStripMenuItem).DropDownItems("tsmiRkvImport").PerformClick()
                Assert.Equal(2, opened)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoadSkipsEntriesOutsideTempFolderAndSuggestsTargets()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                NewFolders()
                Dim ds = Db()
                ' Only the floor row exists. The second DWF in the export has no fmsproject row,
                ' so it shows "Nein" with an empty target.
                ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid, dwf) values ('000014-001-001','EG',4,@dwf)", ds.GetNewParameter("@dwf", DwfZiel & "\" & Dwf))
                ' The same file name in two folders: the export's relative path picks the folder.
                ds.ExcecuteNonQuery("insert into rkv.t_items_area (dwg_name, gewerk_id) values (@a, 1), (@b, 1)", ds.GetNewParameter("@a", Cad & "\0001\EG.dwg"), ds.GetNewParameter("@b", Cad & "\0002\EG.dwg"))
                Dim tempFolders = Directory.GetDirectories(Path.GetTempPath())
                ' The export has no tables; the drawing list and the entries alone drive the
                ' grids.
                Dim zip = Export("0001\EG.dwg;0002\EG.dwg;OG.dwg;", New Dictionary(Of String, DataTable), "RKVView/000014-001-002.dwf", "../rkvimport-outside.txt")
                Dim frm = StartPlugIn()
                OnOpen("FRKVImport",
                    Sub(f)
                        Choose(zip)
                        Click(Find(Of Button)(f, "cmdFileAuswahl"))
                        ' The entry that points outside is neither written there nor (as DotNetZip would put it) inside.
                        Dim loaded = Unpacked(tempFolders)
                        Assert.True(File.Exists(Path.Combine(loaded, "RKVView", "000014-001-002.dwf")))
                        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), "rkvimport-outside.txt")))
                        Assert.False(File.Exists(Path.Combine(loaded, "rkvimport-outside.txt")))
                        Dim dgdwf = Find(Of DataGridView)(f, "dgdwf")
                        ' Sorted, because the test fixes no row order for the two plans.
                        Assert.Equal({Dwf & "|Ja|" & DwfZiel, "000014-001-002.dwf|Nein|"}, Cells(dgdwf, "colDWFName", "colDWFVorh", "colZiel").OrderBy(Function(r) r))
                        Dim dgdwg = Find(Of DataGridView)(f, "dgdwg")
                        ' Each EG.dwg is found in the subfolder its relative path names. OG has no
                        ' row, so it gets the customer path.
                        Assert.Equal({"Ja|" & Cad & "\0001\EG.dwg", "Ja|" & Cad & "\0002\EG.dwg", "Nein|K:\cad\OG.dwg"}, Cells(dgdwg, "colDWGVorh", "colZielVorschlag"))
                        ' Sorting by name makes rows(0) the known plan and rows(1) the new one.
                        Dim rows = dgdwf.Rows.Cast(Of DataGridViewRow).OrderBy(Function(r) r.Cells("colDWFName").Value).ToArray
                        ' The selected row's target goes to the ticked rows only, or to all rows.
                        rows(1).Cells("colCHK").Value = False
                        rows(0).Selected = True
                        ' One Yes for each of the two menu commands that follow.
                        Answer(DialogResult.Yes, DialogResult.Yes)
                        dgdwf.ContextMenuStrip.Items("cmnuChkSelektierte").PerformClick()
                        ' rows(1) is unticked, so copying to the ticked rows leaves its empty
                        ' target.
                        Assert.Equal("", rows(1).Cells("colZiel").Value)
                        dgdwf.ContextMenuStrip.Items("cmsAlleGleich").PerformClick()
                        Assert.Equal(DwfZiel, rows(1).Cells("colZiel").Value)
                        ' Both EG.dwg taken over into their suggested folders.
                        Find(Of CheckBox)(f, "chkCopyFiles").Checked = False
                        ' Ticks every take-over, then sets each target to the folder of its
                        ' suggestion.
                        dgdwg.ContextMenuStrip.Items("cmnuAlle").PerformClick()
                        dgdwg.ContextMenuStrip.Items("cmnuAlleOrdner").PerformClick()
                        ' The log is not checked here, so the handler does nothing.
                        OnOpen("FMeldungsFenster", Sub(m) Return)
                        Click(Find(Of Button)(f, "cmdImportRKV"))
                        Click(Find(Of Button)(f, "cmdClose"))
                    End Sub)
                Click(Find(Of Button)(frm, "cmdRkvImport"))
                ' The two answered questions and the success message.
                Assert.Equal(3, Messages.Count)
                Assert.Equal("Import erfolgreich abgeschlossen.", Messages.Last)
            End Sub)
    End Sub

    <Fact>
    Public Sub ImportWithoutCopyEndsRowsOfTheFullDwgNameAndKeepsExportedNames()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                NewFolders()
                Dim ds = Db()
                ' One row carries the exported full path K:\cad\EG.dwg and one the local path with
                ' the same file name. Only the first is expected to end.
                ds.ExcecuteNonQuery("insert into rkv.t_items_area (dwg_name, gewerk_id, rkv_id) values ('K:\cad\EG.dwg', 1, 'gleicher Pfad'), (@eg, 1, 'gleicher Name')", ds.GetNewParameter("@eg", Cad & "\EG.dwg"))
                Dim zip = Export("EG.dwg;OG.dwg;", TwoDrawings())
                Dim frm = StartPlugIn()
                OnOpen("FRKVImport",
                    Sub(f)
                        Choose(zip)
                        Click(Find(Of Button)(f, "cmdFileAuswahl"))
                        Find(Of CheckBox)(f, "chkCopyFiles").Checked = False
                        ' With both boxes cleared, nothing is copied and rows are matched by the
                        ' full exported dwg_name.
                        Find(Of CheckBox)(f, "chkFilename").Checked = False
                        OnOpen("FMeldungsFenster", Sub(m) Return)
                        Click(Find(Of Button)(f, "cmdImportRKV"))
                        Click(Find(Of Button)(f, "cmdClose"))
                    End Sub)
                Click(Find(Of Button)(frm, "cmdRkvImport"))

                Assert.Equal({"Import erfolgreich abgeschlossen."}, Messages)
                ' Old rows show their end date and imported rows (hid set) show their dwg_name,
                ' which keeps the customer path K:\cad\.
                Assert.Equal({"gleicher Pfad|" & Now.ToString("yyyyMMdd"), "gleicher Name|", "000014-001-001-001|K:\cad\EG.dwg", "000014-001-002-001|K:\cad\OG.dwg"}, Rows("select rkv_id, coalesce(end_date, case when hid is null then '' else dwg_name end) from rkv.t_items_area order by id"))
                Assert.Equal("alt", File.ReadAllText(Path.Combine(DwfZiel, Dwf)))
                ' No copy happened, so the old plan stays, no history folder appears, and Cad
                ' stays empty.
                Assert.Equal({Path.Combine(DwfZiel, Dwf)}, Directory.GetFileSystemEntries(DwfZiel))
                Assert.Empty(Directory.GetFileSystemEntries(Cad))
            End Sub)
    End Sub

    Private Shared Function Tabbed(ParamArray fields As String()) As String
        Return String.Join(vbTab, fields)
    End Function

    ''' <summary>Two material slips as the file lists them: header, positions (tab separated, German dates and numbers), sum.</summary>
    Private Shared ReadOnly TwoSlips As String() = {
        Tabbed("1234-567890", "Heizung"),
        Tabbed("4711", "15.03.2024", "0001", "201", "M-100", "Schrauben", "Haustechnik", "K1", "1.250,5", "ST", "1.234,50"),
        Tabbed("4711", "15.03.2024", "0002", "201", "M-200", "Dübel", "", "Haustechnik", "K1", "10", "ST", "20,00"),
        Tabbed("Summe Materialschein:", "", "1.254,50"),
        "",
        Tabbed("1234-567891", "Lüftung"),
        Tabbed("4712", "16.03.2024", "0001", "261", "M-300", "Filter", "Lüftung", "K2", "2", "ST", "80,00"),
        Tabbed("Summe Materialschein:", "", "80,00")}

    ''' <summary>Chooses a file with the given lines in the material import.</summary>
    Private Shared Sub ImportMaterial(frm As Form, ParamArray lines As String())
        ' Root may not exist, because the material tests never call NewFolders.
        Directory.CreateDirectory(Root)
        Dim file = Path.Combine(Root, "material.txt")
        ' VB names ignore case, so the local file shadows the File class here and the full name is
        ' needed.
        System.IO.File.WriteAllLines(file, lines)
        Choose(file)
        Click(Find(Of Button)(frm, "bRKVMaterialImport"))
    End Sub

    <Fact>
    Public Sub MaterialImportTakesTwoSlipsOnce()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim frm = StartPlugIn()
                ImportMaterial(frm, TwoSlips)
                ' The same file twice, yet only three rows follow, so the second import adds
                ' nothing.
                ImportMaterial(frm, TwoSlips)

                Assert.Equal({"Materialdaten erfolgreich importiert!", "Materialdaten erfolgreich importiert!"}, Messages)
                ' German numbers become decimals, for example "1.250,5" becomes 1250.5 after
                ' trim_scale, while betrag keeps two places. The second position has an extra
                ' empty field after its text, yet lands in the same columns as the first.
                Assert.Equal({"1234-567890|4711|15.03.2024|0001|201|M-100|Schrauben|Haustechnik|K1|1250.5|ST|1234.50",
                              "1234-567890|4711|15.03.2024|0002|201|M-200|Dübel|Haustechnik|K1|10|ST|20.00",
                              "1234-567891|4712|16.03.2024|0001|261|M-300|Filter|Lüftung|K2|2|ST|80.00"}, Rows("select atv_nr, beleg_nr, to_char(buch_dat, 'DD.MM.YYYY'), pos_nr, bwa, mat_nr, text, empf, kosten_id, trim_scale(menge)::text, menge_eh, betrag::text from t_pvadw_accounting order by id"))
                ' The link table gets one row per position as well.
                Assert.Equal(3, Rows("select * from t_pvadw_rkv_accounting").Length)
            End Sub)
    End Sub

    <Fact>
    Public Sub MaterialFileTakesOnlySlipPositionsAndAMalformedLineChangesNothing()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim frm = StartPlugIn()
                ' A well-formed position, placed where it belongs to no slip.
                Dim position = Tabbed("4710", "14.03.2024", "0009", "201", "M-900", "Rest", "Haustechnik", "K1", "1", "ST", "1,00")
                ' A position before the first slip or after a slip's sum, and a line of other fields, belong to no slip.
                ImportMaterial(frm, {position, TwoSlips(0), Tabbed("Beleg", "Datum", "Betrag"), TwoSlips(1), TwoSlips(3), position}.Concat(TwoSlips.Skip(5)).ToArray)
                ' Only each slip's own position 0001 is taken.
                Assert.Equal({"1234-567890|4711|0001", "1234-567891|4712|0001"}, Rows("select atv_nr, beleg_nr, pos_nr from t_pvadw_accounting order by id"))
                ' Cleared so the failing imports below start from no rows.
                EmptyDatabase()
                ' A bad date or sum in any slip: nothing is written.
                ImportMaterial(frm, TwoSlips.Take(6).Concat({TwoSlips(6).Replace("16.03.2024", "31.02.2024"), TwoSlips(7)}).ToArray)
                ' The sum field "80 EUR" is not a German number.
                ImportMaterial(frm, TwoSlips.Take(7).Concat({Tabbed("Summe Materialschein:", "80 EUR")}).ToArray)
                Assert.Equal(3, Messages.Count)
                Assert.StartsWith("Fehler beim Einlesen der Materialdaten", Messages(1))
                Assert.StartsWith("Fehler beim Einlesen der Materialdaten", Messages(2))
                ' Even the valid first slip is not written, so a bad line anywhere in the file
                ' rejects all slips.
                Assert.Empty(Rows("select * from t_pvadw_rkv_accounting"))
                Assert.Empty(Rows("select * from t_pvadw_accounting"))
            End Sub)
    End Sub

End Class
