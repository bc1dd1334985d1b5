' Lists document records from ixDoc whose label differs from their name, joined with their
' T_DOC_EXT data, and marks for each row whether a file exists under the label-based path, the
' name-based path or a fallback path. The constructor builds the grid columns once and then loads
' the data. The existence flags are computed only while loading, so the reload button, both radio
' buttons, deleting and moving all call LoadDaten again to refresh them. Checked rows can be moved
' into the "_geloescht" tables or have their label set to their name. Selected cells can be copied
' to the clipboard as tab-separated text.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL
Imports TORTERIO.Utilites


Public Class FDokumenteVorhandenNameLabel
    ''' <summary>
    ''' Shared by every query, delete and update on this form; it is assigned before
    ''' InitializeComponent so that it is already set when the grid is first filled.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    Public Sub New(ByVal ds As TORTERIODataSource)

        ' Dieser Aufruf ist für den Designer erforderlich.
        m_ds = ds
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgStammdaten.AutoGenerateColumns = False
        ' These handlers are attached in code rather than with Handles, and both only reload the
        ' data; the query in LoadDaten does not read either radio button.
        AddHandler radJa.CheckedChanged, AddressOf radJa_CheckedChanged
        AddHandler radNein.CheckedChanged, AddressOf radNein_CheckedChanged
        LoadStruktur()
        LoadDaten()
        ' Switching TopMost on and straight off brings the form to the front once without keeping
        ' it above other windows.
        Me.TopMost = True
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Must run before LoadDaten: AutoGenerateColumns is off, so only these columns appear, and
    ''' each one binds through its data property name to an alias returned by the query.
    ''' </summary>
    Private Sub LoadStruktur()
        Try
            ' The checkbox column is unbound; its state lives only in the grid and is lost
            ' whenever LoadDaten rebinds the data. The move and Abgleich actions read it.
            FMCommon.AddCheckboxColumnToDG(dgStammdaten, "colCHK", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)

            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colName", "Dokumentenname", "bezeichnung", 10, 140, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colAZ", "AZ", "az", 10, 60, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colpfad", "Pfad", "Pfad", 10, 300, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' The two "Vorh." columns show the flags computed in LoadDaten and are the cells that
            ' cmdAbgleich_Click tests for "Ja" and "Nein".
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colvorh", "Vorh.", "vorhanden", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colpfadLabel", "Pfad Label", "PfadLabel", 10, 300, DataGridViewAutoSizeColumnsMode.Fill, False, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colvorhLabel", "Vorh. Label", "vorhandenLabel", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDatumB", "Datum Beginn", "datum_beginn", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDatumE", "Datum Ende", "datum_ende", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            ' Holds the ixDoc id that the delete handler reads to build its delete statements.
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDocID", "DOCID", "docid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)


            ' The cell click handler reacts only to a column named colDelete.
            FMCommon.AddDeleteColumnToDG(dgStammdaten)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler " & ex.Message, ex)
        End Try
    End Sub
    Private Sub LoadDaten()
        Try
            ' Builds three candidate paths per document. For Path "D:\docs", name "a", label "b"
            ' and ext "pdf" they are "D:\docs\a.pdf", "D:\docs\b.pdf" and "D:\docs.pdf". The two
            ' flag columns start as empty strings so the loop below can fill them.
            Dim query As String = "select ixDoc.Path + '\' + ixDoc.name + '." + "' + ixDoc.ext as pfad,ixDoc.Path + '\' + ixDoc.label + '." + "' + ixDoc.ext as pfadlabel,ixdoc.path+ '.'+ ixdoc.ext as pfadnein,T_DOC_EXT.AZ,T_DOC_EXT.Bezeichnung," & vbCrLf
            query += "T_DOC_EXT.Datum_Beginn,T_DOC_EXT.Datum_Ende,'' as vorhanden,'' as vorhandenLabel,ixdoc.id as docid,name,label" & vbCrLf
            ' The left join keeps documents that have no T_DOC_EXT row; for those, AZ, Bezeichnung
            ' and the dates come back as NULL.
            query += "from ixDoc left join T_DOC_ext on ixDoc.id = T_DOC_ext.DocID" & vbCrLf
            ' Rows whose label or name is NULL are excluded as well, because a comparison with
            ' NULL is never true in SQL.
            query += "where label<>name" & vbCrLf
            Dim dt As DataTable = m_ds.RunQuery(query)
            For Each dr As DataRow In dt.Rows
                ' The label file is checked first, so if both files exist the row shows the label
                ' as present. In the fallback branch only vorhanden is set, so vorhandenLabel
                ' stays empty, and pfad is replaced so that the grid shows the path actually
                ' found.
                If System.IO.File.Exists(dr("pfadlabel")) Then
                    dr("vorhanden") = "Nein"
                    dr("vorhandenLabel") = "Ja"
                ElseIf System.IO.File.Exists(dr("pfad")) Then
                    dr("vorhanden") = "Ja"
                    dr("vorhandenLabel") = "Nein"
                ElseIf System.IO.File.Exists(dr("pfadnein")) Then
                    dr("vorhanden") = "Ja PfadNein"
                    dr("pfad") = dr("pfadnein")
                Else
                    dr("vorhanden") = "Nein"
                    dr("vorhandenLabel") = "Nein"
                End If
            Next


            Dim dv As DataView = dt.DefaultView
            dgStammdaten.DataSource = dv
            ' Counts the rows visible through the DefaultView that the grid is bound to.
            lbanzahl.Text = "Anzahl " & dv.Count
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler beim laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub radJa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadDaten()
    End Sub
    Private Sub radNein_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        LoadDaten()

    End Sub

    Private Sub cmdReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReload.Click
        LoadDaten()
    End Sub

    Private Sub dgStammdaten_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            ' Clicks on header cells report a negative index and are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                    If MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        ' The two deletes run as separate statements. If the second one throws,
                        ' the error handler reports it after the ixdoc row is already gone.
                        Dim query As String = "Delete from ixdoc where id=" & CLng(dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value)
                        m_ds.ExcecuteNonQuery(query)
                        query = "Delete from t_doc_ext where docid=" & CLng(dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value)
                        m_ds.ExcecuteNonQuery(query)

                        MsgBox("Daten gelöscht", MsgBoxStyle.Information)
                        ' Reloading rebinds the grid so that the deleted row disappears.
                        LoadDaten()
                    End If
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler beim Löschen" & ex.Message, ex)

        End Try

    End Sub

    Private Sub cmnuAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuAlle.Click
        Try
            ' Marks the checkbox in every row currently in the grid, not only the selected rows.
            For Each dgv As DataGridViewRow In dgStammdaten.Rows
                dgv.Cells("colCHK").Value = True
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmnuKeine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuKeine.Click
        Try
            For Each dgv As DataGridViewRow In dgStammdaten.Rows
                dgv.Cells("colCHK").Value = False
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdKopyToOld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKopyToOld.Click
        Try
            ' A single confirmation covers the whole batch of checked rows.
            If MsgBox("Wollen Sie die ausgewählten Dokumente wirklich in die 'old' Tabellen verschieben", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each dgv As DataGridViewRow In dgStammdaten.Rows
                    ' A checkbox that was never touched holds Nothing, which compares as False, so
                    ' such rows are skipped.
                    If dgv.Cells("colCHK").Value = True Then
                        Dim drv As DataRowView = dgv.DataBoundItem
                        Dim query As String = ""
                        ' The target column list is paired by position with select *, so it
                        ' depends on the column order of ixdoc; the same applies to the T_DOC_EXT
                        ' copy below.
                        query &= "insert into ixdoc_geloescht  (id,ObjId,rkv,rkvid,name,label,Tooltip,Path,ext,type,words,Categories,uid,ContextId,hid,cruid,crdat,chuid,chdat)" & vbCrLf
                        query &= "select * from ixdoc where id=" & CLng(drv("docid")) & vbCrLf
                        m_ds.ExcecuteNonQuery(query)
                        query = "insert into T_DOC_EXT_geloescht (categoryid,wid,rkv_id,DocID,Bezeichnung,az,Datum_Vertrag,Datum_Beginn,Datum_Ende,Datum_Erinnerung,FirmenID,Schlagwoerter,LaufzeitVon,LaufzeitBis,Schlagwoerter2)" & vbCrLf
                        query &= "select * from t_doc_ext where docid=" & CLng(drv("docid")) & vbCrLf
                        m_ds.ExcecuteNonQuery(query)
                        ' Rows are deleted only after both copies succeed. An error stops the
                        ' loop, leaving earlier rows moved and later rows untouched.
                        Dim sSql As String = "delete from ixdoc where id=" & CLng(drv("docid")) & vbCrLf
                        m_ds.ExcecuteNonQuery(sSql)
                        sSql = "delete from t_doc_ext where docid=" & CLng(drv("docid")) & vbCrLf
                        m_ds.ExcecuteNonQuery(sSql)
                    End If
                Next
                MsgBox("Dokumente erfolgreich verschoben", MsgBoxStyle.Information)
                ' Reloads only after the loop, so the grid shows the moved rows until all of them
                ' have been processed.
                LoadDaten()

            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), " " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        CopyValues(True)
    End Sub
    ''' <summary>
    ''' Groups the selected cells by row index and then by display index in sorted dictionaries. The
    ''' output therefore follows the on-screen order, not the order of selection. Hidden columns and
    ''' Bitmap-valued cells such as the delete image are skipped. IncludeHeader is converted with
    ''' CBool.
    ''' </summary>
    Private Sub CopyValues(ByVal IncludeHeader As Object)
        Try
            Dim copyBuffer As List(Of String) = New List(Of String)
            Dim singleLine As String = ""
            Dim cells As SortedDictionary(Of Integer, SortedDictionary(Of Integer, String)) = New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
            Dim isHeaderAdded As Boolean = True
            For Each cell As DataGridViewCell In dgStammdaten.SelectedCells
                If cells.ContainsKey(cell.RowIndex) = False Then
                    cells.Add(cell.RowIndex, New SortedDictionary(Of Integer, String))
                End If
                If dgStammdaten.Columns(cell.ColumnIndex).Visible AndAlso cell.FormattedValue.GetType.Name <> "Bitmap" Then
                    cells.Item(cell.RowIndex).Add(dgStammdaten.Columns(cell.ColumnIndex).DisplayIndex, cell.FormattedValue)
                End If
            Next
            For Each rowKey As Integer In cells.Keys
                ' The header is written once, taken from the columns of the lowest selected row.
                ' If later rows have other columns selected, their values will not line up with
                ' it.
                If CBool(isHeaderAdded AndAlso CBool(IncludeHeader)) Then
                    For Each columnKey As Integer In cells.Item(rowKey).Keys
                        ' Maps each display index back to its column by scanning all columns,
                        ' because the dictionary keys are display indexes and not column indexes.
                        For Each visibleColumn As DataGridViewColumn In dgStammdaten.Columns
                            If (visibleColumn.DisplayIndex = columnKey) Then
                                singleLine &= visibleColumn.HeaderText & vbTab
                                Exit For
                            End If
                        Next
                    Next
                    singleLine = singleLine.TrimEnd(vbTab)
                    copyBuffer.Add(singleLine)
                    singleLine = ""
                    isHeaderAdded = False
                End If
                For Each columnKey As Integer In cells.Item(rowKey).Keys
                    singleLine &= cells.Item(rowKey).Item(columnKey) & vbTab
                Next
                singleLine = singleLine.TrimEnd(vbTab)
                ' A row whose selected cells were all hidden or images produces an empty line and
                ' is dropped. The header line, however, is added even when it is empty.
                If singleLine.Length > 0 Then
                    copyBuffer.Add(singleLine)
                End If
                singleLine = ""
            Next

            ' Lines are joined with CRLF, so the text has no trailing line break.
            TORTERIO.Utilites.Clipboard.SetText(Join(copyBuffer.ToArray, vbCrLf))

            MsgBox("Das Kopieren in die Zwischenablage war erfolgreich", MsgBoxStyle.Information)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), "Fehler beim kopieren in die Zwischenablage " & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnAlleMarkieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnAlleMarkieren.Click

        Try
            dgStammdaten.SelectAll()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), " " & vbCrLf & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Only rows that are checked, whose vorhanden flag is exactly "Ja" and whose vorhandenLabel is
    ''' "Nein" are changed, which means the file exists under the name but not under the label. Rows
    ''' flagged "Ja PfadNein" never qualify.
    ''' </summary>
    Private Sub cmdAbgleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbgleich.Click
        Try
            If MsgBox("Wollen Sie die ausgewählten Dokumente die Namen und Label abgleichen" & vbCrLf & "Nur wenn Label nicht vorhanden der Name aber schon vorhanden ist", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                For Each dgv As DataGridViewRow In dgStammdaten.Rows
                    If dgv.Cells("colCHK").Value = True AndAlso dgv.Cells("colVorh").Value = "Ja" AndAlso dgv.Cells("colVorhLabel").Value = "Nein" Then
                        Dim drv As DataRowView = dgv.DataBoundItem
                        ' A new manager is built per row, set to write the name into label for
                        ' that id. Once label equals name, the row falls out of the label<>name
                        ' query, but the grid is not reloaded here, so it stays visible until the
                        ' next reload.
                        Dim upd As InsertUpateManager = New InsertUpateManager(m_ds, "ixdoc")
                        upd.AddDataParameter("label", drv("name"))
                        upd.AddWhereParameter("id", drv("docid"))
                        upd.PerformUpdate()

                    End If
                Next
                MsgBox("Dokumente erfolgreich abgeglichen", MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenNameLabel), " " & vbCrLf & ex.Message, ex)
        End Try
    End Sub
End Class
