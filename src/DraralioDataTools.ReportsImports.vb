' Adds the report, import and navigation button handlers to the plug-in user control, all sharing
' the data-access object m_ds. The lift report queries open lift events, gathers each property's
' responsible persons, fills an in-memory array and writes it to a new Excel workbook in one
' assignment. The material import parses a tab-separated text export into an in-memory staging
' table, block by block. It then inserts only rows not yet stored, inside one transaction that
' ends with a stored procedure. The other handlers open forms, toggle a hidden login report button
' by key combination, and hook the import dialog into another view's main menu once.
Imports System.IO

Imports TORTERIO.Interfaces
Imports TORTERIO.LogHandler
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.PlugInLib.Infrastructure
Imports TORTERIO.BLL
Imports TORTERIO.PMCommon
Imports System.Globalization
Imports System.Data.Common


Partial Public Class DraralioDataTools
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    Private Sub cmdReportAufzugProzesse_Click(sender As Object, e As EventArgs) Handles cmdReportAufzugProzesse.Click
        Try
            ' Excel is started late-bound through COM, so it must be installed; the window is
            ' shown before any data is filled in.
            Dim xl = CreateObject("Excel.Application")
            xl.Visible = True
            xl.Workbooks.Add()
            Dim sheet = xl.Worksheets(1)
            ' The empty range comes back as a 1-based 1000 x 26 array that is filled in memory and
            ' written back in a single call, avoiding one COM call per cell; it therefore holds
            ' the header plus at most 999 data rows in columns A to Z.
            Dim arr As Array = sheet.Range("A1:Z1000").Value2
            Dim row As Integer
            row = 1
            Dim col As Integer
            col = 1

            ' Selects events whose lift has a Bereich starting with "Aufzugs" and a StatusNum
            ' below 40; the left join leaves lift columns null for events without a matching lift.
            Dim sqlstm As String = ""
            sqlstm &= "select * from T_PM_EVROOT " & vbCrLf
            sqlstm &= "left join t_aufzug on t_pm_evroot.EventSenderId = T_AUFZUG.AUTO_ID" & vbCrLf
            sqlstm &= "	where Bereich like 'Aufzugs%'" & vbCrLf
            sqlstm &= "and StatusNum < 40" & vbCrLf

            Dim dt As DataTable = m_ds.RunQuery(sqlstm)

            arr(row, col) = "Lift_id"
            col += 1
            arr(row, col) = "Lieg_id"
            col += 1
            arr(row, col) = "art"
            col += 1
            arr(row, col) = "Beschreibung"
            col += 1
            arr(row, col) = "Personen"
            col += 1
            ' The column counter is reset after the header so each data row starts again in column
            ' A.
            col = 1

            row += 1
            For Each dr As DataRow In dt.Rows
                ' Rows without a lieg_id are skipped entirely and use no sheet row, so the output
                ' stays contiguous.
                If IsDBNull(dr("lieg_id")) = False Then
                    arr(row, col) = dr("Lift_id").ToString
                    col += 1

                    arr(row, col) = dr("Lieg_id").ToString
                    col += 1

                    arr(row, col) = dr("art").ToString
                    col += 1

                    arr(row, col) = dr("Beschreibung").ToString
                    col += 1

                    Dim sParam As String
                    sParam = ""
                    ' The helper returns a semicolon-separated PNR list of the Verwalter
                    ' responsible for the property, and each entry is resolved separately.
                    Dim pnrs() As String = FMCommon.GetPNRsFromProjectAndGroup(m_ds, dr("lieg_id").ToString, TORTERIO.Interfaces.Enumeratoren.VerantwortlichkeitsTypen.Verwalter, "", "").Split(";")
                    For Each pnr In pnrs
                        Dim p As DataTable = TORTERIO.BLL.FMPerson.GetPersonByPNR(m_ds, pnr)

                        ' PNRs without a person record are dropped; each found one adds "ident
                        ' (Dstnrzk)," so two persons give "A (X),B (Y)," before the trailing comma
                        ' is trimmed.
                        If p.Rows.Count > 0 Then
                            sParam &= FMCommon.GetIdentFromPNR(m_ds, pnr) & " (" & p.Rows(0)("Dstnrzk") & "),"
                        End If
                    Next

                    arr(row, col) = sParam.TrimEnd(",")
                    col += 1

                    row += 1
                    col = 1

                End If
            Next


            ' Column B is set to text format before the values are written, so Excel keeps Lieg_id
            ' as typed instead of converting it to a number.
            sheet.Columns("B:B").NumberFormat = "@"
            sheet.Range("A1:Z1000").Value2() = arr
            sheet.Columns("A:Z").EntireColumn.AutoFit()

            MsgBox("Bericht fertig", MsgBoxStyle.Information)
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdUeberpruefung_Click(sender As Object, e As EventArgs) Handles cmdUeberpruefung.Click
        ' Shown non-modally, so the form stays open alongside the control.
        Dim frm As New FDokumenteVorhandenNameLabel(m_ds) With {
            .StartPosition = FormStartPosition.CenterParent
        }
        frm.Show()
    End Sub

    Private Sub cmdAbgleich_Click(sender As Object, e As EventArgs) Handles cmdAbgleich.Click
        Try
            Dim frm As New FDokumenteVorhandenDBEintragNicht(m_ds) With {
                .StartPosition = FormStartPosition.CenterParent
            }
            frm.Show()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub KeyDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Alt+X toggles the otherwise hidden login report button. Further modifiers are ignored.
        If e.Alt AndAlso e.KeyCode = Keys.X Then
            If Me.cmdReportLogin.Visible Then
                Me.cmdReportLogin.Visible = False
            Else
                Me.cmdReportLogin.Visible = True
            End If
        End If
    End Sub

    Private Sub cmdReportLogin_Click(sender As Object, e As EventArgs) Handles cmdReportLogin.Click
        Try
            ' The window icon is built from a handle to the plug-in's resource bitmap, and the
            ' form is shown modally.
            Dim frm As New FAuswertungLogin(m_ds) With {
                .StartPosition = FormStartPosition.CenterParent,
                .Icon = System.Drawing.Icon.FromHandle(My.Resources.Resources.PlugInIcon.GetHicon()),
                .Text = "Auswertung der Zugangsdaten"
            }
            frm.ShowDialog()
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Öffnen des Fensters " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub Tabcontrol_KeyDown(sender As Object, e As KeyEventArgs) Handles Tabcontrol.KeyDown
        If e.KeyCode = Keys.X Then
            ' Ctrl+X with any further modifiers, or Alt+X with no other modifier, toggles the
            ' button here, which is stricter about Alt than the control-level handler.
            If (e.Control = True OrElse e.Modifiers = Keys.Alt) Then
                If Me.cmdReportLogin.Visible Then
                    Me.cmdReportLogin.Visible = False
                Else
                    Me.cmdReportLogin.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub bRKVImport_Click(sender As Object, e As EventArgs) Handles bRKVImport.Click
        ' Unlike the document forms, this dialog also receives the plug-in manager and runs
        ' modally.
        Dim frmImport As New FRKVImport(m_ds, Me.m_PluginManager) With {
            .StartPosition = FormStartPosition.CenterParent
        }
        frmImport.ShowDialog()
    End Sub

    Private Sub RKVViewImport()
        Try
            Dim tsmiRkvImport As ToolStripMenuItem = Nothing
            ' Registration happens at most once per control instance, and only when the host
            ' exposes the RKVView main menu extension point.
            If (Me.m_RkvImportRegisterd = False AndAlso PlugInManager.ExtensionPoints.ContainsKey(ExtensionPoints.RKVView_MainMenu)) Then
                Dim mnsMain As MenuStrip = DirectCast(PlugInManager.ExtensionPoints.Item(ExtensionPoints.RKVView_MainMenu), MenuStrip)
                tsmiRkvImport = New ToolStripMenuItem("RKV Import")
                tsmiRkvImport.Name = "tsmiRkvImport"
                ' The menu item reuses the button handler, so both open the same import dialog.
                AddHandler tsmiRkvImport.Click, AddressOf bRKVImport_Click
                Try
                    ' Inserts a separator at the index of the item keyed "tssFirstSpliiter" and
                    ' the new item right after it. If the key is missing, IndexOfKey gives -1 and
                    ' Insert throws before anything is added, so the catch adds the item to the
                    ' top-level menu instead.
                    Dim index As Integer = DirectCast(mnsMain.Items(0), ToolStripMenuItem).DropDownItems.IndexOfKey("tssFirstSpliiter")
                    DirectCast(mnsMain.Items(0), ToolStripMenuItem).DropDownItems.Insert(index, New ToolStripSeparator)
                    DirectCast(mnsMain.Items(0), ToolStripMenuItem).DropDownItems.Insert(index + 1, tsmiRkvImport)
                Catch ex As Exception
                    mnsMain.Items.Add(tsmiRkvImport)
                End Try

                mnsMain.Refresh()
                ' The flag is set only after success; the outer catch swallows errors, so a failed
                ' attempt leaves the flag false and a later call tries again.
                Me.m_RkvImportRegisterd = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BRKVMaterialImport_Click(sender As Object, e As EventArgs) Handles bRKVMaterialImport.Click
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim myLines As String() = File.ReadAllLines(OpenFileDialog1.FileName, System.Text.Encoding.UTF8)
                ' German formats: dates like 05.03.2021, and numbers like "1.234,50", which parses
                ' to 1234.50.
                Dim dateFormat As New DateTimeFormatInfo With {
                    .ShortDatePattern = "dd.MM.yyyy"
                }
                Dim numberFormat As New NumberFormatInfo With {
                    .NumberDecimalSeparator = ",",
                    .NumberGroupSeparator = "."
                }
                ' A staging table only; its column names are mapped to different target column
                ' names when rows are inserted.
                Dim tblMaterial As New DataTable("T_PVADW_ACCOUNTING")
                tblMaterial.Columns.Add("ATV_NR", GetType(String))
                tblMaterial.Columns.Add("BELEG_NR", GetType(String))
                tblMaterial.Columns.Add("BUCH_DAT", GetType(Date))
                tblMaterial.Columns.Add("POS_NR", GetType(String))
                tblMaterial.Columns.Add("BWA", GetType(String))
                tblMaterial.Columns.Add("MAT_NR", GetType(String))
                tblMaterial.Columns.Add("TEXT", GetType(String))
                tblMaterial.Columns.Add("EMPF", GetType(String))
                tblMaterial.Columns.Add("KOSTEN_ID", GetType(String))
                tblMaterial.Columns.Add("MENGE", GetType(Decimal))
                tblMaterial.Columns.Add("MENGE_EH", GetType(String))
                tblMaterial.Columns.Add("BETRAG", GetType(Decimal))
                tblMaterial.Columns.Add("SUMME_MAT", GetType(Decimal))
                For i As Integer = 0 To myLines.Length - 1
                    Dim line As String = myLines(i)
                    ' A block starts at a line whose first 11 characters are four digits, a dash
                    ' and six digits, e.g. "1234-567890"; that value becomes ATV_NR for the
                    ' block's rows.
                    If line <> String.Empty AndAlso line.Length >= 11 AndAlso line.Substring(0, 11) Like "####-######" Then
                        Dim atvnr As String = line.Substring(0, 11)
                        Dim toadd As New List(Of DataRow)
                        For j As Integer = i + 1 To myLines.Length - 1
                            Dim sub_myLine As String = myLines(j)
                            If sub_myLine <> String.Empty Then
                                ' The sum line closes the block; setting i to j makes the outer
                                ' loop resume after it.
                                If sub_myLine.StartsWith("Summe Materialschein:") Then
                                    Dim materialsumme As String() = sub_myLine.Split(vbTab)
                                    ' The block total is the last tab-separated field and is
                                    ' copied into every row collected for this block.
                                    Dim lineTotal As Decimal = Decimal.Parse(materialsumme(materialsumme.Length - 1).Trim, numberFormat)
                                    For Each r As DataRow In toadd
                                        r("SUMME_MAT") = lineTotal
                                    Next
                                    i = j
                                    Exit For
                                Else
                                    ' Double tabs are collapsed before splitting, and only lines
                                    ' with exactly 11 fields become rows, so headings and other
                                    ' text lines inside a block are ignored.
                                    Dim arr As String() = sub_myLine.Replace(vbTab & vbTab, vbTab).Split(vbTab)
                                    If arr.Length = 11 Then
                                        Dim row As DataRow = tblMaterial.NewRow
                                        row("ATV_NR") = atvnr
                                        row("BELEG_NR") = arr(0)
                                        ' A malformed date or number throws and aborts the whole
                                        ' import before any database write.
                                        row("BUCH_DAT") = Date.Parse(arr(1), dateFormat)
                                        row("POS_NR") = arr(2)
                                        row("BWA") = arr(3)
                                        row("MAT_NR") = arr(4)
                                        row("TEXT") = arr(5)
                                        row("EMPF") = arr(6)
                                        row("KOSTEN_ID") = arr(7)
                                        row("MENGE") = Decimal.Parse(arr(8).Trim, numberFormat)
                                        row("MENGE_EH") = arr(9)
                                        row("BETRAG") = Decimal.Parse(arr(10).Trim, numberFormat)
                                        tblMaterial.Rows.Add(row)
                                        toadd.Add(row)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                ' The transaction covers the existence checks, inserts and stored procedure, so
                ' any failure rolls all of them back in the catch.
                m_ds.BeginTransaction()
                For Each dr As DataRow In tblMaterial.Rows
                    ' Rows already stored with the same Beleg number, position and booking date
                    ' are skipped, which makes re-importing the same file add nothing new.
                    If Not CheckRowExistsMaterial(dr("BELEG_NR").ToString, dr("POS_NR").ToString, dr("BUCH_DAT")) Then
                        InsertRowMaterial(dr)
                    End If
                Next
                ' The parameterless procedure runs after the inserts and inside the same
                ' transaction.
                m_ds.ExcecuteProcedure("dbo.spImportAccountEntries", New DbParameter() {})
                m_ds.CommitTransaction()
                MsgBox("Materialdaten erfolgreich importiert!", MsgBoxStyle.Information, "Materialdaten Import...")
            End If
        Catch ex As Exception
            m_ds.RollbackTransaction()
            TORTERIO.LogHandler.ShowError(GetType(DraralioDataTools), "Fehler beim Einlesen der Materialdaten " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' With no declared return type, the Boolean result is returned as Object; any stored row with
    ''' the matching key gives True.
    ''' </summary>
    Private Function CheckRowExistsMaterial(bel_NR As String, pos_NR As String, buchdat As Date)
        Dim strSQL = "Select count(*) from T_PVADW_RKV_ACCOUNTING where BELNR =@belnr and POS_NR = @posnr and buch_dat = @buchdat"

        Dim ret = m_ds.GetValue(strSQL, New DbParameter() {
                                Me.m_ds.GetNewParameter("@belnr", bel_NR),
                                Me.m_ds.GetNewParameter("@posnr", pos_NR),
                                Me.m_ds.GetNewParameter("@buchdat", buchdat)
                            })

        Return CInt(ret) > 0
    End Function

    ''' <summary>
    ''' Maps staging to target columns: ATV_NR to BKTXT, BELEG_NR to BELNR, KOSTEN_ID to KOSTL,
    ''' BETRAG to WRBTR, TEXT to SGTXT, the rest by the same name; SUMME_MAT is not stored.
    ''' </summary>
    Private Sub InsertRowMaterial(dr)
        Dim mgr = New InsertUpateManager(Me.m_ds, "T_PVADW_RKV_ACCOUNTING")

        mgr.AddDataParameter("BKTXT", dr("ATV_NR"))
        mgr.AddDataParameter("BELNR", dr("BELEG_NR"))
        mgr.AddDataParameter("KOSTL", dr("KOSTEN_ID"))
        mgr.AddDataParameter("WRBTR", dr("BETRAG"))
        mgr.AddDataParameter("SGTXT", dr("TEXT"))

        mgr.AddDataParameter("buch_dat", dr("buch_dat"))
        mgr.AddDataParameter("pos_nr", dr("pos_nr"))
        mgr.AddDataParameter("bwa", dr("bwa"))
        mgr.AddDataParameter("mat_nr", dr("mat_nr"))
        mgr.AddDataParameter("empf", dr("empf"))
        mgr.AddDataParameter("menge", dr("menge"))
        mgr.AddDataParameter("menge_eh", dr("menge_eh"))

        mgr.PerformInsert()
    End Sub

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal, not when called from the
        ' finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
