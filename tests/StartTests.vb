Imports TORTERIO.PlugInLib

''' <summary>
''' Each test runs on the shared UI thread through TestHost.Run, which first empties the database
''' and afterwards closes every open window.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartFillsListsAndAddsMenuEntryOnce()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ' Only versions with ber_id 1 and rkv_id 000014 are expected in cmbGVersion, and
                ' only 000004 in cmbGVersionBHLL, so 'Andere' (ber_id 2) appears in neither;
                ' bestand 1 shows as the "(Bestand)" suffix.
                ds.ExcecuteNonQuery("insert into t_fm_version (version, name, ber_id, rkv_id, bestand) values (1,'Ist',1,'000014',1), (2,'Plan',1,'000014',0), (1,'BH',1,'000004',0), (1,'Andere',2,'000014',0)")
                ds.ExcecuteNonQuery("insert into t_kosten values ('K1','Verwaltung'), ('K2','Technik')")
                ds.ExcecuteNonQuery("insert into t_fm_abteilung (id, name_kurz, name_lang) values (1,'A','Abt A'), (2,'B','Abt B'), (3,'C','Abt C'), (4,'D','Abt D')")
                ' K9 has no row in t_kosten, so cbKostenvon shows it without a name while
                ' cbKostenNach lists only t_kosten.
                ds.ExcecuteNonQuery("insert into t_fm_belegkosten (vers_id, kosten_id) values (1,'K1'), (1,'K9')")
                ds.ExcecuteNonQuery("insert into t_fm_belegpers (abt_id) values (1)")
                ' With these rows A and B are expected to drop out of dgAbteilungen, while C,
                ' despite the (3,3) row, stays listed with D.
                ds.ExcecuteNonQuery("insert into t_fm_belegflaeche (ber_id, beleg_id) values (1, 2), (3, 3)")
                ds.ExcecuteNonQuery("insert into t_fm_modul_beschreibungen (modulname, feldbeschreibung, anzeigetext) values ('Raum','f1','t1'), ('Raum','f2','t2'), ('Kosten','f3','t3')")

                Dim frm = StartPlugIn()

                Dim gVersion = Find(Of ComboBox)(frm, "cmbGVersion")
                ' The first entry of each version list is the placeholder prompt, ahead of the
                ' data rows.
                Assert.Equal({"Bitte wählen...", "Ist (Bestand)", "Plan"}, gVersion.Items.Cast(Of DataRowView).Select(Function(r) r("NAME").ToString))
                Assert.Equal({"Bitte wählen...", "BH"}, Find(Of ComboBox)(frm, "cmbGVersionBHLL").Items.Cast(Of DataRowView).Select(Function(r) r("NAME").ToString))
                Assert.Equal({"K1 - Verwaltung", "K9"}, Find(Of ComboBox)(frm, "cbKostenvon").Items.Cast(Of DataRowView).Select(Function(r) r("beschr").ToString))
                Assert.Equal({"K1 - Verwaltung", "K2 - Technik"}, Find(Of ComboBox)(frm, "cbKostenNach").Items.Cast(Of DataRowView).Select(Function(r) r("beschr").ToString))
                Dim abteilungen = Find(Of DataGridView)(frm, "dgAbteilungen")
                Assert.Equal({"C", "D"}, abteilungen.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("colAbtname").Value.ToString))
                ' Three description rows give two module names, expected distinct and sorted.
                Assert.Equal({"Kosten", "Raum"}, Find(Of ComboBox)(frm, "cbModulnamen").Items.Cast(Of DataRowView).Select(Function(r) r("modulname").ToString))
                Assert.False(Find(Of Button)(frm, "btUpdateInfoterminal").Enabled)
                Dim mnsMain = Find(Of MenuStrip)(frm, "mnsMain")
                ' The entry may sit at the top level or under the first menu; Single fails if it
                ' was added twice.
                Dim entries = mnsMain.Items.Cast(Of ToolStripItem).Concat(DirectCast(mnsMain.Items(0), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem))
                Assert.Single(entries, Function(i) i.Text = "RKV Import")
            End Sub)
    End Sub

    <Fact>
    Public Sub AFailedStartIsShownAndKeepsTheRights()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                ' The host names a data source that the plug-in's setting doesn't: the start fails.
                For Each read In {True, False}
                    ' Each pass starts as a user with read rights on or off, to check the rights
                    ' survive the failure.
                    Dim frm = ExampleHost.Host.Start("Anders", ConnectionString, New User With {.ID = 7, .Name = "Test"}, New SecurityPolicy With {.GroupLevel = 500, .AllowRead = read, .AllowWrite = True})
                    frm.Show()
                    Application.DoEvents()
                    Dim plugIn = frm.Controls.OfType(Of GarlaRen.DraralioDataTools).Single
                    Assert.Equal(read, plugIn.Enabled)
                    If read Then Assert.False(Find(Of Button)(frm, "cmdRKVCleanUp").Enabled)
                Next
                ' The error box is answered by TestHost's timer, one per start.
                Assert.Equal(2, Messages.Count)
                Assert.All(Messages, Sub(m) Assert.StartsWith("Fehler beim Laden", m))
            End Sub)
    End Sub

End Class
