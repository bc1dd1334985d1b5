Imports TORTERIO
Imports TORTERIO.XMLStructure
Imports TORTERIO.BLL

''' <summary>
''' Lists the current RKV plan items whose RKV_ID is set but names neither a room in QRR_RAUM nor a
''' node in fmsproject.
''' </summary>
Public Class FInvaidRKVId
    Private m_ds As TORTERIODataSource
    Private m_dt As DataTable

    Public Sub New(ByVal ds As TORTERIODataSource)
        InitializeComponent()
        m_ds = ds
        ' Columns are added by hand in LoadStruktur, so auto-generation is off; otherwise binding
        ' the DataTable would add a second set of columns.
        dgStammdaten.AutoGenerateColumns = False
    End Sub

    Private Sub FInvaidRKVId_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' LoadStruktur must run before LoadDaten so that binding finds the columns by their
        ' DataPropertyName; a failure in either is shown through LogHandler.
        Try
            LoadStruktur()
            LoadDaten()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FInvaidRKVId), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        FMCommon.AddTextboxColumnToDG(dgStammdaten, "colTabelle", "Tabelle", "tabelle", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        FMCommon.AddTextboxColumnToDG(dgStammdaten, "colDWGName", "DWG Name", "dwg_name", 10, 300, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
        FMCommon.AddTextboxColumnToDG(dgStammdaten, "colRKVID", "RKV_ID", "rkv_id", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
    End Sub

    Private Sub LoadDaten()
        Dim sql As String = ""
        ' There is one select per item table, joined by union all, and the literal tabelle column
        ' tells which table each row came from.
        For Each tabelle As String In New String() {"T_ITEMS_AREA", "T_ITEMS_LINE", "T_ITEMS_POINT"}
            If sql <> String.Empty Then sql &= " union all" & vbNewLine
            sql &= "select '" & tabelle & "' as tabelle, dwg_name, rkv_id from " & tabelle & vbNewLine
            ' isnull(rkv_id,'') <> '' drops both null and empty IDs, and end_date is null keeps
            ' only current items.
            sql &= " where end_date is null and isnull(rkv_id,'') <> ''" & vbNewLine
            ' The "is not null" filters in both subqueries are needed: if the list held a null,
            ' "not in" would never be true and no row would come back.
            sql &= " and rkv_id not in (select rkv_id from qrr_raum where rkv_id is not null)" & vbNewLine
            sql &= " and rkv_id not in (select rkv_key from fmsproject where rkv_key is not null)" & vbNewLine
        Next
        ' Placed after the last branch, this order by sorts the whole union, not only the
        ' T_ITEMS_POINT rows.
        sql &= " order by tabelle, dwg_name, rkv_id"
        m_dt = m_ds.RunQuery(sql)
        dgStammdaten.DataSource = m_dt
        lbAnzahl.Text = "Anzahl " & m_dt.Rows.Count
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
