Imports TORTERIO.Utilites
Imports System.Data.Common

''' <summary>
''' Form that previews and deletes rows matching a drawing-name pattern, using the data source
''' passed to the constructor; each handler opens the connection for its own work and closes it at
''' the end.
''' </summary>
Public Class FRKVClean
    Dim m_datasource As TORTERIO.XMLStructure.TORTERIODataSource

    Public Sub New(ds As TORTERIO.XMLStructure.TORTERIODataSource)
        InitializeComponent()
        m_datasource = ds
    End Sub

    Private Sub timClipboard_Tick(sender As Object, e As EventArgs) Handles timClipboard.Tick
        ' Checked on each timer tick, so the copy button is enabled only while the clipboard holds
        ' text.
        If TORTERIO.Utilites.Clipboard.ContainsText Then cmdCopyClip.Enabled = True Else cmdCopyClip.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies the clipboard text into the drawing-name field, which both the preview and the delete
    ''' use as their pattern.
    ''' </summary>
    Private Sub cmdCopyClip_Click(sender As Object, e As EventArgs) Handles cmdCopyClip.Click
        txtDWG_NAME.Text = TORTERIO.Utilites.Clipboard.GetText
    End Sub

    Private Sub cmdPreview_Click(sender As Object, e As EventArgs) Handles cmdPreview.Click
        Try
            m_datasource.OpenConnection()
            Dim Sql As String = ""

            If cb_ShowOnlyCurrentData.Checked = False Then
                ' The entered name becomes a LIKE pattern: each * becomes % and each single quote
                ' is doubled so it stays inside the literal, e.g. AB* gives LIKE 'AB%'.
                Sql = "SELECT * FROM " & cmbPreviewSec.Text & " WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "'"
            Else
                ' With the checkbox set, only rows whose END_DATE is null are listed.
                Sql = "SELECT * FROM " & cmbPreviewSec.Text & " WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "' AND END_DATE  is null"
            End If

            dgData.DataSource = m_datasource.RunQuery(Sql)

            ' The count relies on RunQuery having returned a DataTable; any other type fails the
            ' cast and lands in the Catch.
            lblAnzahl.Text = cmbPreviewSec.Text & "  Anazhl: " & CType(dgData.DataSource, DataTable).Rows.Count

        Catch ex As Exception
            ' Clears the grid and count on failure so results from an earlier preview are not left
            ' showing.
            dgData.DataSource = Nothing
            lblAnzahl.Text = ""
            MsgBox("Fehler bei der Vorschau!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' Reached after both success and failure, since the Catch does not rethrow.
        m_datasource.CloseConnection()
    End Sub


    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        Dim trans As DbTransaction = Nothing
        Try
            ' Nothing is opened or deleted unless the user answers Yes.
            If MsgBox("Die Daten werden unwiderruflich gelöscht! Wollen Sie die Daten wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "Daten löschen...") = MsgBoxResult.Yes Then
                m_datasource.OpenConnection()
                Dim cmd As DbCommand = m_datasource.Connection.CreateCommand()
                ' All selected deletes share one transaction, so either every chosen table is
                ' cleaned or none is.
                trans = m_datasource.Connection.BeginTransaction
                cmd.Transaction = trans


                ' Each ticked checkbox adds one DELETE, using the same pattern conversion as the
                ' preview.
                If chkArea.Checked Then
                    cmd.CommandText = "DELETE FROM T_ITEMS_AREA WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "'"
                    cmd.ExecuteNonQuery()
                End If
                If chkLine.Checked Then
                    cmd.CommandText = "DELETE FROM T_ITEMS_LINE WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "'"
                    cmd.ExecuteNonQuery()
                End If
                If chkPoint.Checked Then
                    cmd.CommandText = "DELETE FROM T_ITEMS_POINT WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "'"
                    cmd.ExecuteNonQuery()
                End If
                If chkDrawingRef.Checked Then
                    cmd.CommandText = "DELETE FROM rkv.T_ITEMS_DRAWING_REF WHERE DWG_NAME like '" & txtDWG_NAME.Text.Replace("*", "%").Replace("'", "''") & "'"
                    cmd.ExecuteNonQuery()
                End If
                trans.Commit()
                MsgBox("Daten wurden erfolgreich bereinigt!", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            ' trans is still Nothing if the failure came before BeginTransaction, for example
            ' while opening the connection, so a rollback is attempted only once a transaction
            ' exists.
            If Not trans Is Nothing Then trans.Rollback()
            MsgBox("Fehler beim Bereinigen der Daten!" & vbNewLine & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
        m_datasource.CloseConnection()
    End Sub

    Private Sub FRKVClean_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Preselects the first entry so the preview always has a table name.
        cmbPreviewSec.SelectedIndex = 0
    End Sub
End Class
