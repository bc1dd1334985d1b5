' Lists class 4 fmsproject rows whose rkv_key has no counterpart in qrr_raum. The user can tick
' rows to delete them and can narrow the grid with a free-text filter. Column setup runs before
' the query, and the result is kept in m_dt, which the reload, delete and filter paths all read.
' Filtering is debounced: each key press stamps m_lastKeytime, and a 250 ms timer applies the
' filter once typing has paused. Deleting removes the ticked rows in the database and then
' requeries.
Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports System.Windows.Forms
Imports TORTERIO.BLL

Public Class FfmsprojectQRRraum
    Private m_ds As TORTERIODataSource
    ''' <summary>
    ''' Last query result. FillList builds views over it and returns at once while it is Nothing,
    ''' that is, before the first successful load.
    ''' </summary>
    Private m_dt As DataTable
    ''' <summary>
    ''' Time of the last key press in the filter box; Nothing means no filter run is pending.
    ''' </summary>
    Private m_lastKeytime As DateTime?
    ''' <summary>
    ''' Polls for a pause in typing; it is created here and disposed when the form closes.
    ''' </summary>
    Private m_timer As New Timer

    Public Sub New(ByVal ds As TORTERIODataSource)
        InitializeComponent()
        m_ds = ds

        ' With auto-generation off, the grid shows just the columns added in LoadStruktur, bound
        ' by their data property names, even though the query returns more fields.
        dgStammdaten.AutoGenerateColumns = False
        TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Register(dgStammdaten)

        ' ''Setup timer
        m_timer.Interval = 250
        ' The timer runs for the whole life of the form; OnTimer returns at once while no key
        ' press is pending.
        m_timer.Enabled = True
        AddHandler m_timer.Tick, AddressOf OnTimer
    End Sub

    Private Sub FfmsprojectQRRraum_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        m_timer.Dispose()
    End Sub

    Private Sub FfmsprojectQRRRaum_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Columns are added before the data is bound. LoadStruktur catches its own errors, so
            ' a failed column setup still lets the data load.
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler beim Laden " & ex.Message, ex)
        End Try

    End Sub

    Private Sub LoadStruktur()
        Try
            ' Unbound tick box column that cmdDel_Click reads and ZeilenMarkieren sets.
            FMCommon.AddCheckboxColumnToDG(dgStammdaten, "colCheck", "", "", 30, DataGridViewAutoSizeColumnsMode.None, False, True, False)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colID", "fmsprojectID", "fmsprojectid", 10, 50, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colWirtschaftskoerper", "Wirtschaftskörper", "wirtschaftskoerper", 10, 50, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgStammdaten, "colRKVID", "RKV_ID", "rkv_key", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try

            Dim sql As String = ""

            ' Selects class 4 projects whose rkv_key does not match the first 14 characters of any
            ' qrr_raum.rkv_id, ordered by key. The left join matches the first 6 characters of
            ' rkv_key to liegid to add the wirtschaftskoerper, and it keeps projects with no
            ' match, whose wirtschaftskoerper is then null.
            sql &= "select l.wirtschaftskoerper,rkv_key,fmsproject.id fmsprojectID  from fmsproject" & vbNewLine
            sql &= " left join t_liegenschaft as l on left(rkv_key,6)=l.liegid" & vbNewLine
            sql &= " where classid=4" & vbNewLine
            sql &= " and rkv_key not in (select left(rkv_id,14) from qrr_raum)" & vbNewLine
            sql &= " order by rkv_key" & vbNewLine

            ' Replacing m_dt and rebinding shows the full result again, so any filter view applied
            ' before is dropped.
            m_dt = m_ds.RunQuery(sql)
            dgStammdaten.DataSource = m_dt


            lbAnzahl.Text = "Anzahl " & m_dt.Rows.Count

        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub


    Private Sub dgStammdaten_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellContentClick
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

                If dgStammdaten.Columns(e.ColumnIndex).Name = "colDelete" Then
                    MsgBox("Wollen Sie die Einheit wirklich löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                End If
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler" & ex.Message, ex)
        End Try
    End Sub

    Private Sub Speichern()
        Try
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub


    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs)
        Speichern()
    End Sub

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        LoadDaten()
    End Sub

    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        Try

            Dim strIDS As String = ""
            Dim strSql As String = ""
            ' Collects the colID of every ticked row into a quoted, comma-separated list, doubling
            ' single quotes inside each value. Ticked IDs 7 and 9 give '7','9' once the trailing
            ' comma is trimmed.
            For Each row As DataGridViewRow In dgStammdaten.Rows
                If row.Cells("colCheck").Value = True Then
                    strIDS &= "'" & Replace(row.Cells("colID").Value & "", "'", "''") & "',"
                End If
            Next
            strIDS = strIDS.TrimEnd(",")
            ' When nothing is ticked, no statement runs and the user is told so.
            If strIDS <> String.Empty Then
                strSql = "delete from fmsproject where id in (" & strIDS & ")"
                m_ds.ExcecuteNonQuery(strSql)
                MsgBox("Löschen erfolgreich ", MsgBoxStyle.Information)
                ' Requeries so the deleted rows disappear and the count label is updated.
                LoadDaten()
            Else
                MsgBox("Keinen Eintrag ausgewählt", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FfmsprojectQRRraum), "Fehler beim Löschen der Dokumente " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmsalle_Click(sender As Object, e As EventArgs) Handles cmsalle.Click
        Call ZeilenMarkieren(1)
    End Sub

    Private Sub cmsKeine_Click(sender As Object, e As EventArgs) Handles cmsKeine.Click
        Call ZeilenMarkieren(0)
    End Sub

    ''' <summary>
    ''' 0 clears every tick, 1 sets every tick and 2 inverts each one; any other value leaves the
    ''' rows unchanged.
    ''' </summary>
    Private Sub ZeilenMarkieren(ByVal Selected As Integer)
        For Each Row As DataGridViewRow In dgStammdaten.Rows
            If Selected = 0 Then
                Row.Cells("colCheck").Value = False
            ElseIf Selected = 1 Then
                Row.Cells("colCheck").Value = True
            ElseIf Selected = 2 Then
                Row.Cells("colCheck").Value = Not Row.Cells("colCheck").Value
            End If
        Next
    End Sub


