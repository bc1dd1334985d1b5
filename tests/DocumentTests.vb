''' <summary>
''' Runs the document plug-in's forms end to end against the database: each test empties it, writes
''' empty files into a fresh temporary folder and adds ixdoc rows pointing at them, opens a form
''' from the plug-in's main window, then checks grid columns, counts, messages, clipboard text and
''' the rows left in the tables. Folder, Doc, Column, Ids and Rows turn files, rows and grid cells
''' into strings or numbers that Assert.Equal compares in order. Answer is always called before the
''' click that raises a question, with the answers in the order the questions come, so reordering
''' those calls changes which question gets which answer.
''' </summary>
Public Class DocumentTests

    <Fact>
    Public Sub DocumentsPresentFiltersDeletesAndCopies()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                ' Only vertrag.pdf, plan_v2.dwg and alt.pdf exist, so documents 4 and 5 have no
                ' file under either name or label and are the only rows listed at first, while 1
                ' to 3 each match a file and appear once radJa is ticked.
                Dim dir = Folder("vertrag.pdf", "plan_v2.dwg", "alt.pdf")
                Doc(1, dir, "vertrag", "vertrag", "pdf")
                Doc(2, dir, "plan", "plan_v2", "dwg")
                Doc(3, dir & "/alt", "x", "x", "pdf")
                Doc(4, dir, "fehlt", "fehlt", "pdf")
                Doc(5, dir, "weg", "weg", "pdf")
                ' Document 3 gets no t_doc_ext row, which is why its Dokumentenname cell is
                ' expected empty.
                Db().ExcecuteNonQuery("insert into t_doc_ext (docid, bezeichnung, az) values (1,'Mietvertrag','AZ1'), (2,'Plan','AZ2'), (4,'Gutachten','AZ4')")
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdDokumente"))
                Dim f = Application.OpenForms("FDokumenteVorhanden")
                Dim dg = Find(Of DataGridView)(f, "dgStammdaten")

                ' Sorted because only the set of ids is pinned here; after radJa the order 1, 2, 3
                ' is asserted as the grid gives it.
                Assert.Equal({"4", "5"}, Column(dg, "colDocID").OrderBy(Function(x) x))
                Assert.Equal("Anzahl 2", Find(Of Label)(f, "lbanzahl").Text)
                Find(Of RadioButton)(f, "radJa").Checked = True
                ' Document 3 is found only under its folder's path without the name: listed under Ja too.
                Assert.Equal({"1", "2", "3"}, Column(dg, "colDocID"))
                Assert.Equal({"Mietvertrag", "Plan", ""}, Column(dg, "colName"))
                Assert.Equal({"Ja", "Nein", "Ja PfadNein"}, Column(dg, "colvorh"))
                ' Document 1's label equals its name and is expected Nein although vertrag.pdf
                ' exists, document 2's label file plan_v2.dwg gives Ja, and document 3 gets no
                ' label verdict.
                Assert.Equal({"Nein", "Ja", ""}, Column(dg, "colvorhLabel"))

                Menu(dg, "cmnAlleMarkieren")
                Click(Find(Of Button)(f, "cmdCopy"))
                ' Doc stores folders with backslashes, so the expected paths swap the temp
                ' folder's slashes the same way.
                Dim p = dir.Replace("/", "\")
                ' The header starts with a tab for the unnamed tick column, whose cells copy as
                ' False; Pfad joins the folder with name and extension (plan.dwg), Pfad Label with
                ' label and extension (plan_v2.dwg).
                Assert.Equal(String.Join(vbNewLine, vbTab & "Dokumentenname	AZ	Pfad	Vorh.	Pfad Label	Vorh. Label	Datum Beginn	Datum Ende	DOCID",
                                         $"False	Mietvertrag	AZ1	{p}\vertrag.pdf	Ja	{p}\vertrag.pdf	Nein			1",
                                         $"False	Plan	AZ2	{p}\plan.dwg	Nein	{p}\plan_v2.dwg	Ja			2",
                                         $"False			{p}\alt.pdf	Ja PfadNein	{p}\alt\x.pdf				3"), Clipboard.GetText())

                ' The first delete question is refused and the second confirmed; both clicks hit
                ' row 1, which is document 2 both times because the refused delete leaves the rows
                ' as they were.
                Answer(DialogResult.No, DialogResult.Yes)
                ClickCell(dg, "colDelete", 1)
                ClickCell(dg, "colDelete", 1)
                ' Only the confirmed delete adds Daten gelöscht, so four messages in all.
                Assert.Equal({"Das Kopieren in die Zwischenablage war erfolgreich", "Wollen Sie den Eintrag wirklich löschen?", "Wollen Sie den Eintrag wirklich löschen?", "Daten gelöscht"}, Messages)
                Assert.Equal({1, 3, 4, 5}, Ids("ixdoc", "id"))
                ' Deleting document 2 also removes its t_doc_ext row, leaving 1 and 4.
                Assert.Equal({1, 4}, Ids("t_doc_ext", "docid"))
                Assert.Equal({"1", "3"}, Column(dg, "colDocID"))
            End Sub)
    End Sub

    <Fact>
    Public Sub MoveToOldTablesTakesTickedRowsWholly()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim dir = Folder("da.pdf")
                Dim ds = Db()
                ' Row 1 points at the temp folder, where da.pdf exists, so only documents 2 and 3
                ' are listed; row 3 leaves two date columns null so the move must carry nulls too.
                ds.ExcecuteNonQuery("insert into ixdoc values (1,11,'r','rid','da','da','tip','" & dir & "','pdf','t','w','c',5,6,'h',7,'2020-01-02',8,'2021-03-04'), (2,12,'r2','rid2','a','a','tip2','/nirgends','pdf','t2','w2','c2',9,10,'h2',11,'2020-05-06',12,'2021-07-08'), (3,13,'r3','rid3','b','b','tip3','/nirgends','pdf','t3','w3','c3',1,2,'h3',3,null,4,null)")
                ' One t_doc_ext row belongs to document 2 with every column filled, the other to
                ' document 1, which must stay.
                ds.ExcecuteNonQuery("insert into t_doc_ext values (1,2,'000014',2,'Bez','AZ','2019-01-01','2019-02-01','2019-03-01','2019-04-01',3,'s1','2019-05-01','2019-06-01','s2'), (1,2,'000014',1,'Da','AZ1',null,null,null,null,null,null,null,null,null)")
                ' Snapshots taken before the move, so the archive rows can be compared column for
                ' column afterwards.
                Dim expected = ds.RunQuery("select * from ixdoc where id in (2,3) order by id")
                Dim expectedExt = ds.RunQuery("select * from t_doc_ext where docid = 2")
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdDokumente"))
                Dim f = Application.OpenForms("FDokumenteVorhanden")
                Dim dg = Find(Of DataGridView)(f, "dgStammdaten")
                Dim move = Find(Of Button)(f, "cmdKopyToOld")

                ' Refusing the question with all rows ticked, then confirming with none ticked,
                ' must both leave ixdoc untouched, as the next check shows.
                Menu(dg, "cmnuAlle")
                Answer(DialogResult.No)
                Click(move)
                Menu(dg, "cmnuKeine")
                Answer(DialogResult.Yes)
                Click(move)
                Assert.Equal({1, 2, 3}, Ids("ixdoc", "id"))
                Menu(dg, "cmnuAlle")
                Answer(DialogResult.Yes)
                Click(move)

                Assert.Equal("Dokumente erfolgreich verschoben", Messages.Last)
                Assert.Equal({1}, Ids("ixdoc", "id"))
                Assert.Equal({1}, Ids("t_doc_ext", "docid"))
                ' Moved rows must arrive in the _geloescht tables with every value equal, and the
                ' source rows must be gone.
                Assert.Equal(Rows(expected), Rows(ds.RunQuery("select * from ixdoc_geloescht order by id")))
                Assert.Equal(Rows(expectedExt), Rows(ds.RunQuery("select * from t_doc_ext_geloescht")))
            End Sub)
    End Sub

    <Fact>
    Public Sub NameLabelCheckListsDifferingDocumentsAndDeletes()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                ' Document 5's name equals its label and is never listed; a.pdf and d.pdf give the
                ' name-only and label-only cases, document 3 has neither file, and document 4,
                ' whose two files both exist, is expected as Nein/Ja.
                Dim dir = Folder("a.pdf", "d.pdf", "both.pdf", "both2.pdf")
                Doc(1, dir, "a", "b", "pdf")
                Doc(2, dir, "c", "d", "pdf")
                Doc(3, dir, "e", "f", "pdf")
                Doc(4, dir, "both", "both2", "pdf")
                Doc(5, dir, "gleich", "gleich", "pdf")
                Db().ExcecuteNonQuery("insert into t_doc_ext (docid, bezeichnung) values (3,'Drei')")
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdUeberpruefung"))
                Dim f = Application.OpenForms("FDokumenteVorhandennamelabel")
                Dim dg = Find(Of DataGridView)(f, "dgStammdaten")

                Assert.Equal({"1", "2", "3", "4"}, Column(dg, "colDocID").OrderBy(Function(x) x))
                ' Rereads the grid on each call, so after the delete it reflects the rows then
                ' shown; sorted because the grid order is not pinned.
                Dim state = Function() dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells("colDocID").Value} {r.Cells("colvorh").Value}/{r.Cells("colvorhLabel").Value}").OrderBy(Function(x) x)
                Assert.Equal({"1 Ja/Nein", "2 Nein/Ja", "3 Nein/Nein", "4 Nein/Ja"}, state())
                Assert.Equal("Anzahl 4", Find(Of Label)(f, "lbanzahl").Text)

                Answer(DialogResult.Yes)
                ' The row index is looked up because the grid's order is not fixed.
                ClickCell(dg, "colDelete", Column(dg, "colDocID").ToList.IndexOf("3"))
                Assert.Equal({1, 2, 4, 5}, Ids("ixdoc", "id"))
                ' Document 3 owned the only t_doc_ext row, and deleting it removes that row too.
                Assert.Empty(Ids("t_doc_ext", "docid"))
                Assert.Equal({"1 Ja/Nein", "2 Nein/Ja", "4 Nein/Ja"}, state())
            End Sub)
    End Sub

    <Fact>
    Public Sub AlignmentSetsLabelToNameOnlyForTickedRowsWithNameFileAlone()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim dir = Folder("a.pdf", "d.pdf", "g.pdf")
                Doc(1, dir, "a", "b", "pdf")
                Doc(2, dir, "c", "d", "pdf")
                Doc(3, dir, "e", "f", "pdf")
                Doc(4, dir, "g", "h", "pdf")
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdUeberpruefung"))
                Dim f = Application.OpenForms("FDokumenteVorhandennamelabel")
                Dim dg = Find(Of DataGridView)(f, "dgStammdaten")
                Menu(dg, "cmnuAlle")
                ' Document 4 has the same name-file-only case as document 1 but is unticked, so
                ' its label must stay h.
                dg.Rows(Column(dg, "colDocID").ToList.IndexOf("4")).Cells("colCHK").Value = False

                Answer(DialogResult.Yes)
                Click(Find(Of Button)(f, "cmdAbgleich"))

                Assert.Equal("Dokumente erfolgreich abgeglichen", Messages.Last)
                ' Only document 1 changes (b to a): document 2 has no name file, 3 has neither
                ' file and 4 is unticked.
                Assert.Equal({"1 a", "2 d", "3 f", "4 h"}, Db().RunQuery("select id, label from ixdoc order by id").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
                Click(Find(Of Button)(f, "cmdReload"))
                ' After reloading, document 1 drops out, because its name and label are now equal.
                Assert.Equal({"2", "3", "4"}, Column(dg, "colDocID").OrderBy(Function(x) x))
            End Sub)
    End Sub

    <Fact>
    Public Sub FilesWithoutEntryListsUnregisteredFilesOfSubfolders()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                ' oben.pdf lies in the chosen folder itself and is not listed, although document 3
                ' registers only oben.txt; the apostrophe in O'Neil.pdf must still match document
                ' 2.
                Dim root = Folder("oben.pdf", "s1/a.pdf", "s1/b.pdf", "s1/a.dwg", "s1/s2/c.dwg", "s3/O'Neil.pdf")
                Doc(1, root & "/s1", "A", "a", "pdf")
                Doc(2, root & "/s3", "O'Neil", "O'Neil", "pdf")
                Doc(3, root, "oben", "oben", "txt")
                Db().ExcecuteNonQuery("update ixdoc set path = replace(path, '\', '/')") ' folders as Mono names them
                Dim frm = StartPlugIn()
                Click(Find(Of Button)(frm, "cmdAbgleich"))
                Dim f = Application.OpenForms("FDokumenteVorhandenDBEintragNicht")
                Dim dg = Find(Of DataGridView)(f, "dgStammdaten")

                ' The same folder is chosen twice; each pass must show the same three files with
                ' count 3 rather than adding to the first result, and each pass gives one Durch
                ' message.
                For Each attempt In {1, 2}
                    Choose(root)
                    Click(Find(Of Button)(f, "cmdAuswahl"))
                    Assert.Equal(root, Find(Of TextBox)(f, "tbOrdner").Text)
                    ' s1/a.pdf is missing from the list, matched by document 1 (label a, name A),
                    ' while s1/a.dwg stays listed because document 1's extension is pdf.
                    Assert.Equal({$"{root}/s1 a dwg", $"{root}/s1 b pdf", $"{root}/s1/s2 c dwg"},
                                 dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells("colPfad").Value} {r.Cells("colLabel").Value} {r.Cells("colExt").Value}").OrderBy(Function(x) x))
                    Assert.Equal("Anzahl: 3", Find(Of Label)(f, "lbAnzahl").Text)
                Next
                Assert.Equal({"Durch", "Durch"}, Messages)
            End Sub)
    End Sub

    ''' <summary>A new folder under the temp folder with the given (empty) files.</summary>
    Private Shared Function Folder(ParamArray files As String()) As String
        ' The GUID, in its 32-digit N form, gives each test its own folder, so no test sees
        ' another's files.
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "i910-" & Guid.NewGuid.ToString("N"))).FullName
        For Each f In files
            ' Creating the parent first lets entries with subfolders such as s1/s2/c.dwg be
            ' written.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(dir, f)))
            File.WriteAllText(Path.Combine(dir, f), "")
        Next
        Return dir
    End Function

    ''' <summary>An ixdoc row; its folder is written the Windows way, with backslashes.</summary>
    Private Shared Sub Doc(id As Integer, folder As String, name As String, label As String, ext As String)
        Dim ds = Db()
        ' Values pass through GetNewParameter, so the integer id travels as text like the other
        ' values.
        ds.ExcecuteNonQuery("insert into ixdoc (id, path, name, label, ext) values (@i, @p, @n, @l, @e)", ds.GetNewParameter("@i", id),
                            ds.GetNewParameter("@p", folder.Replace("/", "\")), ds.GetNewParameter("@n", name), ds.GetNewParameter("@l", label), ds.GetNewParameter("@e", ext))
    End Sub

    Private Shared Function Column(dg As DataGridView, name As String) As String()
        ' Convert.ToString turns Nothing and DBNull into "", which is how a missing name compares
        ' equal to "".
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray
    End Function

    Private Shared Function Ids(table As String, column As String) As Integer()
        ' order by 1 sorts on the selected column, so the arrays can be compared in order.
        Return Db().RunQuery("select " & column & " from " & table & " order by 1").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray
    End Function

    Private Shared Function Rows(tbl As DataTable) As String()
        ' Each row becomes its values joined by |, with a null joining as empty text, e.g.
        ' 3|13|r3|... for document 3.
        Return tbl.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    ''' <summary>Clicks the item of the grid's context menu.</summary>
    Private Shared Sub Menu(dg As DataGridView, item As String)
        ' Items looks the item up by its Name; an unknown name gives Nothing, and PerformClick
        ' then throws.
        dg.ContextMenuStrip.Items(item).PerformClick()
    End Sub

End Class
