''' <summary>
''' The typed data set of the plug-in's reports: DWGNotFound lists the drawing files that the RKV
''' tables name and that are missing.
''' </summary>
<Global.System.ComponentModel.DesignerCategoryAttribute("code")> _
Partial Public Class Reports
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "Reports"
        Me.Tables.Add(New DWGNotFoundDataTable())
    End Sub

    Partial Public Class DWGNotFoundDataTable
        Inherits Global.System.Data.DataTable

        Public Sub New()
            MyBase.New("DWGNotFound")
            Me.Columns.Add("DWG_NAME", GetType(String))
        End Sub
    End Class
End Class
