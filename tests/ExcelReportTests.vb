Imports System.Reflection

''' <summary>
''' Drives the report buttons of the plug-in against seeded tables and checks the sheets, messages
''' and files the reports produce; each test empties the database first, so rows from earlier tests
''' never count.
''' </summary>
Public Class ExcelReportTests

    <Fact>
    Public Sub ElevatorReportListsOpenProcessesWithAdministrators()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into t_aufzug (auto_id, lift_id, lieg_id, art) values (1,'L1','000014','Personenaufzug'), (2,'L2','000015','Lastenaufzug'), (3,'L3',null,'Kleinaufzug')")
                ' Of these six events only the first two are expected in the sheet: the second
                ' event of elevator 1 (status 40), the heating event, the one from elevator 3
                ' whose lieg_id is null and the one from unknown sender 99 are all expected to be
                ' left out.
                ds.ExcecuteNonQuery("insert into t_pm_evroot (eventsenderid, bereich, statusnum, beschreibung) values (1,'Aufzugsstörung',10,'steht'), (2,'Aufzugswartung',39,'Wartung'), (1,'Aufzugsstörung',40,'erledigt'), (2,'Heizung',10,'kalt'), (3,'Aufzugsstörung',10,'ohne Liegenschaft'), (99,'Aufzugsstörung',10,'ohne Aufzug')")
                ' Only P1 and P2 are expected under Personen: P3 has typ 2 and P9 has no t_person
                ' row. L2's property 000015 has no entries, so its Personen cell stays empty.
                ds.ExcecuteNonQuery("insert into t_verantwortlichkeit (rkv_id, typ, pnr) values ('000014',1,'P1'), ('000014',1,'P2'), ('000014',2,'P3'), ('000014',1,'P9')")
                ds.ExcecuteNonQuery("insert into t_person (pnr, ident, dstnrzk) values ('P1','mayer','FM1'), ('P2','huber','FM2'), ('P3','techn','T')")
                Dim frm = StartPlugIn()

                ' Single fails unless the click writes exactly one sheet.
                Dim sheet = ExcelSheets(Sub() Click(Find(Of Button)(frm, "cmdReportAufzugProzesse"))).Single

                Assert.Equal({"Bericht fertig"}, Messages)
                Assert.Equal("Lift_id|Lieg_id|art|Beschreibung|Personen", sheet(0))
                ' Data rows are sorted before comparing because the test does not fix their order;
                ' people are joined as "ident (dstnrzk)" with a comma and no space.
                Assert.Equal({"L1|000014|Personenaufzug|steht|mayer (FM1),huber (FM2)", "L2|000015|Lastenaufzug|Wartung|"}, sheet.Skip(1).OrderBy(Function(l) l))
            End Sub)
    End Sub

    <Fact>
    Public Sub LoginReportCountsUsersPerLoginNumber()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Db().ExcecuteNonQuery("insert into ixuser (id, name) values (1,'a'), (2,'b'), (3,'c'), (4,'d'), (5,'e')")
                ' Users 1 and 3 each log in three times in March; minutes and seconds vary, so the
                ' encoded utc_bin differs per row.
                For Each m In {1, 2, 3}
                    Login(1, New Date(2023, 3, m * 5, 8, m * 7, m * 11), "RKV-View")
                    Login(3, New Date(2023, 3, m * 6, 9, m * 3, 58), "RKV-View")
                Next
                ' User 2 has two RKV-View logins in range, one at the last second of 2 March and
                ' one on the bis day; the Ticketing login is not expected to count with the
                ' default settings.
                Login(2, New Date(2023, 3, 2, 23, 59, 59), "RKV-View")
                Login(2, New Date(2023, 3, 3), "Ticketing")
                Login(2, New Date(2023, 3, 31, 10, 0, 0), "RKV-View")
                ' User 4 logs in only in April, outside the range, and user 5 has only a logout
                ' row, so both are expected at zero logins.
                Login(4, New Date(2023, 4, 1), "RKV-View")
                Login(4, New Date(2023, 4, 2), "RKV-View")
                Login(5, New Date(2023, 3, 2), "RKV-View", "logout")
                Dim frm = StartPlugIn()
                Dim cmdReportLogin = Find(Of Button)(frm, "cmdReportLogin")
                Dim tabs = Find(Of TabControl)(frm, "Tabcontrol")
                ' The button stays hidden until Control+X is pressed on the tab control.
                Assert.False(cmdReportLogin.Visible)
                PressKey(tabs, Keys.Control Or Keys.X)
                Assert.True(cmdReportLogin.Visible)

                ' The expected rows fit counting the users with at least each login count: all 5
                ' with 0 or more, 3 (users 1, 2, 3) with 2 or more, and 2 (users 1 and 3) with 3
                ' or more.
                Dim sheets = ExcelSheets(Sub() ClickWith(cmdReportLogin, "FAuswertungLogin", Sub(f) Start(f, New Date(2023, 3, 1), New Date(2023, 3, 31))))

                Assert.Equal({"Bericht erfolgreich"}, Messages)
                ' The bis day counts, the day after it doesn't.
                Assert.Equal({"|", "0|5", "2|3", "3|2"}, sheets.Single)
                ' Alt+X on the tab control hides the button again, and Alt+X on the
                ' DraralioDataTools control shows it.
                PressKey(tabs, Keys.Alt Or Keys.X)
                Assert.False(cmdReportLogin.Visible)
                PressKey(frm.Controls.OfType(Of GarlaRen.DraralioDataTools).Single, Keys.Alt Or Keys.X)
                Assert.True(cmdReportLogin.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub LoginBucketsCountWriteRightsAndEmptyRangeReportsError()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Dim ds = Db()
                ds.ExcecuteNonQuery("insert into ixuser (id, name) values (1,'a'), (2,'b'), (3,'c')")
                ' Through the ixxtab rows with xid 1 and 9, user 1 reaches policy 100 (allowwrite
                ' 1) and user 2 reaches policy 200 (allowwrite 0); user 3 has no policy.
                ds.ExcecuteNonQuery("insert into ixxtab (xid, id1, id2) values (1,1,10), (9,10,100), (1,2,20), (9,20,200)")
                ds.ExcecuteNonQuery("insert into t_rkvvsecpolicy (id, allowread, allowwrite) values (100,1,1), (200,1,0)")
                Login(2, New Date(2023, 3, 4, 10, 0, 0), "RKV-View")
                Login(1, New Date(2023, 3, 5, 10, 1, 2), "RKV-View")
                Login(1, New Date(2023, 3, 6, 11, 2, 3), "Ticketing")
                Login(3, New Date(2023, 3, 7, 12, 3, 4), "RKV-View")
                Login(3, New Date(2023, 3, 8, 13, 4, 5), "RKV-View")
                Login(3, New Date(2023, 3, 9, 14, 5, 6), "Sonstige")
                Dim frm = StartPlugIn()
                PressKey(Find(Of TabControl)(frm, "Tabcontrol"), Keys.Alt Or Keys.X)
                Dim cmdReportLogin = Find(Of Button)(frm, "cmdReportLogin")

                ' Start flips the three check boxes from their defaults; with Ticketing counted,
                ' user 1 has two logins, user 2 one and user 3 two, and the third column of 1 in
                ' each row fits user 1, the only user with allowwrite 1, being in every bucket.
                Dim sheets = ExcelSheets(Sub() ClickWith(cmdReportLogin, "FAuswertungLogin", Sub(f) Start(f, New Date(2023, 3, 1), New Date(2023, 3, 31), "chkTicketLogin", "chkShowRechte", "chkShowIxUser")))
                Assert.Equal({"||", "0|3|1", "1|3|1", "2|2|1"}, sheets.Single)

                Messages.Clear()
                ' A March 2022 range holds no logins, so no sheet is expected, only one message.
                sheets = ExcelSheets(Sub() ClickWith(cmdReportLogin, "FAuswertungLogin", Sub(f) Start(f, New Date(2022, 3, 1), New Date(2022, 3, 31))))
                Assert.Empty(sheets)
                Assert.StartsWith(" " & vbNewLine, Messages.Single)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExportWritesLoginRowsToWorkbookAndAsksBeforeOverwriting()
        TestHost.Run(
            Sub()
                EmptyDatabase()
                Db().ExcecuteNonQuery("insert into ixuser (id, name) values (1,'anna'), (2,'bert')")
                Login(1, New Date(2023, 3, 5, 10, 1, 2), "RKV-View")
                Login(2, New Date(2023, 3, 6, 11, 2, 3), "RKV-View")
                Login(2, New Date(2023, 3, 7, 12, 3, 4), "Ticketing")
                Login(2, New Date(2023, 3, 31, 10, 0, 0), "RKV-View")
                Login(1, New Date(2023, 4, 1), "RKV-View")
                ' A fresh folder per run, so a workbook left by an earlier run can't raise the
                ' overwrite question on the first export.
                Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "i910-" & Guid.NewGuid.ToString("N"))).FullName
                ' The export names the workbook after today's date, so the expected path is built
                ' the same way.
                Dim xlsx = Path.Combine(folder, "Datenverwaltung_Auswertung" & Now.ToString("yyyyMMdd") & ".xlsx")
                Dim frm = StartPlugIn()
                PressKey(Find(Of TabControl)(frm, "Tabcontrol"), Keys.Control Or Keys.X)
                ' Each export sets March 2023, picks the folder for the save dialog and queues the
                ' answers for the message boxes in the order they are asked.
                Dim export = Sub(answers As DialogResult())
                                 ClickWith(Find(Of Button)(frm, "cmdReportLogin"), "FAuswertungLogin",
                                           Sub(f)
                                               Find(Of DateTimePicker)(f, "dtpVon").Value = New Date(2023, 3, 1)
                                               Find(Of DateTimePicker)(f, "dtpBis").Value = New Date(2023, 3, 31)
                                               Choose(folder)
                                               Answer(answers)
                                               Click(Find(Of Button)(f, "btn_Excel_Auswertung"))
                                           End Sub)
                             End Sub

                ' No file exists yet, so the only question is whether to open the workbook, and No
                ' skips opening.
                export({DialogResult.No})
                Assert.Equal({"Excel-Tabelle wurde erfolgreich erstellt" & vbNewLine & "Wollen Sie die Excel-Tabelle öffnen?"}, Messages)
                ' Only anna's 5 March and bert's 6 and 31 March logins appear, with the Ticketing
                ' and April rows left out; the strings sort as text, so "31" comes before "6".
                Assert.Equal({"1 anna 5", "2 bert 31", "2 bert 6"}, LoginRows(xlsx))

                ' A new in-range login gives the next exports a different result to write.
                Login(1, New Date(2023, 3, 8, 9, 0, 0), "RKV-View")
                Messages.Clear()
                ' The file now exists, and No to the first question leaves it untouched with its
                ' three rows.
                export({DialogResult.No})
                Assert.Equal("Excel-Tabelle wurde nicht erstellt!", Messages.Last)
                Assert.Equal(3, LoginRows(xlsx).Count)
                ' Yes to overwrite, then No to opening; the rewritten file also holds anna's 8
                ' March login.
                export({DialogResult.Yes, DialogResult.No})
                Assert.Equal({"1 anna 5", "1 anna 8", "2 bert 31", "2 bert 6"}, LoginRows(xlsx))
            End Sub)
    End Sub

    ''' <summary>The workbook's login rows as "userid name day", after checking that they came from the log.</summary>
    Private Shared Function LoginRows(xlsx As String) As List(Of String)
        Using wb As New ClosedXML.Excel.XLWorkbook(xlsx)
            ' RangeUsed covers only the cells that hold data, so row 0 is the header row wherever
            ' the sheet starts.
            Dim rows = wb.Worksheet(1).RangeUsed.Rows.ToList
            Dim header = rows(0).Cells.Select(Function(c) c.GetString.ToLowerInvariant).ToList
            ' Columns are found by lower-cased header name; IndexOf is zero-based while ClosedXML
            ' cell numbers start at 1, hence the +1.
            Dim cell = Function(r As ClosedXML.Excel.IXLRangeRow, name As String) r.Cell(header.IndexOf(name) + 1).GetString
            ' Every data row must be an RKV-View login, so an export that wrote other messages or
            ' apps fails here.
            Assert.All(rows.Skip(1), Sub(r) Assert.Equal({"login", "RKV-View"}, {cell(r, "msg"), cell(r, "app_name")}))
            ' The date column is read as a DateTime and reduced to its day; the result is sorted
            ' so the sheet's row order doesn't matter.
            Return rows.Skip(1).Select(Function(r) cell(r, "userid") & " " & cell(r, "name") & " " & r.Cell(header.IndexOf("date") + 1).GetDateTime.Day).OrderBy(Function(x) x).ToList
        End Using
    End Function

    ''' <summary>A log row whose uid holds userId coded with utc_bin and the time, as the report decodes it (integer division).</summary>
    Private Shared Sub Login(userId As Integer, time As Date, app As String, Optional msg As String = "login")
        ' k depends only on the day, and the hour is not encoded. Example: user 1 on day 5 at
        ' 10:01:02 gives k = 20185, uid = 1 * 20192 * 73 + 5 = 1474021 and utc_bin = 20185 * 4096
        ' + 2 * 64 + 1 = 82677889; 82677889 \ 4096 gives back 20185 because second * 64 + minute
        ' is at most 3835, and 1474021 \ (20192 * 73) gives 1 because the +5 is below the divisor.
        Dim k As Long = 20000 + time.Day * 37
        Dim ds = Db()
        ds.ExcecuteNonQuery("insert into t_fm_log (date, uid, utc_bin, msg, app_name) values (@d, @u, @b, @m, @a)", ds.GetNewParameter("@d", time),
                            ds.GetNewParameter("@u", userId * (k + 7) * 73 + 5), ds.GetNewParameter("@b", k * 4096 + time.Second * 64 + time.Minute),
                            ds.GetNewParameter("@m", msg), ds.GetNewParameter("@a", app))
    End Sub

    ''' <summary>
    ''' Sets the date range, then flips each named check box, so a name inverts the form's default
    ''' rather than setting a value and naming a box twice leaves it as it was; the report runs on
    ''' the cmdStart click.
    ''' </summary>
    Private Shared Sub Start(f As Form, von As Date, bis As Date, ParamArray ticks As String())
        Find(Of DateTimePicker)(f, "dtpVon").Value = von
        Find(Of DateTimePicker)(f, "dtpBis").Value = bis
        For Each name In ticks
            Dim chk = Find(Of CheckBox)(f, name)
            chk.Checked = Not chk.Checked
        Next
        Click(Find(Of Button)(f, "cmdStart"))
    End Sub

