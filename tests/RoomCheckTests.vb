Imports System.Reflection

''' <summary>The room checks: module rows without a room (FFehlendeRaumzuweisung) and floors without rooms (FfmsprojectQRRraum).</summary>
Public Class RoomCheckTests

    Private Shared Function Rows(sql As String) As String()
        ' String.Join over the row's values turns DBNull into an empty field.
        Return Db().RunQuery(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    Private Shared Function Shown(dg As DataGridView, ParamArray cols As String()) As String()
        ' Empty cell values show as empty fields, as in "000015-001-E00-003|WK Süd||".
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", cols.Select(Function(c) r.Cells(c).Value))).ToArray
    End Function

    ''' <summary>Types text into the filter box as a user does, and waits for the timer to apply it.</summary>
    Private Shared Sub TypeFilter(f As Form, text As String)
        Dim box = Find(Of TextBox)(f, "txtFilter")
        box.Text = text
        ' OnKeyDown is protected; reflection raises it as if a key was pressed after the text
        ' changed.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.A)})
        ' Messages are pumped rather than slept through, so a Windows Forms timer can tick on this
        ' thread within the 800 ms.
        Dim until = Now.AddMilliseconds(800)
        While Now < until
            Application.DoEvents()
        End While
    End Sub

    Private Shared Sub Menu(f As Form, name As String)
        ' Each form has exactly one of the two grids; the context menu item is looked up by its
        ' name.
        Dim item = f.Controls.Find("dgRaum", True).Concat(f.Controls.Find("dgStammdaten", True)).Single.ContextMenuStrip.Items(name)
        item.PerformClick()
    End Sub

    ''' <summary>
    ''' Floor E00 has a room in qrr_raum and O01 has none. The 000099 floor has no t_liegenschaft
    ''' row, so its Wirtschaftskörper stays empty.
    ''' </summary>
    Private Shared Sub WriteRooms()
        EmptyDatabase()
        Dim ds = Db()
        ds.ExcecuteNonQuery("insert into t_liegenschaft values ('000014','Nord','WK Nord'), ('000015','Süd','WK Süd')")
        ds.ExcecuteNonQuery("insert into t_objekt values ('000014','001','Haus A','HA')")
        ds.ExcecuteNonQuery("insert into fmsproject (rkv_key, name, classid) values ('000014','Nord',2), ('000014-001-E00','Erdgeschoss',4), ('000014-001-O01','1.OG',4), ('000099-001-E00','EG',4)")
        ds.ExcecuteNonQuery("insert into qrr_raum (rkv_id) values ('000014-001-E00-001')")
    End Sub

    <Fact>
    Public Sub MissingRoomAssignmentListsAndDeletesTickedOrphansOfTheChosenModule()
        TestHost.Run(
            Sub()
                WriteRooms()
                ' Module 1 has E00-001, which has a room, plus two orphans. The ber_id 3 row
                ' shares E00-002 but belongs to another module.
                Db().ExcecuteNonQuery("insert into t_fm_belegflaeche (ber_id, rkv_id) values (1,'000014-001-E00-001'), (1,'000014-001-E00-002'), (1,'000015-001-E00-003'), (3,'000014-001-E00-002')")
                Dim frm = StartPlugIn()
                Dim seen As New List(Of String())
                ' The Yes answers the delete question that cmdDel asks.
                Answer(DialogResult.Yes)
                OnOpen("FFehlendeRaumzuweisung",
                       Sub(f)
                           Dim dg = Find(Of DataGridView)(f, "dgRaum")
                           Assert.Equal(9, Find(Of ComboBox)(f, "cmbBereiche").Items.Count)
                           seen.Add(Shown(dg, "colRKVID", "colWirtschaftskoerper", "colObjekt", "colGeschossbez"))
                           ' "süd" matches "WK Süd" despite the case, so only the 000015 row
                           ' stays.
                           TypeFilter(f, "süd")
                           seen.Add(Shown(dg, "colRKVID"))
                           ' [ and * stand for themselves.
                           TypeFilter(f, "[süd*")
                           Assert.Equal("Anzahl: 0", Find(Of Label)(f, "lbAnzahl").Text)
                           TypeFilter(f, "")
                           seen.Add(Shown(dg, "colRKVID"))
                           ' Row 0 is E00-002, the only row deleted.
                           dg.Rows(0).Cells("colCheck").Value = True
                           Click(Find(Of Button)(f, "cmdDel"))
                           seen.Add(Shown(dg, "colRKVID"))
                       End Sub)

                Click(Find(Of Button)(frm, "cmdKeineRaumzuweisung"))

                ' 000015 has a Wirtschaftskörper but no object or floor row, so those fields are
                ' empty.
                Assert.Equal({"000014-001-E00-002|WK Nord|HA|Erdgeschoss", "000015-001-E00-003|WK Süd||"}, seen(0))
                Assert.Equal({"000015-001-E00-003"}, seen(1))
                Assert.Equal({"000014-001-E00-002", "000015-001-E00-003"}, seen(2))
                Assert.Equal({"000015-001-E00-003"}, seen(3))
                ' The ber_id 3 row with the same rkv_id survives, so deleting works within the
                ' chosen module only.
                Assert.Equal({"1|000014-001-E00-001", "1|000015-001-E00-003", "3|000014-001-E00-002"}, Rows("select ber_id, rkv_id from t_fm_belegflaeche order by ber_id, rkv_id"))
                Assert.Equal({"Wollen Sie die Daten wirklich löschen", "Löschen erfolgreich"}, Messages)
            End Sub)
    End Sub

    <Fact>
    Public Sub EveryModuleListsItsOwnOrphans()
        TestHost.Run(
            Sub()
                WriteRooms()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into qrr_luftraum (rkv_id) values ('000014-001-E00-012')")
                ds.ExcecuteNonQuery("insert into t_fm_belegflaeche (ber_id, rkv_id) values (1,'000014-001-E00-001'), (1,'000014-001-E00-011'), (3,'000014-001-E00-031')")
                ds.ExcecuteNonQuery("insert into t_fm_belegpers_raum (rkv_id) values ('000014-001-E00-001'), ('000014-001-E00-021')")
                ds.ExcecuteNonQuery("insert into t_fm_belegkosten (rkv_id) values ('000014-001-E00-041')")
                ds.ExcecuteNonQuery("insert into t_fm_reinigung (rkv_id) values ('000014-001-E00-051')")
                ' The empty rkv_id and E00-001, which has a room, are expected not to be listed.
                ds.ExcecuteNonQuery("insert into t_ku_inventar (rkv_id) values ('000014-001-E00-101'), (''), ('000014-001-E00-001')")
                ' This table uses key instead of rkv_id; only the gewerk 49 row is expected.
                ds.ExcecuteNonQuery("insert into t_miet_areal_zuw (key, gewerk_id) values ('000014-001-E00-111',49), ('000014-001-E00-112',1)")
                ' E00-001 has a room and E00-012 an air space, so only E00-044 is an orphan.
                ds.ExcecuteNonQuery("insert into t_em_energieflaechen (rkv_id) values ('000014-001-E00-001'), ('000014-001-E00-012'), ('000014-001-E00-044')")
                ds.ExcecuteNonQuery("insert into t_bu_inventar (rkv_id) values ('000014-001-E00-131')")
                Dim frm = StartPlugIn()
                Dim seen As New Dictionary(Of String, String())
                OnOpen("FFehlendeRaumzuweisung",
                       Sub(f)
                           Dim cmb = Find(Of ComboBox)(f, "cmbBereiche")
                           ' The nine module values, matching the nine combo entries checked in
                           ' the first test.
                           For Each m In {"1", "2", "3", "4", "5", "10", "11", "12", "13"}
                               cmb.SelectedValue = m
                               seen(m) = Shown(Find(Of DataGridView)(f, "dgRaum"), "colRKVID")
                               If m = "12" Then Assert.Equal("Anzahl: 1", Find(Of Label)(f, "lbAnzahl").Text)
                           Next
                       End Sub)

                Click(Find(Of Button)(frm, "cmdKeineRaumzuweisung"))

                Assert.Equal({"000014-001-E00-011"}, seen("1"))
                Assert.Equal({"000014-001-E00-021"}, seen("2"))
                Assert.Equal({"000014-001-E00-031"}, seen("3"))
                Assert.Equal({"000014-001-E00-041"}, seen("4"))
                Assert.Equal({"000014-001-E00-051"}, seen("5"))
                Assert.Equal({"000014-001-E00-101"}, seen("10"))
                Assert.Equal({"000014-001-E00-111"}, seen("11"))
                ' Energy areas: only the one with neither a room nor an air space.
                Assert.Equal({"000014-001-E00-044"}, seen("12"))
                Assert.Equal({"000014-001-E00-131"}, seen("13"))
            End Sub)
    End Sub

    <Fact>
    Public Sub TicksFromTheMenuDecideWhatIsDeletedAndDetailOccupancyOnlyLosesItsRoom()
        TestHost.Run(
            Sub()
                WriteRooms()
                ' Module 2 has the orphans E00-021 (version 1) and E00-022 (version 2).
                Db().ExcecuteNonQuery("insert into t_fm_belegpers_raum (version_id, rkv_id) values (1,'000014-001-E00-001'), (1,'000014-001-E00-021'), (2,'000014-001-E00-022')")
                Dim frm = StartPlugIn()
                Dim counts As New List(Of Integer)
                Answer(DialogResult.Yes)
                OnOpen("FFehlendeRaumzuweisung",
                       Sub(f)
                           Find(Of ComboBox)(f, "cmbBereiche").SelectedValue = "2"
                           Dim dg = Find(Of DataGridView)(f, "dgRaum")
                           Dim ticked = Function() dg.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells("colCheck").Value = True)
                           Menu(f, "cmsAlle")
                           ' The counts after all, none and invert (with row 0 ticked) are
                           ' expected to be 2, 0 and 1.
                           counts.Add(ticked())
                           Menu(f, "cmsKeine")
                           counts.Add(ticked())
                           dg.Rows(0).Cells("colCheck").Value = True
                           Menu(f, "cmsUmkehren")
                           counts.Add(ticked())
                           Menu(f, "cmsKeine")
                           ' With nothing ticked, cmdDel adds no message, so the recorded count
                           ' stays 0.
                           Click(Find(Of Button)(f, "cmdDel"))
                           counts.Add(Messages.Count)
                           Menu(f, "cmsAlle")
                           Click(Find(Of Button)(f, "cmdDel"))
                       End Sub)

                Click(Find(Of Button)(frm, "cmdKeineRaumzuweisung"))

                Assert.Equal({2, 0, 1, 0}, counts)
                ' The orphan rows remain with their version and lose only their rkv_id.
                Assert.Equal({"1|000014-001-E00-001", "1|", "2|"}, Rows("select version_id, rkv_id from t_fm_belegpers_raum order by id"))
            End Sub)
    End Sub

    <Fact>
    Public Sub FloorsWithoutRoomsAreListedAndTickedOnesDeleted()
        TestHost.Run(
            Sub()
                WriteRooms()
                Dim frm = StartPlugIn()
                Dim seen As New List(Of String())
                OnOpen("FfmsprojectQRRraum",
                       Sub(f)
                           Dim dg = Find(Of DataGridView)(f, "dgStammdaten")
                           ' Both floors without a room are listed; 000099 has no
                           ' Wirtschaftskörper.
                           seen.Add(Shown(dg, "colRKVID", "colWirtschaftskoerper"))
                           ' With nothing ticked, delete only reports "Keinen Eintrag ausgewählt".
                           Click(Find(Of Button)(f, "cmdDel"))
                           ' ToolStripItemCollection looks up keys without regard to case, so
                           ' "cmsalle" finds the item.
                           Menu(f, "cmsalle")
                           Menu(f, "cmsKeine")
                           ' Row 1 is 000099-001-E00, the floor removed from fmsproject.
                           dg.Rows(1).Cells("colCheck").Value = True
                           Click(Find(Of Button)(f, "cmdDel"))
                           seen.Add(Shown(dg, "colRKVID"))
                       End Sub)

                Click(Find(Of Button)(frm, "cmdReportFmsprojectQrrRaum"))

                Assert.Equal({"000014-001-O01|WK Nord", "000099-001-E00|"}, seen(0))
                Assert.Equal({"000014-001-O01"}, seen(1))
                Assert.Equal({"Keinen Eintrag ausgewählt", "Löschen erfolgreich "}, Messages)
                Assert.Equal({"000014", "000014-001-E00", "000014-001-O01"}, Rows("select rkv_key from fmsproject order by rkv_key"))
            End Sub)
    End Sub

    <Fact>
    Public Sub FilterMatchesTextAnywhereNumbersWithOneDecimalPointAndIgnoresThePlaceholder()
        TestHost.Run(
            Sub()
                WriteRooms()
                Dim frm = StartPlugIn()
                Dim seen As New List(Of String)
                OnOpen("FfmsprojectQRRraum",
                       Sub(f)
                           Dim dg = Find(Of DataGridView)(f, "dgStammdaten")
                           Dim lb = Find(Of Label)(f, "lbAnzahl")
                           ' "4" lists only O01, yet "4,0" lists only 000099-001-E00. The
                           ' placeholder text shows every row, and "x" and "0*1[" match nothing.
                           For Each typed In {"nord", "099-0", "4", "4,0", "Suchtext hier eingeben...", "x", "0*1["}
                               TypeFilter(f, typed)
                               seen.Add(typed & ": " & String.Join(",", Shown(dg, "colRKVID")) & " " & lb.Text)
                           Next
                       End Sub)

                Click(Find(Of Button)(frm, "cmdReportFmsprojectQrrRaum"))

                Assert.Equal({"nord: 000014-001-O01 Anzahl: 1",
                              "099-0: 000099-001-E00 Anzahl: 1",
                              "4: 000014-001-O01 Anzahl: 1",
                              "4,0: 000099-001-E00 Anzahl: 1",
                              "Suchtext hier eingeben...: 000014-001-O01,000099-001-E00 Anzahl: 2",
                              "x:  Anzahl: 0",
                              "0*1[:  Anzahl: 0"}, seen)
            End Sub)
    End Sub

End Class
