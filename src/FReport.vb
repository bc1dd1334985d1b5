''' <summary>
''' Shows one report of the plug-in (an embedded RDLC with its data) in the report viewer.
''' </summary>
Public Class FReport

    Private Sub FReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
    End Sub

End Class