End Class

''' <summary>Plays the user in the dialogs that the reports and document windows open.</summary>
Public Module ReportDialogs

    ''' <summary>Runs work and gives the sheets the Excel stand-in wrote meanwhile, each as lines of cells joined by "|".</summary>
    Public Function ExcelSheets(work As Action) As List(Of String())
        Dim out As New StringWriter
        Dim old = Console.Out
        ' Console output written during work is captured; the Finally restores the previous writer
        ' even when work throws, so later tests keep their console.
        Console.SetOut(out)
        Try
            work()
        Finally
            Console.SetOut(old)
        End Try
        ' Splitting on both CR and LF with empty entries removed handles either line ending; each
        ' "Excel: " line carries a file path after its 7-character prefix, and that file's
        ' tab-separated lines become "|"-joined rows. With no such line the list is empty.
        Return out.ToString.Split({vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("Excel: ")).
            Select(Function(l) File.ReadAllLines(l.Substring(7)).Select(Function(x) x.Replace(vbTab, "|")).ToArray).ToList
    End Function

    ''' <summary>Clicks the button and, once the window named formName shows, acts on it and closes it.</summary>
    Public Sub ClickWith(button As Button, formName As String, action As Action(Of Form))
        ' The handler is registered before the click because the click is what opens the window.
        OnOpen(formName, action)
        Click(button)
    End Sub

    ''' <summary>Raises the key on the control as the keyboard does when it has the focus.</summary>
    Public Sub PressKey(c As Control, keys As Keys)
        ' OnKeyDown is protected, so it is called through reflection; the control's key handling
        ' runs without needing focus or a message loop.
        c.GetType.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyEventArgs(keys)})
    End Sub

    ''' <summary>Clicks the content of the grid's cell, as the mouse does.</summary>
    Public Sub ClickCell(dg As DataGridView, column As String, row As Integer)
        ' The column name is turned into its index for the event arguments; DoEvents then runs any
        ' messages the click handling posted.
        dg.GetType.GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dg, {New DataGridViewCellEventArgs(dg.Columns(column).Index, row)})
        Application.DoEvents()
    End Sub
End Module
