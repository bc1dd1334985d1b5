' Builds a form that lists files found under a chosen folder tree that have no matching row in the
' ixdoc table. The constructor adds the grid columns and then binds m_dt, an empty table with the
' ixdoc schema plus a pathReplace column. Choosing a folder clears m_dt and walks the
' subdirectories recursively. For each file, ixdoc is queried by path, extension and label, and
' every unmatched file becomes a new row shown in the grid. Context menus set or clear the check
' column, and a grid cell click either opens the file's folder in Explorer or deletes database
' entries.
Imports TORTERIO
Imports TORTERIO.BLL
Imports TORTERIO.XMLStructure
Imports System.IO

Public Class FDokumenteVorhandenDBEintragNicht

    ''' <summary>
    ''' Data source used for every query and delete in the form; it must be set before LoadDaten
    ''' runs.
    ''' </summary>
    Dim m_ds As TORTERIODataSource
    ''' <summary>
    ''' Table bound to the grid; LoadDaten gives it its columns and DirSearch adds its rows.
    ''' </summary>
    Dim m_dt As DataTable
    ''' <summary>
    ''' AutoGenerateColumns is turned off before binding, so only the columns created in
    ''' LoadStruktur appear.
    ''' </summary>
    Sub New(ds As TORTERIODataSource)
        m_ds = ds
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        dgStammdaten.AutoGenerateColumns = False
        LoadStruktur()
        LoadDaten()
        ' Setting TopMost on and straight off again brings the form to the front without keeping
        ' it above other windows.
        Me.TopMost = True
        Me.TopMost = False
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Private Sub LoadStruktur()
        Try
            ' The strings docid, path, pathReplace, label and Ext in the calls below match the
            ' column names that LoadDaten's query and DirSearch fill.
            FMCommon.AddCheckboxColumnToDG(dgStammdaten, "colCHK", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDocID", "DOC ID", "docid", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            ' Clicking this image cell is handled in dgStammdaten_CellContentClick, which opens
            ' the row's folder.
            FMCommon.AddImageColumnToDG(dgStammdaten, "colShowPfad", My.Resources.PlugInIcon, 40, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colPfad", "Pfad", "path", 10, 340, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colPfadReplace", "PfadReplace", "pathReplace", 10, 340, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colLabel", "LabelName", "label", 10, 140, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colExt", "Ext", "Ext", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler " & ex.Message, ex)
        End Try

    End Sub
    Private Sub LoadDaten()
        Try
            ' The condition 1=2 returns no rows, only the ixdoc columns plus an empty pathReplace
            ' column, so m_dt gets the schema DirSearch writes into. Reloading therefore empties
            ' the list.
            Dim sql As String = "select *,'' as pathReplace from ixdoc where 1=2"

            Dim dt As DataTable
            dt = m_ds.RunQuery(sql)
            m_dt = dt
            dgStammdaten.DataSource = m_dt
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        LoadDaten()
    End Sub

    ''' <summary>
    ''' Negative indices come from header clicks and are ignored.
    ''' </summary>
    Private Sub dgStammdaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then

                    If MsgBox("Wollen Sie den Eintrag wirklich löschen?", vbQuestion Or vbYesNo) = vbYes Then
                        Dim sql As String
                        ' The ixdoc row is removed by id first, then its t_doc_ext rows by docid,
                        ' and LoadDaten then empties the grid.
                        sql = "Delete from ixdoc where id=" & CLng(dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value)
                        m_ds.ExcecuteNonQuery(sql)
                        sql = "Delete from t_doc_ext where docid=" & CLng(dgStammdaten.Rows(e.RowIndex).Cells("colDocid").Value)
                        m_ds.ExcecuteNonQuery(sql)
                        MsgBox("Daten gelöscht", vbInformation)
                        LoadDaten()
                    End If
                ElseIf dgStammdaten.Columns(e.ColumnIndex).Name = "colShowPfad" Then
                    ' The grid is bound to a DataTable, so the bound item is a DataRowView and the
                    ' stored path column can be read directly.
                    Dim row As DataRowView = dgStammdaten.Rows(e.RowIndex).DataBoundItem
                    Process.Start("explorer", row("path"))

                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler beim Löschen" & ex.Message, ex)
        End Try

    End Sub

    Private Sub cmnuAlle_Click(sender As Object, e As EventArgs) Handles cmnuAlle.Click
        Try

            For Each dgRow As DataGridViewRow In dgStammdaten.Rows
                dgRow.Cells("colCHK").Value = True
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnuKeine_Click(sender As Object, e As EventArgs) Handles cmnuKeine.Click
        Try

            For Each dgRow As DataGridViewRow In dgStammdaten.Rows
                dgRow.Cells("colCHK").Value = False
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler beim Zuweisen " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmnAlleMarkieren_Click(sender As Object, e As EventArgs) Handles cmnAlleMarkieren.Click
        Try
            ' Selects grid cells, which is separate from the colCHK check boxes set by the other
            ' menu items.
            dgStammdaten.SelectAll()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdAuswahl_Click(sender As Object, e As EventArgs) Handles cmdAuswahl.Click
        Try
            Dim diaFolder As New FolderBrowserDialog
            ' If the dialog is cancelled, the current list is left unchanged.
            If diaFolder.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            tbOrdner.Text = diaFolder.SelectedPath
            Dim dirTest As DirectoryInfo
            ' Old rows are cleared so the result only covers the newly chosen folder.
            m_dt.Rows.Clear()
            dirTest = New DirectoryInfo(tbOrdner.Text)
            DirSearch(dirTest)
            dgStammdaten.DataSource = m_dt
            ' The count equals the number of files that had no ixdoc match.
            lbAnzahl.Text = "Anzahl: " & m_dt.Rows.Count
            MsgBox("Durch")
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), " " & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    Private Sub DirSearch(dirinfo As DirectoryInfo)
        Dim dirNext As DirectoryInfo
        Try
            ' For each subdirectory, its files are checked first, then the same search recurses
            ' into it.
            For Each dirNext In dirinfo.GetDirectories

                For Each Strfile As String In Directory.GetFiles(dirNext.FullName)
                    ' Example: for C:\A\B\plan.dwg, label is "plan", ext is "dwg" (every dot
                    ' removed) and strPath is "C:\A\B".
                    Dim strfileOnly As String = Path.GetFileNameWithoutExtension(Strfile)
                    Dim ext As String = Path.GetExtension(Strfile).Replace(".", "")
                    Dim strPath As String = Path.GetDirectoryName(Strfile)
                    Dim sql As String = ""
                    ' A row counts as present if its path equals either the folder as found on
                    ' disk or the same folder with the fixed drive prefix rewritten to the share
                    ' form. Single quotes are doubled so names stay valid SQL literals.
                    sql = "select * from ixdoc where (path='" & strPath.Replace("'", "''") & "' or path='" & strPath.Replace("L:\FM_VIEW\", "\\fileserver.example\cad\FM_View\").Replace("'", "''") & "')"
                    sql = sql & " and ext='" & ext.Replace("'", "''") & "' and label='" & strfileOnly.Replace("'", "''") & "'"
                    Dim dt As DataTable = m_ds.RunQuery(sql)
                    ' When there is no match, a row is added with both path forms; docid stays
                    ' empty.
                    If dt.Rows.Count = 0 Then
                        Dim dr As DataRow
                        dr = m_dt.NewRow
                        dr("path") = strPath
                        dr("pathReplace") = strPath.Replace("L:\FM_VIEW\", "\\fileserver.example\cad\FM_View\")
                        dr("label") = strfileOnly
                        dr("ext") = ext
                        m_dt.Rows.Add(dr)
                    End If
                Next
                DirSearch(dirNext)
            Next
        Catch ex As Exception
            LogHandler.ShowError(GetType(FDokumenteVorhandenDBEintragNicht), "Fehler beim Durchsuchen der Verzeichnisse", ex)
        End Try
    End Sub

End Class