#Region "Filter"
    Private Sub txtFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFilter.KeyDown
        txtFilter.ForeColor = Color.Black
        ' Stamps the key time that OnTimer waits on, and draws the text black while the user
        ' types.
        m_lastKeytime = DateAndTime.Now
    End Sub

    ''' <summary>
    ''' Runs on every 250 ms tick, so the filter runs between 100 and about 350 ms after the last
    ''' key. For example, a key at 0 ms and a tick at 250 ms gives 250 ≥ 100, so the list is
    ''' filtered on that tick.
    ''' </summary>
    Private Sub OnTimer(ByVal sender As Object, ByVal e As EventArgs)
        ' ''Check if timer must be fired
        If Not m_lastKeytime.HasValue Then Exit Sub

        ' ''Only fire if last key was pressed more than 0.1 seconds ago
        If (DateAndTime.Now - m_lastKeytime.Value).TotalMilliseconds >= 100 Then
            ' Clearing the stamp first makes each pause in typing trigger one filter run, not one
            ' per tick.
            m_lastKeytime = Nothing
            Call FillList(txtFilter.Text)
        End If
    End Sub

    ''' <summary>
    ''' Calls FillList with no text, which shows all rows of m_dt.
    ''' </summary>
    Private Sub picFilter_Click(sender As Object, e As EventArgs) Handles picFilter.Click
        Call FillList()
    End Sub

    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
    End Sub

    Private Sub txtFilter_Enter(sender As Object, e As EventArgs) Handles txtFilter.Enter
        ' Entering the box while it holds the placeholder text clears it, so the user starts
        ' typing into an empty box.
        If txtFilter.Text = My.Resources.strFilterBox Then
            txtFilter.ForeColor = Color.Gray
            txtFilter.SelectionStart = 1
            txtFilter.SelectionLength = 0
            txtFilter.Text = ""
        Else
            txtFilter.ForeColor = IIf(txtFilter.Text.Length > 0, Color.Black, Color.Gray)
        End If
    End Sub

    ''' <summary>
    ''' When the box is left empty, the placeholder text is put back; FillList treats that text as
    ''' no filter.
    ''' </summary>
    Private Sub txtFilter_Leave(sender As Object, e As EventArgs) Handles txtFilter.Leave
        txtFilter.ForeColor = Color.Gray
        txtFilter.BackColor = Color.White
        If txtFilter.Text.Length = 0 Then txtFilter.Text = My.Resources.strFilterBox
    End Sub

    ''' <summary>
    ''' Builds a DataView row filter that ORs one condition per column of m_dt. It then fills the
    ''' grid with the matching rows, or with all rows when no condition is built.
    ''' </summary>
    Private Sub FillList(Optional ByVal Filter As String = "")
        If m_dt Is Nothing Then Exit Sub
        Dim strFilter As String = ""

        If Filter <> String.Empty And Filter <> My.Resources.strFilterBox Then
            'Filter String erzeugen
            For Each ObjCol As DataColumn In m_dt.Columns
                ' String columns get a contains match. Other columns are tried only when the text
                ' is numeric, and Date columns are skipped.
                If ObjCol.DataType.FullName = GetType(String).FullName Then
                    ' Quotes are doubled so the search text cannot end the Like literal early, and
                    ' [, * and % are bracketed to stand for themselves. The * on each side makes it
                    ' a contains match.
                    strFilter &= ObjCol.ColumnName & " Like '*" & Filter.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*' OR "
                ElseIf IsNumeric(Filter) AndAlso Not ObjCol.DataType Is GetType(Date) Then
                    ' Decimal commas become dots and outer dots are dropped, and an equality test
                    ' is added only when exactly one dot remains. So "12,5" yields col=12.5, while
                    ' "12" has no dot and adds no numeric test.
                    Dim mysearch As String = Filter.Replace(",", ".").TrimEnd(".").TrimStart(".")
                    If CharCount(mysearch, ".") = 1 Then strFilter &= ObjCol.ColumnName & "=" & mysearch & " OR "
                End If
            Next
        End If
        ' TrimEnd removes any trailing run of the characters O, R and space, which strips the
        ' final " OR ". It stops at the closing quote of a Like term or at the last digit of a
        ' number.
        strFilter = strFilter.TrimEnd("OR ".ToCharArray)

        'Natur Dataview Filtern bzw. im Speicher und DatagridView zuweisen
        If strFilter <> String.Empty Then
            ' The view covers the current rows of m_dt, and its row count goes to the label.
            Dim objDv As New DataView(m_dt, strFilter.TrimEnd("O"), "", DataViewRowState.CurrentRows)
            TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgStammdaten, objDv)
            lbAnzahl.Text = "Anzahl: " & objDv.Count
        Else
            ''Alles anzeigen wenn kein Filter da oder Suchtext gelöscht wurde
            If strFilter = String.Empty Or Filter = My.Resources.strFilterBox Then
                TORTERIO.RKVView.CommonUIControls.Tools.DataGridViewServiceProvider.Fill(dgStammdaten, m_dt)
                lbAnzahl.Text = "Anzahl: " & m_dt.Rows.Count
            Else
                lbAnzahl.Text = "keine Daten gefunden!"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts how often the one-character string Match occurs in Str; an empty Str gives 0.
    ''' </summary>
    Private Function CharCount(ByVal Str As String, ByVal Match As String) As Integer
        Dim ret As Integer = 0
        If Str <> String.Empty Then
            ret = 0
            For i As Integer = 0 To Str.Length - 1 Step 1
                If Str.Substring(i, 1) = Match Then ret += 1
            Next
        End If
        Return ret
    End Function
#End Region

End Class
