' Builds login reports for a chosen date range from the T_FM_LOG table, with an optional filter on
' the RKV-View and Ticketing applications. On load, the range is preset to the previous calendar
' year. cmdStart counts logins per user and writes a cumulative distribution into an Excel
' workbook through late-bound COM. btn_Excel_Auswertung instead exports every matching login row
' to an .xlsx file through the BLL report writer. Both handlers build the same date and
' application filter from the form's controls and run all queries through the data source given to
' the constructor.
Imports TORTERIO.XMLStructure
Imports TORTERIO
Public Class FAuswertungLogin

    ''' <summary>
    ''' Set once by the constructor; every query on this form runs through its RunQuery, so it must
    ''' not be Nothing when either button is clicked.
    ''' </summary>
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable

    Sub New(ds As TORTERIODataSource)


        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds

    End Sub

    Private Sub FAuswertungLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Try

            ' If the current year is Y, the pickers show 1 January to 31 December of Y-1.
            Dim dtvon As New DateTime(Now.Year - 1, 1, 1)
            Dim dtBis As New DateTime(Now.Year - 1, 12, 31)


            dtpVon.Value = dtvon
            dtpBis.Value = dtBis
        Catch ex As Exception
            ' Any failure while presetting the pickers is reported through LogHandler with this
            ' form's type and leaves the form open.
            LogHandler.ShowError(GetType(FAuswertungLogin), "Fehler beim Laden " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens Excel and fills the first worksheet with one row per login threshold: the threshold,
    ''' how many users reached it and, optionally, how many of those users have write rights.
    ''' </summary>
    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click

        Try

            Dim SVorlagePfad As String = IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.AppDataPath, "Templates\VorlageLoginAuswertung.xlt")
            Dim oEApp As Object
            ' Excel is driven late-bound through Object variables. It is made visible so that the
            ' user gets the running instance once the report is written.
            oEApp = CreateObject("Excel.Application")
            oEApp.Visible = True
            Dim oBook As Object
            If IO.File.Exists(SVorlagePfad) Then
                oBook = oEApp.Workbooks.open(SVorlagePfad)
            Else
                oBook = oEApp.Workbooks.add
            End If

            Dim oSheet As Object

            oSheet = oBook.Worksheets(1)

            Dim ArData1 As Array

            Dim sql As String = ""
            ' The user id is derived from uid, utc_bin and the seconds and minutes of date. The
            ' same expression appears in the join, the group by and the export query, and all of
            ' them must stay identical or the counts will no longer match the users.
            sql &= " select   COUNT(*) as cnt,[uid] / ((((utc_bin - (datename(ss,[date]) * 64) - datename(minute,[date])) / 4096) +7 ) * 73) as userid" & vbNewLine
            sql &= " from T_FM_LOG" & vbNewLine
            sql &= " left join ixuser on ixuser.id = [uid] / ((((utc_bin - (datename(ss,[date]) * 64) - datename(minute,[date])) / 4096) +7 ) * 73)" & vbNewLine
            sql &= " where MSG = 'login'" & vbNewLine
            ' Formatting with the invariant culture as dd/MM/yyyy matches SQL Server convert style
            ' 103. The upper bound is midnight after the end date with a strict less-than, so the
            ' whole end day is included.
            sql &= " and date > convert(datetime,'" & dtpVon.Value.ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbNewLine
            sql &= " and date < convert(datetime,'" & dtpBis.Value.Date.AddDays(1).ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbNewLine
            ' Both boxes checked combines the two applications with OR, one box checked filters to
            ' that application, and no box checked applies no application filter.
            If chkRKVVIEWLogin.Checked = True AndAlso chkTicketLogin.Checked = True Then
                sql &= "and  ([APP_NAME] ='RKV-View' or [APP_NAME] ='Ticketing')"
            Else
                If chkRKVVIEWLogin.Checked = True Then
                    sql &= "and [APP_NAME] ='RKV-View' " & vbNewLine
                End If
                If chkTicketLogin.Checked = True Then
                    sql &= "and  [APP_NAME] ='Ticketing' " & vbNewLine
                End If
            End If
            sql &= "  group by [uid] / ((((utc_bin - (datename(ss,[date]) * 64) - datename(minute,[date])) / 4096) +7 ) * 73)  ,ixuser.name" & vbNewLine
            sql &= " order by COUNT(*) " & vbNewLine


            Dim dt As DataTable = m_ds.RunQuery(sql)


            ' The largest count sizes the sheet range; for example, a maximum of 35 logins gives
            ' A1:Z55.
            Dim HochZahl As Integer = dt.Rows(dt.Rows.Count - 1)("cnt")
            Dim Index As Integer = 2

            ' Collects each user's login count. Only these values and 0 become rows in the report.
            Dim hochlist As New List(Of Integer)

            For Each dr As DataRow In dt.Rows
                hochlist.Add(dr("cnt"))
            Next

            ' Reading Range.Value returns a 1-based two-dimensional array holding the sheet's
            ' current contents, so cells the loop does not overwrite keep their template values.
            ArData1 = oSheet.Range("A1:Z" & HochZahl + 20).Value

            dt.Columns.Add("RiCNT")

            ' gef maps a threshold i to the number of users with at least i logins, and ri maps
            ' the same key to how many of those users have write rights.
            Dim gef As New Dictionary(Of Integer, String)
            Dim ri As New Dictionary(Of Integer, String)

            For Each dr As DataRow In dt.Rows
                Dim iriCnt As String = "1"

                If chkShowRechte.Checked = True Then

                    Dim sqlAllowWr As String = ""
                    sqlAllowWr &= " select distinct  ri.AllowWrite from ixXTab as Xtab " & vbNewLine
                    sqlAllowWr &= " left join ixXTab as xtab2 on xtab2.Id1=Xtab.Id2" & vbNewLine
                    sqlAllowWr &= "  left join t_rkvvsecpolicy as ri on ri.id=xtab2.id2" & vbNewLine
                    ' A user counts as having write rights if the ixXTab links with XId 1 and then
                    ' XId 9 lead to at least one t_rkvvsecpolicy row with AllowWrite = 1.
                    sqlAllowWr &= "   where xtab2.XId=9 and ri.ID is not null and xtab.id1=" & dr("userid") & " and Xtab.XId=1" & vbNewLine
                    sqlAllowWr &= "   and ri.AllowWrite=1" & vbNewLine

                    Dim dtAllow As DataTable = m_ds.RunQuery(sqlAllowWr)
                    If dtAllow.Rows.Count > 0 Then
                        iriCnt = 1
                    Else
                        iriCnt = 0
                    End If


                End If

                ' Example: users with 2 and 5 logins give hochlist {2, 5}. The first user adds to
                ' keys 0 and 2, the second adds to 0, 2 and 5, so gef becomes {0:2, 2:2, 5:1}.
                For i As Integer = 0 To dr("cnt")
                    If hochlist.Contains(i) = True Or i = 0 Then
                        If gef.ContainsKey(i) Then
                            Dim int As Integer = gef(i)
                            gef.Remove(i)
                            gef.Add(i, int + 1)

                            If chkShowRechte.Checked = True Then

                                If iriCnt = 1 Then
                                    ' The key already exists in ri because it was added together
                                    ' with the same gef key in the Else branch below.
                                    Dim int2 As Integer = ri(i)

                                    ri(i) = int2 + 1
                                End If


                            End If


                        Else
                            gef.Add(i, 1)
                            If chkShowRechte.Checked = True Then
                                ri.Add(i, iriCnt)
                            End If
                        End If


                    End If


                Next

            Next
            ' Replaces the threshold-0 row with the total number of rows in ixuser, so that row
            ' counts all users and not only those who logged in. ri(0) is left unchanged.
            If chkShowIxUser.Checked = True Then
                Dim sqlUser As String = "select count(*) as cnt from ixuser"
                Dim dtUser As DataTable = m_ds.RunQuery(sqlUser)
                gef(0) = dtUser.Rows(0)("cnt")
            End If

            ' Output starts at sheet row 2: column 1 holds the threshold, column 2 the user count
            ' and column 3 the users with write rights.
            For Each zahl As String In gef.Keys
                ArData1(Index, 1) = zahl
                ArData1(Index, 2) = gef(zahl)
                If chkShowRechte.Checked Then
                    ArData1(Index, 3) = ri(zahl)
                End If
                Index += 1
            Next

            Index = 2

            Dim gefAlt As New Dictionary(Of Integer, String)


            For Each dr As DataRow In dt.Rows

                For i As Integer = 0 To dr("cnt")
                    If gefAlt.ContainsKey(i) Then
                        Dim int As Integer = gefAlt(i)
                        gefAlt.Remove(i)
                        gefAlt.Add(i, int + 1)
                    Else
                        gefAlt.Add(i, 1)
                    End If

                Next
            Next

            oSheet.Range("A1:Z" & HochZahl + 20).Value = ArData1

            MsgBox("Bericht erfolgreich")

        Catch ex As Exception
            LogHandler.ShowError(GetType(FAuswertungLogin), " " & vbNewLine & ex.Message, ex)
        End Try


    End Sub


    ''' <summary>
    ''' Exports the raw login rows for the current filter to a dated .xlsx file in a folder the user
    ''' picks.
    ''' </summary>
    Private Sub btn_Excel_Auswertung_Click(sender As Object, e As EventArgs) Handles btn_Excel_Auswertung.Click

        Dim folderDlg As New FolderBrowserDialog
        Dim exportFile As String = ""
        Dim ok As Boolean = True
        folderDlg.ShowNewFolderButton = True
        ' Show the FolderBrowserDialog.
        If (folderDlg.ShowDialog() = DialogResult.OK) Then
            ' Cancelling the dialog leaves exportFile empty, which skips the whole export.
            exportFile = IO.Path.Combine(folderDlg.SelectedPath, "Datenverwaltung_Auswertung" & Now.ToString("yyyyMMdd") & ".xlsx")
        End If

        If exportFile <> String.Empty Then

            If System.IO.File.Exists(exportFile) Then

                Dim res As MsgBoxResult = MsgBox("Datei ist bereits vorhanden!" & vbNewLine & "Wollen Sie die Datei überschreiben?", MsgBoxStyle.Information + MsgBoxStyle.YesNo)
                If res = MsgBoxResult.Yes Then
                    ' The existing file is deleted before the new one is written, so declining
                    ' keeps it untouched.
                    System.IO.File.Delete(exportFile)
                Else
                    ok = False
                    MsgBox("Excel-Tabelle wurde nicht erstellt!")
                End If
            End If

            If ok = True Then
                Try

                    Dim sql As String = ""
                    ' Applies the same filter as cmdStart, but returns every column of the log and
                    ' of the joined ixuser row instead of grouped counts.
                    sql &= " select *,[uid] / ((((utc_bin - (datename(ss,[date]) * 64) - datename(minute,[date])) / 4096) +7 ) * 73) as userid" & vbNewLine
                    sql &= " from T_FM_LOG" & vbNewLine
                    sql &= " left join ixuser on ixuser.id = [uid] / ((((utc_bin - (datename(ss,[date]) * 64) - datename(minute,[date])) / 4096) +7 ) * 73)" & vbNewLine
                    sql &= " where MSG = 'login'" & vbNewLine
                    sql &= " and date > convert(datetime,'" & dtpVon.Value.ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbNewLine
                    sql &= " and date < convert(datetime,'" & dtpBis.Value.Date.AddDays(1).ToString("dd/MM/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "',103)" & vbNewLine
                    If chkRKVVIEWLogin.Checked = True AndAlso chkTicketLogin.Checked = True Then
                        sql &= "and  ([APP_NAME] ='RKV-View' or [APP_NAME] ='Ticketing')"
                    Else
                        If chkRKVVIEWLogin.Checked = True Then
                            sql &= "and [APP_NAME] ='RKV-View' " & vbNewLine
                        End If
                        If chkTicketLogin.Checked = True Then
                            sql &= "and  [APP_NAME] ='Ticketing' " & vbNewLine
                        End If
                    End If


                    Dim ConfigExcel As New BLL.Report.ExcelReportConfig("Datenverwaltung_Auswertung")
                    ConfigExcel.OutPutPath = exportFile

                    Dim dt As DataTable = m_ds.RunQuery(sql)
                    ' WriteExcel receives the query result wrapped in a DataSet together with the
                    ' config that carries the output path.
                    Dim ds As New DataSet("DataTool")
                    ds.Tables.Add(dt)

                    If ok = True Then
                        BLL.Report.Excel.WriteExcel(m_ds, ds, ConfigExcel, False)
                    End If


                    Dim res As MsgBoxResult = MsgBox("Excel-Tabelle wurde erfolgreich erstellt" & vbNewLine & "Wollen Sie die Excel-Tabelle öffnen?", MsgBoxStyle.Information + MsgBoxStyle.YesNo)
                    If res = MsgBoxResult.Yes Then
                        ' Process.Start on the file path opens it with the application associated
                        ' with .xlsx.
                        System.Diagnostics.Process.Start(exportFile)
                    End If

                Catch ex As Exception
                    ' Unlike cmdStart, errors here are shown with the full exception text in a
                    ' message box rather than passed to LogHandler.
                    MsgBox("Fehler beim Erstellen der Excel-Tabelle!" & vbNewLine & ex.ToString, MsgBoxStyle.Information)
                End Try


            End If

        End If


    End Sub
End Class
