' Stand-in for the platform's business layer (TORTERIO.BLL): the insert/update helper, the grid
' column and data helpers of FMCommon, persons and properties read from the database, the Excel
' export (handed to ClosedXML), the FMS tree node and the document of the document store.
Imports System.IO
Imports TORTERIO.XMLStructure

Namespace TORTERIO.BLL

    ''' <summary>Builds a parameterised INSERT or UPDATE of one table from column/value pairs.</summary>
    Public Class InsertUpateManager
        Private ReadOnly m_ds As TORTERIODataSource
        Private ReadOnly m_Table As String
        Private ReadOnly m_Data As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly m_Where As New List(Of KeyValuePair(Of String, Object))

        Public Sub New(ds As TORTERIODataSource, table As String)
            m_ds = ds
            m_Table = table
        End Sub

        Public Sub AddDataParameter(column As String, value As Object)
            m_Data.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub

        Public Sub AddWhereParameter(column As String, value As Object)
            m_Where.Add(New KeyValuePair(Of String, Object)(column, value))
        End Sub

        Public Function PerformInsert() As Integer
            Dim sql As String = "INSERT INTO " & m_Table & " (" & String.Join(", ", m_Data.Select(Function(p) p.Key)) &
                ") VALUES (" & String.Join(", ", m_Data.Select(Function(p, i) "@d" & i)) & ")"
            Return m_ds.ExcecuteNonQuery(sql, Parameters().ToArray)
        End Function

        Public Function PerformUpdate() As Integer
            Dim sql As String = "UPDATE " & m_Table & " SET " & String.Join(", ", m_Data.Select(Function(p, i) p.Key & " = @d" & i)) &
                " WHERE " & String.Join(" AND ", m_Where.Select(Function(p, i) p.Key & " = @w" & i))
            Return m_ds.ExcecuteNonQuery(sql, Parameters().ToArray)
        End Function

        Private Function Parameters() As IEnumerable(Of DbParameter)
            Return m_Data.Select(Function(p, i) m_ds.GetNewParameter("@d" & i, p.Value)).Concat(
                   m_Where.Select(Function(p, i) m_ds.GetNewParameter("@w" & i, p.Value)))
        End Function
    End Class

    Public Class FMCommon

        Public Shared Sub AddTextboxColumnToDG(dg As DataGridView, name As String, header As String, dataPropertyName As String, minimumWidth As Integer, width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode, [readOnly] As Boolean, visible As Boolean, format As String, alignment As DataGridViewContentAlignment, font As Font)
            Dim col As New DataGridViewTextBoxColumn
            col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
            If font IsNot Nothing Then col.DefaultCellStyle.Font = font
            AddColumn(dg, col, name, header, dataPropertyName, width, autoSizeMode, [readOnly], visible)
            col.MinimumWidth = Math.Max(2, Math.Min(minimumWidth, width))
        End Sub

        Public Shared Sub AddCheckboxColumnToDG(dg As DataGridView, name As String, header As String, dataPropertyName As String, width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode, [readOnly] As Boolean, visible As Boolean, threeState As Boolean)
            AddColumn(dg, New DataGridViewCheckBoxColumn With {.ThreeState = threeState}, name, header, dataPropertyName, width, autoSizeMode, [readOnly], visible)
        End Sub

        Public Shared Sub AddCmbBoxColumnToDG(dg As DataGridView, name As String, header As String, dataPropertyName As String, width As Integer, dataSource As Object, displayMember As String, valueMember As String, autoSizeMode As DataGridViewAutoSizeColumnsMode, [readOnly] As Boolean, visible As Boolean, format As String, alignment As DataGridViewContentAlignment)
            Dim col As New DataGridViewComboBoxColumn With {.DataSource = dataSource, .DisplayMember = displayMember, .ValueMember = valueMember}
            col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
            AddColumn(dg, col, name, header, dataPropertyName, width, autoSizeMode, [readOnly], visible)
        End Sub

        ''' <summary>The image column "colDelete" whose cell click deletes its row.</summary>
        Public Shared Sub AddDeleteColumnToDG(dg As DataGridView)
            AddImageColumnToDG(dg, "colDelete", SystemIcons.Error.ToBitmap, 30, "Löschen")
        End Sub

        Public Shared Sub AddImageColumnToDG(dg As DataGridView, name As String, image As Image, width As Integer, toolTip As String)
            Dim col As New DataGridViewImageColumn With {.Image = image, .ToolTipText = toolTip, .CellTemplate = New ImageCell}
            col.DefaultCellStyle.NullValue = image
            AddColumn(dg, col, name, "", "", width, DataGridViewAutoSizeColumnsMode.None, True, True)
        End Sub

        ''' <summary>An image cell whose formatted value without a value is its column's image, as in .NET (Mono gives Nothing).</summary>
        Private Class ImageCell
            Inherits DataGridViewImageCell

            Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As ComponentModel.TypeConverter, formattedValueTypeConverter As ComponentModel.TypeConverter, context As DataGridViewDataErrorContexts) As Object
                If value Is Nothing OrElse IsDBNull(value) Then Return DirectCast(OwningColumn, DataGridViewImageColumn).Image
                Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            End Function
        End Class

        Private Shared Sub AddColumn(dg As DataGridView, col As DataGridViewColumn, name As String, header As String, dataPropertyName As String, width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode, [readOnly] As Boolean, visible As Boolean)
            col.Name = name
            col.HeaderText = header
            col.DataPropertyName = dataPropertyName
            col.Width = width
            col.AutoSizeMode = CType(autoSizeMode, DataGridViewAutoSizeColumnMode)
            col.ReadOnly = [readOnly]
            col.Visible = visible
            dg.Columns.Add(col)
        End Sub

        ''' <summary>Puts a first row with the value -1 and the given text, for "nothing chosen".</summary>
        Public Shared Sub InsertLeerzeileToDatatable(dt As DataTable, valueColumn As String, displayColumn As String, text As String)
            Dim row As DataRow = dt.NewRow
            row(valueColumn) = -1
            row(displayColumn) = text
            dt.Rows.InsertAt(row, 0)
        End Sub

        ''' <summary>A date as 14 digits, yyyyMMddHHmmss.</summary>
        Public Shared Function ToX14Date(value As Date) As String
            Return value.ToString("yyyyMMddHHmmss")
        End Function

        Public Shared Sub DirectoryCopy(source As String, target As String, copySubDirs As Boolean)
            Directory.CreateDirectory(target)
            For Each f As String In Directory.GetFiles(source)
                File.Copy(f, Path.Combine(target, Path.GetFileName(f)), True)
            Next
            If copySubDirs Then
                For Each d As String In Directory.GetDirectories(source)
                    DirectoryCopy(d, Path.Combine(target, Path.GetFileName(d)), True)
                Next
            End If
        End Sub

        ''' <summary>Shows a long message in a window of its own.</summary>
        Public Shared Sub ShowMeldungsFenster(text As String, width As Integer, height As Integer, title As String)
            Using frm As New Form With {.Name = "FMeldungsFenster", .Text = title, .Width = width, .Height = height, .StartPosition = FormStartPosition.CenterParent}
                frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .Text = text})
                frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>The PNRs responsible in the given role for a property, separated by ";".</summary>
        Public Shared Function GetPNRsFromProjectAndGroup(ds As TORTERIODataSource, rkvId As String, typ As Interfaces.Enumeratoren.VerantwortlichkeitsTypen, gewerk As String, filter As String) As String
            Dim tbl As DataTable = ds.RunQuery("select pnr from t_verantwortlichkeit where rkv_id = @rkvid and typ = @typ order by pnr",
                                               ds.GetNewParameter("@rkvid", rkvId), ds.GetNewParameter("@typ", CInt(typ)))
            Return String.Join(";", tbl.Rows.Cast(Of DataRow).Select(Function(r) r("pnr").ToString))
        End Function

        Public Shared Function GetIdentFromPNR(ds As TORTERIODataSource, pnr As String) As String
            Return Convert.ToString(ds.GetValue("select ident from t_person where pnr = @pnr", ds.GetNewParameter("@pnr", pnr)))
        End Function
    End Class

    Public Class FMPerson
        Public Shared Function GetPersonByPNR(ds As TORTERIODataSource, pnr As String) As DataTable
            Return ds.RunQuery("select * from t_person where pnr = @pnr", ds.GetNewParameter("@pnr", pnr))
        End Function
    End Class

    Public Class FMLiegenschaftsLayer
        ''' <summary>The properties (LIEGID, NAME, Wirtschaftskoerper, ...) ordered by name.</summary>
        Public Shared Function SelectLiegList(ds As TORTERIODataSource, all As Boolean, filter As Object) As DataTable
            Return ds.RunQuery("select * from t_liegenschaft order by name")
        End Function
    End Class

    Namespace FmsTreeNodes
        ''' <summary>A node of the FMS tree; floors carry their DWF plan.</summary>
        Public Class cFMSTreeNode
            Inherits TreeNode

            Public Property DWFFile As String = ""
        End Class
    End Namespace

    Namespace Documents
        ''' <summary>A document of the document store with its file content.</summary>
        Public Class Document
            Public Property Data As Byte()
        End Class
    End Namespace

    Namespace Report
        Public Class ExcelReportConfig
            Public ReadOnly Property Name As String
            ''' <summary>The file the workbook is written to.</summary>
            Public Property OutPutPath As String

            Public Sub New(name As String)
                Me.Name = name
            End Sub
        End Class

        Public Class Excel
            ''' <summary>Writes each table of the data set into a worksheet of its own of the .xlsx file config.OutPutPath.</summary>
            Public Shared Sub WriteExcel(ds As TORTERIODataSource, data As DataSet, config As ExcelReportConfig, open As Boolean)
                Using wb As New ClosedXML.Excel.XLWorkbook
                    For Each tbl As DataTable In data.Tables
                        wb.Worksheets.Add(tbl, If(tbl.TableName = "", config.Name, tbl.TableName))
                    Next
                    wb.SaveAs(config.OutPutPath)
                End Using
                If open Then Process.Start(config.OutPutPath)
            End Sub
        End Class
    End Namespace

End Namespace
