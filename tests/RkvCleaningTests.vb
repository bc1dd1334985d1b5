Imports Microsoft.Reporting.WinForms

''' <summary>The RKV cleaning tab: the two plan reports, the RKV data cleanup and the invalid RKV ids.</summary>
Public Class RkvCleaningTests

    ''' <summary>A new folder under the temp folder, as a Windows path (backslashes) the way the data names them.</summary>
    Private Shared Function NewFolder() As String
        ' The "N" format gives the Guid without hyphens, and each call makes a fresh folder.
        Dim dir = Path.Combine(Path.GetTempPath(), "rkv" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>The rows of the report window that the click opened, one "a|b|c" string each, sorted.</summary>
    Private Shared Function ReportRows() As String()
        ' Single fails the test when no report window, or more than one, is open.
        Dim rep = Application.OpenForms.OfType(Of GarlaRen.FReport).Single
        Dim tbl = Find(Of ReportViewer)(rep, "repMain").Rows
        ' Sorting keeps the test independent of the order in which the report lists its rows.
        Return tbl.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).OrderBy(Function(s) s).ToArray
    End Function

    Private Shared Function Rows(sql As String) As String()
        Return Db().RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    <Fact>
    Public Sub DwgFilesNotFoundReportListsEachMissingDrawingOnce()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim dir = NewFolder()
                ' Only A.dwg exists on disk. B.dwg and C.dwg are named in the data but missing.
                File.WriteAllText(dir & "\A.dwg", "")
                Dim ds = Db()
                ' B.dwg is named in both the area and line tables, and C.dwg only in the point
                ' table.
                ds.ExcecuteNonQuery("insert into rkv.t_items_area (dwg_name) values (@a), (@b)", ds.GetNewParameter("@a", dir & "\A.dwg"), ds.GetNewParameter("@b", dir & "\B.dwg"))
                ds.ExcecuteNonQuery("insert into rkv.t_items_line (dwg_name) values (@b)", ds.GetNewParameter("@b", dir & "\B.dwg"))
                ds.ExcecuteNonQuery("insert into rkv.t_items_point (dwg_name) values (@c)", ds.GetNewParameter("@c", dir & "\C.dwg"))
                Dim frm = StartPlugIn()

                Click(Find(Of Button)(frm, "cmdDWGFilesNotFound"))

                ' B.dwg appears once although two tables name it. A.dwg is left out because its
                ' file exists.
                Assert.Equal({dir & "\B.dwg", dir & "\C.dwg"}, ReportRows())
                ' The report opens without any message box.
                Assert.Empty(Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub PlansWithoutRoomDataReportListsMissingPlansAndPlansWithoutRoomOutline()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim dir = NewFolder()
                ' Mono matches file patterns case-sensitively: the outline file starts with the lower-cased plan name.
                For Each f In {"eg.dwf", "eg_RAUM_NETTOFLAECHE.dwg", "OG1.dwf", "og2_RAUM_NETTOFLAECHE.dwg"}
                    File.WriteAllText(dir & "\" & f, "")
                Next
                Dim ds = Db()
                ' Only the three floors (classid 4) carry a plan path; the property and the
                ' building have none.
                ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid, dwf) values ('000014','Nord',2,null), ('000014-001','Haus A',3,null), " &
                                    "('000014-001-E00','EG',4,@eg), ('000014-001-O01','1.OG',4,@og1), ('000014-001-U01','UG',4,@ug)",
                                    ds.GetNewParameter("@eg", dir & "\eg.dwf"), ds.GetNewParameter("@og1", dir & "\OG1.dwf"), ds.GetNewParameter("@ug", dir & "\UG.dwf"))
                Dim frm = StartPlugIn()

                Click(Find(Of Button)(frm, "cmdFMSTreePlanFilesRoom"))

                ' Each row names the building above the floor, the plan path and the finding. EG
                ' is not listed.
                Assert.Equal({"Haus A|" & dir & "\OG1.dwf|Keine Raumdaten gefunden.", "Haus A|" & dir & "\UG.dwf|Plan nicht gefunden."}, ReportRows())
            End Sub)
    End Sub

    Private Shared Sub WriteItems()
        EmptyDatabase()
        Dim ds = Db()
        ' All four item tables get the same rows: a current and an ended NORD_EG item, a NORD_OG
        ' item without key or end date, and a SUED_EG item.
        For Each t In {"area", "line", "point", "drawing_ref"}
            ds.ExcecuteNonQuery("insert into rkv.t_items_" & t & " (dwg_name, rkv_id, end_date) values ('X:\Plan\NORD_EG.dwg','000014-001-E00-001',null), ('X:\Plan\NORD_EG.dwg','000014-001-E00-002','20200101'), ('X:\Plan\NORD_OG.dwg',null,null), ('X:\Plan\SUED_EG.dwg',null,null)")
        Next
    End Sub

    <Fact>
    Public Sub CleanupPreviewsPastesAndDeletesMatchingRowsOfTickedTables()
        TestHost.Run(
            Sub()
                WriteItems()
                Dim frm = StartPlugIn()
                Dim seen As New List(Of String)
                ' Answers Yes to the confirmation the clear asks for.
                Answer(DialogResult.Yes)
                OnOpen("FRKVClean",
                       Sub(f)
                           Clipboard.SetText("X:\Plan\NORD*")
                           ' The paste button is enabled only after the form sees the clipboard
                           ' text, so messages are pumped for up to three seconds before clicking
                           ' it.
                           Dim until = Now.AddSeconds(3)
                           While Not Find(Of Button)(f, "cmdCopyClip").Enabled AndAlso Now < until
                               Application.DoEvents()
                           End While
                           Click(Find(Of Button)(f, "cmdCopyClip"))
                           Assert.Equal("X:\Plan\NORD*", Find(Of TextBox)(f, "txtDWG_NAME").Text)
                           ' With current data only, the first preview counts the two NORD rows of
                           ' the area table that have no end date.
                           Click(Find(Of Button)(f, "cmdPreview"))
                           seen.Add(Find(Of Label)(f, "lblAnzahl").Text)
                           Find(Of CheckBox)(f, "cb_ShowOnlyCurrentData").Checked = False
                           ' Index 3 selects the drawing reference table. With ended rows
                           ' included, all three NORD rows are counted.
                           Find(Of ComboBox)(f, "cmbPreviewSec").SelectedIndex = 3
                           Click(Find(Of Button)(f, "cmdPreview"))
                           seen.Add(Find(Of Label)(f, "lblAnzahl").Text)
                           Find(Of CheckBox)(f, "chkArea").Checked = True
                           Find(Of CheckBox)(f, "chkDrawingRef").Checked = True
                           ' Only ticked tables are cleared, and ended rows match as well, so area
                           ' and drawing_ref keep only SUED_EG.
                           Click(Find(Of Button)(f, "cmdClear"))
                       End Sub)

                Click(Find(Of Button)(frm, "cmdRKVCleanUp"))

                Assert.Equal({"T_ITEMS_AREA  Anazhl: 2", "RKV.T_ITEMS_DRAWING_REF  Anazhl: 3"}, seen)
                Assert.Equal({"X:\Plan\SUED_EG.dwg"}, Rows("select dwg_name from rkv.t_items_area"))
                Assert.Equal({"X:\Plan\SUED_EG.dwg"}, Rows("select dwg_name from rkv.t_items_drawing_ref"))
                ' The unticked tables keep all four rows.
                Assert.Equal(4, Rows("select dwg_name from rkv.t_items_line").Length)
                Assert.Equal(4, Rows("select dwg_name from rkv.t_items_point").Length)
                Assert.Equal("Daten wurden erfolgreich bereinigt!", Messages.Last)
            End Sub)
    End Sub

    <Fact>
    Public Sub CleanupIsOnlyForGroupLevel90OrLower()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                ' Level 90 is the highest level at which the button is enabled; 91 turns it off.
                Assert.True(Find(Of Button)(StartPlugIn(groupLevel:=90), "cmdRKVCleanUp").Enabled)
                Assert.False(Find(Of Button)(StartPlugIn(groupLevel:=91), "cmdRKVCleanUp").Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub FailingCleanupRollsBackEveryTable()
        TestHost.Run(
            Sub()
                WriteItems()
                Dim ds = Db()
                ds.ExcecuteNonQuery("create function rkv_test_fail() returns trigger language plpgsql as 'begin raise exception ''gesperrt''; end'")
                ' The statement trigger makes any delete on drawing_ref raise, so clearing that
                ' table fails.
                ds.ExcecuteNonQuery("create trigger t_fail before delete on rkv.t_items_drawing_ref for each statement execute function rkv_test_fail()")
                Try
                    Dim frm = StartPlugIn()
                    Answer(DialogResult.Yes)
                    OnOpen("FRKVClean",
                           Sub(f)
                               Find(Of TextBox)(f, "txtDWG_NAME").Text = "X:\Plan\NORD*"
                               For Each c In {"chkArea", "chkLine", "chkPoint", "chkDrawingRef"}
                                   Find(Of CheckBox)(f, c).Checked = True
                               Next
                               Click(Find(Of Button)(f, "cmdClear"))
                           End Sub)

                    Click(Find(Of Button)(frm, "cmdRKVCleanUp"))

                    Assert.StartsWith("Fehler beim Bereinigen der Daten!", Messages.Last)
                    For Each t In {"area", "line", "point", "drawing_ref"}
                        ' Every table, not only drawing_ref, still holds its four rows, so the
                        ' deletes are undone together.
                        Assert.Equal(4, Rows("select id from rkv.t_items_" & t).Length)
                    Next
                Finally
                    ' Dropped even when an assertion fails, since the trigger would block any
                    ' later delete on drawing_ref.
                    ds.ExcecuteNonQuery("drop trigger t_fail on rkv.t_items_drawing_ref; drop function rkv_test_fail()")
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CleanupPreviewTellsWhenTheDatabaseCannotBeReached()
        TestHost.Run(
            Sub()
                ' The connection points at port 1 on localhost, where the preview's database
                ' access fails.
                Dim frm = ExampleHost.Host.Start("RKV", "Host=localhost;Port=1;Database=rkv;Username=postgres", New TORTERIO.PlugInLib.User With {.ID = 7}, New TORTERIO.PlugInLib.SecurityPolicy With {.GroupLevel = 10, .AllowRead = True})
                frm.Show()
                Application.DoEvents()
                Dim count As String = Nothing
                OnOpen("FRKVClean",
                       Sub(f)
                           Find(Of TextBox)(f, "txtDWG_NAME").Text = "X:\Plan\*"
                           Click(Find(Of Button)(f, "cmdPreview"))
                           count = Find(Of Label)(f, "lblAnzahl").Text
                       End Sub)

                Click(Find(Of Button)(frm, "cmdRKVCleanUp"))

                ' The preview reports its failure in a message starting with this text.
                Assert.StartsWith("Fehler bei der Vorschau!", Messages.Last)
                ' The count label stays empty when the preview fails.
                Assert.Equal("", count)
            End Sub)
    End Sub

    <Fact>
    Public Sub InvalidRkvIdsListsCurrentItemsNamingNoRoomAndNoNode()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into qrr_raum (rkv_id) values ('000014-001-E00-001')")
                ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid) values ('000014-001-E00','EG',4)")
                ' Of the area rows, -001 is a known room, -009 is unknown, -008 is unknown but
                ' ended, and the null and empty keys are skipped.
                ds.ExcecuteNonQuery("insert into rkv.t_items_area (dwg_name, rkv_id, end_date) values ('A.dwg','000014-001-E00-001',null), ('A.dwg','000014-001-E00-009',null), ('A.dwg','000014-001-E00-008','20200101'), ('A.dwg',null,null), ('A.dwg','',null)")
                ' The first line key is a known node from fmsproject; the second is in neither
                ' table.
                ds.ExcecuteNonQuery("insert into rkv.t_items_line (dwg_name, rkv_id) values ('L.dwg','000014-001-E00'), ('L.dwg','000099-001-E00')")
                ' No end date is given, so the point row counts as current, and no room -007
                ' exists.
                ds.ExcecuteNonQuery("insert into rkv.t_items_point (dwg_name, rkv_id) values ('P.dwg','000014-001-E00-007')")
                Dim frm = StartPlugIn()
                Dim shown As String() = Nothing
                OnOpen("FInvaidRKVId",
                       Sub(f)
                           shown = Find(Of DataGridView)(f, "dgStammdaten").Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray
                           ' Three invalid ids, one from each table.
                           Assert.Equal("Anzahl 3", Find(Of Label)(f, "lbAnzahl").Text)
                           Click(Find(Of Button)(f, "cmdClose"))
                           ' The close button hides the form.
                           Assert.False(f.Visible)
                       End Sub)

                Click(Find(Of Button)(frm, "cmdRKVIdInvalid"))

                ' Each row names the table, the drawing and the key. Known rooms and nodes, ended
                ' rows and empty keys are all absent.
                Assert.Equal({"T_ITEMS_AREA|A.dwg|000014-001-E00-009", "T_ITEMS_LINE|L.dwg|000099-001-E00", "T_ITEMS_POINT|P.dwg|000014-001-E00-007"}, shown)
            End Sub)
    End Sub

End Class
