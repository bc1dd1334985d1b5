Public Class FVorschau
    Public Sub New(ByVal dt As DataTable, ByVal Beschreibung As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        dgVorschaue.DataSource = dt
        lbVorschau.Text = Beschreibung
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


End Class
