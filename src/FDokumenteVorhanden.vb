' Lists every document record with the file-system status of its candidate files and lets the user
' delete records, move checked ones into the _geloescht tables, or copy selected cells to the
' clipboard. The constructor builds the grid columns before it loads data. LoadDaten runs the
' query, tests each candidate path with File.Exists, filters the view by the two radio buttons and
' rebinds the grid. It is rerun after every change, so the grid and the count label always show
' the database state after the last action.
Imports TORTERIO.Utilites

Public Class FDokumenteVorhanden
    ''' <summary>
    ''' Data source passed in by the caller; every query and delete in this form goes through it.
    ''' </summary>
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource

    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        m_ds = ds
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgStammdaten.AutoGenerateColumns = False
        ' These handlers are wired here rather than with Handles. Switching between the two radios
        ' raises CheckedChanged on both, so LoadDaten runs twice per switch.
        AddHandler radJa.CheckedChanged, AddressOf radJa_CheckedChanged
        AddHandler radNein.CheckedChanged, AddressOf radNein_CheckedChanged


        LoadStruktur()
        LoadDaten()
        ' Setting TopMost on and then off raises the form above other windows once without keeping
        ' it on top.
        TopMost = True
        TopMost = False

    End Sub

    Private Sub LoadStruktur()
        Try


            ' Each column is bound by the name of a query alias. DataTable column names ignore
            ' case, so "bezeichnung" matches Bezeichnung.
            TORTERIO.BLL.FMCommon.AddCheckboxColumnToDG(dgStammdaten, "colCHK", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)


            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colName", "Dokumentenname", "bezeichnung", 10, 140, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAZ", "AZ", "az", 10, 60, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colpfad", "Pfad", "Pfad", 10, 300, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colvorh", "Vorh.", "vorhanden", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colpfadLabel", "Pfad Label", "PfadLabel", 10, 300, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colvorhLabel", "Vorh. Label", "vorhandenLabel", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDatumB", "Datum Beginn", "datum_beginn", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDatumE", "Datum Ende", "datum_ende", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            TORTERIO.BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDocID", "DOCID", "docid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The delete handler finds this column by the name colDelete, so that name must stay
            ' in step with it.
            TORTERIO.BLL.FMCommon.AddDeleteColumnToDG(dgStammdaten)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()

        Try
            ' Builds three candidate paths per record. For example, Path C:\D, name 7, label
            ' Vertrag and ext pdf give C:\D\7.pdf, C:\D\Vertrag.pdf and C:\D.pdf. The two
            ' vorhanden columns start empty and are filled in below.
            Dim sql = "select ixDoc.Path + '\' + ixDoc.name + '.' + ixDoc.ext as pfad,ixDoc.Path + '\' + ixDoc.label + '.' + ixDoc.ext as pfadlabel,ixdoc.path+ '.'+ ixdoc.ext as pfadnein,T_DOC_EXT.AZ,T_DOC_EXT.Bezeichnung,T_DOC_EXT.Datum_Beginn,T_DOC_EXT.Datum_Ende,'' as vorhanden,'' as vorhandenLabel,ixdoc.id as docid" & vbNewLine
            sql += "from ixDoc left join T_DOC_ext on ixDoc.id = T_DOC_ext.DocID" & vbNewLine

            ' The left join keeps ixDoc records that have no T_DOC_EXT row, leaving their AZ,
            ' Bezeichnung and dates empty.
            Dim dt As DataTable = m_ds.RunQuery(sql)
            For Each dr As DataRow In dt.Rows
                ' Paths are tried in order and the first hit decides. The name path outranks the
                ' label path, which outranks the path without a name.
                If System.IO.File.Exists(dr.Item("pfad")) Then
                    dr.Item("vorhanden") = "Ja"
                    dr.Item("vorhandenLabel") = "Nein"
                ElseIf System.IO.File.Exists(dr.Item("pfadlabel")) Then
                    dr.Item("vorhanden") = "Nein"
                    dr.Item("vorhandenLabel") = "Ja"
                ElseIf System.IO.File.Exists(dr.Item("pfadnein")) Then
                    dr.Item("vorhanden") = "Ja PfadNein"
                    ' Replaces the displayed Pfad with the path actually found, so the grid shows
                    ' where the file is.
                    dr.Item("pfad") = dr.Item("pfadnein")
                Else
                    dr.Item("vorhanden") = "Nein"
                    dr.Item("vorhandenLabel") = "Nein"
                End If
            Next

            Dim dv As DataView = dt.DefaultView
            ' With neither radio checked, no filter is set and all rows are shown.
            If radJa.Checked Then
                ' Ja lists rows where any file exists, also the one without the name, and Nein
                ' lists rows where neither exists. DataView column names ignore case.
                dv.RowFilter = "vorhanden like 'Ja*' or vorhandenlabel='Ja'"
            ElseIf radNein.Checked Then
                dv.RowFilter = "vorhanden='Nein' and vorhandenlabel='Nein'"
            End If

            dgStammdaten.DataSource = dv
            ' dv.Count counts the rows after the filter, so the label matches the visible rows.
            lbanzahl.Text = "Anzahl " & dv.Count
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler beim laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub radJa_CheckedChanged(sender As Object, e As EventArgs)
        LoadDaten()
    End Sub

    Private Sub radNein_CheckedChanged(sender As Object, e As EventArgs)
        LoadDaten()
    End Sub

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        LoadDaten()
    End Sub

    Private Sub dgStammdaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            ' Header clicks give RowIndex -1 and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie den Eintrag wirklich löschen?", vbYesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                        ' The cell lookup by "colDocid" ignores case, so it finds the column named
                        ' colDocID.
                        Dim sql As String = "Delete from ixdoc where id=" & dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value
                        m_ds.ExcecuteNonQuery(sql)

                        ' The extension rows are removed by the same docid after the main record.
                        sql = "Delete from t_doc_ext where docid=" & dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value
                        m_ds.ExcecuteNonQuery(sql)

                        MsgBox("Daten gelöscht", MsgBoxStyle.Information)
                        LoadDaten()
                    End If
                End If
            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler beim Löschen" & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuAlle_Click(sender As Object, e As EventArgs) Handles cmnuAlle.Click

        Try

            ' Grid rows follow the filtered view, so only the rows currently shown are checked or
            ' unchecked.
            For Each dgrow As DataGridViewRow In dgStammdaten.Rows
                dgrow.Cells("colCHK").Value = True
            Next


        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuKeine_Click(sender As Object, e As EventArgs) Handles cmnuKeine.Click
        Try

            For Each dgrow As DataGridViewRow In dgStammdaten.Rows
                dgrow.Cells("colCHK").Value = False
            Next


        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdKopyToOld_Click(sender As Object, e As EventArgs) Handles cmdKopyToOld.Click

        Try
            If MsgBox("Wollen Sie die ausgewählten Dokumente wirklich in die 'old' Tabellen verschieben", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                ' For each checked row the order is: copy ixdoc, copy t_doc_ext, then delete both.
                ' Each statement runs on its own, so an exception stops the loop after whatever
                ' has already run.
                For Each dgrow As DataGridViewRow In dgStammdaten.Rows
                    If dgrow.Cells("colCHK").Value = True Then
                        ' The docid is read from the bound DataRowView rather than from a cell.
                        Dim drv As DataRowView = dgrow.DataBoundItem
                        Dim sql As String = ""
                        sql += "insert into ixdoc_geloescht  (id,ObjId,rkv,rkvid,name,label,Tooltip,Path,ext,type,words,Categories,uid,ContextId,hid,cruid,crdat,chuid,chdat)" & vbNewLine
                        ' select * fills the listed columns by position, so it depends on ixdoc's
                        ' column order matching the list above. The same holds for the T_DOC_EXT
                        ' copy.
                        sql &= "select * from ixdoc where id=" & drv.Item("docid") & vbNewLine
                        m_ds.ExcecuteNonQuery(sql)


                        sql = "insert into T_DOC_EXT_geloescht (categoryid,wid,rkv_id,DocID,Bezeichnung,az,Datum_Vertrag,Datum_Beginn,Datum_Ende,Datum_Erinnerung,FirmenID,Schlagwoerter,LaufzeitVon,LaufzeitBis,Schlagwoerter2)" & vbNewLine
                        sql &= "select * from t_doc_ext where docid=" & drv.Item("docid") & vbNewLine
                        m_ds.ExcecuteNonQuery(sql)

                        Dim Sql2 As String = "delete from ixdoc where id=" & drv.Item("docid") & vbNewLine
                        m_ds.ExcecuteNonQuery(Sql2)

                        Sql2 = "delete from t_doc_ext where docid=" & drv.Item("docid") & vbNewLine
                        m_ds.ExcecuteNonQuery(Sql2)

                    End If
                Next

                ' This message and the reload also follow when no row was checked.
                MsgBox("Dokumente erfolgreich verschoben", MsgBoxStyle.Information)
                LoadDaten()

            End If
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), " " & vbNewLine & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        CopyValues(True)
    End Sub

    ''' <summary>
    ''' Copies the selected cells as tab-separated lines, one per grid row, and optionally adds a
    ''' header line first. IncludeHeader is converted to Boolean where it is tested.
    ''' </summary>
    Private Sub CopyValues(ByVal IncludeHeader As Object)
        Try
            'get clipboard strings
            Dim myStrings As New List(Of String)
            Dim myString As String = ""

            ' Outer keys are row indexes and inner keys are column DisplayIndex values. Sorting
            ' both makes the output follow the on-screen order, whatever order the cells were
            ' selected in.
            Dim nested As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
            Dim first As Boolean = True
            For Each cell As DataGridViewCell In dgStammdaten.SelectedCells

                If Not nested.ContainsKey(cell.RowIndex) Then
                    nested.Add(cell.RowIndex, New SortedDictionary(Of Integer, String))
                End If
                ' Hidden columns and cells whose formatted value is a Bitmap are left out. Such a
                ' row can still get an empty inner dictionary.
                If dgStammdaten.Columns(cell.ColumnIndex).Visible AndAlso cell.FormattedValue.GetType().Name <> "Bitmap" Then
                    nested(cell.RowIndex).Add(dgStammdaten.Columns(cell.ColumnIndex).DisplayIndex, cell.FormattedValue)
                End If

            Next


            For Each row As Integer In nested.Keys

                ' The header is built only from the columns selected in the first row. For
                ' example, if row 1 has Dokumentenname and AZ selected but row 3 only AZ, the
                ' header names both columns and row 3's line holds one value.
                If first AndAlso IncludeHeader Then

                    For Each column As Integer In nested(row).Keys

                        For Each col As DataGridViewColumn In dgStammdaten.Columns
                            If col.DisplayIndex = column Then
                                myString = myString & col.HeaderText & vbTab
                                Exit For
                            End If
                        Next

                    Next

                    ' Each field gets a trailing tab, and TrimEnd removes it from the end of the
                    ' line.
                    myString = myString.TrimEnd(vbTab)
                    myStrings.Add(myString)
                    myString = ""
                    first = False
                End If

                For Each column As Integer In nested(row).Keys

                    myString = myString & nested(row).Item(column) & vbTab

                Next

                myString = myString.TrimEnd(vbTab)
                ' Rows whose selected cells were all skipped produce no line.
                If myString.Length > 0 Then
                    myStrings.Add(myString)
                End If

                myString = ""

            Next

            ' Clipboard.SetText rejects an empty string, so copying with nothing usable selected
            ' goes to the error message instead.
            Clipboard.SetText(Join(myStrings.ToArray, vbNewLine))
            MsgBox("Das Kopieren in die Zwischenablage war erfolgreich", MsgBoxStyle.Information)

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), "Fehler beim kopieren in die Zwischenablage " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnAlleMarkieren_Click(sender As Object, e As EventArgs) Handles cmnAlleMarkieren.Click
        Try

            ' Selects every cell, so a following copy takes all visible non-image columns of all
            ' rows in the current view.
            dgStammdaten.SelectAll()

        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(FDokumenteVorhanden), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
End Class
